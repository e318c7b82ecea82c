Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

''' <summary>
''' The issued-invoices screen (xFEC660010's designer, on MinetraGeneralXtraForm): its grid gets the
''' check-mark column the screen attaches, the rows ticked come back in the order ticked, the
''' progress panel walks them, and the grid exports what it shows.
''' </summary>
Public Class GridSelectionTests

    ''' <summary>
    ''' Rows are added in Id order 3, 1, 2, and the DataView sorted by Id shows them as A-1, A-2,
    ''' A-3 at rows 0, 1 and 2. The screen is shown before binding, and DoEvents lets the grid take
    ''' the data in.
    ''' </summary>
    Private Shared Function LoadScreen() As xFEC660010
        Dim Screen As New xFEC660010()
        Dim Invoices As New DataTable()
        Invoices.Columns.Add("Id", GetType(Integer))
        Invoices.Columns.Add("ComprobanteBookId", GetType(Integer))
        Invoices.Columns.Add("FolioSeries", GetType(String))
        Invoices.Columns.Add("Total", GetType(Decimal))
        Invoices.Rows.Add(3, 7, "A-3", 300D)
        Invoices.Rows.Add(1, 7, "A-1", 100D)
        Invoices.Rows.Add(2, 7, "A-2", 200D)
        Screen.Show()
        Dim View As New DataView(Invoices) With {.Sort = "Id"}
        Grid(Screen).GridControl.DataSource = View
        Application.DoEvents()
        Return Screen
    End Function

    Private Shared Function Grid(ByVal Screen As Form) As GridView
        ' The screen's private grid field is read by reflection. If the field name does not match,
        ' GetField returns Nothing and GetValue throws.
        Return DirectCast(Screen.GetType().GetField("_minetraGridView1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), GridView)
    End Function

    <Fact>
    Public Sub TickedRowsComeBackInTheOrderTickedUntilCleared()
        Using Screen = LoadScreen()
            Dim View = Grid(Screen)
            ' Attaching the selection helper adds the check-mark column used below.
            Dim Marks As New GridCheckMarksSelection(View)
            ' The user ticks the third row, then the first one.
            View.SetRowCellValue(2, Marks.CheckMarkColumn, True)
            View.SetRowCellValue(0, Marks.CheckMarkColumn, True)

            ' Row 2 (A-3) is ticked before row 0 (A-1), so selected index 0 is A-3. This shows the
            ' selected rows follow the tick order, not the grid order.
            Assert.Equal(2, Marks.SelectedCount)
            Assert.Equal("A-3", CType(Marks.GetSelectedRow(0), DataRowView)("FolioSeries"))
            Assert.Equal("A-1", CType(Marks.GetSelectedRow(1), DataRowView)("FolioSeries"))
            ' IsRowSelected takes a row handle: handle 0 is ticked and handle 1 is not.
            Assert.True(Marks.IsRowSelected(0))
            Assert.False(Marks.IsRowSelected(1))

            ' Unticking row 2 removes A-3, which leaves one selected row.
            View.SetRowCellValue(2, Marks.CheckMarkColumn, False)
            Assert.Equal(1, Marks.SelectedCount)

            Marks.SelectAll()
            Assert.True(Marks.IsSelectedAll)
            Marks.ClearSelection()
            Assert.Equal(0, Marks.SelectedCount)
            ' ClearSelection also resets the check cell of each row, so row 0 reads False again.
            Assert.False(CBool(View.GetRowCellValue(0, Marks.CheckMarkColumn)))
        End Using
    End Sub

    <Fact>
    Public Sub ProgressWalksTheTickedRowsAndStatusShowsTheMessage()
        Using Screen = LoadScreen()
            Dim Marks As New GridCheckMarksSelection(Grid(Screen))
            ' SelectRow ticks rows directly, without writing to the check cell.
            Marks.SelectRow(0, True)
            Marks.SelectRow(1, True)
            Dim Progress = Screen.Controls.OfType(Of XtraProgressControl)().Single()
            ' As the screen's stamping loop does: reset, one step a ticked row.
            Progress.Reset()
            ' With MaxValue at 2, two steps reach 2, and the extra step below still leaves the
            ' value at 2.
            Progress.MaxValue = Marks.SelectedCount
            For i As Integer = 0 To Marks.SelectedCount - 1
                Progress.PerformStep()
            Next
            Assert.Equal(2, Progress.Value)
            Progress.PerformStep()
            Assert.Equal(2, Progress.Value)

            ' The message set on the screen must reach its status bar.
            Screen.SetProgramMessage(ConstMensajesCFD.MSG_EXPORTING_TO_EXCEL)
            Assert.Equal(ConstMensajesCFD.MSG_EXPORTING_TO_EXCEL, Screen.Controls.OfType(Of MinetraXtraStatusBar)().Single().ProgramMessage)
        End Using
    End Sub

    <Fact>
    Public Sub GridExportHasTheVisibleColumnsInTheirOrder()
        Using Screen = LoadScreen()
            Dim View = Grid(Screen)
            ' A unique file in the temp folder is deleted in Finally, even when an assertion
            ' fails.
            Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
            Try
                CLS_Excel.ExportDx2ExcelFile(View.GridControl, FileName)
                Dim Sheet As DataTable = CLS_Excel.GetExcelData(FileName).Tables(0)
                ' The expected headers are the captions of the visible columns, ordered by
                ' VisibleIndex.
                Dim Shown = View.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
                Assert.Equal(Shown.Select(Function(c) c.Caption), Sheet.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
                Assert.Equal(3, Sheet.Rows.Count)
                ' The FolioSeries position in the sheet comes from the list of visible columns.
                ' The rows follow the view's Id sort, A-1 to A-3, not the insertion order 3, 1, 2.
                Dim Serie = Shown.FindIndex(Function(c) c.FieldName = "FolioSeries")
                Assert.Equal({"A-1", "A-2", "A-3"}, Sheet.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(Serie))))
            Finally
                IO.File.Delete(FileName)
            End Try
        End Using
    End Sub

End Class
