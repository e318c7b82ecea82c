Imports DevExpress.XtraBars

Partial Class xFEC610114

    ''' <summary>The file list of the screen: the designer's import grid, which its parts name in several ways.</summary>
    Friend WithEvents ValidatedFilesGridControl As XtraImportCFDGrid
    Private ImportGridControl As XtraImportCFDGrid
    ''' <summary>The status filter and the import folder: the designer's filter and search fields.</summary>
    Friend WithEvents TipoComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ImportStatusComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ImportDirectoryTextEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents ImportPathTextEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents btn_StartProcess As BarButtonItem
    Friend WithEvents AprobarArchivosBarButtonItem As BarButtonItem
    Friend WithEvents TimbrarBBCButton As BarButtonItem
    Friend WithEvents RemoveAllItemsBarButtonItem As BarButtonItem
    Friend WithEvents VerXMLBarButtonItem As BarButtonItem
    Friend WithEvents ImprimirBarButtonItem As BarButtonItem
    Friend WithEvents CancelarBarButtonItem As BarButtonItem
    Private ReadFilesRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private ProgressPanel1 As Control
    Private mGridSplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>The PDF of a CFDI beside its XML ({0}: the path without extension) and the message when it is missing.</summary>
    Private Const RsFileExistis As String = "{0}.pdf"
    Private Const RsValidFiles As String = "El comprobante requiere su representación impresa"

    Private Sub BindControls()
        XtraImportCFDGrid1 = ImportCFDGrid1 : ValidatedFilesGridControl = ImportCFDGrid1 : ImportGridControl = ImportCFDGrid1
        gv_Grid = ImportCFDGrid1 : ImportCFDXtraGrid = ImportCFDGrid1 : mUCImportCFDGrid = ImportCFDGrid1 : product_GridView = ImportCFDGrid1 : ImportCFDGrid = ImportCFDGrid1
        TipoComboBoxEdit = FiltersComboBoxEdit : ImportStatusComboBoxEdit = FiltersComboBoxEdit
        ImportDirectoryTextEdit = SearchCFDsButtonEdit : ImportPathTextEdit = SearchCFDsButtonEdit
        XtraProgressControl = XtraProgressBar1 : ProgressPanel1 = XtraProgressBar1
        MainSplashScreenManager = SplashScreenManager1 : mGridSplashScreenManager = SplashScreenManager1
        btn_Process = ImportBarButtonItem : btn_StartProcess = ImportBarButtonItem
        ReadFilesRibbonPageGroup = RibbonPageGroup3 : AprobarArchivosBarButtonItem = CloneTaxFormatBarButtonItem
        TimbrarBBCButton = ReceiveInvoiceBarButtonItem : RemoveAllItemsBarButtonItem = ReportValidationsBarButtonItem
        VerXMLBarButtonItem = ReprintFormatBarButtonItem : ImprimirBarButtonItem = PrintListBarButtonItem : CancelarBarButtonItem = SendMailBarButtonItem
    End Sub

    Private ReadOnly Property SplashScreenManagerPresentationBase As DevExpress.XtraSplashScreen.SplashScreenManager
        Get
            Return SplashScreenManager1
        End Get
    End Property

    ''' <summary>Reads the validated files into the project: the import of each one (ImportData).</summary>
    Private Sub ReadFiles()
        ImportData()
    End Sub

    Private Sub SendEmailsToSuppliers(ByVal ShowResult As Boolean)
        MandarResultaDos(ShowResult)
    End Sub

    Private Sub SendResultEmail(ByVal ShowResult As Boolean)
        MandarResultado(ShowResult)
    End Sub

    ''' <summary>An unattended run reports in the event log what a user would be shown.</summary>
    Private Sub ShowMessage(ByVal Message As String)
        PutInEvent(Message)
    End Sub

    Private Sub PutInEvent(ByVal Message As String)
        SetProgramMessage(Message)
        LORVAVEX.PROCNASA.BusinessLayer.CLS_EventLog.WriteToEventLog(Message, Me.Name, EventLogEntryType.Error, "Facturak")
    End Sub

    ''' <summary>Leaves in the list's rows of that SAT state whether the validation service accepted them and why not.</summary>
    Private Sub ProcessValidationReply(ByVal Reply As DataTable, ByVal Estado As String)
        If Reply Is Nothing OrElse Reply.Rows.Count = 0 Then Return
        For Each row As DataRow In Products_DataTable.Select(String.Format("Estado = '{0}'", If(Estado, String.Empty).Replace("'", "''")))
            row("IsValidated") = Reply.Rows(0)("IsValidated")
            row("reasonError") = Reply.Rows(0)("reasonError")
        Next
    End Sub

End Class
