Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The fiscal legends of an operation (xFED140010), in the book of fiscal legends.</summary>
Public Class xFED140010Tests

    ''' <summary>A book with the given header fields, as name:type (TEXTO, NUMERO, FECHA), as the installation creates it.</summary>
    Friend Shared Sub VerifyBook(ByVal BookName As String, ByVal ParamArray Fields() As String)
        Dim Template As New CLS_Template With {.Version = "1.0.0.0", .Description = BookName, .Fields = New CLS_Template_Field_Collection}
        For Each Field As String In Fields
            Dim Parts() As String = Field.Split(":"c)
            Template.Fields.Add(New CLS_Template_Fields With {.SectionType = "E"c, .FieldName = Parts(0), .FieldType = Parts(1), .Description = Parts(0), .Length = 200, .Width = 100})
        Next
        Call New CLS_Book().VerifyBookStruct(New CLS_BookStructure("Facturak", New CLS_BookInfo With {.Name = BookName, .Description = BookName, .Status = 0}, BookName, Template), False)
    End Sub

    ''' <summary>xFED140010, opened as the start opens it with its series and operation: two legends typed in its table's new-item row, clicked in its Leyenda, on the display's keyboard (Enter on the last cell posts each; End leads to the next row's Leyenda), are saved by Generar Cuenta under the operation and the series' book.</summary>
    <Fact>
    Public Sub TypedLegendsAreSavedUnderTheOperationAndItsSeries()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        FC210010Tests.OperationsSerie("LEY", 0)
        Dim Operation As Integer = CInt(Now.Ticks Mod 1000000)
        Using Screen As Form = FacturakStart.Start({"admin", "admin", "xFED140010", "SerieName=LEY", "OperationID=" & Operation}), Answers As New xFEC840011Tests.ScreenAnswers()
            Answers.Known.Add(Screen)
            Dim Grid = CType(Screen.Controls.Find("BookGridControl", True).Single(), DevExpress.XtraGrid.GridControl)
            Dim Rows = Grid.Controls.OfType(Of DataGridView)().Single()
            Dim Keys As Process = Nothing
            Dim Waits As Integer
            Dim Typed As New Timer With {.Interval = 100, .Enabled = True}
            ' The keys are typed once the screen is shown; Generar Cuenta is clicked once both legends are posted.
            AddHandler Typed.Tick, Sub()
                                       Waits += 1
                                       If Waits = 5 Then
                                           Dim Cell As Drawing.Rectangle = Rows.RectangleToScreen(Rows.GetCellDisplayRectangle(Rows.Columns.Cast(Of DataGridViewColumn)().Single(Function(c) c.DataPropertyName = "Leyenda").Index, 0, True))
                                           Keys = Process.Start("sh", String.Format("-c ""xdotool mousemove {0} {1} click 1; xdotool type 'Leyenda uno'; xdotool key Return End; xdotool type 'Leyenda dos'; xdotool key Return""", Cell.X + 5, Cell.Y + 5))
                                       ElseIf Keys IsNot Nothing AndAlso ((Keys.HasExited AndAlso CType(Grid.DataSource, DataTable).Rows.Count >= 2) OrElse Waits > 300) Then
                                           Typed.Dispose()
                                           xFEC840011Tests.Ribbon(Screen, "Generar Cuenta ").PerformClick()
                                           Screen.Close()
                                       End If
                                   End Sub
            Screen.ShowDialog()
            Assert.Equal({"El complemento se guardó correctamente."}, Answers.Texts)
        End Using
        Dim Saved = New CLS_BookDataset(CLS_LeyendasFiscalesBAL.BookName, "OperationId = " & Operation).HeaderTable.Rows.Cast(Of DataRow)()
        Assert.Equal({"Leyenda uno", "Leyenda dos"}, Saved.Select(Function(r) CStr(r("Leyenda"))))
        Assert.All(Saved, Sub(r) Assert.Equal(New CLS_SerieBAL().GetSeriesBySerie("LEY").BookId, CInt(r("SerieId"))))
    End Sub

End Class
