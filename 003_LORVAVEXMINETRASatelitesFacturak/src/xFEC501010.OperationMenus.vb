Imports DevExpress.XtraBars

Partial Public Class xFEC501010

    Private Const MINETRA_APPLICATION As String = "Facturak"
    Private Const LOCAL_CFD_TITLE As String = "Comprobante Fiscal Digital (CFDI)"
    Private Const LOCAL_XML_SELECT_DOCUMENT As String = "Debe seleccionar un comprobante."
    Private Const LOCAL_XML_SELECT_UNIQUE_DOCUMENT As String = "Solo puede seleccionar un comprobante [{0}]."
    ''' <summary>The comprobantes that a cancellation or substitution takes at once.</summary>
    Private Const PDF As String = "1"

    ''' <summary>The operation menus that the user's permissions enable.</summary>
    Friend WithEvents mnu_change_batch_serie_methods_ As New BarButtonItem With {.Caption = "Cambio masivo de serie"}
    Friend WithEvents mnu_change_operation_serie_method_ As New BarButtonItem With {.Caption = "Cambio de serie"}
    Friend WithEvents mnu_operations_cancel_ As New BarButtonItem With {.Caption = "Cancelar operación"}
    Friend WithEvents mnu_change_operation_fecha_expedicion_method_ As New BarButtonItem With {.Caption = "Cambiar fecha de expedición"}
    Friend WithEvents Recepcion_pagos_ As New BarButtonItem With {.Caption = "Recepción de pagos"}
    ''' <summary>The cancellation and the substitution of the checked operation's CFDI, which the designer gives no item.</summary>
    Private ReadOnly mnu_cfdi_cancel_ As New BarButtonItem With {.Caption = "Cancelar CFDI"}
    Private ReadOnly mnu_cfdi_substitution_ As New BarButtonItem With {.Caption = "Sustitución"}

    Private Sub AddOperationMenus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AddHandler mnu_cfdi_cancel_.ItemClick, AddressOf bbiCancelacion_ItemClick
        AddHandler mnu_cfdi_substitution_.ItemClick, AddressOf bbiSustitucion_ItemClick
        For Each Item As BarItem In {mnu_change_batch_serie_methods_, mnu_operations_cancel_, mnu_change_operation_fecha_expedicion_method_, mnu_cfdi_cancel_, mnu_cfdi_substitution_}
            RibbonControl.Items.Add(Item)
            RgOpcionesCFDI.ItemLinks.Add(Item)
        Next
    End Sub

    Private Sub XtraToolBar_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles XtraToolBar.ItemClick
        checkMarksSelection.ClearSelection()
        cargarSeries()
    End Sub

    Private Sub BarActualizarCatalogo_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles BarActualizarCatalogo.ItemClick
        importarCatalogos()
    End Sub

End Class

Namespace eFacturasCore
    ''' <summary>The invoicing book whose project variables hold the positions of its document and series.</summary>
    Friend NotInheritable Class CLS_Book
        Public Const BOOK_NAME As String = "Facturak"
    End Class
End Namespace

''' <summary>The names of the project variables of the invoicing book.</summary>
Friend NotInheritable Class CLS_General
    Public Const BookDocumentPosition As String = "BookDocumentPosition"
    Public Const BookSeriesPosition As String = "BookSeriesPosition"
End Class
