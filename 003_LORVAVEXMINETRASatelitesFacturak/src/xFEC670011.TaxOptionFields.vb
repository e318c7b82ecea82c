' Declares the ribbon, layout and editor controls of a form that derives from
' eBookGeneralRibbonForm, with no logic of its own. Every field is Friend WithEvents, so methods
' of the class can handle the controls' events through Handles clauses, and assigning a new
' control to a field moves those handlers onto it. The Imports make the DevExpress layout and
' editor namespaces and the project's Funciones namespace available, although each declaration
' here uses a fully qualified type name.
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports LORVAVEX.MINETRA.Funciones

Partial Public Class xFEC670011
    Inherits Global.LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' A ribbon bar button, which raises ItemClick when the user presses it.
    ''' </summary>
    Friend WithEvents barToolItemSearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents NewRibbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents NewRibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    ''' <summary>
    ''' A DefaultLookAndFeel component applies its skin settings to every DevExpress control that
    ''' uses the default look and feel, not only to this form.
    ''' </summary>
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents ImageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' The LayoutControl positions the editors. Each editor is placed through a LayoutControlItem,
    ''' and the groups nest those items.
    ''' </summary>
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ComboBoxEdit2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlGroup4 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ceRetención As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' SpinEdit exposes a numeric Value, unlike the TextEdit fields further down, whose Text is a
    ''' string that must be parsed before use.
    ''' </summary>
    Friend WithEvents spiRetención As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents cmdRetención As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ceTraslado As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cancelCFDI As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents SimpleLabelItem1 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents pesos As DevExpress.XtraEditors.TextEdit
    Friend WithEvents IVA0 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents IVA As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DescripciónGravado As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Pais As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' This field is a layout label item, not an editor, so it carries text but holds no input
    ''' value.
    ''' </summary>
    Friend WithEvents lblTasaOCuota As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents lblTipoDeEntidad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Pais_Origen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Pais_Destino As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblFoliosInformación As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Número_de_Exportación As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents IdentificadorIEPS As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ceExportación As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents numDíasVenciminetoPrevio As DevExpress.XtraEditors.SpinEdit
    ''' <summary>
    ''' ButtonEdit fields raise ButtonClick for their embedded buttons, separately from changes to
    ''' the text.
    ''' </summary>
    Friend WithEvents cmdAddCuentas As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents Carg As DevExpress.XtraEditors.ButtonEdit
#End Region


End Class
