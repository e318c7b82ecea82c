' Looks up the addenda that applies to a receiver's tax ID and document type, lets the user pick
' one when several match, and then edits and attaches it to a stored comprobante. VerifyAddenda
' drives the flow: SelectAddenda finds the addenda, then PerformAddendaOperation opens
' PerformAddendaEditForm and, on OK, rebuilds the addenda in the CFD XML and saves it. Every
' failure is reported through a message box instead of being thrown, so callers only see Nothing,
' False or a non-OK dialog result.
Imports LORVAVEX.MINETRA.CoreFoundation.Common
Imports LORVAVEX.MINETRA.CoreFoundation.CFD

Public Class CLS_Addenda
    ''' <summary>
    ''' Returns the single matching addenda, the one the user chose, or Nothing when nothing
    ''' matched, the dialog was cancelled or an error occurred.
    ''' </summary>
    Public Shared Function SelectAddenda(ByVal RFC As String, ByVal OperationType As String, ByVal OrderNumber As String) As CLS_AddendaInfo
        Dim Addenda As CLS_AddendaInfo = Nothing
        Dim AddendaList As List(Of CLS_AddendaInfo) = Nothing
        Try
            If Not String.IsNullOrEmpty(RFC) Then

                ' The same criteria object is reused for the fallback search, so only the fields
                ' reassigned there change between the two queries.
                Dim Criteria As New CLS_AddendaInfo
                Dim AddendaBal As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_AddendaBAL
                Criteria.Rfc = RFC
                Criteria.TipoComprobante = OperationType
                AddendaList = AddendaBal.FindBy(Criteria)
                If AddendaList IsNot Nothing AndAlso AddendaList.Count > 0 Then
                    ' With exactly one match it is taken silently; with, say, three matches the
                    ' picker form is shown so the user decides.
                    If AddendaList.Count > 1 Then
                        Using form As New xFEC620010
                            With form
                                .AddendaList = AddendaList
                                .OrderNumber = OrderNumber
                                ' A cancelled dialog leaves Addenda as Nothing without any
                                ' message; only an OK with no selection warns the user.
                                If .ShowDialog() = DialogResult.OK Then
                                    If .SelectedAddenda IsNot Nothing Then
                                        Addenda = .SelectedAddenda
                                    Else
                                        MessageBox.Show(p.a(-2138054746))
                                    End If
                                End If
                            End With
                        End Using
                    Else
                        Addenda = AddendaList.Item(0)
                    End If
                Else
                    ' When the receiver has no addenda of its own, the search is repeated with the
                    ' company's own RFC and limited to general addendas, so these act as the
                    ' default for every receiver.
                    Dim CompaniaBal As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
                    Dim CompaniaInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo = CompaniaBal.GetCompaniaInfo()
                    Criteria.Rfc = CompaniaInfo.Rfc
                    Criteria.TipoComprobante = OperationType
                    Criteria.IsAddendaGeneral = True
                    AddendaList = AddendaBal.FindBy(Criteria)
                    If AddendaList IsNot Nothing AndAlso AddendaList.Count > 0 Then
                        If AddendaList.Count > 1 Then
                            Using form As New xFEC620010
                                With form
                                    .AddendaList = AddendaList
                                    .OrderNumber = OrderNumber
                                    If .ShowDialog() = DialogResult.OK Then
                                        If .SelectedAddenda IsNot Nothing Then
                                            Addenda = .SelectedAddenda
                                        Else
                                            MessageBox.Show(p.a(-2138054746))
                                        End If
                                    End If
                                End With
                            End Using
                        Else
                            Addenda = AddendaList.Item(0)
                        End If
                    End If
                End If
            Else
                ' An empty or Nothing RFC skips both searches and returns Nothing after the
                ' message.
                MessageBox.Show(p.a(-2138056582))
            End If
        Catch ex As Exception
            ' Exceptions are swallowed here, so callers get Nothing and cannot tell an error from
            ' no match.
            MessageBox.Show(String.Format(p.a(-2138056647), ex.Message))
        End Try
        Return Addenda
    End Function
    ''' <summary>
    ''' Returns True once an addenda was found and processed; that does not mean the user accepted
    ''' the edit form, since PerformAddendaOperation reports nothing back.
    ''' </summary>
    Public Shared Function VerifyAddenda(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As Boolean
        Try
            ' The order number is passed as "0" because no order is known at this point; it only
            ' reaches the picker form.
            Dim AddendaInfo As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(ComprobanteInfo.ReceptorRfc, CStr(ComprobanteInfo.OperationType), CStr(0))
            If AddendaInfo IsNot Nothing Then
                CLS_Addenda.PerformAddendaOperation(ComprobanteInfo, AddendaInfo)
                Return True
            Else
                MessageBox.Show(p.a(-2138056676), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            ' After a caught exception the function ends with no Return, so the Boolean default
            ' False is returned.
            MessageBox.Show(String.Format(p.a(-2138056532), ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Opens the addenda document for an existing operation, choosing the addenda first when none
    ''' is given, and returns the dialog result so the caller can tell OK from cancel.
    ''' </summary>
    Public Shared Function PerformAddendaEditForm(ByVal OperationInfo As CLS_OperacionInfo, ByVal AddendaInfo As CLS_AddendaInfo) As DialogResult
        Dim Result As DialogResult
        Try
            ' The operation must already be stored (Id above zero), since its Id and BookId locate
            ' the addenda document.
            If OperationInfo IsNot Nothing AndAlso OperationInfo.Id > 0 Then
                If AddendaInfo Is Nothing Then
                    AddendaInfo = CLS_Addenda.SelectAddenda(OperationInfo.Receptor.Rfc, CStr(CInt(OperationInfo.TipoComprobante.TipoOperacion)), OperationInfo.NumeroOrden)
                End If
                If AddendaInfo IsNot Nothing Then
                    ' An addenda without a positive book id has no document to edit, so the form
                    ' is not opened.
                    If AddendaInfo.AddendaBookId > 0 Then
                        Dim BookId As Integer = AddendaInfo.AddendaBookId
                        Dim AddendaBal As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_AddendaBAL()
                        Dim DocumentId As Integer = AddendaBal.GetAddendaDocumentId(BookId, OperationInfo.Id, OperationInfo.BookId)
                        Using FrmAddendas As New LORVAVEX.MINETRA.WinForms.eBook.xEBC110014
                            With FrmAddendas
                                .BookId = BookId
                                .TemplateId = AddendaInfo.AdddendaViewId
                                .DocumentNumber = DocumentId
                                .OnlyOneDocument = True
                                ' Parameter keys are trimmed and upper-cased so their form does
                                ' not depend on how the text was stored.
                                .ParameterValues.Add(p.a(-2138056569).Trim().ToUpper(), OperationInfo.Id)
                                .ParameterValues.Add(p.a(-2138056551).Trim().ToUpper(), OperationInfo.BookId)
                                Result = .ShowDialog()
                            End With
                        End Using
                    Else
                        MessageBox.Show(p.a(-2138056337))
                    End If
                Else
                    MessageBox.Show(p.a(-2138056394))
                End If
            Else
                MessageBox.Show(p.a(-2138056226))
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(p.a(-2138056092), ex.Message))
        End Try
        ' Result keeps the DialogResult default, None, on every path that never shows the form,
        ' which callers treat like a cancel.
        Return Result
    End Function
    ''' <summary>
    ''' Replaces or adds the addenda inside the comprobante's XML after the user edits it, then
    ''' saves the comprobante.
    ''' </summary>
    Private Shared Sub PerformAddendaOperation(ComprobanteInfo As CLS_ComprobanteInfo, AddendaInfo As CLS_AddendaInfo)
        Try
            If ComprobanteInfo IsNot Nothing AndAlso AddendaInfo IsNot Nothing Then
                Dim AddendaBAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_AddendaBAL
                If AddendaBAL.CFDXMLAlreadyHasAddenda(ComprobanteInfo.CFDXML) Then
                    ' If an addenda is already present, the user must confirm before it is
                    ' replaced; answering No leaves the XML untouched.
                    If MessageBox.Show(p.a(-2138056122), p.a(-2138056173), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        GoTo Remove
                    Else
                        Return
                    End If
                Else
Remove:
                    ' Both the confirmed-replacement path and the no-addenda path continue here.
                    If AddendaInfo.AddendaBookId > 0 Then
                        Dim BookId As Integer = AddendaInfo.AddendaBookId
                        Dim DocumentId As Integer = AddendaBAL.GetAddendaDocumentId(BookId, ComprobanteInfo.OperationId, ComprobanteInfo.OperationBookId)
                        ' The operation is reloaded through its folio series so the edit form
                        ' works on the stored operation rather than on the comprobante data.
                        Dim SerieInfo As CLS_SerieInfo = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(ComprobanteInfo.FolioSeries)
                        Dim OperationBal As New CLS_OperacionBAL()
                        Dim OperationInfo As CLS_OperacionInfo = OperationBal.GetOperacion(SerieInfo, ComprobanteInfo.OperationId)
                        ' Only an OK result changes anything: the old node is removed first, then
                        ' the addenda is rebuilt from the edited operation, and only after both
                        ' steps is the comprobante saved.
                        If CLS_Addenda.PerformAddendaEditForm(OperationInfo, AddendaInfo) = DialogResult.OK Then
                            AddendaBAL.RemoveAddendaNode(ComprobanteInfo)
                            OperationBal.GetAddendaToCfd(ComprobanteInfo, OperationInfo, AddendaInfo)
                            Dim ComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
                            ComprobanteBAL.Save(ComprobanteInfo, Date.MinValue)
                        Else
                            Return
                        End If
                    Else
                        MessageBox.Show(p.a(-2138055968))
                    End If
                End If
            Else
                MessageBox.Show(p.a(-2138056226))
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(p.a(-2138056017), ex.Message))
        End Try
    End Sub
End Class
