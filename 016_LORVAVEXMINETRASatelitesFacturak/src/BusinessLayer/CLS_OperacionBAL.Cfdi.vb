Imports CFDLib.Entities.Cfd33

Namespace BusinessLayer

    Partial Public Class CLS_OperacionBAL

        ''' <summary>
        ''' Tax keys put on every IVA transfer and retention (ClaveIva) and every ISR retention
        ''' (ClaveIsr). The comprobante totals group their taxes by these keys.
        ''' </summary>
        Private Const ClaveIva As String = "002"
        Private Const ClaveIsr As String = "001"

        ''' <summary>
        ''' El CFDI 4.0 de una operación con el siguiente folio de su serie: un concepto por partida con su IVA trasladado
        ''' (la tasa de la partida o, si no tiene, la de la operación) y sus retenciones; los impuestos del comprobante
        ''' agrupados por impuesto y tasa, y sus totales calculados de las partidas, a dos decimales.
        ''' </summary>
        Public Shared Function BuildCfdi40(ByVal OperacionInfo As CLS_OperacionInfo, ByVal SerieInfo As CLS_SerieInfo, ByVal EmisorRfc As String,
                                           ByVal EmisorNombre As String, ByVal RegimenFiscal As String, ByVal LugarExpedicion As String) As Comprobante
            ' A comprobante with no concepts is refused before anything else is read. A list whose
            ' lines are all ExcluirDelCFD still gets through and builds a comprobante with no
            ' concepts.
            If OperacionInfo.Detalle Is Nothing OrElse OperacionInfo.Detalle.Count = 0 Then Throw New Exception("No se han indicado conceptos [DETALLE] para la factura.")
            Dim ahora As Date = Now
            ' An unset InvoiceDate (Date.MinValue) falls back to the current moment. Only the day
            ' is taken from this value, because the time of day always comes from ahora when Fecha
            ' is built below.
            Dim fecha As Date = If(OperacionInfo.InvoiceDate = Date.MinValue, ahora, OperacionInfo.InvoiceDate)
            Dim moneda As String = If(String.IsNullOrEmpty(OperacionInfo.Moneda), "MXN", OperacionInfo.Moneda)
            ' El público en general, sin régimen ni uso dados, lleva el 616 y el S01, como en xFEC500210 y xFEC500213, y sin código postal el del lugar de expedición.
            Dim publico As Boolean = OperacionInfo.Receptor.Rfc = "XAXX010101000"
            ' The operation's own uso, régimen and código postal win over the receptor's. Any that
            ' are still empty are looked up below.
            Dim uso As String = If(String.IsNullOrEmpty(OperacionInfo.UsoCFDI), OperacionInfo.Receptor.UsoCFDI, OperacionInfo.UsoCFDI)
            Dim cp As String = If(String.IsNullOrEmpty(OperacionInfo.Receptor.CodigoPostal), OperacionInfo.Receptor.DomicilioFical.CodigoPostal, OperacionInfo.Receptor.CodigoPostal)
            Dim regimen As String = OperacionInfo.Receptor.RegimenFiscalReceptor
            ' Lo que la operación no trae (uso, régimen, código postal) se toma del cliente en el catálogo de clientes.
            If String.IsNullOrEmpty(uso) OrElse String.IsNullOrEmpty(regimen) OrElse String.IsNullOrEmpty(cp) Then
                ' The client catalogue is read only when at least one of the three values is
                ' missing. It fills only the missing ones. If no client is found, the values stay
                ' empty and the público en general defaults below may still fill them.
                Dim cliente As CLS_ClienteInfo = New CLS_ClienteBAL().GetClienteByRfc(OperacionInfo.Receptor.Rfc, OperacionInfo.IDCliente)
                If cliente IsNot Nothing Then
                    If String.IsNullOrEmpty(uso) Then uso = cliente.UsoCFDI
                    If String.IsNullOrEmpty(regimen) Then regimen = cliente.RegimenFiscalReceptor
                    If String.IsNullOrEmpty(cp) Then cp = cliente.CodigoPostal
                End If
            End If
            ' The folio is the series' NextFolio as read here. Building the comprobante does not
            ' advance it, so two builds from the same series read the same folio.
            Dim c As New Comprobante With {
                .Serie = SerieInfo.Serie, .Folio = CStr(SerieInfo.NextFolio),
                .Fecha = New Date(fecha.Year, fecha.Month, fecha.Day, ahora.Hour, ahora.Minute, ahora.Second),
                .FormaPago = NullIfEmpty(OperacionInfo.FormaPago), .MetodoPago = NullIfEmpty(OperacionInfo.MetodoPago),
                .CondicionesDePago = NullIfEmpty(OperacionInfo.CondicionesPago), .Moneda = moneda,
                .TipoCambio = If(moneda = "MXN" OrElse moneda = "XXX", CType(Nothing, Decimal?), If(OperacionInfo.Paridad > 0, OperacionInfo.Paridad, 1D)),
                .Exportacion = If(String.IsNullOrEmpty(OperacionInfo.ExportacionSAT), "01", OperacionInfo.ExportacionSAT),
                .LugarExpedicion = LugarExpedicion,
                .TipoDeComprobante = TipoDeComprobante(If(OperacionInfo.TipoComprobante Is Nothing, TypeCFD.Ingreso, OperacionInfo.TipoComprobante.TipoCfd)),
                .Emisor = New ComprobanteEmisor With {.Rfc = EmisorRfc, .Nombre = EmisorNombre, .RegimenFiscal = RegimenFiscal},
                .Receptor = New ComprobanteReceptor With {
                    .Rfc = OperacionInfo.Receptor.Rfc, .Nombre = OperacionInfo.Receptor.RazonSocial,
                    .DomicilioFiscalReceptor = If(publico AndAlso String.IsNullOrEmpty(cp), LugarExpedicion, cp),
                    .RegimenFiscalReceptor = If(publico AndAlso String.IsNullOrEmpty(regimen), "616", regimen),
                    .ResidenciaFiscal = NullIfEmpty(OperacionInfo.ResidenciaFiscal), .NumRegIdTrib = NullIfEmpty(OperacionInfo.NumRegIdTrib),
                    .UsoCFDI = If(publico AndAlso String.IsNullOrEmpty(uso), "S01", uso)}}

            ' The global information is added only for the público en general RFC when a
            ' periodicity is given. A non-numeric AnioSAT becomes year 0 through Val.
            If OperacionInfo.Receptor.Rfc = "XAXX010101000" AndAlso Not String.IsNullOrEmpty(OperacionInfo.PeriodicidadSAT) Then
                c.InformacionGlobal = New ComprobanteInformacionGlobal With {.Periodicidad = OperacionInfo.PeriodicidadSAT, .Meses = OperacionInfo.MesesSAT, .Año = CInt(Val(OperacionInfo.AnioSAT))}
            End If
            If Not String.IsNullOrEmpty(OperacionInfo.UUIDCFDIRelacionado) AndAlso Not String.IsNullOrEmpty(OperacionInfo.TipoRelacionCFDIRelacionado) Then
                c.CfdiRelacionados = New ComprobanteCfdiRelacionados With {.TipoRelacion = OperacionInfo.TipoRelacionCFDIRelacionado}
                ' Related UUIDs may be separated by comma, semicolon or pipe. Empty pieces are
                ' dropped and the rest are trimmed, so "a, b;;c" yields a, b and c.
                c.CfdiRelacionados.UUIDs.AddRange(OperacionInfo.UUIDCFDIRelacionado.Split({","c, ";"c, "|"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(u) u.Trim()))
            End If

            Dim descuentos As Decimal = 0
            For Each d As EntityObjects.CLS_OperacionDetalleInfo In OperacionInfo.Detalle
                ' Excluded lines add neither a concept nor their discount to the totals.
                If d.ExcluirDelCFD Then Continue For
                ' A stored Importe is used as is, rounded to cents. Only when it is zero is the
                ' amount recomputed. For example, 2 × 50.125 gives 100.25.
                Dim importe As Decimal = If(d.Importe <> 0, Math.Round(d.Importe, 2), Math.Round(d.Cantidad * d.ValorUnitario, 2))
                Dim descuento As Decimal = Math.Round(d.DescuentoImporte, 2)
                ' Taxes are computed on the amount after the line's discount. For example, 100.25
                ' − 10.25 gives a base of 90.00.
                Dim base As Decimal = importe - descuento
                Dim concepto As New ComprobanteConcepto With {
                    .ClaveProdServ = If(String.IsNullOrEmpty(d.ClaveProdServ), "01010101", d.ClaveProdServ), .NoIdentificacion = NullIfEmpty(d.Identificacion),
                    .Cantidad = d.Cantidad, .ClaveUnidad = If(String.IsNullOrEmpty(d.ClaveUnidad), "H87", d.ClaveUnidad), .Unidad = NullIfEmpty(d.Unidades),
                    .Descripcion = d.Descripcion, .ValorUnitario = d.ValorUnitario, .Importe = importe,
                    .Descuento = If(descuento > 0, descuento, CType(Nothing, Decimal?)),
                    .ObjetoImp = If(String.IsNullOrEmpty(d.ObjetoImp), "02", d.ObjetoImp)}
                descuentos += descuento
                ' Only ObjetoImp "02" (also the default when empty) gets taxes. Concepts with any
                ' other value carry no transfers or retentions.
                If concepto.ObjetoImp = "02" Then
                    ' The line's IVA percent wins, and the operation's rate is used only when it
                    ' is zero. For example, 16 becomes 0.16, and a base of 90.00 gives an IVA of
                    ' 14.40.
                    Dim tasa As Decimal = If(d.IvaPorciento <> 0, d.IvaPorciento, OperacionInfo.TasaIva) / 100D
                    concepto.Traslados.Add(New Impuesto With {.Base = base, .Clave = ClaveIva, .TasaOCuota = tasa, .Importe = Math.Round(base * tasa, 2)})
                    ' Retentions appear only when their stored amount is non-zero. The amount is
                    ' the stored one rounded, not base × rate, so the two can disagree.
                    If d.IVARetImporte <> 0 Then concepto.Retenciones.Add(New Impuesto With {.Base = base, .Clave = ClaveIva, .TasaOCuota = d.IVARetPorcentaje / 100D, .Importe = Math.Round(d.IVARetImporte, 2)})
                    If d.ISRRetImporte <> 0 Then concepto.Retenciones.Add(New Impuesto With {.Base = base, .Clave = ClaveIsr, .TasaOCuota = d.ISRRetPorcentaje / 100D, .Importe = Math.Round(d.ISRRetImporte, 2)})
                End If
                c.Conceptos.Add(concepto)
            Next

            ' Transfers are summed per tax key and rate, so lines at 16% and 8% stay as separate
            ' entries with their own bases.
            Dim traslados As List(Of Impuesto) = c.Conceptos.SelectMany(Function(k) k.Traslados).GroupBy(Function(t) New With {Key t.Clave, Key t.TasaOCuota}).
                Select(Function(g) New Impuesto With {.Base = g.Sum(Function(t) t.Base.Value), .Clave = g.Key.Clave, .TasaOCuota = g.Key.TasaOCuota, .Importe = g.Sum(Function(t) t.Importe.Value)}).ToList()
            ' Retentions are summed per tax key only, without base or rate, so IVA retained at
            ' different rates collapses into one entry.
            Dim retenciones As List(Of Impuesto) = c.Conceptos.SelectMany(Function(k) k.Retenciones).GroupBy(Function(t) t.Clave).
                Select(Function(g) New Impuesto With {.Clave = g.Key, .TipoFactor = Nothing, .Importe = g.Sum(Function(t) t.Importe.Value)}).ToList()
            ' With no taxes at all, Impuestos stays Nothing, and the total below treats both tax
            ' totals as 0.
            If traslados.Count > 0 OrElse retenciones.Count > 0 Then
                c.Impuestos = New ComprobanteImpuestos With {.Traslados = traslados, .Retenciones = retenciones,
                    .TotalImpuestosTrasladados = If(traslados.Count > 0, traslados.Sum(Function(t) t.Importe.Value), CType(Nothing, Decimal?)),
                    .TotalImpuestosRetenidos = If(retenciones.Count > 0, retenciones.Sum(Function(t) t.Importe.Value), CType(Nothing, Decimal?))}
            End If
            ' SubTotal is the sum of the concepts' amounts before discounts.
            c.SubTotal = c.Conceptos.Sum(Function(k) k.Importe)
            c.Descuento = If(descuentos > 0, descuentos, CType(Nothing, Decimal?))
            ' For example, SubTotal 100.25 − discounts 10.25 + transferred 14.40 − retained 0
            ' gives a total of 104.40.
            c.Total = c.SubTotal - descuentos + If(c.Impuestos?.TotalImpuestosTrasladados, 0D) - If(c.Impuestos?.TotalImpuestosRetenidos, 0D)
            Return c
        End Function

        ''' <summary>
        ''' Every type other than Egreso, Traslado, Nomina and Pago (Ingreso included) maps to I.
        ''' </summary>
        Private Shared Function TipoDeComprobante(ByVal Tipo As TypeCFD) As Enums.c_TipoDeComprobante
            Select Case Tipo
                Case TypeCFD.Egreso : Return Enums.c_TipoDeComprobante.E
                Case TypeCFD.Traslado : Return Enums.c_TipoDeComprobante.T
                Case TypeCFD.Nomina : Return Enums.c_TipoDeComprobante.N
                Case TypeCFD.Pago : Return Enums.c_TipoDeComprobante.P
            End Select
            Return Enums.c_TipoDeComprobante.I
        End Function

        ''' <summary>
        ''' Blank or whitespace-only text becomes Nothing, and anything else is trimmed. Optional
        ''' fields therefore never receive empty strings.
        ''' </summary>
        Private Shared Function NullIfEmpty(ByVal Value As String) As String
            Return If(String.IsNullOrWhiteSpace(Value), Nothing, Value.Trim())
        End Function

    End Class

End Namespace
