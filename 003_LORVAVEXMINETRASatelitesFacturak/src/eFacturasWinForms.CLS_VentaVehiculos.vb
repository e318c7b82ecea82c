' Opens the eBook document editor for the vehicle-sale complement of a saved operation. It follows
' the same steps as CLS_VehiculosUsados, but CLS_VentaVehiculosBAL supplies the lookup and the
' book name.
Imports LORVAVEX.PROCNASA.GLOBAL

Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.WinForms

Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.eBook

Public Class CLS_VentaVehiculos

    ''' <summary>
    ''' The result is whatever the editor dialog returns; an unsaved operation, a missing book or a
    ''' caught error each end with the default DialogResult.None.
    ''' </summary>
    Public Shared Function PerformComplementoVentaVehiculosEditForm(ByVal OperationInfo As CLS_OperacionInfo, ByVal AutoUsadoInfo As EntityObjects.Complementos.CLS_VehiculoUsadoInfo) As System.Windows.Forms.DialogResult
        Try
            If Not OperationInfo Is Nothing AndAlso OperationInfo.Id > 0 Then

                Dim bal = New BusinessLayer.Complementos.CLS_VentaVehiculosBAL
                Dim DocumentNumber As Integer = 0
                ' The lookup uses BookId and Id together; a complement that is found has its Id
                ' open that document, and otherwise DocumentNumber remains 0.
                Dim ComplementoData = bal.GetComplementoByOperationId(OperationInfo.BookId, OperationInfo.Id)

                If Not ComplementoData Is Nothing Then DocumentNumber = ComplementoData.Id

                Dim mBook As CLS_BookInfo = New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(bal._BookName)

                If Not mBook Is Nothing Then
                    Using oDocument As New LORVAVEX.MINETRA.WinForms.eBook.xEBC110014
                        With oDocument
                            .BookId = mBook.Id
                            .TemplateId = mBook.TemplateId
                            .DocumentNumber = DocumentNumber
                            .OnlyOneDocument = True
                            ' Trim and ToUpper turn the keys into KEYOPERATIONID and
                            ' KEYOPERATIONBOOKID before they are added, while OnlyOneDocument
                            ' limits the editor to one document.
                            .ParameterValues.Add("KeyOperationId".Trim.ToUpper, OperationInfo.Id)
                            .ParameterValues.Add("KeyOperationBookId".Trim.ToUpper, OperationInfo.BookId)
                            Return .ShowDialog()
                        End With
                    End Using
                End If
            Else
                MessageBox.Show("MustSaveOperationFirst")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformComplementoVentaVehiculosEditFormError: {0}", ex.Message))
        End Try
    End Function

End Class
