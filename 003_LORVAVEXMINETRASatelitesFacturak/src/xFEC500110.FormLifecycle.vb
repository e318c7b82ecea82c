' Runs the form's lifecycle around one grid view. On load it calls LoadEjercicio,
' LoadOperationFields and UpdateOperations, attaches a check-mark selection helper to the grid,
' makes every column filter by substring, then restores the saved grid layout. On closing it saves
' that layout. The new-operation click passes ViewOperation and ViewSeries to a menu action, then
' clears the check marks and refreshes the operations. Marcador is only created in Load, so the
' click handler depends on Load having run first.
Imports System
Imports eFacturasCoreGlobal.ModGlobal
Imports CFDLibGlobal.ModReportes
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSplashScreen
Imports WinFormsGlobal.ModMinetra
Imports WinFormsGlobal.ModGlobal
Imports MinetraLogicGlobal.ModApp
Imports MinetraLogicGlobal.ModMinetra
Imports WinFormsGlobal.xForms
Imports CHKGlobal.LibXmlUtils

Partial Public Class xFEC500110
    Inherits WinForms.eBookGeneralRibbonForm

    Friend WithEvents BNuevaOperacion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BMostrarPendientes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BMostrarAcuses As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BTimbrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bsmCancelar As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BCancelar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BCancelarAcuse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BTimbradoMasivo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BCancelacionMasiva As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bsmFacturas As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BCalculoComisiones As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Private WithEvents SplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents BImportarFactura As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BExportarFacturas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BGenerarConsolidada As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BDesglosarOperacion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BExportarFacturasPPD As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SerieColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OperacionColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioColumn As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Set only in DForm_Load; until then it is Nothing, and BNuevaOperacion_ItemClick would fail
    ''' on it.
    ''' </summary>
    Private Marcador As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection

    Public Property ViewOperation As String
    Public Property ViewSeries As String
    Public Property FieldOperation As String
    ''' <summary>
    ''' A value above zero shows BDesglosarOperacion at load; zero or a negative value leaves that
    ''' button's visibility unchanged.
    ''' </summary>
    Public Property Pedido As Integer

    Private Sub BNuevaOperacion_ItemClick(sender As Object, e As ItemClickEventArgs)
        PerformMenuNuevaOperacionClick(ViewOperation,
                                       ViewSeries)

        ' Clearing before UpdateOperations keeps check marks from carrying over onto the refreshed
        ' rows.
        Marcador.ClearSelection()
        UpdateOperations()
    End Sub

    Private Sub DForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any exception from saving the layout is swallowed, so a layout failure never stops the
        ' form from closing.
        Try
            ModGlobal.SaveDevexpressLayout(Me,
                                           gridViewComprasGenerarFiscales)
        Catch
        End Try
    End Sub

    Private Sub DForm_Load(sender As Object,
                           e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Me.Name

        LoadEjercicio()
        LoadOperationFields()
        UpdateOperations()

        ' Created after UpdateOperations has loaded the data, and before the find panel and
        ' filters are set on the same view.
        Marcador = New LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection(gridViewComprasGenerarFiscales)

        xtraGridComprasGenerarFiscales.Visible = False
        gridViewComprasGenerarFiscales.ShowFindPanel()

        CenterProgessBar()

        ' With no columns the loop runs zero times. Contains matches a substring anywhere, so
        ' typing "12" in a filter row matches "A120".
        For i = 0 To Convert.ToInt32(gridViewComprasGenerarFiscales.Columns.Count) - 1
            gridViewComprasGenerarFiscales.Columns(i).OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Next

        ' Runs after the per-column defaults, so the restored layout is applied on top of them.
        RestoreDevexpressLayout(Me, gridViewComprasGenerarFiscales)

        If Pedido > 0 Then
            BDesglosarOperacion.Visibility = BarItemVisibility.Always
        End If
    End Sub

End Class
