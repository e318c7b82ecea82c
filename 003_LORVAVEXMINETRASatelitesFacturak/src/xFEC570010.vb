' Holds the fields that this part of xFEC570010 shares across its members, covering grid row
' selection, permissions, invoice data and background-task helpers, and builds the class by
' running InitializeComponent.
Imports System.Data.SqlClient
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.Utils.Internal
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Paint
Imports DevExpress.Utils.Win
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraEditors.Registrator
Imports DevExpress.XtraEditors.Calendar
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting.BarCode
Imports LORVAVEX.PROCNASA


Partial Public Class xFEC570010

#Region "Declaraciones"

    ''' <summary>
    ''' Declared without New, so it stays Nothing until some member assigns it.
    ''' </summary>
    Dim gridCheckMarks As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection

#End Region

#Region "Variables"

    Private permisos As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
    Dim invoices As CLS_Invoices
    ''' <summary>
    ''' Two separate fields, so each can hold its own callback object; both start as Nothing.
    ''' </summary>
    Dim backgroundCallBack1 As LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Dim backgroundCallBack2 As LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Dim loadingSplash As LORVAVEX.PROCNASA.Controls.CTRL_LoadingSplash

#End Region

    ''' <summary>
    ''' InitializeComponent runs first, so designer-created controls exist before any later code
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
