Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

Namespace BusinessLayer.Procesos

    ''' <summary>
    ''' Los movimientos de la póliza del pago de facturas CxC (ContabilizaPagoCxC): cada uno es un cargo o un abono que la
    ''' cancelación del pago invierte, con las claves de búsqueda "PAGO" (o "CAN") y el departamento "50" cuando no se da otro.
    ''' </summary>
    Partial Public Class CLS_ContabilizaBAL

        ''' <summary>
        ''' El periodo de proceso (año y mes) y la captura de las pólizas CxC, de su captura PolizaCxC en ePolicyConfig; un
        ''' periodo en cero no limita la fecha de la póliza.
        ''' </summary>
        Protected Sub CargaMesAñoProceso()
            Dim captura = New CLS_PolizaBAL("ePoliza") With {.ConnectionString = ConnectionString}.GetCapturaPolizaCxC_CxP("PolizaCxC")
            MesProceso = captura.MesProceso
            AnioProceso = captura.AnioProceso
            IdCapturaContable = captura.Id
        End Sub

        ''' <summary>Si la configuración general contabiliza la cobranza con el proceso Aldevia.</summary>
        Protected ReadOnly Property ProcesoAldevia As Boolean
            Get
                Return New CLS_GeneralConfigBAL With {.ConnectionString = ConnectionString}.GetGeneralConfig().idCxCProcesoDeContabilizacion = CLS_GeneralConfigInfo.eProcesoDeContabilizar.ALDEVIA
            End Get
        End Property

        ''' <summary>El IVA de la factura (IVACalculado de su encabezado).</summary>
        Protected Function ObtenIvaFactura(ByVal Factura As CLS_Book_Document) As Double
            If Factura Is Nothing OrElse Factura.dtEnc Is Nothing OrElse Factura.dtEnc.Rows.Count = 0 OrElse Not Factura.dtEnc.Columns.Contains("IVACalculado") Then Return 0
            Return Val(Factura.dtEnc.Rows(0)("IVACalculado").ToString())
        End Function

        ''' <summary>
        ''' Un movimiento del pago: Cargo True es un cargo del pago; la cancelación y un importe negativo lo vuelven abono
        ''' (y al revés). La cancelación se fecha hoy.
        ''' </summary>
        Private Function MovimientoPagoCxC(ByVal CveCtaContable As String, ByVal Importe As Double, ByVal Cargo As Boolean, ByVal Referencia As String,
                                           ByVal NumPoliza As String, ByVal ReferPoliza As String, ByVal FechaPoliza As Date, ByVal FolioPoliza As Int64,
                                           ByVal IdCapturaPoliza As Int32, ByVal EsCancelacion As Boolean, ByVal Concepto As String, ByVal NumMovimiento As Int32,
                                           Optional ByVal ConceptoServicio As String = "", Optional ByVal CveDepartamento As String = "") As CLS_PolizaInfo
            Dim esCargo As Boolean = Cargo Xor EsCancelacion Xor Importe < 0
            Dim cuenta = New CLS_CuentaContableBAL().GetCuentaInfo(CveCtaContable)
            Dim fecha As Date = If(EsCancelacion, Now.Date, FechaPoliza)
            Return New CLS_PolizaInfo With {
                .CveBusqueda1 = If(EsCancelacion, "CAN", "PAGO"), .CveBusqueda2 = If(EsCancelacion, "CAN", "PAGO"), .Estatus = "P", .EstatusDet = 0,
                .CveCtaContable = CveCtaContable, .DescripCuenta = If(cuenta Is Nothing, String.Empty, cuenta.Descripcion),
                .CveDepartamento = If(String.IsNullOrWhiteSpace(CveDepartamento), "50", CveDepartamento),
                .ReferenciaMovto = If(EsCancelacion, "CANC " & Concepto, Concepto), .FechaPoliza = fecha, .FechaMovto = Now, .FolioPoliza = FolioPoliza,
                .NumPoliza = NumPoliza, .IdCapturaContable = IdCapturaPoliza, .NumMovimiento = NumMovimiento, .CopaConceptoServicio = ConceptoServicio,
                .Cargo = If(esCargo, Math.Abs(Importe), 0), .Credito = If(esCargo, 0, Math.Abs(Importe)), .NumReferencia = Referencia, .ReferPoliza = ReferPoliza,
                .MesProceso = Month(FechaPoliza), .AnioProceso = Year(FechaPoliza)}
        End Function

        ''' <summary>Abono a la cuenta del cliente por lo pagado de la factura (movimiento 2 cuando no se da otro); la búsqueda 2 es serie y folio de la factura.</summary>
        Private Function InsertaPagoFacturaCxC_CreditoCLIENTE(ByVal UUID As String, ByVal CveCtaCliente As String, ByVal NumFactura As String, ByVal Cantidad As Double,
                                                              ByVal NumFacturaEncPol As String, ByVal Serie As String, ByVal Moneda As String, ByVal Paridad As Double,
                                                              ByVal FechaPoliza As Date, ByVal FolioPoliza As Int64, ByVal IdCapturaPoliza As Int32, ByVal EsCancelacion As Boolean,
                                                              ByVal ConceptoServicio As String, ByVal CveDepartamentoContable As String, ByVal NumMovimiento As Int32) As CLS_PolizaInfo
            Dim movimiento = MovimientoPagoCxC(CveCtaCliente, Cantidad, False, NumFactura, NumFacturaEncPol, Serie, FechaPoliza, FolioPoliza, IdCapturaPoliza, EsCancelacion,
                                               "CLIENTE PAGO DE FACTURA CXC " & UUID, If(NumMovimiento > 0, NumMovimiento, 2), ConceptoServicio, CveDepartamentoContable)
            movimiento.CveBusqueda2 = Serie & NumFactura
            movimiento.SerieReferencia = Serie
            Return movimiento
        End Function

        ''' <summary>Cargo al IVA por trasladar (movimiento 3) por el IVA de lo pagado.</summary>
        Private Function InsertaPagoFacturaCxC_CargoIVAxTrasladar(ByVal CveCtaCliente As String, ByVal NumFactura As String, ByVal Cantidad As Double, ByVal CveCtaIva As String,
                                                                  ByVal NumFacturaEncPol As String, ByVal FechaPoliza As Date, ByVal FolioPoliza As Int64, ByVal IdCapturaPoliza As Int32,
                                                                  ByVal EsCancelacion As Boolean, ByVal CveDepartamentoContable As String) As CLS_PolizaInfo
            Return MovimientoPagoCxC(CveCtaIva, Cantidad, True, NumFactura, NumFacturaEncPol, "", FechaPoliza, FolioPoliza, IdCapturaPoliza, EsCancelacion,
                                     "IVA POR TRASLADAR PAGO CXC " & CveCtaCliente, 3, "", CveDepartamentoContable)
        End Function

        ''' <summary>Abono al IVA trasladado (movimiento 4) por el IVA de lo pagado.</summary>
        Private Function InsertaPagoFacturaCxC_CreditoIVAtrasladado(ByVal CveCtaCliente As String, ByVal NumFactura As String, ByVal Cantidad As Double, ByVal CveCtaIvaTrasladado As String,
                                                                    ByVal NumFacturaEncPol As String, ByVal FechaPoliza As Date, ByVal FolioPoliza As Int64, ByVal IdCapturaPoliza As Int32,
                                                                    ByVal Serie As String, ByVal EsCancelacion As Boolean) As CLS_PolizaInfo
            Return MovimientoPagoCxC(CveCtaIvaTrasladado, Cantidad, False, NumFactura, NumFacturaEncPol, Serie, FechaPoliza, FolioPoliza, IdCapturaPoliza, EsCancelacion,
                                     "IVA TRASLADADO PAGO CXC " & CveCtaCliente, 4)
        End Function

        ''' <summary>La cuenta complementaria de dólares (movimiento 5): abono por el saldo que queda del pago convertido, cargo cuando es negativo.</summary>
        Private Function InsertaPagoFacturaCxC_ComplementariaDolares(ByVal CveCtaComplementaria As String, ByVal NumFactura As String, ByVal Saldo As Double, ByVal NumFacturaEncPol As String,
                                                                     ByVal Serie As String, ByVal FechaPoliza As Date, ByVal FolioPoliza As Int64, ByVal IdCapturaPoliza As Int32,
                                                                     ByVal EsCancelacion As Boolean) As CLS_PolizaInfo
            Return MovimientoPagoCxC(CveCtaComplementaria, Saldo, False, NumFactura, NumFacturaEncPol, Serie, FechaPoliza, FolioPoliza, IdCapturaPoliza, EsCancelacion,
                                     "COMPLEMENTARIA DOLARES PAGO CXC", 5)
        End Function

        ''' <summary>
        ''' La diferencia cambiaria (movimiento 6): una diferencia positiva se abona a la cuenta de utilidad, una negativa se
        ''' carga a la de pérdida.
        ''' </summary>
        Private Function InsertaPagoFacturaCxC_UtilidadPerdidaCambiaria(ByVal CveCtaUtilidad As String, ByVal CveCtaPerdida As String, ByVal NumFactura As String, ByVal Diferencia As Double,
                                                                        ByVal NumFacturaEncPol As String, ByVal Serie As String, ByVal Moneda As String, ByVal Paridad As Double, ByVal UUID As String,
                                                                        ByVal FechaPoliza As Date, ByVal FolioPoliza As Int64, ByVal IdCapturaPoliza As Int32, ByVal EsCancelacion As Boolean) As CLS_PolizaInfo
            Return MovimientoPagoCxC(If(Diferencia < 0, CveCtaPerdida, CveCtaUtilidad), Diferencia, False, NumFactura, NumFacturaEncPol, Serie, FechaPoliza, FolioPoliza, IdCapturaPoliza,
                                     EsCancelacion, String.Format("{0} CAMBIARIA {1} {2} {3}", If(Diferencia < 0, "PERDIDA", "UTILIDAD"), Moneda, Paridad, UUID).Trim(), 6)
        End Function

        ''' <summary>Cargo a la cuenta de orden por devengar por el total del pago.</summary>
        Private Function InsertaPagoFacturaCxC_CargoCtaDevengarOrden(ByVal CveCtaDevengar As String, ByVal MontoPagoTotal As Double, ByVal NumFacturaEncPol As String, ByVal Serie As String,
                                                                     ByVal FechaPoliza As Date, ByVal FolioPoliza As Int64, ByVal IdCapturaPoliza As Int32, ByVal EsCancelacion As Boolean,
                                                                     ByVal ConceptoServicio As String, ByVal NumMovimiento As Int32) As CLS_PolizaInfo
            Return MovimientoPagoCxC(CveCtaDevengar, MontoPagoTotal, True, NumFacturaEncPol, NumFacturaEncPol, Serie, FechaPoliza, FolioPoliza, IdCapturaPoliza, EsCancelacion,
                                     "ORDEN POR DEVENGAR PAGO CXC", NumMovimiento, ConceptoServicio)
        End Function

        ''' <summary>
        ''' Abono de orden al ingreso del producto (la cuenta contable del producto de esa clave) por lo pagado de la factura;
        ''' la búsqueda 1 es la que trae el renglón pagado.
        ''' </summary>
        Private Function InsertaPagoFacturaCxC_CreditoIngresoORDEN(ByVal UUID As String, ByVal ClaveProducto As String, ByVal NumFactura As String, ByVal Monto As Double,
                                                                   ByVal NumFacturaEncPol As String, ByVal Serie As String, ByVal Moneda As String, ByVal Paridad As Double,
                                                                   ByVal FechaPoliza As Date, ByVal FolioPoliza As Int64, ByVal IdCapturaPoliza As Int32, ByVal EsCancelacion As Boolean,
                                                                   ByVal CveBusqueda1 As Int32, ByVal ConceptoServicio As String, ByVal CveDepartamentoContable As String,
                                                                   ByVal NumMovimiento As Int32) As CLS_PolizaInfo
            Dim producto As CLS_ProductInfo = New CLS_ProductoBAL().GetProductoByClaveIdentificacion(ClaveProducto)
            If producto Is Nothing OrElse String.IsNullOrWhiteSpace(producto.CveCtaContable) Then Throw New Exception(String.Format("El producto {0} no tiene cuenta contable.", ClaveProducto))
            Dim movimiento = MovimientoPagoCxC(producto.CveCtaContable, Monto, False, NumFactura, NumFacturaEncPol, Serie, FechaPoliza, FolioPoliza, IdCapturaPoliza, EsCancelacion,
                                               "INGRESO ORDEN PAGO CXC " & UUID, NumMovimiento, ConceptoServicio, CveDepartamentoContable)
            movimiento.CveBusqueda1 = CveBusqueda1.ToString()
            Return movimiento
        End Function

    End Class

End Namespace
