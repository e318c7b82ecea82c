Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms

Partial Public Class xFEC540011

    ' The controls the code reads, under the names its parts use: the invoices' grid and its view, the year and
    ' month of the period, the progress control, the search button and the ribbon's buttons.
    Private ReadOnly Property gridControl As DevExpress.XtraGrid.GridControl
        Get
            Return LookUpEdit
        End Get
    End Property
    Private ReadOnly Property grdcntrlPrincipal As DevExpress.XtraGrid.GridControl
        Get
            Return LookUpEdit
        End Get
    End Property
    Private ReadOnly Property InvoicesGridView As GridView
        Get
            Return GridView1
        End Get
    End Property
    Private ReadOnly Property ViewInvoices_GridView As GridView
        Get
            Return GridView1
        End Get
    End Property
    Private ReadOnly Property grdDataView As GridView
        Get
            Return GridView1
        End Get
    End Property
    Private ReadOnly Property AnioSpinEdit As DevExpress.XtraEditors.SpinEdit
        Get
            Return numAno
        End Get
    End Property
    Private ReadOnly Property grpEjercicio As DevExpress.XtraEditors.SpinEdit
        Get
            Return numAno
        End Get
    End Property
    Private ReadOnly Property cTE_YEAR As DevExpress.XtraEditors.SpinEdit
        Get
            Return numAno
        End Get
    End Property
    Private ReadOnly Property PeriodoComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
        Get
            Return cboReporte
        End Get
    End Property
    Private ReadOnly Property cbPeriodo As DevExpress.XtraEditors.ComboBoxEdit
        Get
            Return cboReporte
        End Get
    End Property
    ' The month of the period as its number (the designer's period editor holds the month's name).
    Private ReadOnly mMonth As New DevExpress.XtraEditors.TextEdit
    Private ReadOnly Property cTE_MONTH As DevExpress.XtraEditors.TextEdit
        Get
            mMonth.Text = LeadingCero(cboReporte.Text)
            Return mMonth
        End Get
    End Property
    Private ReadOnly Property SplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager
        Get
            Return SplashScreenManager1
        End Get
    End Property
    Private ReadOnly Property rgReSendByEmail As XtraProgressControl
        Get
            Return xtraProgressControl1
        End Get
    End Property
    Private ReadOnly Property txtGridInfo As DevExpress.XtraSplashScreen.SplashScreenManager
        Get
            Return SplashScreenManager1
        End Get
    End Property
    Private ReadOnly Property btn_Buscar As DevExpress.XtraEditors.SimpleButton
        Get
            Return sbnContinuar
        End Get
    End Property
    Private ReadOnly Property bbtnRefrescarBarStaticItem As BarButtonItem
        Get
            Return bbtActualizar
        End Get
    End Property
    Private ReadOnly Property bbiRefrescarProvBarStaticItem As BarButtonItem
        Get
            Return bbtActualizar
        End Get
    End Property
    Private ReadOnly Property btnModeNone As BarButtonItem
        Get
            Return bbtActualizar
        End Get
    End Property
    Private ReadOnly Property xFER080010_ITEM As BarButtonItem
        Get
            Return bbtActualizar
        End Get
    End Property
    Private ReadOnly Property AdministracionCatalogosBarButtonItem As BarButtonItem
        Get
            Return bbtProductosSatServiciosEspecifico
        End Get
    End Property
    Private ReadOnly Property ViewPDFBarButtonItem As BarButtonItem
        Get
            Return bbtMostrar
        End Get
    End Property
    Private ReadOnly Property grcFolioSerie As DevExpress.XtraGrid.Columns.GridColumn
        Get
            Return dgcCFDDocumentoSerie1
        End Get
    End Property
    Private ReadOnly Property grcFolioFolio As DevExpress.XtraGrid.Columns.GridColumn
        Get
            Return dgcCFDDocumentoFolio1
        End Get
    End Property

    ' The columns the code reads by field name (the sent and SAT-cancelled marks under the list's names), the cancellation
    ' reasons' editor and the version editor that the
    ' designer never created.
    Friend WithEvents colCFUUID As New DevExpress.XtraGrid.Columns.GridColumn With {.FieldName = "UUID"}
    Friend WithEvents colMailSent As New DevExpress.XtraGrid.Columns.GridColumn With {.FieldName = "isSent"}
    Friend WithEvents colMailSentSAT As New DevExpress.XtraGrid.Columns.GridColumn With {.FieldName = "isCancelledSAT"}
    Friend WithEvents riCPMotivoCancelacionLookUp As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents txtVersion As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents riVersionLookup As New DevExpress.XtraEditors.LookUpEdit

    ' The rows checked in the grid, under the name the parts use.
    Private ReadOnly Property grdComprobantes As GridCheckMarksSelection
        Get
            Return mGridCheckMarks
        End Get
    End Property

    ' Hidden names of the code, declared with the plainest body their calls imply.
    Private Function m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQa() As Object
        Return Nothing
    End Function
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQb As New Control
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQc As New Control
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQd As New Control
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQe As New Control
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQg As New Control
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQi As New Control
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQv As New Control
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQw As New Control
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQx As New Control
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQy As New Control
    Private m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQq As New BarButtonItem

    ' The texts, names and keys the parts use.
    Private Const MSG_ERROR As String = "Error"
    Private Const MSG_CONFIRMATION As String = "Confirmación"
    Private Const NEW_LINE As String = vbCrLf
    Private Const MESSAGE_LOADING_DATA As String = "Cargando datos..."
    Private Const MESSAGE_LOADING_PROCESS_DATA As String = "Procesando datos..."
    Private Const DS_COMPROBANTES_PRINCIPAL As String = "Comprobantes"
    ' The relation the grid's detail level shows (its RelationName).
    Private Const DREL_COMPROBANTES_PAGOS As String = "Ver"

    ' The product's code, as CHKNET elsewhere: it names neither project of FindProjectSinfGuardata, so the list takes the
    ' accounting project's database found by the configuration.
    Private NotInheritable Class ProductCodes
        Public Const PROYECTO_CFDI_FACTURAS_GUARDATA As String = "CFDI_FACTURAS_GUARDATA"
    End Class

    ''' <summary>The book of this screen's module and the project variables of the month and year its copies take.</summary>
    Private NotInheritable Class MOD_eBookVariables
        Public Const ModuleId As String = "xFEC540011"
        Public Const ModeDefault As String = "MesCopia"
        Public Const VAR_YEAR_COPY As String = "AnioCopia"
    End Class

    Private NotInheritable Class Constantes
        Public Const AQ_CONTABILIZACION As String = "CONTABILIZACION"
        Public Const CF As String = "CF"
    End Class

    Private NotInheritable Class CLS_InvoicesInfo
        Public NotInheritable Class RecordCol
            Public Const Email As String = "Email"
        End Class
    End Class

    Private NotInheritable Class DataRepository
        Public NotInheritable Class vFacturasEnviadasInfo
            Public NotInheritable Class RecordCol
                Public Const ComprobanteId As String = "ComprobanteId"
                Public Const ComprobanteBookId As String = "ComprobanteBookId"
                Public Const SerieStr As String = "Serie"
            End Class
        End Class
        Public NotInheritable Class xParamProyectosInfo
            Public NotInheritable Class Campos
                Public Const cp_ProyectoContableSinf As String = "SINF"
                Public Const cp_ProyectoGuardata As String = "GUARDATA"
            End Class
        End Class
    End Class

    ''' <summary>The month number of a period's name or number, as two digits.</summary>
    Private Function LeadingCero(ByVal Periodo As String) As String
        Dim iMes As Integer = Array.IndexOf(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.MonthNames, Periodo) + 1
        If iMes = 0 Then iMes = Array.FindIndex(cboReporte.Properties.Items.Cast(Of Object).ToArray(), Function(o) String.Compare(CStr(o), Periodo, True) = 0) + 1
        If iMes = 0 AndAlso IsNumeric(Periodo) Then iMes = CInt(Periodo)
        Return iMes.ToString("00")
    End Function

    ''' <summary>The program runs on the desktop, never as a web page.</summary>
    Private Function EsWEB() As Boolean
        Return False
    End Function

    Private Sub WebShowMessageAndCancel()
        MessageBox.Show("Esta opción no está disponible en la versión web.")
    End Sub

    ''' <summary>Sends the checked documents by e-mail to their addressees.</summary>
    Private Sub _Enviar_Proveedor()
        mInvoices.ReSendByEmail(grdComprobantes, xtraProgressControl1)
    End Sub

    ''' <summary>The selection and invoice routines of every part, and the operation filter (none).</summary>
    Private Sub ItemIniciar_Click()
        If gTipoOperacion Is Nothing Then gTipoOperacion = String.Empty
        mInvoices = New CLS_Invoices()
        pkGrid = mGridCheckMarks : objGrid = mGridCheckMarks : Selecciones = mGridCheckMarks : GridCheckMarksSelection1 = mGridCheckMarks : _Selection = mGridCheckMarks
        objInvoices = mInvoices : mFacturas = mInvoices
    End Sub

    Private Sub IniciarDatasourcesEntidades()
        InitCancelReasonsCombos()
    End Sub

    ''' <summary>The rows' colours by payment complement and status.</summary>
    Private Sub ItemAplicarFiltro_Click()
        AddHandler GridView1.RowStyle, AddressOf InvoicesRowStyle
    End Sub

    Private Sub ItemRestaurarConfiguracion_Click()
        SetVisualControls()
    End Sub

    ''' <summary>The ribbon's buttons and the search button, each wired to its handler.</summary>
    Private Sub IniciarControles()
        ' The designer's columns show the list's fields: folio fiscal, folio, client and date.
        dgcCFDDocumentoFolioMaterializado.FieldName = "UUID" : dgcCFDDocumentoFolio1.FieldName = "FolioNumber"
        dgcCFDDocumentoReceptorRazonSocial1.FieldName = "ReceptorName" : dgcCFDDocumentoFecha1.FieldName = "InvoiceDate"
        AddHandler bbtActualizar.ItemClick, AddressOf btnView_ItemClick
        AddHandler sbnContinuar.Click, AddressOf btnView_ItemClick
        AddHandler rbiImprimirFactura.ItemClick, AddressOf RibbonPageGroup2_ItemClick
        AddHandler bbtMostrar.ItemClick, AddressOf RibbonPageGroup3_ItemClick
        AddHandler bbtEnviarCorreo.ItemClick, AddressOf RibbonPageGroup5_ItemClick
        AddHandler bbtFacturaEstandarAgregarEditar.ItemClick, AddressOf btn_Duplicar_ItemClick
        AddHandler bbtFiltrosAgregar.ItemClick, AddressOf Ribbon_ShowFindPanel
        AddHandler bbtDescargarReporte.ItemClick, AddressOf ExportXMLFile
        AddHandler bbtDescargarExcel.ItemClick, AddressOf CustomizeExportFileToolStripButton2_ItemClick
        AddHandler bbtReportesFacturaExcel.ItemClick, AddressOf RibbonPageGroup1_ItemClick
        AddHandler bbtItem1.ItemClick, AddressOf OpenMoreModules_ItemClick
        AddHandler bbtSalir.ItemClick, Sub() Close()
        ' The routines the designer's ribbon has no button for, in a group of their own.
        Dim Group As New DevExpress.XtraBars.Ribbon.RibbonPageGroup("Comprobante")
        RibbonPage1.Groups.Add(Group)
        RibbonButton(Group, "Cancelar", AddressOf rgCancel_ItemClick)
        RibbonButton(Group, "Verificar estatus SAT", Sub() VerificarEstatusSAT())
        RibbonButton(Group, "Exportar PDF", AddressOf ExportPDFFile)
        RibbonButton(Group, "Exportar Word", AddressOf ExportWordFile)
        RibbonButton(Group, "Addenda", AddressOf AddAddenda)
        RibbonButton(Group, "Ver acuse", AddressOf ShowAcuse_ItemClick)
        RibbonButton(Group, "Enviar a Guardata", AddressOf btnSendEmittedToGuardata_ItemClick)
        RibbonButton(Group, "Corrección fiscal", AddressOf btnCorreccionFiscal_ItemClick)
        RibbonButton(Group, "Revisar UUID", AddressOf xFER050011_ITEM_ITEMClick)
    End Sub

    Private Sub RibbonButton(ByVal Group As DevExpress.XtraBars.Ribbon.RibbonPageGroup, ByVal Caption As String, ByVal Handler As ItemClickEventHandler)
        Dim Button As New BarButtonItem() With {.Caption = Caption}
        Me.RibbonControl.Items.Add(Button)
        Group.ItemLinks.Add(Button)
        AddHandler Button.ItemClick, Handler
    End Sub

End Class
