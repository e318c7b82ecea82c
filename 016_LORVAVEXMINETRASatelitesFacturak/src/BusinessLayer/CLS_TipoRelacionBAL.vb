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
        ''' Los tipos de relación, por los fragmentos de SQL que dan las pantallas, en cualquiera de los dos argumentos: "ORDER BY x"
        ''' o "x ASC" ordena (un orden por condición pone primero los renglones que la cumplen); cada término unido por AND que
        ''' nombra solo columnas (CFDI_ID,ReportName; CFDI_ID='ReportName') las elige; los demás filtran los renglones, con
        ''' UPPER/LOWER como comparación sin mayúsculas. Sin columnas elegidas, todas.
        ''' </summary>
        Public Function GetTiposRelacionesTable(ByVal Campos As String, ByVal Condicion As String) As DataTable
            Dim table As New DataTable("TiposRelacion")
            table.Columns.Add(TipoRelacionId) : table.Columns.Add(TipoRelacionName)
            For i As Integer = 0 To Catalogo.GetUpperBound(0)
                table.Rows.Add(Catalogo(i, 0), Catalogo(i, 1))
            Next
            Dim Columnas As New List(Of String), Filtros As New List(Of String), Orden As String = TipoRelacionId
            For Each Parte As String In {If(Campos, "").Trim(), If(Condicion, "").Trim()}
                Dim OrderBy As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Parte, "^ORDER\s+BY\s+(.+)$", Text.RegularExpressions.RegexOptions.IgnoreCase)
                If OrderBy.Success OrElse Text.RegularExpressions.Regex.IsMatch(Parte, "^\w+\s+(ASC|DESC)$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    Orden = If(OrderBy.Success, OrderBy.Groups(1).Value.Trim(), Parte)
                    Continue For
                End If
                For Each Termino As String In Text.RegularExpressions.Regex.Split(Parte, "^\s*AND\s+|\s+AND\s+", Text.RegularExpressions.RegexOptions.IgnoreCase)
                    Termino = Text.RegularExpressions.Regex.Replace(Termino, "\b(UPPER|LOWER)\s*\(([^()]*)\)", "$2", Text.RegularExpressions.RegexOptions.IgnoreCase).Trim()
                    If Termino = "" Then Continue For
                    Dim Nombres As List(Of String) = Text.RegularExpressions.Regex.Matches(Termino, "'([^']*)'|(\w+)").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value & m.Groups(2).Value).ToList()
                    If Nombres.All(Function(n) table.Columns.Contains(n)) Then
                        Columnas.AddRange(Nombres.Select(Function(n) table.Columns(n).ColumnName).Distinct().Where(Function(n) Not Columnas.Contains(n)).ToList())
                    Else
                        Filtros.Add("(" & Termino & ")")
                    End If
                Next
            Next
            If Not Text.RegularExpressions.Regex.IsMatch(Orden, "^\w+(\s+(ASC|DESC))?$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                table.Columns.Add("Orden", GetType(Integer), String.Format("IIF({0}, 0, 1)", Orden))
                Orden = "Orden, " & TipoRelacionId
            End If
            Dim view As New DataView(table, String.Join(" AND ", Filtros), Orden, DataViewRowState.CurrentRows)
            If Columnas.Count = 0 Then Columnas.AddRange({TipoRelacionId, TipoRelacionName})
            Return view.ToTable(False, Columnas.ToArray())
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
