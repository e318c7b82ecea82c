Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.Facturak
Imports LORVAVEX.MINETRA.WinForms

Partial Public Class xFEC570010

    ' The controls the code reads, under the names its parts use.
    Friend WithEvents gridInvoices As DevExpress.XtraGrid.GridControl
    Friend WithEvents txtRFCClient As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cboSerie As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' InitializeComponent stores this same button in SimpleButton1, SimpleButtonConsultar and
    ''' btnConsulta, so all four names reach one control and its single Click handler,
    ''' btnSearch_Click, which Me_Load also fires through PerformClick.
    ''' </summary>
    Friend WithEvents btnSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonConsultar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConsulta As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Set to GridView1 itself, so the layout saved on closing, the restored layout and the check
    ''' marks of workingGrid all act on one view.
    ''' </summary>
    Friend WithEvents Grl_DxLayout As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnCancelarDocumento As BarButtonItem
    ''' <summary>
    ''' These five are created without being added to the ribbon's items or any group, so changes to
    ''' them never show on screen.
    ''' </summary>
    Friend WithEvents btnClonarDocumento As BarButtonItem
    Friend WithEvents btnAutorizarODesautorizarDocumentos As BarButtonItem
    Friend WithEvents btnVistaPrevia As BarButtonItem
    Friend WithEvents btnAsignarFolio As BarButtonItem
    Friend WithEvents btnGuardarDocumento As BarButtonItem
    Friend WithEvents btnGenerarFacturaGlobal As BarButtonItem
    ''' <summary>
    ''' InitializeComponent adds this group to the page but gives it no buttons.
    ''' </summary>
    Friend WithEvents rpgFacturaGlobal As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgEnviarCliente As DevExpress.XtraBars.Ribbon.RibbonPageGroup

    ''' <summary>The kinds of project whose connection FindProjectSinfGuardata returns, and the IsCancelled text of a cancelled payment's CFDI.</summary>
    Private NotInheritable Class Constantes
        Public Const GENERAL_CONFIG_PROJECTO_SINF As String = "SINF"
        Public Const GENERAL_CONFIG_PROJECTO_GUARDATA As String = "GUARDATA"
        Public Const STATUS_PAGO_CANCELADO As String = "True"
    End Class

    ' The steps the list's load reports, as the screen's callback applies them.
    Private Const _stepProcessingData As String = eResponseStep.ProgressControl
    Private Const _stepProcessingTable As String = eResponseStep.SetDatasource
    Private Const _stepEndListProcessedCustomError As String = eResponseStep.ExecuteFinish
    Private Const _stepProcessedGridDataAsync As String = eResponseStep.EndingProgressControl
    Private Const _stepProcessedWriteCacheData As String = eResponseStep.ProgressMessage
    Private Const _stepLProcessedoadGridDataAsync As String = eResponseStep.LockControls

    ' The columns of the comprobantes and series, and the tables of the list.
    Private Const _ID As String = "UUID"
    ''' <summary>
    ''' WithListColumns computes the Serie column from this source column.
    ''' </summary>
    Private Const __complementoPago_serie As String = "FolioSeries"
    Private Const _total_colName As String = "Total"
    Private Const __subTotal_colName As String = "SubTotal"
    Private Const __impTrasl_colName As String = "IVA"
    Private Const ___SERIE As String = "Serie"
    Private Const ___STRING As String = "System.String"
    Private Const __ESTATUSCANCELACION As String = "EstatusCancelacion"
    Private Const _StatusCancelacion_Form As String = "TextoEstatusCancelacion"
    Private Const _MyTable As String = "Comprobantes"
    Private Const _DetailTable As String = "Pagos"
    Private Const _LISTACFDComplementoPAGO As String = "ListaCFDComplementoPago"
    ''' <summary>
    ''' Resolves through Constantes to the SINF project kind.
    ''' </summary>
    Private Const _ProjectInfo_Ebook_DatabaseName As String = Constantes.GENERAL_CONFIG_PROJECTO_SINF

    ' The texts of the screen.
    Private Const _strProcesandoComprobantes As String = "Procesando comprobantes"
    Private Const _strSolicitandoRegistros As String = "Solicitando registros..."
    Private Const _strAgregadaInformacionNeg As String = "Buscando la base de datos de eBook..."
    Private Const _strCreandoColumnasCalculadas As String = "Creando columnas calculadas..."
    Private Const _SeleccioneRegistrosViewPdf As String = "Seleccione el comprobante cuyos complementos de pago desea ver."
    ''' <summary>
    ''' The placeholder takes a verb such as _icVisualizar, giving "Seleccione sólo un registro para
    ''' visualizar."
    ''' </summary>
    Private Const _SeleccioneSoloUnRegistro As String = "Seleccione sólo un registro para {0}."
    Private Const _icVisualizar As String = "visualizar"
    Private Const _AtencionCap As String = "Atención"
    Private Const _debeSeleccionarUnComp As String = "Debe seleccionar un comprobante: {0}"

    ''' <summary>
    ''' The client's RFC and the series with the search button over the invoices' grid, the wait form and progress
    ''' control, and the ribbon's buttons, each wired to its handler.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.Grl_SplashScreen = Me.SplashScreenManager1
        Me.XtraProgressControl1 = New XtraProgressControl()
        Me.xProgControl = Me.XtraProgressControl1
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl() With {.Dock = DockStyle.Fill}
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        Me.GridView1.GridControl = Me.GridControl1
        Me.gridInvoices = Me.GridControl1
        Me.Grl_DxLayout = Me.GridView1
        ' The invoices' fields, beside the check marks that the load adds.
        For Each Field In {({___SERIE, "Serie"}), ({"No. Folio", "Folio"}), ({_ID, "Folio fiscal"}), ({"InvoiceDate", "Fecha"}), ({"ReceptorRFC", "RFC"}),
                           ({"ReceptorName", "Cliente"}), ({__subTotal_colName, "Subtotal"}), ({__impTrasl_colName, "IVA"}), ({_total_colName, "Total"}),
                           ({_StatusCancelacion_Form, "Estatus de cancelación"}), ({"Formato", "Formato"})}
            Me.GridView1.Columns.AddVisible(Field(0), Field(1))
        Next
        AddHandler Me.GridView1.RowStyle, AddressOf GridView_RowStyle

        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl() With {.Dock = DockStyle.Top, .Height = 40}
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl() With {.Text = "RFC del cliente:", .Location = New Point(8, 12)}
        Me.txtRFCClient = New DevExpress.XtraEditors.TextEdit() With {.Name = "txtRFCClient", .Location = New Point(110, 9), .Width = 150}
        Me.TextEdit1 = Me.txtRFCClient
        Me.cboSerie = New DevExpress.XtraEditors.ComboBoxEdit() With {.Name = "cboSerie", .Location = New Point(270, 9), .Width = 80}
        Me.btnSearch = New DevExpress.XtraEditors.SimpleButton() With {.Name = "btnSearch", .Text = "Consultar", .Location = New Point(360, 8)}
        Me.SimpleButton1 = Me.btnSearch
        Me.SimpleButtonConsultar = Me.btnSearch
        Me.btnConsulta = Me.btnSearch
        AddHandler Me.btnSearch.Click, AddressOf btnSearch_Click
        Me.PanelControl1.Controls.AddRange(New Control() {Me.LabelControl1, Me.txtRFCClient, Me.cboSerie, Me.btnSearch})

        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage() With {.Text = "Cuentas por cobrar"}
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup() With {.Text = "Facturas"}
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup() With {.Text = "Pagos"}
        Me.rpgFacturaGlobal = New DevExpress.XtraBars.Ribbon.RibbonPageGroup() With {.Text = "Factura global"}
        Me.rpgEnviarCliente = New DevExpress.XtraBars.Ribbon.RibbonPageGroup() With {.Text = "Enviar al cliente"}
        Me.btnCancelarDocumento = RibbonButton(Me.RibbonPageGroup1, "Cancelar", AddressOf BarButtonCancelar_ItemClick)
        Me.btnVistaPrevia = RibbonButton(Me.RibbonPageGroup1, "Vista previa", AddressOf miPrintPreviewClick)
        RibbonButton(Me.RibbonPageGroup1, "XMLs", AddressOf BarButtonXMLs_ItemClick)
        RibbonButton(Me.RibbonPageGroup1, "Agregar addenda", AddressOf BarButtonAddAddenda_ItemClick)
        RibbonButton(Me.RibbonPageGroup1, "Exportar a Excel", AddressOf BarButtonXLS_ItemClick)
        RibbonButton(Me.RibbonPageGroup1, "Exportar XML", AddressOf BarButtonExportaXML_ItemClick)
        RibbonButton(Me.RibbonPageGroup1, "Exportar PDF", AddressOf BarButtonExportarPDF_ItemClick)
        RibbonButton(Me.rpgEnviarCliente, "Reenviar por correo", AddressOf miReSendEmail_ItemClick)
        RibbonButton(Me.rpgEnviarCliente, "Copias", AddressOf miCopyOperation)
        RibbonButton(Me.RibbonPageGroup2, "Registrar pago", AddressOf BarButtonRegistroPago_ItemClick)
        RibbonButton(Me.RibbonPageGroup2, "Pagar todas", AddressOf btnPagarTodas_ItemClick)
        RibbonButton(Me.RibbonPageGroup2, "Pagar algunas", AddressOf btnPagarAlgunas_ItemClick)
        RibbonButton(Me.RibbonPageGroup2, "Ver complementos de pago", AddressOf ViewComplementoPAGO)
        ' Permissions the screen's permission check also sets, of actions this screen has no button for.
        Me.btnClonarDocumento = New BarButtonItem()
        Me.btnAutorizarODesautorizarDocumentos = New BarButtonItem()
        Me.btnAsignarFolio = New BarButtonItem()
        Me.btnGuardarDocumento = New BarButtonItem()
        Me.btnGenerarFacturaGlobal = New BarButtonItem()
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.rpgEnviarCliente, Me.RibbonPageGroup2, Me.rpgFacturaGlobal})
        Me.RibbonControl.Pages.Add(Me.RibbonPage1)

        Me.ClientPanel.Controls.Add(Me.GridControl1)
        Me.ClientPanel.Controls.Add(Me.PanelControl1)
        Me.Name = "xFEC570010"
        Me.Text = "Facturas emitidas con cuentas por cobrar"
    End Sub

    ''' <summary>A button of the ribbon's group, wired to its handler.</summary>
    Private Function RibbonButton(ByVal Group As DevExpress.XtraBars.Ribbon.RibbonPageGroup, ByVal Caption As String, ByVal Handler As ItemClickEventHandler) As BarButtonItem
        ' Each call makes a new item, so two calls with the same caption give two buttons, each
        ' wired to its own handler.
        Dim Button As New BarButtonItem() With {.Caption = Caption}
        Me.RibbonControl.Items.Add(Button)
        Group.ItemLinks.Add(Button)
        AddHandler Button.ItemClick, Handler
        ' Returned so callers can keep it in a field, as btnCancelarDocumento and btnVistaPrevia
        ' do; the other calls discard it.
        Return Button
    End Function

    ''' <summary>The series of the comprobantes in the series list, for the versions before CFDI 3.3 that list by series.</summary>
    Private Sub InitControls()
        ' Cleared first so that calling this again does not duplicate the series.
        cboSerie.Properties.Items.Clear()
        For Each Row As DataRow In New CLS_SerieBAL().GetSeriesTable().Rows
            ' A DBNull series becomes an empty item, because DBNull.ToString returns an empty
            ' string.
            cboSerie.Properties.Items.Add(Row(___SERIE).ToString().Trim())
        Next
    End Sub

    ''' <summary>The general configuration the list reads, the user's permissions and the groups of the configured version.</summary>
    Private Sub LoadControls()
        ' Loaded only when still Nothing, so a configuration set earlier is reused;
        ' btnSearch_Click later passes this object to the worker thread.
        If gGeneralConfig Is Nothing Then gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
        CheckUserPermissionsOverFacturak()
        RecuperarConfiguracionGeneral()
    End Sub

    ''' <summary>
    ''' The comprobante's number, book, series and folio under the names the screen's actions and CLS_Invoices read them
    ''' from the list's rows, and Formato, empty, which the cancel compares with the folio fiscal to look up its payments first.
    ''' </summary>
    Private Shared Function WithListColumns(ByVal Table As DataTable) As DataTable
        ' A table without NUM_DOC comes back unchanged, with none of the alias columns below.
        If Table Is Nothing OrElse Not Table.Columns.Contains("NUM_DOC") Then Return Table
        For Each ColumnName In {"ComprobanteId", "Comprobante", "IDComprobante"}
            ' These are expression columns, so they are read-only and follow NUM_DOC; for example,
            ' NUM_DOC 125 gives 125 in ComprobanteId, Comprobante and IDComprobante.
            If Not Table.Columns.Contains(ColumnName) Then Table.Columns.Add(ColumnName, GetType(Integer), "NUM_DOC")
        Next
        If Not Table.Columns.Contains("bookid") Then Table.Columns.Add("bookid", GetType(Integer), "CVE_BLOQ")
        ' An expression naming a column the table lacks makes Add throw, so a table with NUM_DOC
        ' must also carry CVE_BLOQ, FolioSeries and FolioNumber unless the target columns already
        ' exist.
        If Not Table.Columns.Contains(___SERIE) Then Table.Columns.Add(___SERIE, GetType(String), __complementoPago_serie)
        If Not Table.Columns.Contains("No. Folio") Then Table.Columns.Add("No. Folio", GetType(String), "FolioNumber")
        ' No expression is set, so every row starts as DBNull until something writes it.
        If Not Table.Columns.Contains("Formato") Then Table.Columns.Add("Formato", GetType(String))
        ' The cancellation marks them in the row it cancels.
        For Each Mark In {New With {.Name = "cancelado", .Source = "IsCancelled"}, New With {.Name = "canceladoSAT", .Source = "IsCancelledSAT"}}
            ' An existing mark is never overwritten, and no mark is made when its source column is
            ' absent.
            If Table.Columns.Contains(Mark.Name) OrElse Not Table.Columns.Contains(Mark.Source) Then Continue For
            Table.Columns.Add(Mark.Name, GetType(Integer))
            For Each Row As DataRow In Table.Rows
                ' IsCancelled True gives 1, while False or DBNull gives 0.
                Row(Mark.Name) = If(Not IsDBNull(Row(Mark.Source)) AndAlso CBool(Row(Mark.Source)), 1, 0)
            Next
        Next
        ' The same table is returned, changed in place.
        Return Table
    End Function

    ''' <summary>The grid's check marks, the invoices and the list's background task, under each name the screen's parts use.</summary>
    Private Sub ShareLoadedObjects()
        ' Every name refers to one GridCheckMarksSelection, so ClearSelection through any of them
        ' clears them all. This must run after Me_Load creates workingGrid, workingInvoices and
        ' obgThreadConfig, or these names would hold Nothing.
        gridSelection = workingGrid
        paymentGridSelection = workingGrid
        _chkGrid = workingGrid
        gridCheckMarks = workingGrid
        invoices = workingInvoices
        ' Receives obgThreadConfig, the task btnSearch_Click runs the load on, not
        ' obgThreadLoadData.
        _BackCallBack = obgThreadConfig
    End Sub

End Class
