Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    Partial Public Class CLS_PrintTemplateBAL

        ''' <summary>
        ''' Los formatos del libro, con su Id y el reporte guardado como texto (ReportStream); las reglas de impresión
        ''' (xFEC830010) los listan por TemplateName (su descripción) y guardan su TemplateId.
        ''' </summary>
        Public Function GetPrintTemplatesTable() As DataTable
            Dim table As DataTable = m_Book.GetTable(Nothing)
            If table.Columns.Contains("NUM_DOC") AndAlso Not table.Columns.Contains("Id") Then table.Columns("NUM_DOC").ColumnName = "Id"
            If Not table.Columns.Contains("ReportStream") Then
                table.Columns.Add("ReportStream", GetType(String))
                If table.Columns.Contains("Report") Then table.Rows.Cast(Of DataRow)().ToList().ForEach(Sub(row) row("ReportStream") = row("Report"))
            End If
            If table.Columns.Contains("Id") AndAlso table.Columns.Contains("Descripcion") AndAlso Not table.Columns.Contains("TemplateId") Then
                table.Columns.Add("TemplateId", table.Columns("Id").DataType, "Id")
                table.Columns.Add("TemplateName", GetType(String), "Descripcion")
            End If
            Return table
        End Function

        ''' <summary>Los formatos que coinciden con los campos llenos del ejemplo (Id, descripción, nombre del reporte).</summary>
        Public Function FindBy(ByVal Template As CLS_PrintTemplateInfo) As List(Of CLS_PrintTemplateInfo)
            Dim conditions As New List(Of String)
            Dim values As New List(Of Object)
            If Template.Id > 0 Then conditions.Add("NUM_DOC = @p" & values.Count) : values.Add(Template.Id)
            If Not String.IsNullOrEmpty(Template.Descripcion) Then conditions.Add("Descripcion = @p" & values.Count) : values.Add(Template.Descripcion)
            If Not String.IsNullOrEmpty(Template.ReportName) Then conditions.Add("ReportName = @p" & values.Count) : values.Add(Template.ReportName)
            Return m_Book.GetAll(String.Join(" and ", conditions), values.ToArray())
        End Function

        ''' <summary>Graba el formato (alta si su Id no existe; crea el libro la primera vez) y, si lo trae, su reporte; devuelve el Id.</summary>
        Public Function Save(ByVal Template As CLS_PrintTemplateInfo) As Integer
            Template.Id = m_Book.SaveCreatingBook(Template, Template.Id, "Formatos de impresión")
            If Template.Report IsNot Nothing Then SaveReportLayout(Template, Template.Report)
            Return Template.Id
        End Function

    End Class

End Namespace
