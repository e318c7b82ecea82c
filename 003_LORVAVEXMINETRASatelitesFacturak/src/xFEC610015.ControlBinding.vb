Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces

Partial Class xFEC610015

    Private Const MODULE_NAME As String = "Consola de Importación"

    ''' <summary>
    ''' The parts of the screen name its designer's controls under other names: the file grid, its view, the progress
    ''' control, the wait form, the folder and status fields and the ribbon's buttons.
    ''' </summary>
    Private Sub BindControls()
        ImportCFDGrid = XtraImportCFDGrid1
        ValidateFileControl = XtraImportCFDGrid1
        xgdFileList = XtraImportCFDGrid1
        xpcProgress = xtraProgressBar
        ssmWaitForm = SplashScreenManager1
        SelectImportDirectoryButtonEdit = tipoCFDIExt
        ImportStatus_ComboBox = necesitaActualizarTextBoxExt1
        SelectImportEstatusComboBoxEdit = necesitaActualizarTextBoxExt1
        bbiLoadFiles = Timbrar
        bbiValidateAndLoad = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Validar y cargar"}
        LoadFilesTab = bbiValidateAndLoad
        ValidateAllFilesBarButtonItem = ForzarRegeneracion
        ViewProcessMessageBarButtonItem = VerLog
        PrinPreviewButtonItem = Adjuntar
        ReportsPrintBarButtonItem = xBarButtonItem22
        mImportResults = New CLS_ImportCFD()
        RibbonControl.Items.AddRange({SendResultsProviderBarButtonItem, SendFilesToAdministratorBarButtonItem})
        RibbonPageGroup2.ItemLinks.Add(SendResultsProviderBarButtonItem)
        RibbonPageGroup2.ItemLinks.Add(SendFilesToAdministratorBarButtonItem)
        AddHandler ImportCFDGrid.ValidateFilesGridView.FocusedRowChanged, AddressOf ValidateFilesGridView_FocusedRowChanged
    End Sub

    Private Sub SendResultsProviderBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SendResultsProviderBarButtonItem.ItemClick
        SendResultsToSuppliers(True)
    End Sub

    Private Sub SendFilesToAdministratorBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SendFilesToAdministratorBarButtonItem.ItemClick
        ReSendFilesToAdministrator(True)
    End Sub

    Private ReadOnly Property ValidateFilesGridView As DevExpress.XtraGrid.Views.Grid.GridView
        Get
            Return ImportCFDGrid.ValidateFilesGridView
        End Get
    End Property

    ''' <summary>Relates the validated files to their suppliers; while loading (LoadingFiles), imports them (EnviaAcuseAFacturas).</summary>
    Private Sub LoadFiles()
        ImportSession.LoadSupplierInfo()
        If LoadingFiles Then EnviaAcuseAFacturas()
        ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
    End Sub

    ''' <summary>Shows the result columns of the validation in the grid (or hides them for the general data).</summary>
    Private Sub ShowSummaryPages(ByVal GeneralData As Boolean)
        ImportCFDGrid.ShowValidationColums = Not GeneralData
    End Sub

    ''' <summary>The summary of the list in the status bar: files, valid and invalid ones.</summary>
    Private Sub TopInformationPanel(ByVal Visible As Boolean)
        If ImportTable Is Nothing Then Return
        Dim valid As Integer = ImportTable.Select(String.Format("Estatus >= 3 AND {0} = True", ImportCFDXMLBAL.FieldsNames.VERIFIED)).Length
        Me.SetProgramMessage(String.Format("{0} archivos, {1} válidos, {2} con error", ImportTable.Rows.Count, valid, ImportTable.Rows.Count - valid))
    End Sub

    ''' <summary>Accepts the statuses the validation left in the list and refreshes it.</summary>
    Private Sub ComputeResults()
        ImportSession.Update()
        ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
    End Sub

    ''' <summary>Leaves in the list's rows of the series the status and description that the validation service returned.</summary>
    Private Sub ActualizarEstatusValidacion(ByVal Resultado As DataTable, ByVal Serie As String)
        If Resultado Is Nothing OrElse Resultado.Rows.Count = 0 Then Return
        For Each row As DataRow In ImportTable.Select(String.Format("CFDSerie = '{0}'", If(Serie, String.Empty).Replace("'", "''")))
            row("ESTATUS") = Resultado.Rows(0)("ESTATUS")
            row("ESTATUS_DESCRIPCION") = Resultado.Rows(0)("ESTATUS_DESCRIPCION")
        Next
    End Sub

    Private Sub Cerrar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Cerrar.ItemClick
        Me.Close()
    End Sub

End Class
