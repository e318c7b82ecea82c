Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The print layouts of the document types (xFEC530011) as the start opens it.</summary>
Public Class xFEC530011Tests

    ''' <summary>The design button of a document type opens the report designer, and its "Guardar" stores the layout with the type.</summary>
    <Fact>
    Public Sub DesignedLayoutIsSavedWithTheDocumentType()
        ' With -opcion:xFEC530011 the start returns this screen itself. Answers collects any
        ' message boxes it shows.
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC530011"})
            Screen.Show()
            Dim View = CType(xFoliosTests.Part(Screen, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
            ' Row 0 is focused so the focused row matches the row-0 cell clicked below.
            View.FocusedRowHandle = 0
            Dim Id As Integer = CInt(View.GetRowCellValue(0, "Id"))
            ' The type's layout is put back afterwards: the previews of later tests print with the type's own layout.
            Dim Before = New CLS_TipoComprobanteBAL().GetTipoComprobante(Id)
            Try
                ' The DevExpress grid hosts a single WinForms DataGridView, and that inner grid
                ' holds the design buttons.
                Dim Rows = CType(xFoliosTests.Part(Screen, "GridControl1"), Control).Controls.OfType(Of DataGridView)().Single()
                ' The first button column is taken as the design column.
                Dim Design As Integer = Rows.Columns.OfType(Of DataGridViewButtonColumn)().First().Index
                ' OnCellContentClick is protected, so it is invoked by reflection to simulate a
                ' click on the button in row 0.
                GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Rows, {New DataGridViewCellEventArgs(Design, 0)})
                ' Single requires exactly one designer to be open. Using disposes it after
                ' Guardar.
                Using Designer As xFERV00010 = Application.OpenForms.OfType(Of xFERV00010)().Single()
                    xFoliosTests.Part(Designer, "GuardarSimpleButton").PerformClick()
                End Using
                ' The table is read fresh and filtered by Id, so the stored values are checked
                ' rather than the grid.
                Dim Saved = New CLS_TipoComprobanteBAL().GetTiposComprobanteWithReportTable().Select("Id = " & Id).Single()
                Assert.StartsWith("Reporte-", CStr(Saved("File")))
                Assert.Equal("Por Omisión", Saved("ReportType"))
                Assert.False(String.IsNullOrEmpty(CStr(Saved("ReportFileBinary"))))
            Finally
                ' A null Report is passed as an empty string.
                Call New CLS_TipoComprobanteBAL().SaveReportLayout(Before, If(Before.Report, String.Empty))
            End Try
        End Using
    End Sub

    ''' <summary>With the designer open for two document types, the first one's "Guardar" stores its layout with the first type and closes only the first designer.</summary>
    <Fact>
    Public Sub FirstOfTwoOpenDesignersSavesWithItsOwnType()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC530011"})
            Screen.Show()
            Dim View = CType(xFoliosTests.Part(Screen, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
            ' Needs at least two document types in the grid.
            Dim Ids As Integer() = {CInt(View.GetRowCellValue(0, "Id")), CInt(View.GetRowCellValue(1, "Id"))}
            ' Each call reads the table again, so the values before and after Guardar come from
            ' the store.
            Dim Layouts = Function() New CLS_TipoComprobanteBAL().GetTiposComprobanteWithReportTable()
            Dim Before = Ids.Select(Function(Id) New CLS_TipoComprobanteBAL().GetTipoComprobante(Id)).ToArray()
            ' The second type's row is taken before any designer opens, to prove later that it was
            ' left untouched.
            Dim SecondBefore As DataRow = Layouts().Select("Id = " & Ids(1)).Single()
            Dim Designers As New List(Of xFERV00010)
            Try
                Dim Rows = CType(xFoliosTests.Part(Screen, "GridControl1"), Control).Controls.OfType(Of DataGridView)().Single()
                Dim Design As Integer = Rows.Columns.OfType(Of DataGridViewButtonColumn)().First().Index
                For Row As Integer = 0 To 1
                    View.FocusedRowHandle = Row
                    GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Rows, {New DataGridViewCellEventArgs(Design, Row)})
                    ' The new designer is the one not yet in the list. Single fails if the click
                    ' opened none or more than one.
                    Designers.Add(Application.OpenForms.OfType(Of xFERV00010)().Single(Function(f) Not Designers.Contains(f)))
                Next
                xFoliosTests.Part(Designers(0), "GuardarSimpleButton").PerformClick()
                ' The first Guardar may show no message box.
                Assert.Empty(Answers.Texts)
                ' Only the first designer may close. The second must still be alive.
                Assert.False(Designers(1).IsDisposed)
                Dim Saved As DataTable = Layouts()
                Assert.StartsWith("Reporte-", CStr(Saved.Select("Id = " & Ids(0)).Single()("File")))
                Dim Second As DataRow = Saved.Select("Id = " & Ids(1)).Single()
                ' File and ReportFileBinary are compared as strings, so a null stays equal to a
                ' null.
                Assert.Equal({SecondBefore("File").ToString(), SecondBefore("ReportFileBinary").ToString()}, {Second("File").ToString(), Second("ReportFileBinary").ToString()})
            Finally
                ' Both designers are disposed before the two types' layouts are restored.
                Designers.ForEach(Sub(d) d.Dispose())
                For Each Type In Before
                    Call New CLS_TipoComprobanteBAL().SaveReportLayout(Type, If(Type.Report, String.Empty))
                Next
            End Try
        End Using
    End Sub

End Class
