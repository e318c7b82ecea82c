Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

''' <summary>The print templates list "Reporte de facturas" (xFEC710011) as the start opens it.</summary>
Public Class xFEC710011Tests

    ''' <summary>A template's Herramientas button opens it in the designer, whose save stores the layout in the template.</summary>
    <Fact>
    Public Sub DesignerOpenedFromTheListSavesTheLayoutInTheTemplate()
        ' The start opens the templates list with the option given.
        Using List As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC710011"})
            ' The unique name identifies the template's grid row later, whatever other templates
            ' earlier runs stored.
            Dim Name As String = "Pruebas " & Guid.NewGuid().ToString("N")
            Dim Template As New CLS_PrintTemplateInfo With {.Descripcion = Name, .ReportName = Name, .ReportType = "Factura"}
            ' Save returns the new template's Id, which is used below to read its stored row back.
            Dim Id As Integer = New CLS_PrintTemplateBAL().Save(Template)
            List.Show()
            ' The search recurses into child controls, and Single requires exactly one
            ' DataGridView inside GridControl1.
            Dim Rows = CType(List.Controls.Find("GridControl1", True)(0), Control).Controls.OfType(Of DataGridView)().Single()
            ' Only rows bound to a DataRowView are compared by ReportName, and the matching row's
            ' Index is the row to click.
            Dim Row As Integer = Rows.Rows.Cast(Of DataGridViewRow)().Single(Function(r) TypeOf r.DataBoundItem Is DataRowView AndAlso Name.Equals(CType(r.DataBoundItem, DataRowView)("ReportName"))).Index
            ' The first button column is taken as the Herramientas column.
            Dim Tools As Integer = Rows.Columns.OfType(Of DataGridViewButtonColumn)().First().Index
            ' OnCellContentClick is protected, so reflection calls it with the button cell's
            ' column and row, as a click on that cell would.
            GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                Invoke(Rows, {New DataGridViewCellEventArgs(Tools, Row)})

            ' Single requires exactly one designer to be open after the click.
            Dim Designer As xFERV00010 = Application.OpenForms.OfType(Of xFERV00010)().Single()
            CType(Designer.Controls.Find("GuardarSimpleButton", True)(0), Button).PerformClick()

            ' The template's row is found again by its Id with a DataTable.Select filter.
            Dim Saved As DataRow = New CLS_PrintTemplateBAL().GetPrintTemplatesTable().Select("Id = " & Id).Single()
            Assert.Contains("<", CStr(Saved("ReportStream")))
            Assert.Equal("Factura", Saved("ReportType"))
            ' The designer has closed itself after its save.
            Assert.True(Designer.IsDisposed)
        End Using
    End Sub

End Class
