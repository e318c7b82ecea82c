Namespace BusinessLayer.Procesos

    Partial Public Class CLS_ContabilizaBAL

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>
        ''' El documento de la factura (operación) de esa serie y folio, leído del libro de operaciones de la serie.
        ''' </summary>
        Public Function ObtenInfoFACTURA(ByVal Serie As String, ByVal Folio As Object) As CLS_Book_Document
            Dim serieInfo As CLS_SerieInfo = New CLS_SerieBAL With {.ConnectionString = ConnectionString}.GetSeriesBySerie(Serie)
            If serieInfo Is Nothing Then Throw New Exception(String.Format("No existe la serie [{0}].", Serie))
            Dim id As Integer = If(New CLS_OperacionBAL With {.ConnectionString = ConnectionString}.GetOperacionByFolioNumber(serieInfo, CStr(Folio))?.Id, 0)
            If id <= 0 Then Throw New Exception(String.Format("No existe la factura {0}-{1}.", Serie, Folio))
            Dim documento As New CLS_Book_Document(New CLS_Book With {.ConnectionString = ConnectionString}.GetBook(serieInfo.BookId)) With {.ConnectionString = ConnectionString}
            documento.SetNumDocto(id)
            Return documento
        End Function

        ''' <summary>
        ''' Póliza CxC de la factura: cargo al cliente por el total, abono a la cuenta de cada producto por su importe y al
        ''' IVA por trasladar (CveCtaIva16 de eConfigGral) por el IVA. Devuelve el folio de la póliza.
        ''' </summary>
        Public Function ContabilizaFactura(ByVal Origen As String, ByVal Documento As CLS_Book_Document) As String
            Return ContabilizaDocumento(Origen, Documento, False, String.Empty)
        End Function

        ''' <summary>
        ''' Póliza CxC de la nota de crédito: los movimientos de la factura a la inversa. CveCtaCXCPago, si se da, es la
        ''' cuenta del cliente.
        ''' </summary>
        Public Function ContabilizaNotaDeCredito(ByVal Origen As String, ByVal Documento As CLS_Book_Document, Optional ByVal OperacionInfo As Object = Nothing, Optional ByVal CveCtaCXCPago As String = "") As String
            Return ContabilizaDocumento(Origen, Documento, True, CveCtaCXCPago)
        End Function

        ''' <summary>
        ''' Una factura cancelada (Origen "C" o IsCancelled en su encabezado) se contabiliza con cargos y abonos invertidos.
        ''' </summary>
        Private Function ContabilizaDocumento(ByVal Origen As String, ByVal Documento As CLS_Book_Document, ByVal EsNota As Boolean, ByVal CveCtaCliente As String) As String
            If Documento Is Nothing OrElse Documento.dtEnc Is Nothing OrElse Documento.dtEnc.Rows.Count = 0 Then Throw New Exception("No se encontró el documento a contabilizar.")
            Dim encabezado As DataRow = Documento.dtEnc.Rows(0)
            Dim texto = Function(row As DataRow, campo As String) If(row.Table.Columns.Contains(campo), row(campo).ToString().Trim(), String.Empty)
            Dim numero = Function(row As DataRow, campo As String) CDec(Val(texto(row, campo)))

            Dim configuracion As New CLS_Book_Document(New CLS_Book With {.ConnectionString = ConnectionString}.GetBook("eConfigGral")) With {.ConnectionString = ConnectionString}
            configuracion.SetNumDocto(1)
            If configuracion.dtEnc Is Nothing OrElse configuracion.dtEnc.Rows.Count = 0 Then Throw New Exception("No pude encontrar el documento [1] del book eConfigGral.")
            Dim cveCtaIva As String = texto(configuracion.dtEnc.Rows(0), "CveCtaIva16")

            Dim rfc As String = texto(encabezado, "RFC")
            If String.IsNullOrWhiteSpace(CveCtaCliente) Then
                Dim cliente As CLS_ClienteInfo = New CLS_ClienteBAL().GetClienteByRfc(rfc)
                CveCtaCliente = If(cliente Is Nothing, String.Empty, cliente.CveCtaContable)
            End If
            If String.IsNullOrWhiteSpace(CveCtaCliente) Then Throw New Exception(String.Format("El cliente {0} no tiene cuenta contable.", rfc))

            Dim cancelada As Boolean = String.Equals(Origen, "C", StringComparison.OrdinalIgnoreCase) OrElse
                                       texto(encabezado, "IsCancelled") = "1" OrElse String.Equals(texto(encabezado, "IsCancelled"), "True", StringComparison.OrdinalIgnoreCase)
            Dim paridad As Decimal = numero(encabezado, "Paridad")
            If paridad <= 0 Then paridad = 1
            Dim referencia As String = texto(encabezado, "FolioSerie") & texto(encabezado, "FolioNumber")

            Dim polizas As New CLS_PolizaBAL("ePoliza") With {.ConnectionString = ConnectionString}
            Dim captura As Integer = polizas.GetCapturaPolizaCxC_CxP("PolizaCxC").Id
            Dim fecha As Date = Today
            Dim folio As String = New CLS_PolicyBAL With {.ConnectionString = ConnectionString}.GetNextFolio_Serie_AnioMesProceso(fecha.Year, fecha.Month, captura)

            Dim movimientos As New List(Of CLS_PolizaInfo)
            ' Cargo es True para un cargo de la factura; la nota y la cancelación lo invierten (una nota cancelada vuelve al cargo).
            Dim agrega = Sub(cuenta As String, importe As Decimal, cargo As Boolean, concepto As String)
                             If importe = 0 Then Return
                             Dim esCargo As Boolean = cargo Xor EsNota Xor cancelada
                             movimientos.Add(New CLS_PolizaInfo With {
                                 .IdCapturaContable = captura, .FolioPoliza = folio, .NumPoliza = referencia, .ReferPoliza = Origen, .FechaPoliza = fecha,
                                 .AnioProceso = fecha.Year, .MesProceso = fecha.Month, .Estatus = "P", .EstatusDet = "0", .NumMovimiento = movimientos.Count + 1,
                                 .FechaMovto = Now, .CveCtaContable = cuenta, .CveDepartamento = "50", .Cargo = If(esCargo, importe * paridad, 0D),
                                 .Credito = If(esCargo, 0D, importe * paridad), .CveBusqueda1 = If(cancelada, "CAN", If(EsNota, "NC", "FAC")),
                                 .CveBusqueda2 = referencia, .NumReferencia = texto(encabezado, "FolioNumber"), .SerieReferencia = texto(encabezado, "FolioSerie"), .ReferenciaMovto = concepto})
                         End Sub

            agrega(CveCtaCliente, numero(encabezado, "TotalaPagar"), True, "CLIENTE " & rfc)
            Dim productos As New CLS_ProductoBAL
            For Each renglon As DataRow In If(Documento.dtDet, New DataTable).Rows
                Dim producto As CLS_ProductInfo = productos.GetProductoByClaveIdentificacion(texto(renglon, "Codigo"))
                If producto Is Nothing OrElse String.IsNullOrWhiteSpace(producto.CveCtaContable) Then
                    Throw New Exception(String.Format("El producto {0} no tiene cuenta contable.", texto(renglon, "Codigo")))
                End If
                agrega(producto.CveCtaContable, numero(renglon, "Importe"), False, texto(renglon, "Descripcion"))
            Next
            agrega(cveCtaIva, numero(encabezado, "IVACalculado"), False, "IVA POR TRASLADAR")

            polizas.Save(movimientos, Nothing)
            Return String.Format("Póliza {0} con {1} movimientos.", folio, movimientos.Count)
        End Function

    End Class

End Namespace

Namespace BusinessLayer.Procesos.DorlaTix

    ''' <summary>Proceso alterno de contabilización (idCxCProcesoDeContabilizacion = 2): el de CLS_ContabilizaBAL.</summary>
    Partial Public Class CLS_ContabilizaBAL
        Inherits Procesos.CLS_ContabilizaBAL

        ''' <summary>El cliente (libro eClient) del RFC con ese nombre comercial, o el primero del RFC; Nothing cuando no hay.</summary>
        Public Function GetClient(ByVal Rfc As String, ByVal NombreComercial As String) As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo
            Return New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client().GetClient(Rfc, If(NombreComercial, String.Empty))
        End Function

    End Class

End Namespace
