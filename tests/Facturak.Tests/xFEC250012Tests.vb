''' <summary>The copy set parameters (xFEC250012), the report fields that the configuration's F4 lists, as the start opens it.</summary>
Public Class xFEC250012Tests

    ''' <summary>The comprobante's and its totals' fields are listed; a double-clicked one is copied as Table.Field, and a double click with none chosen copies nothing.</summary>
    <Fact>
    Public Sub DoubleClickedFieldIsCopiedWithItsTable()
        Using Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC250012"})
            Screen.Show()
            Dim Fields = CType(xFoliosTests.Part(Screen, "DBList"), DevExpress.XtraEditors.ListBoxControl)
            Dim Copy = Sub(Field As String)
                           Fields.SelectedIndex = Fields.Items.IndexOf(Field)
                           GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Fields, {EventArgs.Empty})
                       End Sub
            Copy("DataTable1.UUID")
            Assert.Equal("DataTable1.UUID", Clipboard.GetText())
            Copy("Totales.Total")
            Assert.Equal("Totales.Total", Clipboard.GetText())
            Copy("ninguno")
            Assert.Equal("Totales.Total", Clipboard.GetText())
        End Using
    End Sub

End Class
