' Builds a new general-public invoice from one or more existing documents and handles the toolbar
' and CSV helpers around it. GeneraRefactura takes parallel comma-separated lists of document
' numbers, book ids and detail ids. It copies the header of the first document into a new
' operation and appends detail lines from every document. It then saves the operation, patches the
' new detail rows, and stamps the source rows with the new number through a script built with a
' #DOC# placeholder. Last, it creates the electronic voucher. The toolbar handlers run named
' configured subsets and then reload the form with InitData, and the CSV helpers load delimited
' text into DataTables.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Core.Common

Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.WinForms.DevEx
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.eBOOK
Imports LORVAVEX.MINETRA.Presentation
Imports System.IO


Imports System.Data.Odbc
Imports System.Data.OleDb

Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.CoreFoundation.eBOOK.EntityObjects


Partial Public Class xFEC500213
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Position i of each list belongs together, so "101,102", "5,5", "0,0" yields documents 101
    ''' and 102 of book 5, both whole-document. Each item is converted implicitly to a number, so a
    ''' non-numeric entry or a shorter book or detail list throws and is rethrown by the Catch
    ''' below. Returns the id that Save gives the new operation.
    ''' </summary>
    Public Function GeneraRefactura(l_Num_Doc As String, l_BookId As String, l_IdDetalle As String) As Integer
        Try
            Dim arrNumDoc() As String = l_Num_Doc.Split(",")
            Dim arrBooks() As String = l_BookId.Split(",")
            Dim arrIdDet() As String = l_IdDetalle.Split(",")

            Dim GalbedexOnQBAL As New CLS_GalbedexOnQBAL
            Dim CLS_GalbedexOnQInfo As CLS_GalbedexOnQInfo = GalbedexOnQBAL.LoadGeneralConfiguracion
            Dim CLS_Book As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
            Dim Book As CLS_BookInfo
            Dim serie As New CLS_SerieInfo
            Dim serieBAL As New CLS_SerieBAL With {.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString}
            Dim CompaniaInfo As New CLS_CompaniaInfo
            Dim CompaniaBAL As New CLS_CompaniaBAL With {.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString}
            CompaniaInfo = CompaniaBAL.GetCompaniaInfo()

            Dim OperacionBAL As New CLS_OperacionBAL
            Dim operation As New CLS_OperacionInfo
            Dim dt As New DataTable

            Dim sql As String
            Dim returnValue As Integer = 0
            Dim generalScript As String = ""
            Dim fila As Integer
            Dim numdoc As String = ""
            Dim book_eProduct As CLS_BookInfo = New CLS_BookInfo
            ' The eProduct book's header table is the product catalogue, read by clave with ayuda
            ' = 1 both for line descriptions and for the post-save update of IVA and ISH flags.
            book_eProduct = CLS_Book.GetBook("eProduct")
            For fila = 0 To arrNumDoc.Count - 1
                Dim num_doc As Integer = arrNumDoc(fila)
                Dim bookId As Integer = arrBooks(fila)
                Dim id_detalle As Long = arrIdDet(fila)
                Book = CLS_Book.GetBook(bookId)
                ' numdoc is refreshed for every document. It feeds the "X" prefixed order number
                ' written back to the source header and the Observaciones8 of lines when several
                ' documents are merged.
                sql = String.Format("Select isnull(nodeorden,'') from {0} where num_doc = {1}", Book.HeaderTableName, num_doc.ToString)
                numdoc = PROCNASA.DataAccess.SqlHelper.ExecuteScalar(sql, PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 300)
                If fila = 0 Then 'PRimer ciclo sobre todo el proceso , asi no se repiten los datos generales
                    sql = String.Format("Select  * From {0} where num_doc = {1}", Book.HeaderTableName, num_doc.ToString)
                    dt = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 300)
                    ' Assumes the header row exists; with no row, Rows(0) throws and the whole
                    ' call fails before anything is saved.
                    Dim serieTxt As String = dt.Rows(0)("FolioSerie")
                    serie = serieBAL.GetSeriesBySerie(serieTxt)
                    operation.Serie = serie
                    operation.FolioSerie = dt.Rows(0)("FolioSerie")
                    operation.FolioNumber = dt.Rows(0)("FolioNumber")

                    ' The full operation is reloaded from the source voucher. Resetting Id to 0
                    ' makes Save treat it as a new record rather than an update.
                    operation = OperacionBAL.GetOperacionByComprobante(serie, bookId, num_doc)
                    operation.Serie = serie
                    operation.Id = 0
                    ' Only the text PESOS, in any case, is mapped to MXN with parity 1; any other
                    ' currency keeps its loaded code and parity.
                    If operation.Moneda.ToUpper = "PESOS" Then
                        operation.Moneda = "MXN"
                        operation.Paridad = 1
                    End If
                    operation.FolioNumber = "" 'Buscar el consecutivo de eProducts 
                    operation.IsGenerated = False 'Hace que el objeto nos genere un nuevo Id_secuencia , en la nueva tabla de e- doct
                    ' A single document reinvoiced whole (detail id 0) is stored negated, so 101
                    ' becomes -101; in every other case the number is kept as is.
                    operation.ExtraNumerico8 = If(l_IdDetalle = 0 And arrNumDoc.Count = 1, num_doc * (-1), num_doc)
                    operation.FormaPago = "01"
                    operation.MetodoPago = "PUE"
                    ' The receiver is replaced by a fixed general-public identity, and the issuing
                    ' company's own fiscal address is copied into it field by field.
                    operation.Receptor.Rfc = "XAXX010101000"
                    operation.Receptor.NombreComercial = "PUBLICO EN GENERAL"
                    operation.Receptor.RazonSocial = "PUBLICO EN GENERAL"
                    operation.Receptor.DomicilioFical.Calle = CompaniaInfo.DomicilioFical.Calle
                    operation.Receptor.DomicilioFical.noExterior = CompaniaInfo.DomicilioFical.noExterior
                    operation.Receptor.DomicilioFical.noInterior = CompaniaInfo.DomicilioFical.noInterior
                    operation.Receptor.DomicilioFical.Colonia = CompaniaInfo.DomicilioFical.Colonia
                    operation.Receptor.DomicilioFical.Municipio = CompaniaInfo.DomicilioFical.Municipio
                    operation.Receptor.DomicilioFical.Estado = CompaniaInfo.DomicilioFical.Estado
                    operation.Receptor.DomicilioFical.Pais = CompaniaInfo.DomicilioFical.Pais
                    operation.Receptor.DomicilioFical.CodigoPostal = CompaniaInfo.DomicilioFical.CodigoPostal

                    ' Totals are zeroed and Detalle is cleared because both are rebuilt from the
                    ' source lines in the loop below; otherwise the loaded document's lines and
                    ' amounts would be counted twice.
                    operation.ISHImporte = 0
                    operation.TotalIva = 0
                    operation.ExtraNumerico1 = 0
                    operation.Subtotal = 0
                    operation.ExtraNumerico9 = serie.BookId
                    operation.Detalle.Clear()

                    ' Period fields come from the current clock, with the month padded to two
                    ' digits, so March gives "03".
                    operation.MesesSAT = DateTime.Now.Month.ToString("00")
                    operation.AnioSAT = DateTime.Now.Year.ToString
                    operation.Receptor.RegimenFiscalReceptor = "616"
                    operation.ExportacionSAT = "01"
                    operation.PeriodicidadSAT = "01"
                    operation.UsoCFDI = "S01"
                    Dim sucursalBAL = New CLS_SucursalBAL
                    Dim concesionarios As List(Of CLS_SurcursalInfo) = sucursalBAL.GetSucursales()
                    ' The first branch returned is used as the issuing place; with no branches,
                    ' the value loaded from the source operation remains.
                    If concesionarios.Count > 0 Then
                        operation.ExpedidoEn = concesionarios(0)
                    End If
                End If

                Dim ultimoFolio As Double = 0
                Dim dtDetalle As New DataTable
                ' Detail id 0 means the whole source document is taken. One header update per
                ' document is appended to generalScript, so running it once after Save marks every
                ' source.
                If id_detalle = 0 Then
                    'Recepcion(Refacturacion)

                    sql = String.Format("Select * from {0} where num_doc = {1}", Book.DetailTableName, num_doc.ToString)

                    dtDetalle = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 300)
                    ' The order and control numbers become "X" plus nodeorden, with single quotes
                    ' doubled for SQL; nodeorden 4521 gives 'X4521'.
                    generalScript = String.Format("{3} Update {0} set extranumerico7 = {1}, NoControl = '{4}', NoDeOrden = '{4}' where num_doc = {2}", Book.HeaderTableName, "#DOC#", num_doc, generalScript, String.Format("X{0}", Replace(numdoc, "'", "''")))
                    ' ExtraNumerico10 comes from the operation loaded from the first document and
                    ' is copied onto every line of this document.
                    ultimoFolio = operation.ExtraNumerico10
                Else
                    'Consumos 
                    sql = String.Format("Select * from {0} where ClaveProducto <> '{1}' and num_doc = {2} and extranumericoDET7 = 0 And Num_doc > 0 ", Book.DetailTableName, id_detalle.ToString, num_doc.ToString)
                    ' Takes only lines of this document whose ClaveProducto differs from the
                    ' detail id text, that are not yet marked (extranumericoDET7 = 0), and that
                    ' have a positive num_doc.
                    dtDetalle = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 300)
                    If dtDetalle.Rows.Count > 0 Then
                        ' The update marks only the row with IdDet = id_detalle and prefixes its
                        ' DET10 with 99, so 1234 becomes '991234'. No update is queued when the
                        ' query found no lines.
                        generalScript = String.Format("{3} Update {0} set extranumericoDET7 = {1}, extranumericoDET10 = '{4}' where IdDet = {2}", Book.DetailTableName, "#DOC#", id_detalle, generalScript, String.Format("99{0}", dtDetalle.Rows(0)("ExtraNumericoDET10")))
                    End If
                    ' A single line supplies the order and control numbers. With several lines,
                    ' the first line's DET10 becomes the folio for every line and replaces numdoc
                    ' for the Observaciones8 text.
                    If dtDetalle.Rows.Count = 1 Then
                        operation.NumeroOrden = dtDetalle.Rows(0)("ExtraNumericoDET10")
                        operation.NumeroControl = dtDetalle.Rows(0)("ExtraNumericoDET10")
                    ElseIf dtDetalle.Rows.Count > 1 Then
                        ultimoFolio = dtDetalle.Rows(0)("ExtraNumericoDET10")
                        numdoc = dtDetalle.Rows(0)("ExtraNumericoDET10").ToString
                    End If
                End If

                ' Each source row becomes one line with quantity 1, carrying the row's unit value
                ' and amount unchanged.
                For i As Integer = 0 To dtDetalle.Rows.Count - 1
                    Dim operationDetail As New CLS_OperacionDetalleInfo
                    ' A zero folio leaves ExtraNumerico10 at its default.
                    If ultimoFolio <> 0 Then
                        operationDetail.ExtraNumerico10 = ultimoFolio
                    End If

                    ' The product key is claveproducto, falling back to Codigo and then to an
                    ' empty string when both are DBNull.
                    operationDetail.Codigo = IIf(IsDBNull(dtDetalle.Rows(i)("claveproducto")), IIf(IsDBNull(dtDetalle.Rows(i)("Codigo")), "", dtDetalle.Rows(i)("Codigo")), dtDetalle.Rows(i)("claveproducto"))
                    operationDetail.Identificacion = IIf(IsDBNull(dtDetalle.Rows(i)("claveproducto")), IIf(IsDBNull(dtDetalle.Rows(i)("Codigo")), "", dtDetalle.Rows(i)("Codigo")), dtDetalle.Rows(i)("claveproducto"))
                    operationDetail.Cantidad = 1
                    operationDetail.Descripcion = IIf(IsDBNull(dtDetalle.Rows(i)("Descripcion")), "", dtDetalle.Rows(i)("Descripcion"))
                    operationDetail.ValorUnitario = IIf(IsDBNull(dtDetalle.Rows(i)("ValorUnitario")), 0, dtDetalle.Rows(i)("ValorUnitario"))
                    operationDetail.Importe = IIf(IsDBNull(dtDetalle.Rows(i)("Importe")), 0, dtDetalle.Rows(i)("Importe"))
                    operationDetail.ExtraNumerico2 = 0
                    operationDetail.ExtraNumerico3 = 0
                    ' Line tax is the amount times the operation rate, so an amount of 100 at rate
                    ' 16 gives 16.
                    operationDetail.ExtraNumerico4 = operationDetail.Importe * (operation.TasaIva / 100)
                    ' Only when several documents are merged is the source reference (numdoc) kept
                    ' in Observaciones8, alongside the product's catalogue description.
                    If arrNumDoc.Count > 1 Then
                        sql = String.Format("select top(1) isnull(Descripcion,'') from {0} where clave = '{1}' and ayuda = 1", book_eProduct.HeaderTableName, Replace(operationDetail.Codigo, "'", "''"))
                        Dim observaciones8 As String = PROCNASA.DataAccess.SqlHelper.ExecuteScalar(sql, PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 300)
                        operationDetail.Observaciones8 = numdoc
                        operationDetail.Descripcion = String.Format("{0} - {1}", operationDetail.Observaciones8, observaciones8)
                    End If

                    dtDetalle.Rows(0)("ClaveProdServ") = Nothing
                    dtDetalle.Rows(0)("ClaveUnidad") = Nothing
                    dtDetalle.Rows(0)("ClaveProdServ") = Nothing
                    dtDetalle.Rows(0)("ClaveUnidad") = Nothing
                    operationDetail.Descripcion = String.Format("Venta - {0}", operationDetail.Codigo.ToString)
                    ' Every line gets these fixed SAT product and unit keys.
                    operationDetail.ClaveProdServ = "01010101" ' Se asigna por default
                    operationDetail.ClaveUnidad = "ACT"
                    operationDetail.Unidades = "Actividad"
                    '' Buscar clave y unidad a nivel producto
                    Dim productDAO As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks.CLS_ProductDAO
                    Dim productInfo As New CLS_ProductInfo
                    productInfo.Code = operationDetail.Codigo
                    ' When FindBy returns a list, its first item is read. An empty, non-Nothing
                    ' list would throw at Item(0).
                    Dim listaproductos As List(Of CLS_ProductInfo) = productDAO.FindBy(productInfo)
                    Dim claveProdServ As String = ""
                    Dim ClaveUnidad As String = ""
                    If Not IsNothing(listaproductos) Then
                        claveProdServ = listaproductos.Item(0).ClaveProdServ
                        ClaveUnidad = listaproductos.Item(0).ClaveUnidad
                    End If
                    ' buscar unidad datos sat
                    Dim _CFDIClaveUnidad As New Business.CLS_CFDIClaveUnidadBAL
                    Dim ClaveUnidadStr As String = ""
                    If Not String.IsNullOrEmpty(operationDetail.ClaveUnidad) Then
                        ' Looks up the SAT name for the unit key set above, which is ACT at this
                        ' point.
                        ClaveUnidadStr = _CFDIClaveUnidad.GetNombre(operationDetail.ClaveUnidad)
                    End If
                    operationDetail.IvaPorciento = operation.TasaIva
                    operationDetail.IvaImporte = operationDetail.Importe * (operation.TasaIva / 100)

                    operation.Detalle.Add(operationDetail)
                    operationDetail.ObjetoImp = "01"
                    ' The tax object code is 01 unless the line carries IVA, in which case it is
                    ' 02.
                    If operationDetail.IvaImporte > 0 Then
                        operationDetail.ObjetoImp = "02"
                    End If
                    ' Header totals accumulate from the raw row values. Subtotal takes
                    ' ValorUnitario, while TotalIva uses the configured IVA rate, not
                    ' operation.TasaIva; rows of 100 and 50 at 16 give a subtotal of 150 and IVA
                    ' of 24.
                    operation.ISHImporte += IIf(IsDBNull(dtDetalle.Rows(i)("ExtraNumericoDET3")), 0, dtDetalle.Rows(i)("ExtraNumericoDET3"))
                    operation.TotalIva += IIf(IsDBNull(dtDetalle.Rows(i)("ValorUnitario")), 0, dtDetalle.Rows(i)("ValorUnitario")) * (CLS_GalbedexOnQInfo.IVA / 100)
                    operation.ExtraNumerico1 += IIf(IsDBNull(dtDetalle.Rows(i)("ExtraNumericoDET2")), 0, dtDetalle.Rows(i)("ExtraNumericoDET2"))
                    operation.Subtotal += IIf(IsDBNull(dtDetalle.Rows(i)("ValorUnitario")), 0, dtDetalle.Rows(i)("ValorUnitario"))
                Next
                ' Releases the table so the next document starts with a fresh one.
                dtDetalle = Nothing
            Next

            Dim Fecha = DateAndTime.Now

            ' With more than one line, order and control numbers are FGR followed by a 14-digit
            ' year-to-second timestamp and the serie text, so repeated runs within the same second
            ' and serie get the same value.
            If operation.Detalle.Count > 1 Then
                operation.NumeroOrden = String.Format("FGR{0}{1}{2}{3}{4}{5}{6}", Fecha.Year.ToString("0000"), Fecha.Month.ToString("00"), Fecha.Day.ToString("00"), Fecha.Hour.ToString("00"), Fecha.Minute.ToString("00"), Fecha.Second.ToString("00"), serie.Serie)
                operation.NumeroControl = String.Format("FGR{0}{1}{2}{3}{4}{5}{6}", Fecha.Year.ToString("0000"), Fecha.Month.ToString("00"), Fecha.Day.ToString("00"), Fecha.Hour.ToString("00"), Fecha.Minute.ToString("00"), Fecha.Second.ToString("00"), serie.Serie)
            End If
            ' Adds IVA, subtotal, ISH and ExtraNumerico1; continuing the example with no ISH or
            ' extras, 24 + 150 = 174.
            operation.TotalImporte = operation.TotalIva + operation.Subtotal + operation.ISHImporte + operation.ExtraNumerico1

            ' The returned value is the new document number. It is used as num_doc in the next
            ' update, replaces #DOC# in the source updates, and becomes operation.Id.
            returnValue = OperacionBAL.Save(operation)

            ' For the new document's lines, ValorConIVA is ValorUnitario times 1 + rate/100 (1.16
            ' at rate 16) when the catalogue product breaks out IVA, otherwise times 1.
            ' DesglozaIVA and GeneraISH are copied from the catalogue. The table is that of the
            ' book from the last loop pass.
            sql = String.Format(
                "update {0} set  ValorConIVA = ValorUnitario * case when (select top(1) isnull(desglozaiva,0) from {3} where clave = codigo and ayuda = 1 ) = 1 then {1} else 1 end, DesglozaIVA = (select top(1) isnull(desglozaiva,0) from {3} where clave = codigo and ayuda = 1 ), GeneraISH = (select top(1) isnull(GeneraISH,0) from {3} where clave = codigo and ayuda = 1 ) where num_doc = {2}",
                Book.DetailTableName, (1 + (operation.TasaIva / 100)).ToString, returnValue.ToString, book_eProduct.HeaderTableName)
            PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(sql, PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 300)

            ' Source documents are marked only after Save, because they need the new number; if
            ' Save throws, no source row is marked.
            generalScript = generalScript.Replace("#DOC#", returnValue.ToString)
            PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(generalScript, PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 300)

            ' Temp directory and module name are set on the shared configuration before voucher
            ' creation.
            gSystemConfig.TempDirectory = String.Format("{0}TEMP", PROCNASA.Funciones.mod_path_(CLS_GalbedexOnQInfo.DirectorioDeSalida))
            gSystemConfig.ModuleName = "eFact"

            Dim ComprobanteBAL As New CLS_TipoComprobanteBAL
            Dim ComprobanteInfo As New CLS_TipoComprobanteInfo
            Dim OperacionDAO As New CLS_OperacionDAO
            Dim ComprobanteCFDI As New CLS_OperacionInfo

            ComprobanteInfo = ComprobanteBAL.GetTipoComprobante(serie.OperationType)

            operation.Id = returnValue
            ' Reloads the saved operation by serie and new id so the voucher is built from stored
            ' data.
            ComprobanteCFDI = OperacionDAO.GetOperacion(serie, operation)

            ComprobanteCFDI.InvoiceDate = Now.Date
            ComprobanteCFDI.TipoComprobante = ComprobanteInfo

            'INICIO PASO 4 CREAR COMPROBANTE ELECTRONICO
            Dim operacionBAL2 As New CLS_OperacionBAL
            Dim comprobante As CLS_ComprobanteInfo = New CLS_ComprobanteInfo
            Dim addendaFacturak As CLS_AddendaInfo
            ' The addenda is chosen by receiver RFC, operation type and order number.
            addendaFacturak = CLS_Addenda.SelectAddenda(ComprobanteCFDI.Receptor.Rfc, CStr(ComprobanteCFDI.TipoComprobante.TipoOperacion), ComprobanteCFDI.NumeroOrden)
            ComprobanteCFDI.Receptor.RegimenFiscalReceptor = "616"


            ' The created voucher is not returned; the caller receives only the saved id.
            comprobante = operacionBAL2.CreateCfdWithLorvavexLibrary2(ComprobanteCFDI, addendaFacturak)

            Return returnValue
        Catch ex As Exception
            ' Every failure is rethrown as a new Exception carrying only the prefixed message, so
            ' the original exception type and stack trace are not passed on.
            Dim msj As String = String.Format("CLS_BasicReportsDAL.GeneraRefactura: {0}", ex.Message)
            Console.WriteLine(msj)
            Throw New Exception(msj)
        End Try
    End Function

    ''' <summary>
    ''' Reads a fixed CSV file from a fixed folder through the ODBC text driver. With HDR=No, the
    ''' first line is read as data.
    ''' </summary>
    Private Sub cargaXLS()

        Dim ruta As String = "C:\WSHENET\ARCHINN\"
        Dim Archivo As String = "folioexpOK2.csv"

        'Creamos el objeto Conexion
        Dim ConnStr As String = "Driver={Microsoft Text Driver (*.txt; *.csv)};Dbq=" & ruta & ";Extended Properties=""Text;HDR=No;FMT=Delimited"""
        Dim conn As New OdbcConnection(ConnStr)

        Dim da As OdbcDataAdapter
        da = New OdbcDataAdapter("SELECT * FROM [" & Archivo & "]", conn)


        Dim dts As New DataTable

        ' Fill opens the closed connection itself and closes it afterwards.
        da.Fill(dts)


    End Sub

    ''' <summary>
    ''' Uses the Jet OLE DB text provider, where Data Source is the folder and the file name acts as
    ''' the table name.
    ''' </summary>
    Private Sub cargaXLS2()


        'Creamos los objetos Conexion y Comando
        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=c:\;Extended Properties=Text;")
        ' The connection is opened explicitly here, so the Finally block is what closes it, even
        ' if Fill throws.
        Conn.Open()
        Try
        Dim Cmd As New OleDbCommand("SELECT * FROM test.csv", Conn)


        'Creamos el objeto Adapter
        Dim DataAdapter As New OleDbDataAdapter
        DataAdapter.SelectCommand = Cmd
        'Creamos el objeto Dataset
        Dim Ds As New DataSet

        DataAdapter.Fill(Ds, "Test")

        Finally
        Conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The folder becomes the driver's Dbq and the file name is bracketed as the table. With
    ''' HDR=NO, every line including the first is data.
    ''' </summary>
    Private Function GetCSVFileData(ByVal FileFolder As String, ByVal FileShortName As String) As DataTable
        Try
            Dim FullFolderName As String = FileFolder
            Dim FileName As String = FileShortName


            Dim ConnStr As String = "Driver={Microsoft Text Driver (*.txt; *.csv)};Dbq=" & FullFolderName & ";Extended Properties=""Text;HDR=NO;FMT=Delimited"""
            Dim conn As New OdbcConnection(ConnStr)
            Dim da As OdbcDataAdapter
            da = New OdbcDataAdapter("SELECT * FROM [" & FileName & "]", conn)
            Dim dts As New DataTable()
            da.Fill(dts)

            Return dts
        Catch ex As Exception
            ' Errors are rethrown with a prefixed message only.
            Dim msj As String = String.Format("ModCommonFunctions.GEtCSVFileData: {0}", ex.Message)
            Console.WriteLine(msj)
            Throw New Exception(msj)
        End Try
    End Function
    ''' <summary>
    ''' Overload taking one path. It reads the file twice: first to size the columns from the first
    ''' line, then to load every line as a row. On any error it shows a message box and returns
    ''' Nothing.
    ''' </summary>
    Private Function GetCSVFileData(ByVal FullCSVFileName) As DataTable
        Dim resultDatatable As DataTable = Nothing
        Try
            Dim sr As StreamReader = Nothing
            Dim s As String
            Try
            sr = File.OpenText(FullCSVFileName)
            s = ""
            ' An empty file makes ReadLine return Nothing, so Split throws; the outer Catch shows
            ' the message and Nothing is returned.
            s = sr.ReadLine
            ' The split is a plain comma split with no quote handling, so a quoted field
            ' containing a comma becomes two fields.
            Dim VecStr() As String = s.Split(",")
            Dim dt As New DataTable
            Dim c As Integer = 0
            ' One column for each field of the first line, e.g. 5 fields give 5 columns. A later
            ' line with more fields than that throws.
            For c = 0 To VecStr.Length - 1
                Dim dc As New DataColumn
                dc.Caption = "Column" & c
                dt.Columns.Add(dc)
            Next
            sr.Close()

            ' Reopening restarts at the beginning, so the first line is loaded as a data row too.
            sr = File.OpenText(FullCSVFileName)

            While Not sr.EndOfStream
                s = ""
                s = sr.ReadLine
                VecStr = s.Split(",")
                Dim dr As DataRow = dt.NewRow
                ' Lines with fewer fields than columns leave the remaining columns as DBNull.
                For c = 0 To VecStr.Length - 1
                    dr(c) = VecStr(c)
                Next
                dt.Rows.Add(dr)
            End While
            sr.Close()
            resultDatatable = dt
            Finally
                ' Runs even after the explicit closes above; closing a StreamReader again does not
                ' throw.
                If sr IsNot Nothing Then sr.Close()
            End Try
        Catch ex As Exception
            MessageBox.Show("GetCSVFileData : " & ex.Message)
        End Try
        Return resultDatatable
    End Function

    ''' <summary>
    ''' Runs the configured reception subset when it exists, then reloads the form data either way.
    ''' </summary>
    Private Sub BarLargeButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnPublicoGeneral.ItemClick
        Dim obSubSet As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
        Dim sube As CLS_SubsetInfo = obSubSet.GetSubSetConfiguration("SubSet-Hilton_FGRecepcion")
        If Not IsNothing(sube) Then
            Dim Element As New CLS_eBookElement
            Element.ExecuteSubSet(sube.Id, 0, False)
        End If
        Me.InitData()
    End Sub

    ''' <summary>
    ''' Runs the tickets subset, then clears the grid's check-mark selection before reloading so no
    ''' stale rows stay selected.
    ''' </summary>
    Private Sub bbtnBoletos_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnBoletos.ItemClick
        Dim obSubSet As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
        Dim sube As CLS_SubsetInfo = obSubSet.GetSubSetConfiguration("SubSet-Hilton_Boletos")
        If Not IsNothing(sube) Then
            Dim Element As New CLS_eBookElement
            Element.ExecuteSubSet(sube.Id, 0, False)
        End If
        Me.TempGridCheckMarksSelection.ClearSelection()
        Me.InitData()
    End Sub

    ''' <summary>
    ''' Runs the consumption subset when configured, then reloads.
    ''' </summary>
    Private Sub bbtnConsumos_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnConsumos.ItemClick
        Dim obSubSet As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
        Dim sube As CLS_SubsetInfo = obSubSet.GetSubSetConfiguration("SubSet-Hilton_Consumos")
        If Not IsNothing(sube) Then
            Dim Element As New CLS_eBookElement
            Element.ExecuteSubSet(sube.Id, 0, False)
        End If
        Me.InitData()
    End Sub

    ''' <summary>
    ''' After the reinvoicing subset, the selection is cleared only when the grid has rows, then the
    ''' data is reloaded.
    ''' </summary>
    Private Sub blbRefacturar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles blbRefacturar.ItemClick
        Dim obSubSet As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
        Dim sube As CLS_SubsetInfo = obSubSet.GetSubSetConfiguration("SubSet-Refacturar")
        If Not IsNothing(sube) Then
            Dim Element As New CLS_eBookElement
            Element.ExecuteSubSet(sube.Id, 0, False)
        End If
        If Me.GridView1.RowCount > 0 Then
            Me.TempGridCheckMarksSelection.ClearSelection()
        End If


        Me.InitData()
    End Sub

    ''' <summary>
    ''' Opens the voucher report limited to the tickets serie wrapped in single quotes, so serie B
    ''' becomes 'B'. The report opens as a non-modal MDI child when this form has a Parent,
    ''' otherwise as a modal dialog.
    ''' </summary>
    Private Sub BarLargeButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItem2.ItemClick
        Dim FormCFDReport As New xFEC540011

        If Not Me.Parent Is Nothing Then
            FormCFDReport.MdiParent = Me.MdiParent
            FormCFDReport.ViewSeries = String.Format("'{0}'", Me.HamptomOnQConfigInfo.SerieBoletos)
            FormCFDReport.Show()

        Else
            FormCFDReport.ViewSeries = String.Format("'{0}'", Me.HamptomOnQConfigInfo.SerieBoletos)
            FormCFDReport.ShowDialog()
        End If
    End Sub


End Class
