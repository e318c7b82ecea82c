' Posts a customer payment (accounts receivable) as an accounting voucher. Both overloads of
' ContabilizaPagoCxC follow the same path: get the capture id, load the process month and year,
' reject dates before that period, read document 1 of the eConfigGral book, and get the next
' voucher folio. They then build a List of CLS_PolizaInfo lines through the
' InsertaPagoFacturaCxC_* helpers, save it in one call through CLS_PolizaBAL("ePoliza"), and
' return the folio. MesProceso and AnioProceso are shared state that CargaMesAñoProceso must fill
' before the date check reads them.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Namespace BusinessLayer.Procesos
    Partial Public Class CLS_ContabilizaBAL


#Region "campos Internos"
        ''' <summary>
        ''' The current process period. CargaMesAñoProceso fills it, and both overloads call that
        ''' method just before comparing FechaPoliza against it.
        ''' </summary>
        Protected MesProceso As Int32
        Protected AnioProceso As Int32
        Protected IdCapturaContable As Int32

#End Region
#Region "Metodos Publicos"

        ''' <summary>
        ''' InsertaPagoFactura_CargoBANCO_CreditoCLIENTE
        ''' Contabiliza el Pago de una Factura CXC
        ''' **  Deprecado **    , ahora se utiliza ContabilizaPagoCxC
        ''' </summary>
        ''' <param name="UUID">Folio Fiscal de CXC</param>
        ''' <param name="CveCtaCliente">Clave de Cliente</param>
        ''' <param name="NumFactura">Numero de Factura de CXC</param>
        ''' <param name="CveCtaBanco">Clave de la Cuenta de Banco</param>
        ''' <param name="FechaPoliza">Fecha de Contabilizacion</param>
        Public Function ContabilizaPagoCxC(ByVal UUID As String, ByVal CveCtaCliente As String, ByVal NumFactura As Int32, ByVal CveCtaBanco As String,
                                           ByVal CantidadAbonar As Double, ByVal CantidadIvaTrasladado As Double, ByVal FechaPoliza As Date) As Int32

            Try
                Dim _ListPoliza As New List(Of CLS_PolizaInfo)
                Dim _FolioPoliza As Int32
                Dim _IdCapturaPoliza As Int32

                ' The capture id must be known before the folio is requested, because
                ' GetNextFolio_Serie_AnioMesProceso numbers folios per capture type, year and
                ' month.
                _IdCapturaPoliza = ObtenIdCapturaDePoliza()

                Me.CargaMesAñoProceso()

                ' The inner test throws only when the date's year is not after the process year
                ' and its month is earlier. For example, with process month 5 of 2024, a date in
                ' March 2024 throws, while a date in July 2024 passes.
                If Month(FechaPoliza) <> Me.MesProceso OrElse Not Year(FechaPoliza) = Me.AnioProceso Then
                    If Year(FechaPoliza) <= Me.AnioProceso AndAlso Month(FechaPoliza) < Me.MesProceso Then
                        Throw New Exception("Fecha de Póliza no debe ser Anterior al Periodo Mes y Anio Proceso del Sistema ( Mes: " & Me.MesProceso & " y Anio: " & Me.AnioProceso & " ).")
                    End If
                End If

                Dim _Book As New CLS_Book()
                ' Document 1 of eConfigGral holds the general configuration row. The account keys
                ' and the S/N switches used below are read from its first header row.
                Dim _BookDoc As New CLS_Book_Document(_Book.GetBook("eConfigGral"))

                _BookDoc.SetNumDocto(1)
                If _BookDoc.dtEnc Is Nothing OrElse Not _BookDoc.dtEnc.Rows.Count > 0 Then
                    Throw New Exception("No pude encontrar el documento [1] del book eConfigGral.")
                End If

                Dim _PolicyBAL As New CLS_PolicyBAL
                _PolicyBAL.ConnectionString = Me.ConnectionString

                ' The folio comes from the voucher date's own year and month, not from the process
                ' period, so a date in a later month draws from that month's sequence.
                _FolioPoliza = _PolicyBAL.GetNextFolio_Serie_AnioMesProceso(Year(FechaPoliza), Month(FechaPoliza), _IdCapturaPoliza)

                ' The invoice number doubles as the voucher number (NumPoliza) of every line built
                ' below.
                Dim NumFacturaEncPol As Int32 = NumFactura

                Dim Book As New CLS_Book()
                Dim BookDoc As New CLS_Book_Document(Book.GetBook("eConfigGral"))

                BookDoc.SetNumDocto(1)
                If BookDoc.dtEnc Is Nothing OrElse Not BookDoc.dtEnc.Rows.Count > 0 Then
                    Throw New Exception("No encontré el documento [1] en el book eConfigGral.")
                End If

                ' These two account keys feed the optional VAT pair below. Trim removes padding
                ' stored in the configuration columns.
                Dim CveCtaIva16 As String = BookDoc.dtEnc.Rows(0)("CveCtaIva16").ToString().Trim()
                Dim CveCtaIvaTrasladado As String = BookDoc.dtEnc.Rows(0)("CveCtaIvaTrasladado").ToString().Trim()


                ' This is the bank charge line. Passing 0 as the last argument lets the helper
                ' assign movement number 1.
                _ListPoliza.Add(InsertaPagoFacturaCxC_CargoBANCO(CveCtaBanco, CantidadAbonar,
                                                                             NumFacturaEncPol, FechaPoliza, _IdCapturaPoliza, _FolioPoliza, False, "", "", 0))
                ' This is the matching credit to the customer for the same CantidadAbonar, so the
                ' two lines balance each other.
                _ListPoliza.Add(InsertaPagoFacturaCxC_CreditoCLIENTE(UUID.ToString.Trim(), CveCtaCliente, NumFactura, CantidadAbonar, NumFacturaEncPol,
                                                                                 "", "", 0.0, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, False, "", "", 0))

                ' The case-insensitive comparison treats "s" and "S" alike. When the switch is on,
                ' CantidadIvaTrasladado is charged to the VAT-16 account and credited to the
                ' transferred-VAT account, which adds a balanced pair.
                If String.Compare(BookDoc.dtEnc.Rows(0)("AfectaIVAenPagosCxC"), "S", True) = 0 Then
                    _ListPoliza.Add(InsertaPagoFacturaCxC_CargoIVAxTrasladar(CveCtaCliente, NumFactura, CantidadIvaTrasladado, CveCtaIva16,
                                                         NumFacturaEncPol, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, False, "50"))
                    _ListPoliza.Add(InsertaPagoFacturaCxC_CreditoIVAtrasladado(CveCtaCliente, NumFactura, CantidadIvaTrasladado, CveCtaIvaTrasladado,
                                                       NumFacturaEncPol, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, "", False))
                End If

                Dim _PolicyBAL1 As New CLS_PolizaBAL("ePoliza")

                ' All lines are handed over together, so the voucher is saved as a whole rather
                ' than line by line.
                _PolicyBAL1.Save(_ListPoliza, Nothing)

                Return _FolioPoliza

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Function ContabilizaPagoCxC(ByVal CveCtaCliente As String, ByVal MontoPagoTotal As Double, ByVal Moneda As String,
                                              ByVal CveCtaBanco As String, ByVal FechaPoliza As Date, ByVal eFacturasPagar_DataSet As CLS_BookDataset, Optional ByVal EsCancelacion As Boolean = False) As Int32
            ' Numbering starts at 2 because the first bank line passes 0, which the helper turns
            ' into movement 1. Each customer credit and each memo line then takes the next number.
            Dim IndiceUpdate As Int32 = 2
            Try
                'Parte1. Definir Variables para Contabilizar
                '------------------------------------------------------
                Dim ListPoliza As New List(Of CLS_PolizaInfo)
                Dim _IdCapturaPoliza As Int32

                ' Same capture lookup as the first overload. A result of 0 feeds the folio request
                ' and usually shows up as the folio-zero error below.
                _IdCapturaPoliza = ObtenIdCapturaDePoliza()
                '1. Validacion de Fecha de Contabilizacion Correcta
                Me.CargaMesAñoProceso()

                If Month(FechaPoliza) <> MesProceso OrElse Not Year(FechaPoliza) = AnioProceso Then
                    If Year(FechaPoliza) <= AnioProceso AndAlso Month(FechaPoliza) < MesProceso Then
                        Throw New Exception("Fecha de Póliza no debe ser Anterior al Periodo Mes y Anio Proceso del Sistema ( Mes: " & MesProceso & " y Anio: " & AnioProceso & " ).")
                    End If
                End If
                Dim _Book As New CLS_Book()
                Dim _BookDoc As New CLS_Book_Document(_Book.GetBook("eConfigGral"))

                _BookDoc.SetNumDocto(1)
                If _BookDoc.dtEnc Is Nothing OrElse Not _BookDoc.dtEnc.Rows.Count > 0 Then
                    Throw New Exception("No pude encontrar el documento [1] del book eConfigGral.")
                End If
                '2. Obtencion de Siguiente Folio de Poliza para la Contab
                Dim _PolicyBAL As New CLS_PolicyBAL
                _PolicyBAL.ConnectionString = Me.ConnectionString

                ' The folio is held as Int64 here and passed to every line builder as the shared
                ' voucher number.
                Dim _FolioPoliza As Int64 = _PolicyBAL.GetNextFolio_Serie_AnioMesProceso(Year(FechaPoliza), Month(FechaPoliza), _IdCapturaPoliza)

                ' The exchange rate is taken from the first header row only and applies to every
                ' invoice in the set. An empty value falls back to 1, so MXN payments are not
                ' scaled.
                Dim ParidadFactura As Double = IIf(String.IsNullOrEmpty(eFacturasPagar_DataSet.HeaderTable.Rows(0)("Paridad").ToString.Trim()), 1, eFacturasPagar_DataSet.HeaderTable.Rows(0)("Paridad"))

                ' The foreign-currency voucher mode needs both a complementary account and a
                ' gain/loss account. Non-MXN payments are checked up front so the loop never
                ' reaches them with the keys missing.
                If String.Compare(_BookDoc.dtEnc.Rows(0)("FacturasAPolizasDolares").ToString.Trim(), "S", True) = 0 Then
                    If String.Compare(Moneda, "MXN", True) <> 0 Then
                        If String.IsNullOrEmpty(_BookDoc.dtEnc.Rows(0)("CveCtaDolaresComplem")) Then
                            Throw New Exception("La Factura tiene Moneda Dólares, y se configuró asiento contable pero Cuenta Complementaria no está en el book 'eConfigGral'")
                        End If
                        If String.IsNullOrEmpty(_BookDoc.dtEnc.Rows(0)("CveCtaUtilidadPerdidaDolares")) Then
                            Throw New Exception("La Factura tiene Moneda Dólares, y se configuró asiento contable pero Cuenta Utilidad/Perdida no está en el book 'eConfigGral'")
                        End If
                    End If
                End If
                ' A folio of 0 means no sequence could be obtained. Raising the error here stops
                ' the method before any line is built or saved.
                If _FolioPoliza = 0 Then
                    Throw New Exception("No se pudo obtener siguiente Folio de Póliza a utilizar")
                End If
                '3. Desglose de la Factura Aplicada, de FacturasPorPagar1 DataSet
                '-----------------------------------------------------------------
                Dim ReferenciaFactura As String = eFacturasPagar_DataSet.HeaderTable.Rows(0)("NumReferencia")
                ' Serie and number of the first invoice in the set identify the whole voucher.
                ' They become the reference of the bank line and of the memo-account lines.
                Dim ReferenciaFacturaSerie As String = eFacturasPagar_DataSet.HeaderTable.Rows(0)("SerieReferencia").ToString.Trim
                ' This loads the stored invoice document. Its detail rows are used later by the
                ' memo-account section.
                Dim EncFacturaPagadoMonto As CLS_Book_Document = ObtenInfoFACTURA(ReferenciaFacturaSerie, ReferenciaFactura)

                ' This object supplies the department and service concept for each line. It is
                ' only consulted when the paid set carries the CopaConceptoSer column and
                ' ProcesoAldevia is set.
                Dim ObjCopa_Contab As New Aldevia.CLS_ContabilizaBAL
                Dim CveDepartamentoContable As String = ""
                Dim ConceptoServicio As String = ""
                Dim ConceptoServicio_Encabezado As String = ""
                Dim CveDepartamentoContable_Encabezado As String = ""
                'Si existen los campos de Aldevia sean llenado
                If eFacturasPagar_DataSet.HeaderTable.Columns.Contains("CopaConceptoSer") AndAlso Me.ProcesoAldevia Then
                    ObjCopa_Contab.ObtenInfoFACTURA(EncFacturaPagadoMonto)

                    ' The department is resolved from the invoice's department. If that gives
                    ' blank, the fallback looks it up by invoice serie.
                    CveDepartamentoContable = ObjCopa_Contab.ObtenDeptoContable(ObjCopa_Contab.DepartamentoFactura)
                    If CveDepartamentoContable.ToString.Trim = "" Then
                        CveDepartamentoContable = ObjCopa_Contab.ObtenDeptoVacio(ReferenciaFacturaSerie)
                    End If

                    CveDepartamentoContable_Encabezado = CveDepartamentoContable
                    ConceptoServicio = ObjCopa_Contab.ServicioFactura

                    ' A blank concept or a lone "." counts as missing and is replaced by the
                    ' serie's fallback concept.
                    If (ConceptoServicio.ToString.Trim = "" Or ConceptoServicio.ToString.Trim = ".") Then
                        ConceptoServicio = ObjCopa_Contab.ObtenServicioVacio(ReferenciaFacturaSerie)
                    End If

                    ' These header copies stay fixed for the memo bank and customer lines, while
                    ' ConceptoServicio and CveDepartamentoContable are overwritten per invoice in
                    ' the loop.
                    ConceptoServicio_Encabezado = ConceptoServicio
                End If
                If String.Compare(Moneda, "MXN", True) <> 0 Then
                    ' A non-MXN payment is converted to pesos before any line is built. For
                    ' example, 1000 at a rate of 18 becomes 18000, and that figure is used for the
                    ' bank line and the memo lines.
                    MontoPagoTotal = MontoPagoTotal * ParidadFactura
                End If


                ' There is one bank charge for the whole payment. A negative amount becomes a
                ' credit inside the helper.
                ListPoliza.Add(InsertaPagoFacturaCxC_CargoBANCO(CveCtaBanco, MontoPagoTotal, ReferenciaFactura, FechaPoliza, _IdCapturaPoliza, _FolioPoliza, EsCancelacion, ConceptoServicio, CveDepartamentoContable, 0))
                ' Each header row of the paid set is one invoice being settled. Each produces its
                ' own customer credit and, depending on configuration, exchange-difference lines.
                For Each EncFacturaPagar As DataRow In eFacturasPagar_DataSet.HeaderTable.Rows
                    Dim ReferSerie As String = EncFacturaPagar("SerieReferencia")
                    Dim ReferNumero As String = EncFacturaPagar("NumReferencia")
                    ' A DBNull credit counts as 0, so such an invoice adds a credit line of zero.
                    Dim MontoFactura As Double = IIf(IsDBNull(EncFacturaPagar("Credito")), 0, EncFacturaPagar("Credito"))
                    Dim MonedaMovimientoCXC As String = EncFacturaPagar("Moneda").ToString.Trim()
                    ' MontoXML is the per-invoice exchange rate used to convert the credit below.
                    ' It is read as Decimal so the conversion keeps decimal precision.
                    Dim MontoMoneda As Decimal = EncFacturaPagar("MontoXML")
                    Dim MontoCXC As Decimal = CDec(MontoFactura)

                    ' Only a non-empty, non-MXN movement currency is converted. For example, a
                    ' credit of 1000 with MontoXML 17.5 becomes 17500.
                    If Not String.IsNullOrEmpty(MonedaMovimientoCXC) AndAlso String.Compare(MonedaMovimientoCXC, "MXN", True) <> 0 Then
                        MontoCXC = MontoCXC * MontoMoneda
                    End If

                    ' This reloads the invoice so the department and concept below belong to this
                    ' row's invoice. After the loop, EncFacturaPagadoMonto holds the last invoice
                    ' of the set.
                    EncFacturaPagadoMonto = ObtenInfoFACTURA(ReferSerie, ReferNumero)
                    If (eFacturasPagar_DataSet.HeaderTable.Columns.Contains("CopaConceptoSer")) AndAlso Me.ProcesoAldevia Then
                        ObjCopa_Contab.ObtenInfoFACTURA(EncFacturaPagadoMonto)

                        CveDepartamentoContable = ObjCopa_Contab.ObtenDeptoContable(ObjCopa_Contab.DepartamentoFactura)
                        If CveDepartamentoContable.ToString.Trim = "" Then
                            CveDepartamentoContable = ObjCopa_Contab.ObtenDeptoVacio(ReferSerie)
                        End If
                        ConceptoServicio = ObjCopa_Contab.ServicioFactura

                        If (ConceptoServicio.ToString.Trim = "" Or ConceptoServicio.ToString.Trim = ".") Then
                            ConceptoServicio = ObjCopa_Contab.ObtenServicioVacio(ReferSerie)
                        End If
                    End If
                    ' The customer credit uses the row's own account key and UUID. It carries the
                    ' voucher-wide reference plus this invoice's serie, currency and the header
                    ' exchange rate.
                    ListPoliza.Add(InsertaPagoFacturaCxC_CreditoCLIENTE(EncFacturaPagar("UUIDxml").ToString.Trim, EncFacturaPagar("CveCtaContable").ToString.Trim(), ReferNumero, MontoCXC, ReferenciaFactura,
                                                                        ReferSerie, MonedaMovimientoCXC, ParidadFactura, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, EsCancelacion, ConceptoServicio, CveDepartamentoContable, IndiceUpdate))
                    IndiceUpdate += 1
                    'Contabiliza Iva de Cheque
                    If String.Compare(_BookDoc.dtEnc.Rows(0)("AfectaIVAenChequesCxP").ToString.Trim(), "S", True) = 0 Then
                        Dim TotalIva As Double = 0.0

                        If TotalIva > 0 Then
                            ListPoliza.Add(InsertaPagoFacturaCxC_CargoIVAxTrasladar(CveCtaCliente, ReferNumero, TotalIva, _BookDoc.dtEnc.Rows(0)("CveCtaIva16").ToString.Trim(),
                                                         ReferenciaFactura, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, EsCancelacion, "50"))
                            ListPoliza.Add(InsertaPagoFacturaCxC_CreditoIVAtrasladado(CveCtaCliente, ReferNumero, TotalIva, _BookDoc.dtEnc.Rows(0)("CveCtaIvaTrasladado16").ToString.Trim(),
                                                       ReferenciaFactura, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, ReferSerie, EsCancelacion))

                        End If
                    End If
                    'Contabiliza Iva Pagos del Cliente
                    If String.Compare(_BookDoc.dtEnc.Rows(0)("AfectaIVAenPagosCxC").ToString.Trim(), "S", True) = 0 Then
                        'Encontrar la Factura Original, checa el campo "Monto Iva16" y el Original Monto Credito a pagar
                        Dim EncFacturaOrigMontoIva As Double = 0.0
                        ' The invoice VAT total is read from the loaded document. The result is a
                        ' product, so any zero factor leaves it at 0, and then the VAT pair below
                        ' is skipped.
                        Dim EncFacturaMontoIvaTotal As Double = ObtenIvaFactura(EncFacturaPagadoMonto)
                        Dim EncFacturaMontoTotal As Double = EncFacturaOrigMontoIva / 1
                        Dim IvaTotalMovCXC As Double = EncFacturaMontoIvaTotal * EncFacturaMontoTotal
                        If IvaTotalMovCXC > 0 Then
                            ListPoliza.Add(InsertaPagoFacturaCxC_CargoIVAxTrasladar(CveCtaCliente, ReferNumero, IvaTotalMovCXC, _BookDoc.dtEnc.Rows(0)("CveCtaIva16").ToString(),
                                                         ReferenciaFactura, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, EsCancelacion, "50"))
                            ListPoliza.Add(InsertaPagoFacturaCxC_CreditoIVAtrasladado(CveCtaCliente, ReferNumero, IvaTotalMovCXC, _BookDoc.dtEnc.Rows(0)("CveCtaIvaTrasladado16").ToString(),
                                                       ReferenciaFactura, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, ReferSerie, EsCancelacion))
                        End If
                    End If
                    'Contabilizar DIFERENCIA CAMBIARIA
                    If String.Compare(_BookDoc.dtEnc.Rows(0)("FacturasAPolizasDolares").ToString().Trim(), "S", True) = 0 Then
                        ' The foreign-currency voucher mode adds lines only when the payment
                        ' currency is not MXN and the row has a movement currency.
                        If Not String.IsNullOrEmpty(MonedaMovimientoCXC) AndAlso String.Compare(Moneda, "MXN", True) <> 0 Then
                            'Saldo Pendiente de Dolares
                            Dim SaldoPendienteCXC As Double = MontoPagoTotal - CDbl(MontoCXC) - (CDbl(MontoCXC) * (ParidadFactura - CDbl(MontoMoneda)))
                            ' The pending amount is the converted payment minus the converted
                            ' credit minus the exchange difference. For example, with payment
                            ' 18000, MontoCXC 17500, rate 18 and MontoMoneda 17.5, the result is
                            ' 18000 − 17500 − 8750 = −8250.
                            ListPoliza.Add(InsertaPagoFacturaCxC_ComplementariaDolares(_BookDoc.dtEnc.Rows(0)("CveCtaDolaresComplem").ToString(), ReferNumero, SaldoPendienteCXC, ReferenciaFactura, ReferSerie,
                                                               FechaPoliza, _FolioPoliza, _IdCapturaPoliza, EsCancelacion))
                            'Calcula Diferencia Cambiaria
                            Dim DiferenciaCambiariaCXC As Double = (CDbl(MontoCXC) * (ParidadFactura - CDbl(MontoMoneda)))
                            ' The exchange difference is the converted credit times the rate gap.
                            ' With MontoCXC 17500, rate 18 and MontoMoneda 17.5, it is 17500 × 0.5
                            ' = 8750, posted against the gain account or the USD loss account.
                            ListPoliza.Add(InsertaPagoFacturaCxC_UtilidadPerdidaCambiaria(_BookDoc.dtEnc.Rows(0)("CveCtaUtilidadPerdidaDolares").ToString(), _BookDoc.dtEnc.Rows(0)("CveCtaPerdidaUSD").ToString(), ReferNumero, DiferenciaCambiariaCXC, ReferenciaFactura, ReferSerie, MonedaMovimientoCXC, ParidadFactura, EncFacturaPagar("UUIDxml").ToString.Trim, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, EsCancelacion))

                        End If
                    Else
                        If Not String.IsNullOrEmpty(MonedaMovimientoCXC) AndAlso String.Compare(MonedaMovimientoCXC, "MXN", True) <> 0 Then
                            ' Outside the foreign-currency mode, differences only count when the
                            ' header rate and the row's MontoXML differ by more than 0.05. For
                            ' example, 18 against 17.98 gives 0.02, so no line is added.
                            Dim Var_Diferencia As Double = Math.Abs(ParidadFactura - CDbl(MontoMoneda))
                            If Var_Diferencia > 0.05 Then
                                ' The credit is re-priced at the header rate and compared with its
                                ' MontoXML value. With a credit of 1000, rate 18 and MontoXML
                                ' 17.5, the result is 18000 − 17500 = 500.
                                Dim MontoMonedaProrrat As Decimal = MontoFactura * (CDec(ParidadFactura))
                                Dim Var_Monto As Decimal = MontoMonedaProrrat - MontoCXC

                                ' In this branch the gain account key comes from
                                ' CveCtaUtilidadUSD, not the CveCtaUtilidadPerdidaDolares key used
                                ' in the foreign-currency mode.
                                ListPoliza.Add(InsertaPagoFacturaCxC_UtilidadPerdidaCambiaria(_BookDoc.dtEnc.Rows(0)("CveCtaUtilidadUSD").ToString(), _BookDoc.dtEnc.Rows(0)("CveCtaPerdidaUSD").ToString(), ReferNumero, Var_Monto, ReferenciaFactura, ReferSerie, MonedaMovimientoCXC, ParidadFactura, EncFacturaPagar("UUIDxml").ToString.Trim, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, EsCancelacion))

                            End If
                        End If
                    End If
                Next
                'Contabiliza Ctas. Orden, y Cuenta Clie complemetaria(Inversa de Credito Clie)
                '-----------------------------------------------------------------------------
                If String.Compare(_BookDoc.dtEnc.Rows(0)("CxCContabilizaCtasOrden"), "S", True) = 0 Then
                    ' The memo-account section needs CtaDevengarOrden, and a DBNull value aborts
                    ' the whole posting through the Else branch.
                    With _BookDoc.dtEnc.Rows(0)
                        If Not IsDBNull(.Item("CtaDevengarOrden")) Then

                            ' The amount to be earned is charged for the full converted payment
                            ' and numbered after the customer credits.
                            ListPoliza.Add(InsertaPagoFacturaCxC_CargoCtaDevengarOrden(.Item("CtaDevengarOrden"), MontoPagoTotal,
                                                                                   ReferenciaFactura, ReferenciaFacturaSerie, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, EsCancelacion, ConceptoServicio_Encabezado, IndiceUpdate))
                            IndiceUpdate += 1
                            Dim AldeviaContabiliza As New BusinessLayer.CLS_ComprobanteBAL
                            For Each EncFacturaPagar As DataRow In eFacturasPagar_DataSet.HeaderTable.Rows
                                ' Every paid row must carry both search keys. A row missing either
                                ' one throws and discards all lines built so far, since saving
                                ' only happens at the end.
                                If Not IsDBNull(EncFacturaPagar("CveBusqueda1")) AndAlso Not IsDBNull(EncFacturaPagar("CveBusqueda2")) Then
                                    Dim ReferSerie As String = EncFacturaPagar("SerieReferencia")
                                    Dim ReferNumero As String = EncFacturaPagar("NumReferencia")
                                    Dim MontoFactura As Double = IIf(IsDBNull(EncFacturaPagar("Credito")), 0, EncFacturaPagar("Credito"))
                                    Dim MonedaMovimientoCXC As String = EncFacturaPagar("Moneda").ToString.Trim()
                                    Dim MontoMoneda As Decimal = EncFacturaPagar("MontoXML")
                                    ' The search keys are converted to Int32. CveBusqueda1 is
                                    ' passed on to the income line as a number.
                                    Dim CveBusqueda1 As Int32 = EncFacturaPagar("CveBusqueda1")
                                    Dim CveBusqueda2 As Int32 = EncFacturaPagar("CveBusqueda2")
                                    Dim MontoCXC As Decimal = CDec(MontoFactura)

                                    If Not String.IsNullOrEmpty(MonedaMovimientoCXC) AndAlso String.Compare(MonedaMovimientoCXC, "MXN", True) <> 0 Then
                                        MontoCXC = MontoCXC * MontoMoneda
                                    End If
                                    ' The detail rows come from EncFacturaPagadoMonto as the first
                                    ' loop left it. One income credit of the row's full MontoCXC
                                    ' is added per detail row.
                                    If EncFacturaPagadoMonto.dtDet IsNot Nothing AndAlso EncFacturaPagadoMonto.dtDet.Rows.Count > 0 Then

                                        For Each movfactura As DataRow In EncFacturaPagadoMonto.dtDet.Rows
                                            If (eFacturasPagar_DataSet.HeaderTable.Columns.Contains("CopaConceptoSer")) AndAlso Me.ProcesoAldevia Then
                                                ' The product key of each detail row becomes the
                                                ' line's service concept. A blank key or "." falls
                                                ' back to the serie's default concept.
                                                Dim Var_Servicio As String = movfactura.Item("ClaveProducto").ToString().Trim()
                                                If CveDepartamentoContable.ToString.Trim = "" Then
                                                    CveDepartamentoContable = ObjCopa_Contab.ObtenDeptoVacio(ReferSerie)
                                                End If
                                                ConceptoServicio = Var_Servicio
                                                If (ConceptoServicio.ToString.Trim = "" Or ConceptoServicio.ToString.Trim = ".") Then
                                                    ConceptoServicio = ObjCopa_Contab.ObtenServicioVacio(ReferSerie)
                                                End If

                                            End If
                                            ' The product key is passed as the account argument of
                                            ' the income line, and each line takes the next
                                            ' movement number.
                                            ListPoliza.Add(InsertaPagoFacturaCxC_CreditoIngresoORDEN(EncFacturaPagar("UUIDxml").ToString.Trim, movfactura.Item("ClaveProducto").ToString().Trim, ReferNumero, MontoCXC, ReferenciaFactura, ReferSerie, MonedaMovimientoCXC, ParidadFactura, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, EsCancelacion, CveBusqueda1, ConceptoServicio, CveDepartamentoContable, IndiceUpdate))
                                            IndiceUpdate += 1
                                        Next

                                    End If
                                Else
                                    Throw New Exception("ContabilizaPagoCxC: No se logro capturar los ingresos a la poliza de la cuenta por devengar.")
                                End If

                            Next
                            ' The memo bank charge and the memo customer credit both use the full
                            ' payment and the header concept. Together they mirror the real bank
                            ' and customer lines on the memo accounts.
                            ListPoliza.Add(InsertaPagoFacturaCxC_CargoBANCO(.Item("CtaBancoOrden"), MontoPagoTotal,
                                                                           ReferenciaFactura, FechaPoliza, _IdCapturaPoliza, _FolioPoliza, EsCancelacion, ConceptoServicio_Encabezado, "", IndiceUpdate))
                            IndiceUpdate += 1
                            ' The invoice reference is passed as both the invoice number and the
                            ' voucher reference. The UUID and currency are left empty for this
                            ' memo credit.
                            ListPoliza.Add(InsertaPagoFacturaCxC_CreditoCLIENTE("", .Item("CtaClienteOrden"), ReferenciaFactura, MontoPagoTotal, ReferenciaFactura,
                                                                                 ReferenciaFacturaSerie, "", ParidadFactura, FechaPoliza, _FolioPoliza, _IdCapturaPoliza, EsCancelacion, ConceptoServicio_Encabezado, "", IndiceUpdate))
                        Else
                            Throw New Exception("ContabilizaPagoCxC: No se encontró una cuenta por devengar, favor de declarar el la configuracion general del sinf.")
                        End If

                    End With
                End If

                '7. Salvar la Contabilizacion
                '----------------------------
                Dim _PolicyBAL1 As New CLS_PolizaBAL("ePoliza")

                ' Nothing is written before this call. Any exception raised earlier leaves no
                ' partial voucher from this method.
                _PolicyBAL1.Save(ListPoliza, Nothing)

                Return _FolioPoliza

            Catch ex As Exception
                Throw ex
            End Try
        End Function


        ''' <summary>
        ''' Reads the "PolizaCxC" capture configuration and returns its Id. When no configuration is
        ''' found, the function ends without a Return and yields the Int32 default of 0.
        ''' </summary>
        Protected Function ObtenIdCapturaDePoliza() As Int32
            Try
                Dim Conta As New CLS_PolicyConfigInfo
                Dim PolizaBusBAL As New CLS_PolizaBAL("ePoliza")

                Conta = PolizaBusBAL.GetCapturaPolizaCxC_CxP("PolizaCxC")

                If Not Conta Is Nothing Then
                    Return Conta.Id
                End If

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Builds the bank line of the voucher. Cancellations and negative amounts are posted as
        ''' credits and normal payments as charges, with the search keys, reference text and date
        ''' switching to cancellation values when EsCancelacion is set.
        ''' </summary>
        Private Function InsertaPagoFacturaCxC_CargoBANCO(ByVal CveCtaBanco As String, ByVal MontoPagoTotal As Double,
                                                   ByVal NumFacturaEncPol As String, ByVal FechaPoliza As Date, ByVal IdCapturaPoliza As Int32, ByVal FolioPoliza As Int64, Optional ByVal EsCancelacion As Boolean = False, Optional ByVal ConceptoServicio As String = "", Optional ByVal CveDepartamentoContable As String = "", Optional ByVal NumMovimiento As Int32 = 0) As CLS_PolizaInfo
            Try
                Dim MovPoliza As New CLS_PolizaInfo
                With MovPoliza
                    ' The search keys tag the line as a payment or, when EsCancelacion is set, as
                    ' a cancellation.
                    .CveBusqueda1 = "PAGO"
                    .CveBusqueda2 = "PAGO"
                    If EsCancelacion Then
                        .CveBusqueda1 = "CAN"
                        .CveBusqueda2 = "CAN"
                    End If
                    .Estatus = "P"
                    .CveCtaContable = CveCtaBanco
                    ' A blank or whitespace department defaults to "50".
                    .CveDepartamento = If(Not String.IsNullOrWhiteSpace(CveDepartamentoContable), CveDepartamentoContable, "50")
                    .EstatusDet = 0

                    Dim cuentabaldef As New CLS_CuentaContableBAL
                    ' The account's description is copied onto the line. The key passed in must
                    ' resolve to an account for Descripcion to be readable.
                    Dim CtaBan As CLS_CuentaContableInfo = cuentabaldef.GetCuentaInfo(CveCtaBanco)

                    .DescripCuenta = CtaBan.Descripcion
                    .ReferenciaMovto = "BANCO PAGO DE CLIENTE CXC"

                    If EsCancelacion Then
                        .ReferenciaMovto = "CANC BANCO PAGO DE CLIENTE CXC"
                    End If

                    .FechaPoliza = FechaPoliza
                    If EsCancelacion Then
                        ' A cancellation is dated today, while MesProceso and AnioProceso below
                        ' still come from the FechaPoliza argument.
                        .FechaPoliza = Now.Date
                    End If

                    .FechaMovto = Now
                    .FolioPoliza = FolioPoliza
                    .NumPoliza = NumFacturaEncPol

                    .IdCapturaContable = IdCapturaPoliza
                    ' Movement numbers of 0 or less become 1, so callers pass 0 for the first
                    ' line.
                    .NumMovimiento = If(NumMovimiento > 0, NumMovimiento, 1)

                    .CopaConceptoServicio = ConceptoServicio

                    ' A cancellation reverses the bank side by crediting the amount as given. A
                    ' negative normal amount is credited as its absolute value, so −500 becomes a
                    ' credit of 500.
                    If EsCancelacion Then
                        .Cargo = 0
                        .Credito = MontoPagoTotal

                    ElseIf MontoPagoTotal < 0 Then
                        .Cargo = 0
                        .Credito = (MontoPagoTotal * -1)

                    Else
                        .Cargo = MontoPagoTotal
                        .Credito = 0
                    End If
                    .NumReferencia = 0
                    .ReferPoliza = ""
                    .MesProceso = Month(FechaPoliza)
                    ' The line's period follows the argument date, matching the period used to
                    ' draw the folio.
                    .AnioProceso = Year(FechaPoliza)

                End With

                Return MovPoliza
            Catch ex As Exception
                Throw ex
            End Try

        End Function

#End Region

    End Class
End Namespace
