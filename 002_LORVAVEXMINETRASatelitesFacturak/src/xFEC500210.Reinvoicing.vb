' Builds a replacement invoice from one or more existing documents in the eBook books, saves it as
' a new operation, stamps the new operation id back onto the source rows and then passes the
' reloaded operation to CreateCfdWithLorvavexLibrary2. GeneraRefactura reads each source
' document's header and detail rows. It takes the header data from the first document only and
' adds line items and totals from all of them. Update statements for the source rows are queued in
' one string with a #DOC# placeholder and run only after Save returns the new id. The file also
' holds CSV loading helpers and toolbar handlers; each handler runs a configured subset, clears
' the grid's check-mark selection when the grid has rows, and then calls InitData.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.eFacturas
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.eBOOK
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL

Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
#End Region

    ''' <summary>
    ''' Takes three comma-separated lists that are read in parallel by position: document numbers,
    ''' book ids and detail ids. The second and third lists therefore need at least as many entries
    ''' as the first. A detail id of 0 takes the whole document, and any other value selects a
    ''' detail row by product key. Returns the id that Save gives the new operation. Any failure is
    ''' rethrown as a new Exception whose message is prefixed with a method label.
    ''' </summary>
    Public Function GeneraRefactura(l_Num_Doc As String, l_BookId As String, l_IdDetalle As String) As Integer
        Try
            Dim vec_Facturas = l_Num_Doc.Split(",")
            Dim vec_Tablas = l_BookId.Split(",")
            Dim vec_IdDetalle = l_IdDetalle.Split(",")
            Dim l_CLS_GalbedexOnQBAL As New CLS_GalbedexOnQBAL
            ' l_Record supplies the configured IVA rate for the header tax total and the output
            ' directory used for the temp folder near the end.
            Dim l_Record = l_CLS_GalbedexOnQBAL.LoadGeneralConfiguracion
            Dim l_BookBAL As New CLS_Book
            Dim bookSource As CLS_BookInfo
            Dim l_SerieInfo As New CLS_SerieInfo
            Dim l_SerieBAL As New CLS_SerieBAL With {.ConnectionString = CONFIG.SystemConnectionString}
            Dim l_CompaniaInfo As New CLS_CompaniaInfo
            Dim l_CompaniaBAL As New CLS_CompaniaBAL With {.ConnectionString = CONFIG.SystemConnectionString}
            ' The company's fiscal address is copied into the receptor of the new operation
            ' further down.
            l_CompaniaInfo = l_CompaniaBAL.GetCompaniaInfo
            Dim l_CLS_OperacionBAL As New CLS_OperacionBAL
            Dim l_CLS_OperacionInfo As New CLS_OperacionInfo()
            Dim dt As New DataTable
            Dim sql As String
            Dim condition As String = ""
            Dim cont As Integer
            Dim nodos As String = ""
            Dim _BookInfo As New CLS_BookInfo

            ' The eProduct book's header table acts as the product catalogue. It is queried by
            ' clave with ayuda = 1 for descriptions and for the DesglozaIVA and GeneraISH flags.
            _BookInfo = l_BookBAL.GetBook("eProduct")

            For cont = 0 To vec_Facturas.Count - 1
                Dim numDoc = CInt(vec_Facturas(cont))
                Dim bookId = CInt(vec_Tablas(cont))
                Dim idDetalle = CLng(vec_IdDetalle(cont))

                ' bookSource is reassigned on every pass, so after the loop it holds the last
                ' document's book, whose detail table receives the ValorConIVA update.
                bookSource = l_BookBAL.GetBook(bookId)

                Dim bookSourceHeaderTableName = bookSource.HeaderTableName
                Dim bookSourceDetailTableName = bookSource.DetailTableName

                'Consultar si existe el numdoc con nodos
                sql = String.Format("Select isnull(nodeorden,'') from {0} where num_doc = {1}", bookSourceHeaderTableName, numDoc.ToString)
                ' nodos becomes the X-prefixed order number in whole-document updates and
                ' Observaciones8 when several documents are merged. The single-detail branch may
                ' overwrite it.
                nodos = SqlHelper.ExecuteScalar(sql, CONFIG.SystemConnectionString, 300)

                ' Header fields come from the first document only; later documents only contribute
                ' lines and totals.
                If cont = 0 Then
                    sql = String.Format("Select  * From {0} where num_doc = {1}", bookSourceHeaderTableName, numDoc.ToString)
                    dt = SqlHelper.ExecuteDatatable(sql, CONFIG.SystemConnectionString, 300)

                    Dim folioSerieDoc As String = dt.Rows(0)("FolioSerie")
                    l_SerieInfo = l_SerieBAL.GetSeriesBySerie(folioSerieDoc)
                    l_CLS_OperacionInfo.Serie = l_SerieInfo
                    l_CLS_OperacionInfo.FolioSerie = dt.Rows(0)("FolioSerie")
                    l_CLS_OperacionInfo.FolioNumber = dt.Rows(0)("FolioNumber")

                    ' This call replaces the object filled on the previous lines, which is why
                    ' Serie is assigned again right after it.
                    l_CLS_OperacionInfo = l_CLS_OperacionBAL.GetOperacionByComprobante(l_SerieInfo, bookId, numDoc)

                    l_CLS_OperacionInfo.Serie = l_SerieInfo
                    ' Id is cleared here and is only set again, to the value Save returns, before
                    ' the operation is reloaded for stamping.
                    l_CLS_OperacionInfo.Id = 0
                    ' ToUpper makes the match case-insensitive, so "Pesos" also becomes MXN with
                    ' parity 1; other currencies keep their loaded parity.
                    If l_CLS_OperacionInfo.Moneda.ToUpper = "PESOS" Then
                        l_CLS_OperacionInfo.Moneda = "MXN"
                        l_CLS_OperacionInfo.Paridad = 1
                    End If
                    l_CLS_OperacionInfo.FolioNumber = ""
                    l_CLS_OperacionInfo.IsGenerated = 0
                    ' Negative only when one document is taken whole. l_Num_Doc "1500" with
                    ' l_IdDetalle "0" stores -1500, while detail id "37" stores 1500.
                    l_CLS_OperacionInfo.ExtraNumerico8 = If(CDbl(l_IdDetalle) = 0 And vec_Facturas.Count = 1, numDoc * -1, numDoc)
                    l_CLS_OperacionInfo.FormaPago = "01"

                    l_CLS_OperacionInfo.MetodoPago = "PUE"
                    ' The receptor is replaced with fixed general-public values, and its address
                    ' is taken from the issuing company.
                    l_CLS_OperacionInfo.Receptor.Rfc = "XAXX010101000"
                    l_CLS_OperacionInfo.Receptor.NombreComercial = "PUBLICO EN GENERAL"
                    l_CLS_OperacionInfo.Receptor.RazonSocial = "PUBLICO EN GENERAL"

                    l_CLS_OperacionInfo.Receptor.DomicilioFical.Calle = l_CompaniaInfo.DomicilioFical.Calle
                    l_CLS_OperacionInfo.Receptor.DomicilioFical.noExterior = l_CompaniaInfo.DomicilioFical.noExterior
                    l_CLS_OperacionInfo.Receptor.DomicilioFical.noInterior = l_CompaniaInfo.DomicilioFical.noInterior
                    l_CLS_OperacionInfo.Receptor.DomicilioFical.Colonia = l_CompaniaInfo.DomicilioFical.Colonia
                    l_CLS_OperacionInfo.Receptor.DomicilioFical.Municipio = l_CompaniaInfo.DomicilioFical.Municipio
                    l_CLS_OperacionInfo.Receptor.DomicilioFical.Estado = l_CompaniaInfo.DomicilioFical.Estado
                    l_CLS_OperacionInfo.Receptor.DomicilioFical.Pais = l_CompaniaInfo.DomicilioFical.Pais
                    l_CLS_OperacionInfo.Receptor.DomicilioFical.CodigoPostal = l_CompaniaInfo.DomicilioFical.CodigoPostal
                    ' The totals are zeroed because the detail loop adds to them for every row of
                    ' every document; without the reset, the loaded operation's amounts would be
                    ' added in.
                    l_CLS_OperacionInfo.ISHImporte = 0
                    l_CLS_OperacionInfo.TotalIva = 0
                    l_CLS_OperacionInfo.ExtraNumerico1 = 0
                    l_CLS_OperacionInfo.Subtotal = 0

                    l_CLS_OperacionInfo.ExtraNumerico9 = l_SerieInfo.BookId

                    'Borrar los conceptos detalle en caso de que esta prepoliza contenga información en dichos campos
                    l_CLS_OperacionInfo.Detalle.Clear()

                    ' The month is padded to two digits, so March gives "03".
                    l_CLS_OperacionInfo.MesesSAT = Date.Now.Month.ToString("00")
                    l_CLS_OperacionInfo.AnioSAT = Date.Now.Year.ToString
                    l_CLS_OperacionInfo.Receptor.RegimenFiscalReceptor = "616"
                    l_CLS_OperacionInfo.ExportacionSAT = "01"
                    l_CLS_OperacionInfo.PeriodicidadSAT = "01"
                    l_CLS_OperacionInfo.UsoCFDI = "S01"
                    Dim sucursalBAL As New CLS_SucursalBAL
                    Dim listaSucursales As Generic.List(Of CLS_SurcursalInfo)
                    listaSucursales = sucursalBAL.GetSucursales
                    ' The first branch returned becomes ExpedidoEn; with no branches, the loaded
                    ' value stays.
                    If listaSucursales.Count > 0 Then
                        l_CLS_OperacionInfo.ExpedidoEn = listaSucursales(0)
                    End If
                End If

                Dim llave As Double = 0

                Dim dt2 As New DataTable

                Dim prWhere As String

                If idDetalle = 0 Then
                    sql = String.Format("Select * from {0} where num_doc = {1}", bookSourceDetailTableName, numDoc.ToString)
                    dt2 = SqlHelper.ExecuteDatatable(sql, CONFIG.SystemConnectionString, 300)
                    ' Queues the header update that stores the new id (through #DOC#) and sets
                    ' NoControl and NoDeOrden to nodos prefixed with X, with single quotes
                    ' doubled. For example, nodos A12 gives 'XA12'. The earlier queued text is
                    ' carried in through the {3} placeholder.
                    condition &= " " & String.Format("{3} Update {0} set extranumerico7 = {1}, NoControl = '{4}', NoDeOrden = '{4}' where num_doc = {2}", bookSourceHeaderTableName, "#DOC#", numDoc, condition, String.Format("X{0}", Replace(nodos, "'", "''")))
                    ' When nonzero, this key is copied to every line of this document.
                    llave = CDbl(l_CLS_OperacionInfo.ExtraNumerico10)
                Else
                    Dim prodCod = ""
                    ' Matches any product key containing the detail id's digits; for example, 37
                    ' matches a key containing "37". The first match is used, and no match leaves
                    ' prodCod empty.
                    prWhere = String.Format(String.Format("Select ClaveProducto from {0} where ClaveProducto LIKE '%{1}%' and num_doc = {2} ", bookSourceDetailTableName, idDetalle.ToString, numDoc.ToString))

                    Dim dt3 = SqlHelper.ExecuteDatatable(prWhere, CONFIG.SystemConnectionString, 300)
                    If dt3.Rows.Count > 0 Then prodCod = dt3.Rows(0)("ClaveProducto")

                    ' Reads the document's remaining lines, meaning those whose key differs from
                    ' the matched one.
                    sql = String.Format("Select * from {0} where ClaveProducto <> '{1}' and num_doc = {2} ", bookSourceDetailTableName, Replace(prodCod, "'", "''"), numDoc.ToString)
                    dt2 = SqlHelper.ExecuteDatatable(sql, CONFIG.SystemConnectionString, 300)
                    ' Queues an update of detail row IdDet = idDetalle: extranumericoDET7 gets the
                    ' new id, and extranumericoDET10 gets "99" prefixed to the first remaining
                    ' row's value, so 4512 becomes '994512'. Earlier queued text is carried in
                    ' through {3}.
                    condition = String.Format("{3} Update {0} set extranumericoDET7 = {1}, extranumericoDET10 = '{4}' where IdDet = {2}", bookSourceDetailTableName, "#DOC#", idDetalle, condition, String.Format("99{0}", dt2.Rows(0)("ExtraNumericoDET10")))
                    ' With exactly one remaining line, its DET10 value becomes the order and
                    ' control number. With several, it becomes the line key and the nodos label.
                    If dt2.Rows.Count = 1 Then
                        l_CLS_OperacionInfo.NumeroOrden = dt2.Rows(0)("ExtraNumericoDET10")
                        l_CLS_OperacionInfo.NumeroControl = dt2.Rows(0)("ExtraNumericoDET10")
                    Else
                        llave = dt2.Rows(0)("ExtraNumericoDET10")
                        nodos = dt2.Rows(0)("ExtraNumericoDET10").ToString
                    End If

                End If

                ' Each selected row becomes one line with Cantidad 1, carrying over its
                ' ValorUnitario and Importe.
                For detalle = 0 To dt2.Rows.Count - 1
                    Dim l_cls_OperacionDetalleInfo = New CLS_OperacionDetalleInfo
                    If llave <> 0 Then
                        l_cls_OperacionDetalleInfo.ExtraNumerico10 = llave
                    End If
                    ' The code falls back from claveproducto to Codigo and then to an empty
                    ' string.
                    l_cls_OperacionDetalleInfo.Codigo = IIf(IsDBNull(dt2.Rows(detalle)("claveproducto")), IIf(IsDBNull(dt2.Rows(detalle)("Codigo")), "", dt2.Rows(detalle)("Codigo")), dt2.Rows(detalle)("claveproducto"))
                    l_cls_OperacionDetalleInfo.Identificacion = IIf(IsDBNull(dt2.Rows(detalle)("claveproducto")), IIf(IsDBNull(dt2.Rows(detalle)("Codigo")), "", dt2.Rows(detalle)("Codigo")), dt2.Rows(detalle)("claveproducto"))
                    l_cls_OperacionDetalleInfo.Cantidad = 1
                    'Tratamiento de la descripción
                    l_cls_OperacionDetalleInfo.Descripcion = IIf(IsDBNull(dt2.Rows(detalle)("Descripcion")), "", dt2.Rows(detalle)("Descripcion"))
                    l_cls_OperacionDetalleInfo.ValorUnitario = IIf(IsDBNull(dt2.Rows(detalle)("ValorUnitario")), 0, dt2.Rows(detalle)("ValorUnitario"))
                    l_cls_OperacionDetalleInfo.Importe = IIf(IsDBNull(dt2.Rows(detalle)("Importe")), 0, dt2.Rows(detalle)("Importe"))
                    l_cls_OperacionDetalleInfo.ExtraNumerico2 = 0
                    l_cls_OperacionDetalleInfo.ExtraNumerico3 = 0
                    ' Uses the operation's rate: an Importe of 200 at TasaIva 16 gives 32.
                    l_cls_OperacionDetalleInfo.ExtraNumerico4 = l_cls_OperacionDetalleInfo.Importe * (l_CLS_OperacionInfo.TasaIva / 100)

                    ' When several documents are merged, Observaciones8 holds nodos so each line
                    ' can be traced to its source document.
                    If vec_Facturas.Count > 1 Then
                        sql = String.Format("select top(1) isnull(Descripcion,'') from {0} where clave = '{1}' and ayuda = 1", _BookInfo.HeaderTableName, Replace(l_cls_OperacionDetalleInfo.Codigo, "'", "''"))
                        Dim descripcionProducto As String = SqlHelper.ExecuteScalar(sql, CONFIG.SystemConnectionString, 300)
                        l_cls_OperacionDetalleInfo.Observaciones8 = nodos
                        l_cls_OperacionDetalleInfo.Descripcion = String.Format("{0} - {1}", l_cls_OperacionDetalleInfo.Observaciones8, descripcionProducto)
                    End If

                    dt2.Rows(0)("ClaveProdServ") = Nothing
                    dt2.Rows(0)("ClaveUnidad") = Nothing
                    dt2.Rows(0)("ClaveProdServ") = Nothing
                    dt2.Rows(0)("ClaveUnidad") = Nothing
                    ' Descripcion is replaced unconditionally here, so code P9 always ends as
                    ' "Venta - P9" and the earlier descriptions are not kept.
                    l_cls_OperacionDetalleInfo.Descripcion = String.Format("Venta - {0}", l_cls_OperacionDetalleInfo.Codigo.ToString)
                    ' Every line gets the same fixed catalogue keys and unit name.
                    l_cls_OperacionDetalleInfo.ClaveProdServ = "01010101"
                    l_cls_OperacionDetalleInfo.ClaveUnidad = "ACT"
                    l_cls_OperacionDetalleInfo.Unidades = "Actividad"

                    Dim Producto_BAL = New CLS_ProductDAO
                    Dim l_ProductInfo = New CLS_ProductInfo()

                    l_ProductInfo.Code = l_cls_OperacionDetalleInfo.Codigo

                    Dim entregaCVI = Producto_BAL.FindBy(l_ProductInfo)

                    Dim clave_prod_serv = ""
                    Dim clave_unidad = ""

                    If Not IsNothing(entregaCVI) Then
                        clave_prod_serv = entregaCVI(0).ClaveProdServ
                        clave_unidad = entregaCVI(0).ClaveUnidad
                    End If

                    Dim unidad = New CLS_CFDIClaveUnidadBAL
                    Dim descripcion As String = ""
                    If Not String.IsNullOrEmpty(l_cls_OperacionDetalleInfo.ClaveUnidad) Then
                        descripcion = unidad.GetNombre(l_cls_OperacionDetalleInfo.ClaveUnidad)
                    End If

                    ' The line IVA amount repeats the ExtraNumerico4 calculation at the
                    ' operation's rate.
                    l_cls_OperacionDetalleInfo.IvaPorciento = l_CLS_OperacionInfo.TasaIva
                    l_cls_OperacionDetalleInfo.IvaImporte = l_cls_OperacionDetalleInfo.Importe * (l_CLS_OperacionInfo.TasaIva / 100)

                    l_CLS_OperacionInfo.Detalle.Add(l_cls_OperacionDetalleInfo)
                    l_cls_OperacionDetalleInfo.ObjetoImp = "01"
                    ' ObjetoImp becomes "02" only when the line IVA is positive; a zero rate
                    ' leaves "01".
                    If l_cls_OperacionDetalleInfo.IvaImporte > 0 Then
                        l_cls_OperacionDetalleInfo.ObjetoImp = "02"
                    End If
                    ' ISHImporte and ExtraNumerico1 sum the rows' DET3 and DET2 values, with nulls
                    ' counted as 0.
                    l_CLS_OperacionInfo.ISHImporte += IIf(IsDBNull(dt2.Rows(detalle)("ExtraNumericoDET3")), 0,
                                                                       dt2.Rows(detalle)("ExtraNumericoDET3"))
                    ' The header IVA applies the configured l_Record.IVA to ValorUnitario rather
                    ' than the line Importe and TasaIva. For example, rows of 100 and 50 at 16
                    ' give a Subtotal of 150 and a TotalIva of 24.
                    l_CLS_OperacionInfo.TotalIva += IIf(IsDBNull(dt2.Rows(detalle)("ValorUnitario")), 0, dt2.Rows(detalle)("ValorUnitario")) * (l_Record.IVA / 100)
                    l_CLS_OperacionInfo.ExtraNumerico1 += IIf(IsDBNull(dt2.Rows(detalle)("ExtraNumericoDET2")), 0, dt2.Rows(detalle)("ExtraNumericoDET2"))
                    l_CLS_OperacionInfo.Subtotal += IIf(IsDBNull(dt2.Rows(detalle)("ValorUnitario")), 0, dt2.Rows(detalle)("ValorUnitario"))

                Next

                dt2 = Nothing

            Next

            Dim ahora As Date = Now
            ' With more than one line, the order and control numbers become FGR followed by a
            ' four-digit year, two-digit month, day, hour, minute and second, and then the series
            ' code. Both are built from one Now value, so they match. A single line keeps the
            ' value set earlier.
            If l_CLS_OperacionInfo.Detalle.Count > 1 Then
                l_CLS_OperacionInfo.NumeroOrden = String.Format("FGR{0}{1}{2}{3}{4}{5}{6}", ahora.Year.ToString("0000"), ahora.Month.ToString("00"), ahora.Day.ToString("00"), ahora.Hour.ToString("00"), ahora.Minute.ToString("00"),
                                                                ahora.Second.ToString("00"), l_SerieInfo.Serie)
                l_CLS_OperacionInfo.NumeroControl = String.Format("FGR{0}{1}{2}{3}{4}{5}{6}", ahora.Year.ToString("0000"), ahora.Month.ToString("00"), ahora.Day.ToString("00"), ahora.Hour.ToString("00"), ahora.Minute.ToString("00"),
                                                                  ahora.Second.ToString("00"), l_SerieInfo.Serie)
            End If

            ' Continuing the example: 24 + 150 + 0 ISH + 0 extra gives 174.
            l_CLS_OperacionInfo.TotalImporte = l_CLS_OperacionInfo.TotalIva + l_CLS_OperacionInfo.Subtotal + l_CLS_OperacionInfo.ISHImporte + l_CLS_OperacionInfo.ExtraNumerico1
            ' lid is needed for the #DOC# substitution and both updates below, so they can only
            ' run after this call.
            Dim lid As Integer = l_CLS_OperacionBAL.Save(l_CLS_OperacionInfo)

            ' Recomputes the new document's detail rows (num_doc = lid) in the last source book's
            ' detail table. ValorConIVA becomes ValorUnitario × (1 + TasaIva/100) when the
            ' product's desglozaiva is 1, and ValorUnitario otherwise, so 100 at 16 gives 116. It
            ' also copies the DesglozaIVA and GeneraISH flags from the catalogue.
            sql = String.Format("update {0} set  ValorConIVA = ValorUnitario * case when (select top(1) isnull(desglozaiva,0) from {3} where clave = codigo and ayuda = 1 ) = 1 then {1} else 1 end, DesglozaIVA = (select top(1) isnull(desglozaiva,0) from {3} where clave = codigo and ayuda = 1 ), GeneraISH = (select top(1) isnull(GeneraISH,0) from {3} where clave = codigo and ayuda = 1 ) where num_doc = {2}", bookSource.DetailTableName, (1 + l_CLS_OperacionInfo.TasaIva / 100).ToString, lid.ToString, _BookInfo.HeaderTableName)

            SqlHelper.ExecuteNonQuery(sql, CONFIG.SystemConnectionString, 300)
            ' Every queued statement now points at the new operation id before the batch runs.
            condition = condition.Replace("#DOC#", lid.ToString)
            SqlHelper.ExecuteNonQuery(condition, CONFIG.SystemConnectionString, 300)

            ' These global settings are set before the CFDI creation below.
            gSystemConfig.TempDirectory = String.Format("{0}TEMP", mod_path_(l_Record.DirectorioDeSalida))
            gSystemConfig.ModuleName = "eFact"

            'Timbrar 
            Dim tipo_com As New CLS_TipoComprobanteBAL
            Dim Tipo_Comp As New CLS_TipoComprobanteInfo

            Dim l_CLS_OperacionDAO As New CLS_OperacionDAO
            Dim Operacion As New CLS_OperacionInfo
            Tipo_Comp = tipo_com.GetTipoComprobante(l_SerieInfo.OperationType)
            l_CLS_OperacionInfo.Id = lid
            ' The operation is reloaded by its new id, so the CFDI is built from the saved data,
            ' dated today.
            Operacion = l_CLS_OperacionDAO.GetOperacion(l_SerieInfo, l_CLS_OperacionInfo)
            Operacion.InvoiceDate = Now.Date
            Operacion.TipoComprobante = Tipo_Comp
            Dim l_CLS_OperacionBAL2 As New CLS_OperacionBAL
            Dim l_CLS_ComprobanteInfo As New CLS_ComprobanteInfo
            Dim addenda As CLS_AddendaInfo

            ' primero leemos la addenda ya que si el XMl falla no procede realizar el timbrado
            addenda = CLS_Addenda.SelectAddenda(Operacion.Receptor.Rfc, Operacion.TipoComprobante.TipoOperacion, Operacion.NumeroOrden)
            ' The regimen is set again on the reloaded object.
            Operacion.Receptor.RegimenFiscalReceptor = "616"
            ' The returned comprobante is not read here; the caller receives only lid.
            l_CLS_ComprobanteInfo = l_CLS_OperacionBAL2.CreateCfdWithLorvavexLibrary2(Operacion, addenda)

            Return lid

        Catch ex As Exception
            ' The label in the message names CLS_BasicReportsDAL, not this form.
            Dim msg As String = String.Format("CLS_BasicReportsDAL.GeneraRefactura: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Reads a fixed CSV from a fixed folder through the ODBC text driver. HDR=No makes the first
    ''' line a data row. The filled table is local and is not returned.
    ''' </summary>
    Private Sub cargaXLS()
        ' Data Directory.
        Dim DataDirectory As String = "C:\WSHENET\ARCHINN\"

        ' Data File.
        Dim DataFile As String = "folioexpOK2.csv"

        ' Connection String.
        Dim ConnectionString As String = ("Driver={Microsoft Text Driver (*.txt; *.csv)};Dbq=" + (DataDirectory + ";Extended Properties=""Text;HDR=No;FMT=Delimited"""))

        ' Connect to CSV File.
        Dim Connection As OdbcConnection = New OdbcConnection(ConnectionString)

        ' Create Data Adapter.
        Dim DataAdapter As OdbcDataAdapter = New OdbcDataAdapter(("SELECT * FROM [" _
                        + (DataFile + "]")), Connection)

        ' Create DataTable.
        Dim DataTable As DataTable = New DataTable

        ' Fill DataTable.
        DataAdapter.Fill(DataTable)

    End Sub
    Private Sub cargaXLS2()
        ' The Jet text provider treats the folder as the data source and the file name as the
        ' table.
        Dim strCon As String = "Provider=Microsoft.Jet.OLEDB.4.0;" +
            "Data Source=c:\;Extended Properties=Text;"
        Dim mycon As New OleDbConnection(strCon)
        Try
        mycon.Open()
        Dim mycom As New OleDbCommand("SELECT * FROM test.csv", mycon)
        Dim da As New OleDbDataAdapter
        da.SelectCommand = mycom
        Dim ds As New DataSet
        da.Fill(ds, "Test")
        Finally
        mycon.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The folder is passed as Dbq and the file name as a bracketed table name. HDR=NO keeps the
    ''' first line as data. Errors are rethrown with a prefixed message.
    ''' </summary>
    Private Function GetCSVFileData(ByVal FileFolder As String, ByVal FileShortName As String) As DataTable
        Try
            Dim DataDirectory As String = FileFolder
            Dim DataFile As String = FileShortName
            Dim ConnectionString As String = ("Driver={Microsoft Text Driver (*.txt; *.csv)};Dbq=" + (DataDirectory + ";Extended Properties=""Text;HDR=NO;FMT=Delimited"""))

            Dim Connection As OdbcConnection = New OdbcConnection(ConnectionString)
            Dim DataAdapter As OdbcDataAdapter = New OdbcDataAdapter(("SELECT * FROM [" _
                            + (DataFile + "]")), Connection)
            Dim DataTable As DataTable = New DataTable
            ' Fill DataTable.
            DataAdapter.Fill(DataTable)
            Return DataTable
        Catch ex As Exception
            Dim msg As String = String.Format("ModCommonFunctions.GEtCSVFileData: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function
    ''' <summary>
    ''' This overload takes a full path as an untyped parameter and splits lines on plain commas.
    ''' Errors show a message box and return Nothing instead of throwing, so callers must check for
    ''' Nothing.
    ''' </summary>
    Private Function GetCSVFileData(ByVal FullCSVFileName) As DataTable
        Dim result As DataTable = Nothing
        Dim fileReader As StreamReader = Nothing
        Try

            ' The first pass reads only the first line, to size the columns.
            fileReader = File.OpenText(FullCSVFileName)

            Dim stringData As String = ""
            stringData = fileReader.ReadLine()
            ' An empty file makes ReadLine return Nothing, so Split throws and the message-box
            ' path returns Nothing.
            Dim arrHeaderItems() As String = stringData.Split(",")

            'Create Datatable
            Dim datable As DataTable = New DataTable
            Dim i As Integer = 0
            Dim intNumberOfColumns As Integer = arrHeaderItems.Length

            ' One column for each field of the first line: 3 fields give 3 columns. A later line
            ' with more fields than that throws.
            For i = 0 To intNumberOfColumns - 1
                Dim col As DataColumn = New DataColumn
                ' Only the caption is set; the column name is assigned by the Columns collection.
                col.Caption = "Column" & i
                datable.Columns.Add(col)
            Next

            fileReader.Close()

            ' Reopening restarts at the first line, which is added as data too, so a first line of
            ' "a,b,c" becomes row 0.
            fileReader = File.OpenText(FullCSVFileName)
            Do While fileReader.EndOfStream = False

                stringData = ""
                stringData = fileReader.ReadLine()
                ' There is no quote handling, so a quoted "x,y" splits into two fields. Shorter
                ' lines leave their trailing columns DBNull.
                Dim arrData() As String = stringData.Split(",")
                Dim row As DataRow = datable.NewRow()
                For i = 0 To arrData.Length - 1
                    row(i) = arrData(i)
                Next
                datable.Rows.Add(row)
            Loop

            fileReader.Close()
            result = datable

        Catch ex As Exception
            MessageBox.Show("GetCSVFileData : " & ex.Message)
            Return Nothing
        Finally
            ' Closing a reader that is already closed has no effect, so this repeat is harmless.
            If fileReader IsNot Nothing Then fileReader.Close()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Handles bbtnPublicoGeneral despite its name. A missing subset configuration skips execution,
    ''' but the selection is still cleared and InitData still runs.
    ''' </summary>
    Private Sub BarLargeButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnPublicoGeneral.ItemClick
        Dim l_CLS_SubSet As New CLS_SubSet
        Dim l_SubSet As CLS_SubsetInfo = l_CLS_SubSet.GetSubSetConfiguration("SubSet-Garberex_FGRecepcion")
        If Not IsNothing(l_SubSet) Then

            Dim CLS_eBookElement As New CLS_eBookElement
            CLS_eBookElement.ExecuteSubSet(l_SubSet.Id, 0, False)

        End If

        ' The selection is cleared only when the grid has rows.
        If GridView1.RowCount > 0 Then
            TempGridCheckMarksSelection.ClearSelection()
        End If

        InitData()
    End Sub

    ''' <summary>
    ''' Same sequence as the handler above, using the Boletos subset.
    ''' </summary>
    Private Sub bbtnBoletos_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnBoletos.ItemClick
        Dim l_CLS_SubSet As New CLS_SubSet
        Dim l_SubSet As CLS_SubsetInfo = l_CLS_SubSet.GetSubSetConfiguration("SubSet-Garberex_Boletos")
        If Not IsNothing(l_SubSet) Then

            Dim CLS_eBookElement As New CLS_eBookElement
            CLS_eBookElement.ExecuteSubSet(l_SubSet.Id, 0, False)

        End If

        If GridView1.RowCount > 0 Then
            TempGridCheckMarksSelection.ClearSelection()
        End If

        InitData()
    End Sub
    ''' <summary>
    ''' Same sequence as the handler above, using the Consumos subset.
    ''' </summary>
    Private Sub bbtnConsumos_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnConsumos.ItemClick
        Dim l_CLS_SubSet As New CLS_SubSet
        Dim l_SubSet As CLS_SubsetInfo = l_CLS_SubSet.GetSubSetConfiguration("SubSet-Garberex_Consumos")

        If Not IsNothing(l_SubSet) Then
            Dim CLS_eBookElement As New CLS_eBookElement
            CLS_eBookElement.ExecuteSubSet(l_SubSet.Id, 0, False)
        End If

        If GridView1.RowCount > 0 Then
            TempGridCheckMarksSelection.ClearSelection()
        End If

        InitData()
    End Sub
    Private Sub bbtnReFacturar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnReFacturar.ItemClick
        Dim l_CLS_SubSet As New CLS_SubSet
        Dim l_SubSet As CLS_SubsetInfo = Nothing
        ' The two conditions are exclusive, so exactly one subset name is requested, chosen by
        ' Refacturacion.
        If Refacturacion Then
            l_SubSet = l_CLS_SubSet.GetSubSetConfiguration("SubSet-Refacturar2022")
        End If
        If Not Refacturacion Then
            l_SubSet = l_CLS_SubSet.GetSubSetConfiguration("SubSet-Refacturar")
        End If
        If Not IsNothing(l_SubSet) Then

            Dim CLS_eBookElement As New CLS_eBookElement
            CLS_eBookElement.ExecuteSubSet(l_SubSet.Id, 0, False)

        End If

        If GridView1.RowCount > 0 Then
            TempGridCheckMarksSelection.ClearSelection()
        End If

        InitData()
    End Sub

End Class
