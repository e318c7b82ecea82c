' Part of a DevExpress form that loads a comma-separated file into a DataTable, runs stored
' subsets from bar-item clicks, opens two forms filtered by series, and adds grid columns from the
' general configuration. Each subset handler looks up a configuration by a fixed key, runs it
' through CLS_eBookElement only when found, and then always calls LoadData to refresh the grid.
' Some handlers also clear the check-mark selection held in FieldsUI. The two series handlers read
' _CFG, so it must be set before those items are clicked.
Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.CORE.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CORE.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.eBook

Partial Public Class xFEC500213
    Inherits XtraForm
    ''' <summary>
    ''' Check-mark selection over the grid, cleared by the deselect-all and validation handlers
    ''' before the reload.
    ''' </summary>
    Private FieldsUI As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection

    Private _CFG As LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces.CLS_GalbedexOnQInfo
    ''' <summary>
    ''' Grows as comma-separated "[name] = 'value'" pairs. It is never reset here, so each call to
    ''' SetOnQueueConfiguration appends to the earlier text.
    ''' </summary>
    Private AggFields As String

#Region "Metodos"
    ''' <summary>
    ''' Reads the file twice: the first line only fixes the column count, then the file is reopened
    ''' so that line is also loaded as a data row. Fields are split on every comma, with no quote
    ''' handling. Only Caption is set, so columns keep default names, while captions read "300000",
    ''' "300001" and so on. On any exception it shows a message and returns Nothing.
    ''' </summary>
    Private Function DataTable_FromCSV(filepath As Object) As DataTable
        Dim dt_Return As DataTable = Nothing
        Dim _stream As StreamReader = Nothing
        Try

            _stream = System.IO.File.OpenText(CStr(filepath))
            Dim _splitArray As String() = _stream.ReadLine().Split(CChar(","))

            Dim _dt As New DataTable
            Dim i As Integer = 0
            ' The loop runs to Length - 1, so the table gets one column for each field of the
            ' first line.
            For i = 0 To _splitArray.Length - 1

                Dim dc As New DataColumn
                dc.Caption = "30000" & i
                _dt.Columns.Add(dc)
            Next

            _stream.Close()
            ' Reopening rewinds to the start, so the first line is read again as data.
            _stream = System.IO.File.OpenText(CStr(filepath))

            Do While Not _stream.EndOfStream
                _splitArray = _stream.ReadLine().Split(CChar(","))
                Dim dr As DataRow = _dt.NewRow()
                ' A line with more fields than the first makes dr.Item(i) throw, which ends the
                ' whole load through the Catch. A line with fewer fields leaves the remaining
                ' cells empty.
                For i = 0 To _splitArray.Length - 1
                    dr.Item(i) = _splitArray(i)
                Next

                _dt.Rows.Add(dr)

            Loop
            _stream.Close()

            dt_Return = _dt
        Catch ex As Exception

            MessageBox.Show("Una exepcion ocurrió al leer el archivo origen " & ex.Message)
        Finally
            ' Closing an already-closed StreamReader does nothing, so this is harmless on the
            ' success path.
            If _stream IsNot Nothing Then _stream.Close()
        End Try

        Return dt_Return
    End Function
#End Region

#Region "Ejecuta Subconjunto"
    ''' <summary>
    ''' If no configuration matches the key, nothing runs, but the grid is still reloaded.
    ''' </summary>
    Private Sub eBookGeneratorExecuteSubSet(sender As Object, e As ItemClickEventArgs)
        Dim myBookSubSetC As New CLS_SubSet
        Dim myBookSubSetInfo As CLS_SubsetInfo = myBookSubSetC.GetSubSetConfiguration("4F24983D-C70C-410A-9DDD-EE7CB5C493B1")

        If Not IsNothing(myBookSubSetInfo) Then
            Dim myeBookElement As New CLS_eBookElement
            myeBookElement.ExecuteSubSet(myBookSubSetInfo.Id, 0, False)
        End If
        LoadData()

    End Sub

    Private Sub eBookGeneratorExecuteSubSetDeselectAll(sender As Object, e As ItemClickEventArgs)
        Dim myBookSubSetC As New CLS_SubSet
        Dim myBookSubSetInfo As CLS_SubsetInfo = myBookSubSetC.GetSubSetConfiguration("B00D24B3-C5F2-476D-8582-10FC602F2DA4")

        If Not IsNothing(myBookSubSetInfo) Then
            Dim myeBookElement As New CLS_eBookElement
            myeBookElement.ExecuteSubSet(myBookSubSetInfo.Id, 0, False)
        End If
        FieldsUI.ClearSelection()
        LoadData()
    End Sub

    Private Sub eBookGeneratorExecuteSubSetSelectPending(sender As Object, e As ItemClickEventArgs)
        Dim myBookSubSetC As New CLS_SubSet
        Dim myBookSubSetInfo As CLS_SubsetInfo = myBookSubSetC.GetSubSetConfiguration("E5BA68F3-50AA-4BE5-859D-6F35AFA47169")

        If Not IsNothing(myBookSubSetInfo) Then
            Dim myeBookElement As New CLS_eBookElement
            myeBookElement.ExecuteSubSet(myBookSubSetInfo.Id, 0, False)
        End If
        LoadData()
    End Sub

    Private Sub eBookGeneratorExecuteValidation(sender As Object, e As ItemClickEventArgs)
        Dim myBookSubSetC As New CLS_SubSet
        Dim myBookSubSetInfo As CLS_SubsetInfo = myBookSubSetC.GetSubSetConfiguration("8E9CF917-F22B-431C-BC53-A290ECB125C7")

        If Not IsNothing(myBookSubSetInfo) Then
            Dim myeBookElement As New CLS_eBookElement
            myeBookElement.ExecuteSubSet(myBookSubSetInfo.Id, 0, False)
        End If
        ' The selection is cleared only when the grid shows rows, and before the reload.
        If View.RowCount > 0 Then
            FieldsUI.ClearSelection()
        End If
        LoadData()
    End Sub

    ''' <summary>
    ''' When this form has a parent, the new form is shown modeless under this form's MdiParent;
    ''' otherwise it is shown modally. Both branches pass _CFG.SerieBoletos as ViewSeries.
    ''' </summary>
    Private Sub XtrFormCaratula_Control_CheckLoadDims(sender As Object, e As ItemClickEventArgs)

        Dim myIssues As New xFEC540011
        If Not Me.Parent Is Nothing Then
            myIssues.MdiParent = Me.MdiParent
            myIssues.ViewSeries = $"{_CFG.SerieBoletos}"
            myIssues.Show()
        Else
            myIssues.ViewSeries = $"{_CFG.SerieBoletos}"
            myIssues.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as above, but it opens xFEC510010.
    ''' </summary>
    Private Sub XtrFormCaratula_Control_CheckLoadProds(sender As Object, e As ItemClickEventArgs)

        Dim myIssues As New xFEC510010
        If Not Me.Parent Is Nothing Then
            myIssues.MdiParent = Me.MdiParent
            myIssues.ViewSeries = $"{_CFG.SerieBoletos}"
            myIssues.Show()
        Else
            myIssues.ViewSeries = $"{_CFG.SerieBoletos}"
            myIssues.ShowDialog()
        End If
    End Sub
#End Region

#Region "Configuracion de Cancelado"
    ''' <summary>
    ''' FieldsOperation holds "|"-separated entries of the form "a&amp;b". For example,
    ''' "Total&amp;Importe|Qty&amp;Cantidad" yields AggFields "[Total] = 'Importe',[Qty] =
    ''' 'Cantidad'" and two columns bound to Importe and Cantidad. An empty value exits early. An
    ''' entry without "&amp;" throws on objField(1), and the empty Catch keeps the columns already
    ''' added.
    ''' </summary>
    Private Sub SetOnQueueConfiguration()
        Try
            Dim cGc As CLS_GeneralConfigInfo = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            FieldOperation = cGc.FieldsOperation

            If FieldOperation = String.Empty Then Exit Sub

            Dim FieldsSp = FieldOperation.Split("|")
            For index = 0 To FieldsSp.Count - 1
                Dim grdField As New GridColumn
                Dim objField = FieldsSp(index).Split("&")

                ' AggFields starts as Nothing, which compares equal to String.Empty, so the first
                ' pair gets no leading comma.
                AggFields += $"{IIf(AggFields = String.Empty, String.Empty, ",")}[{objField(0)}] = '{objField(1)}'"

                grdField.FieldName = objField(1)
                grdField.Caption = objField(1)
                grdField.SummaryItem.DisplayFormat = "{0}"
                grdField.DisplayFormat.FormatString = "{0}"
                grdField.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom

                View.Columns.Add(grdField)
            Next
        Catch
        End Try
    End Sub
#End Region

End Class
