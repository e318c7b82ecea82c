' Declares the state of a DevExpress XtraForm: designer-created bar buttons, grid columns and
' report components, plus private working fields and public settings that callers can set. Field
' initializers run first, then the constructor builds the controls through InitializeComponent,
' and Dispose releases the component container and then the base form.
Imports LORVAVEX.MINETRA.Core
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces.Common
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.xEFacturas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets any method with a matching Handles clause receive this control's
    ''' events, and assigning a new object to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents SalirBarLargeButtonItem As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado2 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado3 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents bbtnPublicoGeneral As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents bbtnBoletos As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents bbtnConsumos As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents CachedRpt_Fctrk_CFDsListado4 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado5 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents GridColumnHuesped As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnHabitacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnReferencia As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents bbtnReFacturar As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents GridColumnNameFile As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CachedRpt_Fctrk_CFDsListado6 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarLargeButtonItem2 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents DividirBarLargeButtonItem As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents AgruparBarLargeButtonItem As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonItem3 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' Starts as True, so event handling is on from the moment the form is created.
    ''' </summary>
    Private bEnableEvents As Boolean = True
    Private TempGridCheckMarksSelection As Global.LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private dtOperationTable As DataTable
    Private FacturakPermissions As Global.LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
    Private dtCatalagoProductos As DataTable
    Private bStart As Boolean
    ''' <summary>
    ''' Created together with the form, whereas GeneralConfig stays Nothing until code assigns it.
    ''' </summary>
    Private GeneralConfigBAL As New Global.LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL
    Private GeneralConfig As Global.LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
    Private HamptomOnQConfigInfo As New Global.LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces.CLS_GalbedexOnQInfo
    Private PreFacturasPorUsuario As Boolean = True
    ''' <summary>
    ''' Public fields and auto-properties that callers set from outside; FieldOperation starts as
    ''' Nothing.
    ''' </summary>
    Public ViewOperation As String
    Public ViewSeries As String
    Public Property FieldOperation As String
    Private Campos As String = ""
    ''' <summary>
    ''' An auto-property, so it is False until a caller sets it.
    ''' </summary>
    Public Property Refacturacion As Boolean

    ''' <summary>
    ''' Field initializers such as the New instances above run before this body, so they already
    ''' exist while InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call passes True; the container is skipped when it was never
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base form always gets to release its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
