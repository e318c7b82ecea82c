' Holds the designer-side half of a ribbon form derived from eBookGeneralRibbonForm. It declares
' the form's controls: a grid with a banded view and its columns, ribbon buttons, groups and edit
' items, repository editors, a progress control and a splash screen manager. It also declares a
' few plain state fields. The constructor builds the controls through InitializeComponent, and
' Dispose releases the components container before passing control to the base class.
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.WinForms
Imports LORVAVEX.MINETRA.WinForms
Imports System.ComponentModel

Namespace Forms

    <Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Public Class xFEC840011
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

        ''' <summary>
        ''' Container that Dispose releases when disposing is True; it may be Nothing, which Dispose
        ''' checks before using it.
        ''' </summary>
        Private components As IContainer
        Private grdOpcions As DevExpress.XtraGrid.GridControl
        Private cmbStatus As RepositoryItemComboBox
        Private barNew As BarButtonItem
        Private barEdit As BarButtonItem
        Private barDelete As BarButtonItem
        ''' <summary>
        ''' Banded view whose column fields are declared below as BandedGridColumn instances.
        ''' </summary>
        Private gvOpcions As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
        Private colCODIGO As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private COLCOMENTARIO As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private colTipoReferencia As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private colUsoCFDI As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private colPeriodicidad As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private colAduana As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private colSICTConcepto As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private colEMPRESA As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private colFACTURACION As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private barCommand As BarButtonItem
        Private repIdentifier As RepositoryItemLookUpEdit
        Private barExec As BarButtonItem
        Private barCancelAll As BarButtonItem
        Private barSelect As BarButtonItem
        Private barClean As BarButtonItem
        Private ribbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Private gridBandedColumn1 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private colREGIMEN As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Private colCLAVE As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        ''' <summary>
        ''' Two repository editors declared with different types: repReg is a popup memo editor and
        ''' repClv an MRU editor.
        ''' </summary>
        Private repReg As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
        Private repClv As DevExpress.XtraEditors.Repository.RepositoryItemMRUEdit
        Private ribbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Private barTraslados As DevExpress.XtraBars.BarButtonItem
        Private barTrasladosDoc As DevExpress.XtraBars.BarEditItem
        ''' <summary>
        ''' Date editors; barTrasladosDoc and barRetDoc are BarEditItem fields that can carry them
        ''' in the ribbon.
        ''' </summary>
        Private repTraslDoc As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
        Private barRetDoc As DevExpress.XtraBars.BarEditItem
        Private repRetDoc As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
        Private ribbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Private barFecha As DevExpress.XtraBars.BarButtonItem
        Private XtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
        Private repPopupContainer1 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Private repTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Private repMemoEx1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
        Private repMemo1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
        Private repPopupContainer2 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Private repRichText1 As DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit
        Private repPopupContainer3 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Private barEditItem2 As DevExpress.XtraBars.BarEditItem
        Private repPopupContainer4 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Private repTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Private SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
        ''' <summary>
        ''' Despite the grd prefix, this field is typed as CLS_BookDataset, not as a grid control.
        ''' </summary>
        Private grdComprobantes As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
        ''' <summary>
        ''' Check-mark selection helper typed for banded grids.
        ''' </summary>
        Private grdBandSelection1 As LORVAVEX.MINETRA.WinForms.Common.GridBandedCheckMarksSelection
        Private Conmmand As String = String.Format("", Environment.CurrentDirectory, "")
        ''' <summary>
        ''' ID starts at 0 and sName as String.Empty until other code assigns them.
        ''' </summary>
        Private ID As Integer = 0
        Private sName As String = String.Empty
        Private ctrlFacFija As CTRL_FacFija
        Private ctrlReemplazar As CTRL_ReemplazarTexto
        ''' <summary>
        ''' Starts False; nothing in this part of the class changes it.
        ''' </summary>
        Private bReadOnly As Boolean = False

        ''' <summary>
        ''' InitializeComponent has to run before any control field is touched, because until then
        ''' every one of them is Nothing.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' DebuggerNonUserCode makes the debugger step over this method rather than into it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' AndAlso short-circuits, so components.Dispose is skipped when the container was
            ' never created. When disposing is False, the call comes from a finalizer and managed
            ' objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            ' Runs on both paths so the base form always releases its own resources.
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
