Namespace BusinessLayer

    ''' <summary>
    ''' Operaciones (prefacturas) de las series: su lectura y grabación en el libro de la serie, y la generación de su
    ''' CFDI: armado, sello con el certificado activo, timbrado con el PAC, registro del comprobante y consumo del folio.
    ''' </summary>
    Partial Public Class CLS_OperacionBAL

        Protected m_OperacionDAO As CLS_OperacionDAO = New CLS_OperacionDAO

        ''' <summary>Lo marca la generación cuando la operación pasa de los límites de su serie.</summary>
        Public m_ErrorLimites As Boolean

        Public Property ConnectionString As String
            Get
                Return m_OperacionDAO.ConnectionString
            End Get
            Set(ByVal value As String)
                m_OperacionDAO.ConnectionString = value
            End Set
        End Property

        Public Overridable Function Save(ByVal SerieInfo As CLS_SerieInfo, ByVal OperacionInfo As CLS_OperacionInfo) As Integer
            OperacionInfo.BookId = SerieInfo.BookId
            Return m_OperacionDAO.Save(SerieInfo, OperacionInfo)
        End Function

        Public Function Save(ByVal OperacionInfo As CLS_OperacionInfo) As Integer
            Return Save(OperacionInfo.Serie, OperacionInfo)
        End Function

        ''' <summary>Guarda la operación en la serie dada, como Save; devuelve su Id.</summary>
        Public Function SaveOperacion(ByVal SerieInfo As CLS_SerieInfo, ByVal OperacionInfo As CLS_OperacionInfo) As Integer
            Return Save(SerieInfo, OperacionInfo)
        End Function

        Public Function GetOperacion(ByVal SerieInfo As CLS_SerieInfo, ByVal NumDoc As Integer) As CLS_OperacionInfo
            Return m_OperacionDAO.GetOperacion(SerieInfo, NumDoc)
        End Function

        ''' <summary>La operación que generó un comprobante: la NumDoc del libro de operaciones BookId.</summary>
        Public Function GetOperacionByComprobante(ByVal SerieInfo As CLS_SerieInfo, ByVal BookId As Integer, ByVal NumDoc As Integer) As CLS_OperacionInfo
            Dim serie As CLS_SerieInfo = If(SerieInfo IsNot Nothing AndAlso SerieInfo.BookId = BookId, SerieInfo, New CLS_SerieInfo With {.BookId = BookId, .Serie = SerieInfo?.Serie})
            Return m_OperacionDAO.GetOperacion(serie, NumDoc)
        End Function

        ''' <summary>La operación de la serie con el folio dado (Nothing cuando no hay); leída como texto, su número ("0" cuando no hay).</summary>
        Public Function GetOperacionByFolioNumber(ByVal SerieInfo As CLS_SerieInfo, ByVal FolioNumber As String) As CLS_OperacionInfo
            Return m_OperacionDAO.GetOperacionByField(SerieInfo, "FolioNumber", FolioNumber)
        End Function

        Public Function GetOperacionByNumeroControl(ByVal SerieInfo As CLS_SerieInfo, ByVal OperacionInfo As CLS_OperacionInfo) As CLS_OperacionInfo
            Return m_OperacionDAO.GetOperacionByField(SerieInfo, "NoControl", OperacionInfo.NumeroControl)
        End Function

        Public Function Delete(ByVal BookId As Integer, ByVal NumDoc As Integer) As Integer
            Return m_OperacionDAO.Delete(BookId, NumDoc)
        End Function

        Public Function UpdateStatusGenerado(ByVal OperacionInfo As CLS_OperacionInfo) As Integer
            Return m_OperacionDAO.UpdateStatusGenerado(OperacionInfo, OperacionInfo.UUID)
        End Function

        ''' <summary>
        ''' Las operaciones pendientes de las series dadas por su Id (Nothing: de todas), con las columnas extra, con Estatus y Mostrar
        ''' de su libro (los que filtran las pantallas: Estatus, el estado en texto o, sin él, "0", pendiente; Mostrar, 0 si no lo tiene),
        ''' y con la serie como segunda columna.
        ''' </summary>
        Public Function GetOperacionesPendientesTable(ByVal CamposExtra As String, ByVal SeriesId As List(Of Integer)) As DataTable
            Dim SkipSeriesId As List(Of Integer) = Nothing
            If SeriesId IsNot Nothing Then SkipSeriesId = New CLS_SerieBAL().GetSeriesComprobantes().Select(Function(s) s.Id).Where(Function(id) Not SeriesId.Contains(id)).ToList()
            Dim Lista As DataTable = m_OperacionDAO.GetOperacionesTable(False, CamposDeLaUnion(CamposExtra & ",Estatus,Mostrar", SkipSeriesId), SkipSeriesId)
            If Lista Is Nothing Then Return Nothing
            ' La lista pedida sin campos extra (String.Empty: xFEC500011, xFEC500010) filtra Estatus como número ("Estatus = 0"): en ella un estado que no es número (el de las facturas fijas) queda vacío.
            Dim EstatusNumero As Boolean = CamposExtra IsNot Nothing AndAlso CamposExtra.Length = 0
            ConTipo(Lista, "Estatus", GetType(String), Function(r) If(String.IsNullOrEmpty(r("Estatus").ToString()), "0", If(EstatusNumero AndAlso Not IsNumeric(r("Estatus")), DBNull.Value, r("Estatus").ToString())))
            ConTipo(Lista, "Mostrar", GetType(Integer), Function(r) CInt(Val(r("Mostrar").ToString())))
            For i As Integer = 0 To NombresDeLista.GetUpperBound(0)
                If Not Lista.Columns.Contains(NombresDeLista(i, 0)) Then Lista.Columns.Add(NombresDeLista(i, 0), Lista.Columns(NombresDeLista(i, 1)).DataType, "[" & NombresDeLista(i, 1) & "]")
            Next
            Lista.Columns("Serie").SetOrdinal(1)
            ' Tipo (y Desc_Tipo_MM): el tipo de comprobante de la serie de cada operación; Emisor.RazonSocial: la empresa que las emite.
            Dim Tipos As Dictionary(Of String, String) = New CLS_SerieBAL().GetSeriesComprobantes().GroupBy(Function(s) s.Serie.Trim()).
                ToDictionary(Function(g) g.Key, Function(g) New CLS_TipoComprobanteBAL().GetTipoComprobante(g.First().OperationType)?.Descripcion)
            If Not Lista.Columns.Contains("Tipo") Then Lista.Columns.Add("Tipo", GetType(String))
            For Each Row As DataRow In Lista.Rows
                If Tipos.ContainsKey(CStr(Row("Serie")).Trim()) Then Row("Tipo") = Tipos(CStr(Row("Serie")).Trim())
            Next
            If Not Lista.Columns.Contains("Desc_Tipo_MM") Then Lista.Columns.Add("Desc_Tipo_MM", GetType(String), "[Tipo]")
            If Not Lista.Columns.Contains("Emisor.RazonSocial") Then Lista.Columns.Add(New DataColumn("Emisor.RazonSocial", GetType(String)) With {.DefaultValue = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()?.RazonSocial})
            ' Timbrado: la generación marca aquí la operación que timbró.
            If Not Lista.Columns.Contains("Timbrado") Then Lista.Columns.Add(New DataColumn("Timbrado", GetType(Integer)) With {.DefaultValue = 0})
            ' xmlAsignado: la generación de xFEC500110 marca aquí la operación que ya tiene su XML.
            If Not Lista.Columns.Contains("xmlAsignado") Then Lista.Columns.Add(New DataColumn("xmlAsignado", GetType(Integer)) With {.DefaultValue = 0})
            ConUsuarioXML(Lista)
            Lista.AcceptChanges()
            Return Lista
        End Function

        ''' <summary>Los nombres con los que las rejillas de las pantallas leen las columnas de la lista de operaciones pendientes.</summary>
        Private Shared ReadOnly NombresDeLista As String(,) = {{"Folio", "NUM_DOC"}, {"IDCFDI", "NUM_DOC"}, {"Folio_MM", "NUM_DOC"}, {"Fecha", "FHA_ALTA"}, {"InvoiceDate", "FHA_ALTA"},
            {"Receptor", "RazonSocial"}, {"Receptor.RazonSocial", "RazonSocial"}, {"Nombre_Cte", "RazonSocial"}, {"Num_Cte", "RFC"}, {"Total", "TotalaPagar"},
            {"Importe_MN", "TotalaPagar"}, {"Import_MN", "TOT_Importe"}, {"Proveedor", "RazonSocial"}, {"Identificacion", "RFC"},
            {"FechaComprobante", "FHA_ALTA"}, {"TotalComercial", "TOT_Importe"}, {"TotalImpuesto", "IVACalculado"},
            {"Id", "NUM_DOC"}, {"SERIEFISCAL", "Serie"}, {"Serie_Fecha", "Serie"}, {"ordentrabajoId", "NUM_DOC"}, {"ComprobanteBookId", "BookId"}}

        ''' <summary>Reemplaza, en su lugar, la columna Nombre de la lista por una del tipo dado con el valor que Valor da a cada renglón.</summary>
        Private Shared Sub ConTipo(ByVal Lista As DataTable, ByVal Nombre As String, ByVal Tipo As Type, ByVal Valor As Func(Of DataRow, Object))
            Dim Columna As New DataColumn(Nombre & "_", Tipo)
            Lista.Columns.Add(Columna)
            For Each Row As DataRow In Lista.Rows
                Row(Columna) = Valor(Row)
            Next
            Columna.SetOrdinal(Lista.Columns(Nombre).Ordinal)
            Lista.Columns.Remove(Nombre)
            Columna.ColumnName = Nombre
        End Sub

        ''' <summary>Las columnas que la unión de los libros de operaciones ya trae.</summary>
        Private Shared ReadOnly ColumnasDeLaUnion As String() = {"NUM_DOC", "FHA_ALTA", "USUARIO", "ULTIMOUSR", "RFC", "RazonSocial", "Municipio", "Estado", "ExpedidoEn", "TOT_Importe",
            "IVACalculado", "TotalaPagar", "NoControl", "IsGenerated", "BookId", "Moneda", "Paridad", "Departamento", "Serie", "Huesped", "Habitacion", "Referencia", "Observaciones9"}

        ''' <summary>
        ''' Los campos extra como los toma la unión de los libros de operaciones de las series (los que la unión lee): un campo ("campo", "alias.campo",
        ''' "[campo] as [nombre]" o "[nombre] = campo") con su nombre cuando todos esos libros lo tienen, vacío (NULL) con su nombre
        ''' cuando alguno no; los nombres que la unión ya trae, o que ya se dieron, se omiten; las expresiones quedan como vienen.
        ''' </summary>
        Private Shared Function CamposDeLaUnion(ByVal CamposExtra As String, ByVal SkipSeriesId As List(Of Integer)) As String
            If String.IsNullOrWhiteSpace(CamposExtra) Then Return ""
            Dim Libros As List(Of DataTable) = New CLS_SerieBAL().GetSeriesComprobantes().Where(Function(s) SkipSeriesId Is Nothing OrElse Not SkipSeriesId.Contains(s.Id)).
                Where(Function(s) New CLS_OperacionDAO().IsOperationsBook(s.BookId)).Select(Function(s) New CoreFoundation.eBook.BusinessLayer.CLS_Book().GetBook(s.BookId)).
                Select(Function(b) CoreFoundation.eBook.EntityObjects.MOD_Funciones.GetHeaderTableSchema(b.Name)).Where(Function(t) t IsNot Nothing).ToList()
            Dim Campos As New List(Of String)
            Dim Nombres As New List(Of String)(ColumnasDeLaUnion)
            For Each Campo As String In Text.RegularExpressions.Regex.Split(CamposExtra, ",(?![^(]*\))").Where(Function(c) c.Trim() <> "")
                Dim Simple As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Campo.Trim(), "^(\w+\.)?\[?(?<f>\w+)\]?(\s+as\s+\[?(?<a>\w+)\]?)?$", Text.RegularExpressions.RegexOptions.IgnoreCase)
                If Not Simple.Success Then Simple = Text.RegularExpressions.Regex.Match(Campo.Trim(), "^\[(?<a>\w+)\]\s*=\s*(\w+\.)?\[?(?<f>\w+)\]?$")
                Dim Nombre As String = If(Simple.Groups("a").Success, Simple.Groups("a").Value, Simple.Groups("f").Value)
                If Not Simple.Success Then
                    Campos.Add(Campo)
                ElseIf Not Nombres.Contains(Nombre, StringComparer.OrdinalIgnoreCase) Then
                    Nombres.Add(Nombre)
                    Campos.Add(If(Libros.All(Function(t) t.Columns.Contains(Simple.Groups("f").Value)), Simple.Groups("f").Value & " as " & Nombre, "NULL as " & Nombre))
                End If
            Next
            Return String.Join(",", Campos)
        End Function

        ''' <summary>Las operaciones pendientes de las series y sucursales del usuario.</summary>
        Public Function GetOperacionesPendientesTablePorUsuario() As DataTable
            Return ConUsuarioXML(m_OperacionDAO.GetOperacionesTable(False))
        End Function

        ''' <summary>La lista con UsuarioXML, el usuario que dio el XML de la operación (vacío: ningún paso de la suite lo escribe), que lee la edición de xFEC500210.</summary>
        Private Shared Function ConUsuarioXML(ByVal Lista As DataTable) As DataTable
            If Lista IsNot Nothing AndAlso Not Lista.Columns.Contains("UsuarioXML") Then Lista.Columns.Add("UsuarioXML", GetType(String))
            Return Lista
        End Function

    End Class

End Namespace
