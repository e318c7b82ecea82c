' Declares the designer half of a partial ribbon form: ribbon bar buttons and edit items, ribbon
' page groups, a banded grid view with its bands and columns, in-cell repository editors, a
' progress control and a splash screen manager. Alongside them sit working fields: a book dataset,
' two grid check-mark selection objects, embedded user controls, a notes form and a path string
' computed once when the form is built. The parameterless constructor calls InitializeComponent
' first, so any setup added after that call runs only once it has finished. Dispose releases the
' component container and then passes control to the base ribbon form.
Imports LORVAVEX.MINETRA.Core.Foundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Forms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DtoObjects
Imports DevExpress.Utils
Imports System.IO.Path
Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports Microsoft.VisualBasic.FileIO
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms

Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xRALVONEX
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Ribbon bar buttons. Being Private, they are reachable only from this class and its other
    ''' partial parts, so any ItemClick handling for them must live inside the class.
    ''' </summary>
    Private b_actualizar As DevExpress.XtraBars.BarButtonItem
    Private b_eliminar As DevExpress.XtraBars.BarButtonItem
    Private b_enviar As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' The grid's banded view. Columns are numbered 1 to 20 with no descriptive names, so identify
    ''' a column by its field binding or caption, not by its number.
    ''' </summary>
    Private BandedGridView As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Private GridBandedColumn1 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn2 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn3 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn4 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn5 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn6 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn7 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn8 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn9 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private b_buscar As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Repository items are shared editor definitions that grid columns or bar edit items can point
    ''' at. One item can serve several users, so changing its properties changes every column or bar
    ''' item linked to it.
    ''' </summary>
    Private RepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Private b_imprimir As DevExpress.XtraBars.BarButtonItem
    Private b_agrupar As DevExpress.XtraBars.BarButtonItem
    Private b_desagrupar As DevExpress.XtraBars.BarButtonItem
    Private b_color As DevExpress.XtraBars.BarButtonItem
    Private GridBandedColumn10 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn11 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private RepositoryItemMemoExEdit As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Private RepositoryItemMRUEdit As DevExpress.XtraEditors.Repository.RepositoryItemMRUEdit
    Private b_selectall As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Start and end values come from these BarEditItem fields through EditValue, which is typed
    ''' Object and can be Nothing until a value is chosen. Convert and check it before using it as a
    ''' date.
    ''' </summary>
    Private b_FechaInicio As DevExpress.XtraBars.BarEditItem
    Private b_FechaFin As DevExpress.XtraBars.BarEditItem
    Private RepositoryItemDateEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Private RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private b_anual As DevExpress.XtraBars.BarButtonItem
    Private ProgressControl As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Private RepositoryItemPopupContainerEdit As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Private b_noselectall As DevExpress.XtraBars.BarButtonItem
    Private RepositoryItemTextEdit As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Private RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private RepositoryItemMemoEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Private RepositoryItemPopupContainerEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Private RepositoryItemRichTextEdit As DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit
    Private b_emps As DevExpress.XtraBars.BarEditItem
    Private RepositoryItemPopupContainerEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Private RibbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private b_estatus As DevExpress.XtraBars.BarEditItem
    Private RepositoryItemPopupContainerEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Private RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    ''' <summary>
    ''' A SplashScreenManager shows its wait form on a separate thread. Each show call needs a
    ''' matching close call, or the wait form stays open over the form.
    ''' </summary>
    Private DefaultLookAndFeel_Splash As DevExpress.XtraSplashScreen.SplashScreenManager
    Private GridBandedColumn12 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn13 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private b_extras As DevExpress.XtraBars.BarButtonItem
    Private b_estatusc As DevExpress.XtraBars.BarButtonItem
    Private b_pagosdoc As DevExpress.XtraBars.BarButtonItem
    Private GridBandedColumn14 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn15 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn16 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn17 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private GridBandedColumn18 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private b_datosexp As DevExpress.XtraBars.BarButtonItem
    Private RibbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private b_cancelacionesp As DevExpress.XtraBars.BarButtonItem
    Private GridBandedColumn19 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private b_compare As DevExpress.XtraBars.BarButtonItem
    Private RibbonPageGroup8 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private GridBand1 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private GridBand2 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private GridBandedColumn20 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

#Region " Atributos "

    ''' <summary>
    ''' Has no initializer, so it is Nothing until some code assigns it. Any member that reads it
    ''' before that point gets a null reference.
    ''' </summary>
    Private xBookDataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset

    ''' <summary>
    ''' Both selection fields start as Nothing. The banded variant suits the banded grid view, and
    ''' the plain one suits a non-banded grid view.
    ''' </summary>
    Private Filter_GridBandedCheckMarksSelection As GridBandedCheckMarksSelection
    ''' <summary>
    ''' Evaluated once, when the instance is created. Environment.CurrentDirectory is read at that
    ''' moment, so changing the working directory afterwards does not change this path.
    ''' </summary>
    Private BD_Path As String = String.Format(p.a(-2138056882), Environment.CurrentDirectory, p.a(-2138066304))
    ''' <summary>
    ''' rowDocument starts at 0 and DOCUMENTO at an empty string rather than Nothing. Length or
    ''' equality checks on DOCUMENTO therefore work before its first assignment.
    ''' </summary>
    Private rowDocument As Integer = 0
    Private DOCUMENTO As String = String.Empty
    Private CtrlFacturasSat As Forms.CTRL_FacFija
    Private CtrlReemplazarTexto As CTRL_ReemplazarTexto
    ''' <summary>
    ''' Unlike DOCUMENTO, cancelacion and DepuracionGrt have no initializer and start as Nothing.
    ''' Guard string calls on them.
    ''' </summary>
    Private cancelacion As String
    ''' <summary>
    ''' Protected rather than Private, so forms derived from this one can reach the notes form too.
    ''' </summary>
    Protected frmNotes As xEBN180021
    Private Filter2_GridCheckMarksSelection As GridCheckMarksSelection
    Private DepuracionGrt As String
    ''' <summary>
    ''' Defaults to 0 and razos to False. The explicit False matches the Boolean default.
    ''' </summary>
    Private CLV_GRT As Integer
    Private razos As Boolean = False

#End Region

#Region " Constructors "

    '' El Nombre de la clase coincide con el nombre del Archivo 
    ''y esl modelo de eBook a usar
    Public Sub New()

        ' Llamada necesaria para el Diseñador.
        Me.InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

#End Region

    'Descriptor de ensamblado reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Container components are released only on an explicit Dispose, not from a finalizer.
        ' components is Nothing when no container was created, which this check allows for.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always runs, whatever the branch above did, so the base ribbon form releases its own
        ' resources in both the explicit and the finalizer path.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
