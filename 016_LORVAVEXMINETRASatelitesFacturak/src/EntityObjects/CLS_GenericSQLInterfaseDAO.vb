Imports System.Reflection
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos

Namespace EntityObjects

    ''' <summary>
    ''' Base de los lectores de interfaces: deja las operaciones y pagos leídos en las tablas de intercambio de la base
    ''' de la interfaz (InterfaseOperacion y su detalle, PagoEncabezado y sus documentos), de donde Facturak los importa,
    ''' y lee los campos de los renglones delimitados de sus archivos.
    ''' </summary>
    Public Class CLS_GenericSQLInterfaseDAO

        Public Property ConnectionString As String

        Public Sub New()
            Me.New(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
        End Sub

        Public Sub New(ByVal SQLConnString As String)
            ConnectionString = SQLConnString
        End Sub

        ''' <summary>El campo Position de un renglón partido, sin espacios ni comillas. Un campo que falta es vacío si es Optional, si no un error.</summary>
        Public Function GetStringValue(ByVal DataArray As String(), ByVal Position As Integer, Optional ByVal IsOptional As Boolean = False) As String
            If DataArray IsNot Nothing AndAlso DataArray.Length > Position Then Return If(DataArray(Position), "").Trim().Replace("""", "")
            If IsOptional Then Return String.Empty
            Throw New Exception(String.Format("No puede obtenerse el dato {0}: el renglón no tiene los datos necesarios separados por |", Position))
        End Function

        ''' <summary>El campo Position como número (0 cuando está vacío).</summary>
        Public Function GetDecimalValue(ByVal DataArray As String(), ByVal Position As Integer, Optional ByVal IsOptional As Boolean = False) As Decimal
            Return CDec(Val(GetStringValue(DataArray, Position, IsOptional)))
        End Function

        Private Shared Function Simple(ByVal Type As Type) As Boolean
            Return Type.IsPrimitive OrElse Type.IsEnum OrElse Type Is GetType(String) OrElse Type Is GetType(Decimal) OrElse Type Is GetType(Date)
        End Function

        Private Shared Function Columns(ByVal Type As Type) As List(Of PropertyInfo)
            Return Type.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0 AndAlso Simple(p.PropertyType) AndAlso p.Name <> "Id").ToList()
        End Function

        Private Shared Function SqlType(ByVal Type As Type) As String
            If Type Is GetType(String) Then Return "NVARCHAR(1000)"
            If Type Is GetType(Date) Then Return "DATETIME"
            If Type Is GetType(Boolean) Then Return "BIT"
            If Type Is GetType(Decimal) OrElse Type Is GetType(Double) Then Return "DECIMAL(18,6)"
            Return "INT"
        End Function

        ''' <summary>Crea las tablas de intercambio que falten: una columna por dato de la operación, de su detalle, del pago y de sus documentos.</summary>
        Public Sub CreateTables()
            For Each table In {New With {.Name = "InterfaseOperacion", .Parent = "", .Type = GetType(CLS_InterfaseGenericOperationInfo), .Extra = "ReceptorRfc NVARCHAR(20) NULL, ReceptorRazonSocial NVARCHAR(250) NULL, ReceptorEmail NVARCHAR(250) NULL, ReceptorCodigoPostal NVARCHAR(10) NULL, TipoComprobanteId INT NULL, SucursalId INT NULL, FacturakProcesado BIT NULL"},
                               New With {.Name = "InterfaseOperacionDetalle", .Parent = "OperacionId INT NOT NULL", .Type = GetType(CLS_OperacionDetalleInfo), .Extra = ""},
                               New With {.Name = "PagoEncabezado", .Parent = "", .Type = GetType(CLS_InterphasePago), .Extra = "FacturakProcesado BIT NULL, FacturakError BIT NULL"},
                               New With {.Name = "InterfasePagoDocumento", .Parent = "PagoId INT NOT NULL", .Type = GetType(CLS_InterphaseDoctoRelacionado), .Extra = ""}}
                Dim definition As New List(Of String) From {"Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY"}
                If table.Parent <> "" Then definition.Add(table.Parent)
                definition.AddRange(Columns(table.Type).Select(Function(p) String.Format("{0} {1} NULL", p.Name, SqlType(p.PropertyType))))
                If table.Extra <> "" Then definition.Add(table.Extra)
                SqlHelper.ExecuteNonQuery(String.Format("IF NOT EXISTS (SELECT name FROM sysobjects WHERE name = '{0}') CREATE TABLE {0} ({1})", table.Name, String.Join(", ", definition)), ConnectionString)
            Next
        End Sub

        ''' <summary>Inserta el renglón con los datos simples de Entity y los extra dados; devuelve su Id.</summary>
        Private Function InsertRow(ByVal Table As String, ByVal Entity As Object, ByVal Extra As Dictionary(Of String, Object)) As Integer
            Dim names As New List(Of String)
            Dim values As New List(Of Object)
            For Each p As PropertyInfo In Columns(Entity.GetType())
                Dim value As Object = p.GetValue(Entity)
                If value IsNot Nothing AndAlso value.GetType().IsEnum Then value = Convert.ToInt32(value)
                If TypeOf value Is Date AndAlso CDate(value) = Date.MinValue Then value = Nothing
                names.Add(p.Name) : values.Add(value)
            Next
            For Each pair In Extra
                names.Add(pair.Key) : values.Add(pair.Value)
            Next
            Dim marks As String = String.Join(", ", names.Select(Function(n, i) "@p" & i))
            Return CInt(DataLayer.Scalar(ConnectionString, String.Format("INSERT INTO {0} ({1}) VALUES ({2}); SELECT @@IDENTITY AS Id;", Table, String.Join(", ", names), marks), values.ToArray()))
        End Function

        ''' <summary>Deja la operación leída, con su detalle, en las tablas de intercambio; una que ya estaba se reemplaza. Devuelve su Id.</summary>
        Public Function Insert(ByVal Operacion As CLS_InterfaseGenericOperationInfo) As Integer
            CreateTables()
            Dim previous As Object = DataLayer.Scalar(ConnectionString, "SELECT MAX(Id) FROM InterfaseOperacion WHERE NumeroControl = @p0 AND FolioSerie = @p1 AND ISNULL(FacturakProcesado, 0) = 0", Operacion.NumeroControl, Operacion.FolioSerie)
            If previous IsNot Nothing AndAlso Not IsDBNull(previous) Then
                DataLayer.Execute(ConnectionString, "DELETE FROM InterfaseOperacionDetalle WHERE OperacionId = @p0", previous)
                DataLayer.Execute(ConnectionString, "DELETE FROM InterfaseOperacion WHERE Id = @p0", previous)
            End If
            Dim extra As New Dictionary(Of String, Object) From {
                {"ReceptorRfc", Operacion.Receptor?.Rfc}, {"ReceptorRazonSocial", Operacion.Receptor?.RazonSocial}, {"ReceptorEmail", Operacion.Receptor?.Email},
                {"ReceptorCodigoPostal", Operacion.Receptor?.CodigoPostal}, {"TipoComprobanteId", Operacion.TipoComprobante?.Id}, {"SucursalId", Operacion.Sucursal?.Id},
                {"FacturakProcesado", 0}}
            Dim id As Integer = InsertRow("InterfaseOperacion", Operacion, extra)
            For Each detalle As CLS_OperacionDetalleInfo In If(Operacion.Detalle, New List(Of CLS_OperacionDetalleInfo))
                InsertRow("InterfaseOperacionDetalle", detalle, New Dictionary(Of String, Object) From {{"OperacionId", id}})
            Next
            Return id
        End Function

        ''' <summary>Deja los pagos leídos, con sus documentos, en las tablas de intercambio.</summary>
        Public Function InsertPago(ByVal Pagos As List(Of CLS_InterphasePago)) As Integer
            CreateTables()
            For Each pago As CLS_InterphasePago In Pagos
                Dim id As Integer = InsertRow("PagoEncabezado", pago, New Dictionary(Of String, Object) From {{"FacturakProcesado", 0}, {"FacturakError", 0}})
                For Each documento As CLS_InterphaseDoctoRelacionado In If(pago.Documentos, New List(Of CLS_InterphaseDoctoRelacionado))
                    InsertRow("InterfasePagoDocumento", documento, New Dictionary(Of String, Object) From {{"PagoId", id}})
                Next
            Next
            Return Pagos.Count
        End Function

        ''' <summary>Desmarca como importada la operación de ese número de control (folio) y serie, para que Facturak la lea otra vez; los renglones desmarcados.</summary>
        Public Function UpdateEdiciones(ByVal Folio As String, ByVal Serie As String) As Integer
            CreateTables()
            Return DataLayer.Execute(ConnectionString, "UPDATE InterfaseOperacion SET FacturakProcesado = 0 WHERE NumeroControl = @p0 AND FolioSerie = @p1 AND ISNULL(FacturakProcesado, 0) = 1", Folio, Serie)
        End Function

        ''' <summary>La operación aún no importada con ese número de control y serie, con su detalle; Nothing si no hay.</summary>
        Public Function GetGenericSQLOperation(ByVal NumeroControl As String, ByVal FolioSerie As String) As CLS_InterfaseGenericOperationInfo
            CreateTables()
            Dim rows As DataTable = DataLayer.QueryTable(ConnectionString, "SELECT * FROM InterfaseOperacion WHERE NumeroControl = @p0 AND FolioSerie = @p1 AND ISNULL(FacturakProcesado, 0) = 0 ORDER BY Id DESC", NumeroControl, FolioSerie)
            If rows.Rows.Count = 0 Then Return Nothing
            Dim operacion As New CLS_InterfaseGenericOperationInfo
            Fill(operacion, rows.Rows(0))
            operacion.Receptor.Rfc = If(DataLayer.Column(rows.Rows(0), "ReceptorRfc"), "").ToString()
            operacion.Receptor.RazonSocial = If(DataLayer.Column(rows.Rows(0), "ReceptorRazonSocial"), "").ToString()
            operacion.Receptor.Email = If(DataLayer.Column(rows.Rows(0), "ReceptorEmail"), "").ToString()
            operacion.Receptor.CodigoPostal = If(DataLayer.Column(rows.Rows(0), "ReceptorCodigoPostal"), "").ToString()
            For Each row As DataRow In DataLayer.QueryTable(ConnectionString, "SELECT * FROM InterfaseOperacionDetalle WHERE OperacionId = @p0 ORDER BY Id", rows.Rows(0)("Id")).Rows
                Dim detalle As New CLS_OperacionDetalleInfo
                Fill(detalle, row)
                operacion.Detalle.Add(detalle)
            Next
            Return operacion
        End Function

        Private Shared Sub Fill(ByVal Entity As Object, ByVal Row As DataRow)
            For Each p As PropertyInfo In Columns(Entity.GetType())
                Dim value As Object = DataLayer.Column(Row, p.Name)
                If value Is Nothing Then Continue For
                p.SetValue(Entity, If(p.PropertyType.IsEnum, [Enum].ToObject(p.PropertyType, Convert.ToInt32(value)), Convert.ChangeType(value, p.PropertyType)))
            Next
        End Sub

    End Class

End Namespace
