Namespace BusinessLayer

    ''' <summary>
    ''' Los tipos de relación entre CFDI del catálogo del SAT (c_TipoRelacion): CFDI_ID (la clave, "01".."07") y ReportName
    ''' (su descripción). Las pantallas de documentos relacionados piden sus columnas y un filtro de renglones.
    ''' </summary>
    Public Class CLS_TipoRelacionBAL

        Public Const TipoRelacionId As String = "CFDI_ID"
        Public Const TipoRelacionName As String = "ReportName"

        Private Shared ReadOnly Catalogo As String(,) = {
            {"01", "Nota de crédito de los documentos relacionados"},
            {"02", "Nota de débito de los documentos relacionados"},
            {"03", "Devolución de mercancía sobre facturas o traslados previos"},
            {"04", "Sustitución de los CFDI previos"},
            {"05", "Traslados de mercancías facturados previamente"},
            {"06", "Factura generada por los traslados previos"},
            {"07", "CFDI por aplicación de anticipo"}}

        ''' <summary>
        ''' Las columnas dadas (separadas por comas) de los tipos de relación que cumplen el filtro (expresión de DataView sobre
        ''' CFDI_ID y ReportName; vacío: todos), en el orden de sus claves.
        ''' </summary>
        Public Function GetTiposRelacionesTable(ByVal Fields As String, ByVal Where As String) As DataTable
            Dim table As New DataTable("TiposRelacion")
            table.Columns.Add(TipoRelacionId) : table.Columns.Add(TipoRelacionName)
            For i As Integer = 0 To Catalogo.GetUpperBound(0)
                table.Rows.Add(Catalogo(i, 0), Catalogo(i, 1))
            Next
            Dim view As New DataView(table, Where, TipoRelacionId, DataViewRowState.CurrentRows)
            Return view.ToTable(False, Fields.Split(","c).Select(Function(f) f.Trim()).ToArray())
        End Function

    End Class

    ''' <summary>Los nombres de columna de la tabla de tipos de relación.</summary>
    Public NotInheritable Class CLS_TiposRelacionSQL
        Public Const TipoRelacionId As String = CLS_TipoRelacionBAL.TipoRelacionId
        Public Const TipoRelacionName As String = CLS_TipoRelacionBAL.TipoRelacionName
    End Class

    ''' <summary>Un tipo de relación; Field nombra sus columnas: Valor (la clave) y Descripcion.</summary>
    Public NotInheritable Class CLS_TipoRelacionInfo
        Public NotInheritable Class Field
            Public Shared ReadOnly Valor As String = CLS_TipoRelacionBAL.TipoRelacionId
            Public Shared ReadOnly Descripcion As String = CLS_TipoRelacionBAL.TipoRelacionName
        End Class
    End Class

End Namespace
