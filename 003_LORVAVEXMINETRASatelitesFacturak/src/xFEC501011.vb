' Declares the controls and working state of a ribbon form built on eBookGeneralRibbonForm.
' Editors, labels, group boxes, ribbon pages, an image collection and an error provider sit beside
' business-layer and entity objects, numeric and text accumulators, and flags. The constructor
' only calls InitializeComponent, so every other field keeps the value its declaration gives it
' until other code of the class changes it.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports DevExpress.XtraEditors
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC501011

    Inherits eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Control fields are Private, so only code of this class, in any of its partial files, can
    ''' reach them.
    ''' </summary>
    Private lblCustomer As System.Windows.Forms.Label
    Private txtCustomer As DevExpress.XtraEditors.TextEdit
    Private txtSUCCLIE As DevExpress.XtraEditors.TextEdit
    Private btnSUCCLIE As DevExpress.XtraEditors.ButtonEdit
    Private lblAddressee As System.Windows.Forms.Label
    Private lblGuide As System.Windows.Forms.Label
    Private lblSerie As System.Windows.Forms.Label
    Private grpDatDoc As DevExpress.XtraEditors.GroupControl
    Private grpDatTrans As System.Windows.Forms.GroupBox
    Private grpDatCte As System.Windows.Forms.GroupBox
    Private lblRegFed As System.Windows.Forms.Label
    Private lblEmail As System.Windows.Forms.Label
    Private lblTelefono As System.Windows.Forms.Label
    Private txtEmail As DevExpress.XtraEditors.TextEdit
    Private txtTelefono As DevExpress.XtraEditors.TextEdit
    Private txtRegFed As DevExpress.XtraEditors.TextEdit
    Private btnAgregar As DevExpress.XtraBars.BarButtonItem
    Private imgSeleccionar16 As DevExpress.Utils.ImageCollection
    Private rpsBITACO As DevExpress.XtraBars.Ribbon.RibbonPage
    Private grpInicio As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private rpgBitacora As DevExpress.XtraBars.Ribbon.RibbonPage
    Private epdError As System.Windows.Forms.ErrorProvider
    Private grpDatRef As System.Windows.Forms.GroupBox
    Private lblREFPRIVADOIND As System.Windows.Forms.Label
    Private btnREFPRIVADOIND As DevExpress.XtraEditors.ButtonEdit
    Private txtREFPRIVADOIND_NOM As DevExpress.XtraEditors.TextEdit
    Private lblDOCREFFIS As System.Windows.Forms.Label
    Private btnDOCREFFIS As DevExpress.XtraEditors.ButtonEdit
    Private lblTERCERO As System.Windows.Forms.Label
    Private btnTERCERO As DevExpress.XtraEditors.ButtonEdit
    Private lblCONREFFIS As System.Windows.Forms.Label
    Private lblORD_ENTCLIENTE As System.Windows.Forms.Label
    Private btnORD_ENTCLIENTE As DevExpress.XtraEditors.ButtonEdit
    Private txtORD_ENTCLIENTE As DevExpress.XtraEditors.TextEdit
    Private grpDatAdd As System.Windows.Forms.GroupBox
    Private txtVal04 As DevExpress.XtraEditors.TextEdit
    Private lblVal04 As System.Windows.Forms.Label
    Private txtVal03 As DevExpress.XtraEditors.TextEdit
    Private lblVal03 As System.Windows.Forms.Label
    Private chkIeps As DevExpress.XtraEditors.CheckEdit
    Private txtObitEfac As DevExpress.XtraEditors.TextEdit
    Private lblObiEfac As System.Windows.Forms.Label
    Private txtFcrDocumento As DevExpress.XtraEditors.TextEdit
    Private lblFcrDocumento As System.Windows.Forms.Label
    Private txtDoctEfac As DevExpress.XtraEditors.TextEdit
    Private lblDoctEfac As System.Windows.Forms.Label
    Private chkBenif As DevExpress.XtraEditors.CheckEdit
    Private txtCirculacion As DevExpress.XtraEditors.TextEdit
    Private btnCirculacion As DevExpress.XtraEditors.ButtonEdit
    Private lblCirculacion As System.Windows.Forms.Label
    Private txtCongreso As DevExpress.XtraEditors.TextEdit
    Private lblCongreso As System.Windows.Forms.Label
    Private txtNumero As DevExpress.XtraEditors.TextEdit
    Private lblNumero As System.Windows.Forms.Label
    Private lblNomEven As System.Windows.Forms.Label
    Private btnNomEven As DevExpress.XtraEditors.ButtonEdit

    ''' <summary>
    ''' PredefinedFilter is Protected, unlike the fields around it, so forms derived from this one
    ''' can set or read it.
    ''' </summary>
    Protected PredefinedFilter As String = String.Empty
    ''' <summary>
    ''' A Dim field at class level is Private, and both flags start True instead of the Boolean
    ''' default of False.
    ''' </summary>
    Dim EditIsNothing As Boolean = True
    Dim ImgIsNothing As Boolean = True

    ''' <summary>
    ''' These txt and btn names hold Double values, not controls, and each starts at 0.0.
    ''' </summary>
    Dim txtCapCtaInd As Double = 0.0
    Dim txtMonMoneda As Double = 0.0
    Dim txtCosto As Double = 0.0
    Dim txtRedondeo As Double = 0.0
    Dim btnContenidoDocFis As Double = 0.0
    ''' <summary>
    ''' cmbSerie is a ButtonEdit declared with Dim, so it is Private like the control fields above.
    ''' </summary>
    Dim cmbSerie As DevExpress.XtraEditors.ButtonEdit
    Dim impTotalPartidas As Double = 0.0
    ''' <summary>
    ''' The total appears twice: impTotalPartidas as a Double and txtTotalPartidas as a String.
    ''' </summary>
    Dim txtTotalPartidas As String = String.Empty

    ''' <summary>
    ''' Business-layer objects and entity records come in ox and xr pairs. None is assigned here, so
    ''' each starts as Nothing and must be assigned before any member is called on it.
    ''' </summary>
    Dim oxCliente As CLS_ClienteBAL
    Dim xrCliente As CLS_ClienteInfo
    Dim oxSucursal As LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SucursalBAL
    Dim xrSucursal As CLS_SurcursalInfo
    Dim oxOperacion As CLS_OperacionBAL
    Dim xrOperacion As CLS_OperacionInfo
    Dim oxSerie As LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieBAL
    Dim xrSerie As CLS_SerieInfo
    Dim xrOperDetalle As CLS_OperacionDetalleInfo
    ''' <summary>
    ''' Protected so derived forms can reach the book record, the Bitacora object and the book
    ''' document. All three start as Nothing.
    ''' </summary>
    Protected m_objBook As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_BookInfo
    Protected BitacoraBAL As LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_Bitacora
    ''' <summary>
    ''' Integer fields default to 0 until assigned.
    ''' </summary>
    Private lintEstado As Integer
    Private lintSinFecha As Integer

    ''' <summary>
    ''' lblnSeguridad starts False.
    ''' </summary>
    Private lblnSeguridad As Boolean = False
    Protected m_BookDoc As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document
    ''' <summary>
    ''' Numero defaults to 0.
    ''' </summary>
    Private Numero As Integer

    ''' <summary>
    ''' By designer convention, further setup belongs after InitializeComponent, once the controls
    ''' it builds exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
