Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Namespace LORVAVEX.MINETRA.WinForms.Common.Classes

    Partial Public Class CLS_Excel

        ''' <summary>
        ''' Asks for a file name, writes the grid (a GridControl's main view or a GridView) there and
        ''' opens it. Returns the file written, or an empty text when the user cancels.
        ''' </summary>
        Public Shared Function ExportAndOpenExcelFile(ByVal Grid As Object) As String
            Dim FileName As String = AskForExcelFileNameToSave2()
            If String.IsNullOrEmpty(FileName) Then Return String.Empty
            ExportDx2ExcelFile(Grid, FileName)
            OpenExcelFile(FileName)
            Return FileName
        End Function

        ''' <summary>Writes the visible columns and rows of a grid, in the order shown, to FileName.</summary>
        Public Shared Sub ExportDx2ExcelFile(ByVal Grid As Object, ByVal FileName As String)
            Dim View As GridView = If(TypeOf Grid Is GridControl, TryCast(DirectCast(Grid, GridControl).MainView, GridView), TryCast(Grid, GridView))
            If View Is Nothing Then Throw New ArgumentException("No hay una vista de cuadrícula que exportar.", NameOf(Grid))
            Dim Columns = View.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
            Dim Table As New DataTable("Hoja1")
            For Each Column In Columns
                Table.Columns.Add(New DataColumn With {.Caption = If(String.IsNullOrEmpty(Column.Caption), Column.FieldName, Column.Caption)})
            Next
            For RowHandle As Integer = 0 To View.RowCount - 1
                Dim Values(Columns.Count - 1) As Object
                For i As Integer = 0 To Columns.Count - 1
                    Values(i) = View.GetRowCellValue(RowHandle, Columns(i))
                Next
                Table.Rows.Add(Values)
            Next
            WriteWorkbook(Table, FileName, True)
        End Sub

    End Class

End Namespace
