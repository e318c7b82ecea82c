Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks

Namespace BusinessLayer.Procesos.Aldevia

    ''' <summary>Contabilización alterna de la cobranza (proceso Aldevia): pólizas de diario de los cobros de los listados de comprobantes.</summary>
    Partial Public Class CLS_ContabilizaBAL

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>
        ''' La póliza del cobro de un renglón del listado (UUID, FolioSeries, FolioNumber, ReceptorRFC y Total): cargo a la cuenta
        ''' de banco CtaBancoOrden del documento 1 de eConfigGral y abono a la cuenta contable del cliente del RFC por el total (al
        ''' revés en una cancelación); la referencia de cada movimiento es la serie y folio del comprobante. Con Auxiliar, sus
        ''' movimientos se agregan también a la tabla de Polizas para revisarlos antes de grabar. Folio es el de la póliza y avanza
        ''' uno; Origen no se lee.
        ''' </summary>
        Public Function ContabilizaPFCxC_ALDEVIAPOLIZA_AUX(ByVal Polizas As CLS_BookDataset, ByVal Fecha As Date, ByRef Folio As Integer, ByVal Cobro As DataRow,
                                                          ByVal Origen As Object, ByVal Cancelacion As Boolean, ByVal Auxiliar As Boolean) As List(Of CLS_PolizaInfo)
            Dim Valor = Function(Columna As String) If(Cobro.Table.Columns.Contains(Columna) AndAlso Not IsDBNull(Cobro(Columna)), Cobro(Columna).ToString().Trim(), String.Empty)
            Dim Rfc As String = Valor("ReceptorRFC")
            Dim Cliente As CLS_ClientInfo = New DefaultBooks.Client With {.ConnectionString = ConnectionString}.GetClient(Rfc)
            If Cliente Is Nothing OrElse String.IsNullOrEmpty(Cliente.CveCtaContable) Then Throw New Exception(String.Format("No existe la cuenta contable del cliente con RFC {0}", Rfc))
            Dim Total As Decimal = CDec(Val(Valor("Total")))
            Dim Referencia As String = String.Format("{0}-{1}", Valor("FolioSeries"), Valor("FolioNumber"))
            If CuentaBanco Is Nothing Then
                Dim Configuracion As New CLS_Book_Document(New CLS_Book With {.ConnectionString = ConnectionString}.GetBook("eConfigGral")) With {.ConnectionString = ConnectionString}
                Configuracion.SetNumDocto(1)
                If Configuracion.dtEnc Is Nothing OrElse Not Configuracion.dtEnc.Rows.Count > 0 Then Throw New Exception("No encontré el documento [1] en el book eConfigGral.")
                CuentaBanco = Configuracion.dtEnc.Rows(0)("CtaBancoOrden").ToString().Trim()
            End If
            Folio += 1
            Dim NumPoliza As String = Folio.ToString()
            Dim Movimiento = Function(Numero As Integer, Cuenta As String, Cargo As Decimal, Credito As Decimal) New CLS_PolizaInfo With {
                .FolioPoliza = NumPoliza, .NumPoliza = NumPoliza, .ReferPoliza = Referencia, .FechaPoliza = Fecha, .FechaMovto = Fecha,
                .AnioProceso = Fecha.Year, .MesProceso = Fecha.Month, .NumMovimiento = Numero, .CveCtaContable = Cuenta, .Cargo = Cargo, .Credito = Credito,
                .NumReferencia = Valor("UUID"), .ReferenciaMovto = Referencia, .CveBusqueda1 = Rfc}
            Dim Movimientos As New List(Of CLS_PolizaInfo) From {
                Movimiento(1, CuentaBanco, If(Cancelacion, 0D, Total), If(Cancelacion, Total, 0D)),
                Movimiento(2, Cliente.CveCtaContable, If(Cancelacion, Total, 0D), If(Cancelacion, 0D, Total))}
            If Auxiliar AndAlso Polizas?.HeaderTable IsNot Nothing Then
                For Each Poliza As CLS_PolizaInfo In Movimientos
                    Dim Renglon As DataRow = Polizas.HeaderTable.NewRow()
                    For Each Propiedad In GetType(CLS_PolizaInfo).GetProperties()
                        If Polizas.HeaderTable.Columns.Contains(Propiedad.Name) Then Renglon(Propiedad.Name) = Propiedad.GetValue(Poliza)
                    Next
                    Polizas.HeaderTable.Rows.Add(Renglon)
                Next
            End If
            Return Movimientos
        End Function

        ''' <summary>La cuenta de banco CtaBancoOrden del documento 1 de eConfigGral, leída con el primer cobro que se contabiliza.</summary>
        Private CuentaBanco As String

        ''' <summary>El departamento (Departamento del encabezado) de la última factura leída por ObtenInfoFACTURA.</summary>
        Public Property DepartamentoFactura As String = String.Empty

        ''' <summary>El servicio (ClaveProducto del primer renglón) de la última factura leída por ObtenInfoFACTURA.</summary>
        Public Property ServicioFactura As String = String.Empty

        ''' <summary>Toma el departamento y el servicio de la factura; vacíos cuando no los tiene.</summary>
        Public Sub ObtenInfoFACTURA(ByVal Factura As CLS_Book_Document)
            Dim Texto = Function(Tabla As DataTable, Columna As String) If(Tabla IsNot Nothing AndAlso Tabla.Rows.Count > 0 AndAlso Tabla.Columns.Contains(Columna),
                                                                          Tabla.Rows(0)(Columna).ToString().Trim(), String.Empty)
            DepartamentoFactura = If(Factura Is Nothing, String.Empty, Texto(Factura.dtEnc, "Departamento"))
            ServicioFactura = If(Factura Is Nothing, String.Empty, Texto(Factura.dtDet, "ClaveProducto"))
        End Sub

        ''' <summary>La clave contable (CveDepartamento) del departamento en eAldeviaDepartamentos; vacía cuando no está.</summary>
        Public Function ObtenDeptoContable(ByVal Departamento As String) As String
            If String.IsNullOrWhiteSpace(Departamento) Then Return String.Empty
            Dim Renglon = Departamentos.GetAll("Departamento = @p0", Departamento.Trim()).FirstOrDefault()
            Return If(Renglon Is Nothing, String.Empty, Renglon.CveDepartamento.Trim())
        End Function

        ''' <summary>La clave contable del departamento de la serie, para una factura sin departamento.</summary>
        Public Function ObtenDeptoVacio(ByVal Serie As String) As String
            Dim Renglon = DeLaSerie(Serie)
            Return If(Renglon Is Nothing, String.Empty, Renglon.CveDepartamento.Trim())
        End Function

        ''' <summary>El concepto de servicio de la serie, para una factura sin servicio.</summary>
        Public Function ObtenServicioVacio(ByVal Serie As String) As String
            Dim Renglon = DeLaSerie(Serie)
            Return If(Renglon Is Nothing, String.Empty, Renglon.ConceptoServicio.Trim())
        End Function

        Private Function DeLaSerie(ByVal Serie As String) As CLS_AldeviaDepartamentoInfo
            Return Departamentos.GetAll("Serie = @p0", If(Serie, String.Empty).Trim()).FirstOrDefault()
        End Function

        Private ReadOnly Property Departamentos As DataLayer.CLS_EntityBook(Of CLS_AldeviaDepartamentoInfo)
            Get
                Return New DataLayer.CLS_EntityBook(Of CLS_AldeviaDepartamentoInfo)("eAldeviaDepartamentos") With {.ConnectionString = ConnectionString}
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Un renglón del libro eAldeviaDepartamentos: la clave contable (CveDepartamento) de un departamento de las facturas, o,
    ''' con la serie, la clave del departamento y el concepto de servicio de las facturas de esa serie que no los traen.
    ''' </summary>
    Public Class CLS_AldeviaDepartamentoInfo
        Public Property Id As Integer
        Public Property Departamento As String = String.Empty
        Public Property Serie As String = String.Empty
        Public Property CveDepartamento As String = String.Empty
        Public Property ConceptoServicio As String = String.Empty
    End Class

End Namespace
