' Declares the fields for the controls and components of a ribbon form that inherits from
' eBookGeneralRibbonForm. The fields cover ribbon buttons, a ribbon page and its groups, layout
' items, editors, a file grid and cached report instances. Each field is declared WithEvents, so
' methods of the class can attach to that control's events through Handles clauses.
Imports LORVAVEX.MINETRA.WinForms
Partial Public Class xFEC610015
    Inherits eBookGeneralRibbonForm

#Region " Private components "

    ''' <summary>
    ''' Each bbi field is a DevExpress ribbon bar button, and its click is reachable through
    ''' WithEvents.
    ''' </summary>
    Friend WithEvents bbiImportXML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiReview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPrintList As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiImportXMLFromACH As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiImportXMLFromACHPagosFacturas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiImportXMLFromFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgImportationGeneral As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' ImageCollection is the DevExpress container that supplies images to other controls by index.
    ''' </summary>
    Friend WithEvents ilsLarge As DevExpress.Utils.ImageCollection
    ''' <summary>
    ''' DefaultLookAndFeel is the DevExpress component that sets the default skin for the
    ''' application's controls.
    ''' </summary>
    Friend WithEvents dlf1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents bbiXMLSetReadDate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiXMLClearReadDate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiGeneralSummary As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents layButtonsPanel As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents xgdFileList As eFacturasWinForms.XtraImportCFDGrid
    Friend WithEvents sbXMLSetReadDate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbImport As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents uctNewFolder As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents eqiText As DevExpress.XtraLayout.SimpleSeparator
    ''' <summary>
    ''' Unlike the Friend fields, this combo box and RibbonPageGeneral are Public, so code outside
    ''' the assembly can also reach them.
    ''' </summary>
    Public WithEvents ImportDirectionComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Public WithEvents RibbonPageGeneral As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgGeneralOutcomes As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgGeneralIncomes As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' Seven separate fields of this report type are declared, numbered 9 through 15, and each one
    ''' holds its own instance.
    ''' </summary>
    Friend WithEvents CachedRpt_Fctrk_CFDsListado9 As eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado10 As eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado11 As eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado12 As eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado13 As eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado14 As eFacturasWinForms.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents bbiGeneralHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CachedRpt_Fctrk_CFDsListado15 As eFacturasWinForms.CachedRpt_Fctrk_CFDsListado

#End Region

End Class
