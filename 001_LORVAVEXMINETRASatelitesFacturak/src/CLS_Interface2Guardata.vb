' Imports invoices (comprobantes) identified by UUID into the Guardata master tables, marks them
' as cancelled there, and imports the 3.3 payment complements tied to them. StartImportation and
' StartCancelacion walk a semicolon-separated UUID list. Each UUID gets its own transactional
' command, a per-UUID error entry on failure, and one bitácora row in every outcome. New documents
' are written to a fixed FacturaPDF.xml file under the startup folder, because the XML helpers
' read from a DataRow path rather than a string; every method that saves a new document overwrites
' that same file. After an invoice is committed, SaveComplemento_Pago runs on its own connection.
' Save_Pago does the same for a single payment identified by document number and UUID.
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.cfdv3_2
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.cfdv3_3
Imports LORVAVEX.MINETRA.Satelites.Facturak.Variables
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.GLOBAL

''' <summary>
''' Per-document import, cancellation and payment-complement logic built on
''' CLS_Interface2GuardataCore; every public method here opens its own CLS_SqlCommandWithTransaction
''' from the connection string it receives.
''' </summary>
Public Class CLS_Interface2Guardata
    Inherits CLS_IoXMLBAL.CLS_Interface2GuardataCore

    Private ExistBookDataSet As CLS_BookDataset
    ''' <summary>
    ''' Reset to an empty string at the start of SaveComplemento_Pago and returned by it; no shown
    ''' code writes any other value.
    ''' </summary>
    Public Property ComplementosPagosImportados As String
    ''' <summary>
    ''' Returns a Hashtable keyed by UUID holding the error message for each UUID that failed;
    ''' successful UUIDs have no entry, so an empty table means every entry was processed. Counter
    ''' is ByRef and grows by one per UUID saved, whether the document was new or already present,
    ''' letting the caller show progress across calls.
    ''' </summary>
    Public Function StartImportation(ByVal ListUUID As String,
                                     ByVal ConnectionString As String,
                                     ByVal splashScreenManager As SplashScreenManager,
                                     ByVal Origen As String,
                                     ByRef Counter As Int32) As Hashtable
        Try
            Dim Errores As New Hashtable
            ' Each piece between semicolons is treated as a UUID, so a trailing semicolon yields
            ' an empty entry that goes through the same path and usually ends up in Errores.
            Dim ListUUIDs() As String = ListUUID.Split(";")
            Dim gMaestraBAL As New CLS_gMaestraBAL
            Dim gMaestraInfo As CLS_gMaestraInfo
            Dim BitacoraBAL As New CLS_BitacoraBAL
            Dim BitacoraInfo As New CLS_BitacoraInfo
            Dim ComprobanteBAL As New CLS_ComprobanteBAL
            Dim Comprobante As New CLS_gComprobanteInfo
            Dim ComprobanteInfo As CLS_ComprobanteInfo
            Dim SqlCommand As CLS_SqlCommandWithTransaction
            Dim TrasladosBAL = New CLS_gTrasladosBAL
            Dim gRetencionesBAL = New CLS_gRetencionesBAL

            'Traer info de config
            Dim GeneralConfigBAL As New CLS_GeneralConfigBAL With {.ConnectionString = ConnectionString}
            Dim Config = New CLS_GeneralConfigInfo
            Config = GeneralConfigBAL.GetGeneralConfig()
            ' The flags are positional: the order of these six Add calls fixes which auto-import
            ' setting sits at which index of the list passed to FillAdditionalBooks.
            Dim AddImportation As New List(Of Boolean)
            AddImportation.Add(Config.AutoImportClient)
            AddImportation.Add(Config.AutoImportSupplier)
            AddImportation.Add(Config.AutoImportTrabajador)
            AddImportation.Add(Config.AutoImportProducts)
            AddImportation.Add(Config.AutoImportSupplierProducts)
            AddImportation.Add(Config.AutoImportTrabajadorProducts)
            For Each UUID As String In ListUUIDs
                ComprobanteInfo = New CLS_ComprobanteInfo
                BitacoraInfo = New CLS_BitacoraInfo
                ' A fresh transactional command per UUID means one failing document rolls back
                ' only its own writes; earlier documents stay committed.
                SqlCommand = New CLS_SqlCommandWithTransaction(ConnectionString)
                Try
                    ' Source data comes from the origin named by Origen; a Nothing result is
                    ' turned into an exception below so it is logged like any other failure.
                    ComprobanteInfo = GetComprobanteInfo(Origen, UUID)

                    If ComprobanteInfo IsNot Nothing Then
                        Dim Formapago As String = String.Empty
                        Dim MetodoPago As String = String.Empty
                        ' A failure looking up the series or operation is swallowed on purpose:
                        ' FormaDePago and MetodoDePago then stay empty strings and the document is
                        ' still imported.
                        Try
                            Dim Serie = New CLS_SerieBAL().GetSeriesBySerie(ComprobanteInfo.FolioSeries)
                            Dim Operacion = New CLS_OperacionBAL().GetOperacion(Serie, ComprobanteInfo.OperationId)
                            If Operacion IsNot Nothing Then
                                Formapago = Operacion.FormaPago
                                MetodoPago = Operacion.MetodoPago
                            End If
                        Catch ex As Exception

                        End Try
                        ' The lookup runs inside the per-UUID transaction; an ID greater than zero
                        ' is what marks the document as already imported and selects the update
                        ' branch.
                        gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(UUID, SqlCommand)
                        If gMaestraInfo IsNot Nothing AndAlso gMaestraInfo.ID > 0 Then
                            splashScreenManager.SetWaitFormDescription("Ya existe el comprobante")
                            BitacoraInfo = FillBitacoraObject(gMaestraInfo)
                            BitacoraInfo.Message = "Ya existe el comprobante"

                            ' Existing document: the comprobante table is refreshed and the master
                            ' record is rebuilt from current source data, while the stored ID is
                            ' kept so Save receives the existing key.
                            UpdateComprobanteTable(ComprobanteInfo, Origen, SqlCommand)
                            Dim id As Integer = gMaestraInfo.ID
                            gMaestraInfo = FillgMaestraObject(ComprobanteInfo, Origen, ConnectionString)
                            gMaestraInfo.ID = id

                            gMaestraInfo.FechaFacturacion = ComprobanteInfo.InvoiceDate
                            gMaestraInfo.FechaTimbrado = ComprobanteInfo.FechaTimbrado
                            ' Amounts are converted only when Paridad is above 1, e.g. Total 2000
                            ' with Paridad 20 stores 100; a Paridad of 1, 0 or negative keeps the
                            ' original amounts, so no division by zero happens here.
                            If ComprobanteInfo.Paridad > 1 Then
                                gMaestraInfo.Total = ComprobanteInfo.Total / ComprobanteInfo.Paridad
                                gMaestraInfo.Subtotal = ComprobanteInfo.SubTotal / ComprobanteInfo.Paridad
                                gMaestraInfo.Iva = ComprobanteInfo.Iva / ComprobanteInfo.Paridad
                            Else
                                gMaestraInfo.Total = ComprobanteInfo.Total
                                gMaestraInfo.Subtotal = ComprobanteInfo.SubTotal
                                gMaestraInfo.Iva = ComprobanteInfo.Iva
                            End If
                            gMaestraInfo.FormaDePago = Formapago
                            gMaestraInfo.MetodoDePago = MetodoPago
                            ' The commit comes before SaveComplemento_Pago, which opens its own
                            ' connection and logs its own failures to the bitácora, so a
                            ' payment-complement problem does not undo this invoice update.
                            gMaestraBAL.Save(gMaestraInfo, Nothing, SqlCommand)
                            SqlCommand.CommitTransaction()
                            SaveComplemento_Pago(ComprobanteInfo, Origen, ConnectionString, UUID)
                            Counter += 1
                            ' DoEvents lets the splash form repaint and show the new description
                            ' between documents, since the loop runs on the UI thread.
                            Application.DoEvents()
                        Else
                            ' New document: the master row is inserted first because its returned
                            ' ID is the foreign key for the comprobante, traslados and retenciones
                            ' rows saved next.
                            splashScreenManager.SetWaitFormDescription("Guardando el comprobante")
                            UpdateComprobanteTable(ComprobanteInfo, Origen, SqlCommand)

                            gMaestraInfo = FillgMaestraObject(ComprobanteInfo, Origen, ConnectionString)
                            gMaestraInfo.FormaDePago = Formapago
                            gMaestraInfo.MetodoDePago = MetodoPago
                            gMaestraInfo.ID = gMaestraBAL.Save(gMaestraInfo, Nothing, SqlCommand)
                            BitacoraInfo = FillBitacoraObject(gMaestraInfo)
                            'save xml file
                            Dim _xDoc As New Xml.XmlDocument
                            ' The XML is written to disk because CreategComprobanteObject,
                            ' LoadFromFile and FillAdditionalBooks all take a file path rather
                            ' than the XML text.
                            _xDoc.LoadXml(gMaestraInfo.XML)
                            _xDoc.Save(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml"))

                            ' A one-column, one-row DataTable supplies the DataRow shape with a
                            ' FullFileName column that the CLS_IoXMLBAL helpers expect.
                            Dim dtTemp As New DataTable
                            dtTemp.Columns.Add("FullFileName")
                            Dim row = dtTemp.NewRow
                            row("FullFileName") = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml")
                            dtTemp.Rows.Add(row)
                            Comprobante = CLS_IoXMLBAL.CreategComprobanteObject(row, gMaestraInfo.ID, ComprobanteInfo.Version)
                            ComprobanteBAL.Save(Comprobante, SqlCommand)
                            BitacoraInfo = FillBitacoraObject(gMaestraInfo)
                            ' Master and comprobante rows are committed together here; the
                            ' additional books, taxes and payment complements that follow are
                            ' saved with the plain connection string, outside this transaction, so
                            ' a later failure leaves these rows in place.
                            SqlCommand.CommitTransaction()

                            Dim AdditionalBAL As New CLS_AdditionalComponentsBAL With {.ConnectionString = ConnectionString}
                            AdditionalBAL.FillAdditionalBooks(Origen, IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml"), AddImportation)

                            ' Only the exact string "3.3" selects the cfdv3_3 classes; any other
                            ' version, including an empty one, is parsed with the cfdv3_2 model.
                            If ComprobanteInfo.Version = "3.3" Then
                                Dim MyComprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(row("FullFileName"))
                                ' The file is parsed again only to check whether any transferred
                                ' or withheld taxes exist; the helpers then build one info object
                                ' per tax line tied to the new master ID.
                                If MyComprobante.Impuestos.Traslados.Count > 0 Then
                                    Dim ListTraslados As List(Of CLS_gTrasladosInfo) = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(row, gMaestraInfo.ID, "3.3")
                                    For Each item In ListTraslados
                                        TrasladosBAL.Save(item, ConnectionString)
                                    Next
                                End If
                                If MyComprobante.Impuestos.Retenciones.Count > 0 Then
                                    Dim ListRetenciones As List(Of CLS_gRetencionesInfo) = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(row, gMaestraInfo.ID, "3.3")
                                    For Each item In ListRetenciones
                                        gRetencionesBAL.Save(item, ConnectionString)
                                    Next
                                End If
                            Else
                                Dim MyComprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(row("FullFileName"))
                                If MyComprobante.Impuestos.Traslados.Count > 0 Then
                                    Dim ListTraslados As List(Of CLS_gTrasladosInfo) = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(row, gMaestraInfo.ID, "3.2")
                                    For Each item In ListTraslados
                                        TrasladosBAL.Save(item, ConnectionString)
                                    Next
                                End If
                                If MyComprobante.Impuestos.Retenciones.Count > 0 Then
                                    Dim ListRetenciones As List(Of CLS_gRetencionesInfo) = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(row, gMaestraInfo.ID, "3.2")
                                    For Each item In ListRetenciones
                                        gRetencionesBAL.Save(item, ConnectionString)
                                    Next
                                End If
                            End If
                            ' Payment complements are looked up after the invoice and its taxes
                            ' are stored, using the invoice UUID to find related payments.
                            SaveComplemento_Pago(ComprobanteInfo, Origen, ConnectionString, UUID)
                            Try
                                ' A failure to delete the temporary file reaches the per-UUID
                                ' catch: the UUID is then reported in Errores and Counter is not
                                ' incremented, even though its rows were already committed.
                                System.IO.File.Delete(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml"))
                            Catch ex As Exception
                                Throw ex
                            End Try
                            Counter += 1
                            Application.DoEvents()
                        End If
                    Else
                        ' Raised so a missing source document follows the common failure path:
                        ' rollback, Errores entry and bitácora row.
                        Throw New Exception("No se ha podido obtener la información del comprobante.")
                    End If
                Catch ex As Exception
                    ' Rolls back whatever the current UUID wrote before its own commit; work
                    ' already committed is not affected.
                    If SqlCommand IsNot Nothing Then
                        SqlCommand.RollBackTransaction()
                    End If
                    ' A UUID repeated in the list that fails more than once keeps the message of
                    ' its last failure.
                    Errores(UUID) = ex.Message
                    ' An empty Evento means FillBitacoraObject never ran for this UUID, so the log
                    ' row is filled with generic values; IdgMaestra 0 and XML "0" record that no
                    ' master record is linked.
                    If BitacoraInfo Is Nothing OrElse String.IsNullOrEmpty(BitacoraInfo.Evento) Then
                        BitacoraInfo.Evento = "Envío a Guardata"
                        BitacoraInfo.FechaDeEvento = Now.Date
                        BitacoraInfo.FechaImportacion = Now.Date
                        If ComprobanteInfo IsNot Nothing Then
                            BitacoraInfo.FileName = ComprobanteInfo.FolioSeries
                        End If
                        BitacoraInfo.IdgMaestra = 0
                        BitacoraInfo.Origen = Origen
                        BitacoraInfo.Usuario = gUsuario.Login
                        BitacoraInfo.XML = "0"
                    End If
                    ' The exception text always replaces any earlier message, such as "Ya existe
                    ' el comprobante".
                    BitacoraInfo.Message = ex.Message
                Finally
                    ' Runs for success and failure alike, so each UUID in the list produces
                    ' exactly one bitácora row from this loop; the command is disposed here so no
                    ' connection outlives its UUID.
                    BitacoraBAL = New CLS_BitacoraBAL With {.ConnectionString = ConnectionString}
                    BitacoraBAL.Save(BitacoraInfo)
                    If SqlCommand IsNot Nothing Then
                        SqlCommand.Dispose()
                    End If
                End Try
            Next
            Return Errores
        Catch e As Exception
            ' Only the message is carried into the new exception, so the original type and stack
            ' trace are not passed to the caller.
            Throw New Exception(e.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds an empty table with 26 named columns; columns created with only a name default to the
    ''' String type, so every value is stored as text.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable

        Dim table As New DataTable()

        Dim columnas As String() = {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen", "uuid", "Serie", "RFCEmisor", "RFCReceptor", "RazonSocialEmisor", "RazonSocialReceptor",
        "Subtotal", "FullFileName", "Iva", "Total", "XML", "Folio", "TipoComprobante", "ResultMessage", "FileName", "IdBitacora", "Anio", "Mes", "Moneda", "TipoCambio", "Sucursal", "Version"}
        For Each columnName As String In columnas
            Dim column As New DataColumn(columnName)
            table.Columns.Add(column)
        Next
        Return table
    End Function

    ''' <summary>
    ''' Only version "3.3" invoices are handled; for any other version nothing is written and an
    ''' empty string is returned. For each related document found for the invoice UUID, the payment
    ''' XML is fetched by OperacionId. The payment is imported like an invoice, followed by
    ''' Save3_3Pagos, unless it already exists, in which case only the comprobante table and the log
    ''' are updated.
    ''' </summary>
    Public Function SaveComplemento_Pago(ByVal ComprobanteInfo As CLS_ComprobanteInfo, ByVal Origen As String, ByVal GuardataonnectionString As String, ByVal UUID As String) As String
        Dim contador As Integer = 0
        ComplementosPagosImportados = ""
        Dim Mensaje As String = ""
        ' This command is replaced for each related document; the initial instance serves only if
        ' an exception occurs before the loop starts.
        Dim SqlCommand As CLS_SqlCommandWithTransaction = New CLS_SqlCommandWithTransaction(GuardataonnectionString)
        Dim BitacoraBAL As CLS_BitacoraBAL = New CLS_BitacoraBAL With {.ConnectionString = GuardataonnectionString}
        Dim BitacoraInfo As New CLS_BitacoraInfo

        Try
            If ComprobanteInfo.Version = "3.3" Then
                Dim FacturaBAL_Pago As Object = New CLS_ComprobanteBAL
                Dim Comprobante_Pago As Object = New CLS_gComprobanteInfo
                Dim ReciboBAL As New CLS_ReciboBAL
                ' From here on ComprobanteInfo describes the payment being processed, not the
                ' invoice passed in; the catch uses it for the log file name.
                ComprobanteInfo = New CLS_ComprobanteInfo
                Dim xml As DataTable = Nothing
                Dim XMLPago As DataRow
                Dim CFDXML As String
                Dim UUIDPago As String
                Dim ComProbCFDI As Integer
                Dim ComplementoPagoDetalleBAL As CLS_RecepcionPagosBAL = New CLS_RecepcionPagosBAL
                Dim ComplementoPagoBAL As CLS_ComplementosPagosBAL = New CLS_ComplementosPagosBAL
                Dim ListDocumentosRelacionados As List(Of CLS_DoctoRelacionado) = New List(Of CLS_DoctoRelacionado)
                Dim Parity As Double = 0
                Dim gMaestraBAL As CLS_gMaestraBAL = New CLS_gMaestraBAL
                Dim gMaestraInfo As CLS_gMaestraInfo
                ' Related documents are found by the invoice UUID; an empty list ends the method
                ' without writing anything.
                ListDocumentosRelacionados = ComplementoPagoDetalleBAL.GetDocuByUUID(UUID)
                If ListDocumentosRelacionados.Count > 0 Then
                    For index = 0 To ListDocumentosRelacionados.Count - 1
                        BitacoraInfo = New CLS_BitacoraInfo
                        ' Each related document gets its own fresh transaction, so a payment
                        ' committed in an earlier iteration is unaffected by a later one.
                        If SqlCommand IsNot Nothing Then
                            SqlCommand.Dispose()
                        End If
                        SqlCommand = New CLS_SqlCommandWithTransaction(GuardataonnectionString)
                        ComProbCFDI = ListDocumentosRelacionados(index).OperacionId
                        XMLPago = ComplementoPagoDetalleBAL.GetXMLByOperacionID(ComProbCFDI)
                        If XMLPago Is Nothing Then
                            ' A related document with no payment row is skipped, and the
                            ' remaining related documents are still visited.
                            Continue For
                        Else
                            ' CFDXML is the payment XML handed to Save3_3Pagos; UUIDPago
                            ' identifies the payment itself and drives the duplicate check and the
                            ' source lookup.
                            CFDXML = XMLPago("CFDXML")
                            UUIDPago = XMLPago("UUID")
                            If Not String.IsNullOrEmpty(CFDXML) Or (Not String.IsNullOrEmpty(UUIDPago)) Then
                                ' A True result means the payment UUID is already imported, which
                                ' selects the refresh-and-log branch instead of inserting it
                                ' again.
                                If Not ComplementoPagoBAL.GetCompPagoByOperationID(UUIDPago, GuardataonnectionString) Then

                                    ComprobanteInfo = GetComprobanteInfo(Origen, UUIDPago)

                                    UpdateComprobanteTable(ComprobanteInfo, Origen, SqlCommand)

                                    Dim gMaestraInfoComplementoPago As CLS_gMaestraInfo = FillgMaestraObject(ComprobanteInfo, Origen, GuardataonnectionString)
                                    ' Same insert order as a new invoice: the master row first,
                                    ' because its ID links the comprobante row and the payment
                                    ' detail saved below.
                                    gMaestraInfoComplementoPago.ID = gMaestraBAL.Save(gMaestraInfoComplementoPago, Nothing, SqlCommand)
                                    BitacoraInfo = FillBitacoraObject(gMaestraInfoComplementoPago)

                                    'save xml file
                                    Dim _xDoc As New Xml.XmlDocument
                                    _xDoc.LoadXml(gMaestraInfoComplementoPago.XML)
                                    _xDoc.Save(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml"))

                                    Dim dtTemp As New DataTable
                                    dtTemp.Columns.Add("FullFileName")
                                    Dim row = dtTemp.NewRow
                                    row("FullFileName") = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml")
                                    dtTemp.Rows.Add(row)

                                    Comprobante_Pago = CLS_IoXMLBAL.CreategComprobanteObject(row, gMaestraInfoComplementoPago.ID, "3.3")
                                    FacturaBAL_Pago.Save(Comprobante_Pago, SqlCommand)

                                    BitacoraInfo = FillBitacoraObject(gMaestraInfoComplementoPago)

                                    ' Save3_3Pagos runs after the commit and receives only the
                                    ' connection string, so it works outside this transaction.
                                    SqlCommand.CommitTransaction()
                                    ReciboBAL.Save3_3Pagos(CFDXML, gMaestraInfoComplementoPago.ID, GuardataonnectionString, False)

                                    contador = contador + 1
                                    ' The bitácora is saved once per imported payment; contador
                                    ' also counts them but does not become the return value.
                                    BitacoraBAL.Save(BitacoraInfo)
                                Else
                                    ' Existing payment: no new master row is written, but the
                                    ' comprobante table is refreshed and a "Ya existe el
                                    ' complemento pago" entry is logged.
                                    gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(UUIDPago, SqlCommand)

                                    ComprobanteInfo = GetComprobanteInfo(Origen, UUIDPago)

                                    UpdateComprobanteTable(ComprobanteInfo, Origen, SqlCommand)
                                    BitacoraInfo = FillBitacoraObject(gMaestraInfo)
                                    BitacoraInfo.Message = "Ya existe el complemento pago"
                                    SqlCommand.CommitTransaction()
                                    BitacoraBAL.Save(BitacoraInfo)
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Any exception leaves the loop, so related documents after the failing one are not
            ' visited in this call; a single log row records the failure.
            SqlCommand.RollBackTransaction()
            If BitacoraInfo Is Nothing OrElse String.IsNullOrEmpty(BitacoraInfo.Evento) Then
                BitacoraInfo.Evento = "Envío a Guardata"
                BitacoraInfo.FechaDeEvento = Now.Date
                BitacoraInfo.FechaImportacion = Now.Date
                If ComprobanteInfo IsNot Nothing Then
                    BitacoraInfo.FileName = ComprobanteInfo.FolioSeries
                End If
                BitacoraInfo.IdgMaestra = 0
                BitacoraInfo.Origen = Origen
                BitacoraInfo.Usuario = gUsuario.Login
                BitacoraInfo.XML = "0"
            End If
            BitacoraInfo.Message = ex.Message
            BitacoraBAL.Save(BitacoraInfo)
        Finally
            If SqlCommand IsNot Nothing Then
                SqlCommand.Dispose()
            End If
        End Try
        Return ComplementosPagosImportados
    End Function

    ''' <summary>
    ''' Imports the single payment found by Num_Doc and UUID and returns 1 only when a new payment
    ''' was stored. An empty UUID, an already imported payment or any failure returns 0. The
    ''' existing-payment case still refreshes the comprobante table and logs it.
    ''' </summary>
    Public Function Save_Pago(ByVal Origen As String, ByVal GuardataonnectionString As String, ByVal Num_Doc As String, ByVal UUID As String) As Integer
        Dim contador As Integer = 0
        Dim Mensaje As String = ""
        Dim ComprobanteInfo As CLS_ComprobanteInfo = Nothing
        Dim SqlCommand As CLS_SqlCommandWithTransaction = New CLS_SqlCommandWithTransaction(GuardataonnectionString)
        Dim BitacoraBAL As CLS_BitacoraBAL = New CLS_BitacoraBAL With {.ConnectionString = GuardataonnectionString}
        Dim BitacoraInfo As New CLS_BitacoraInfo

        Try
            Dim FacturaBAL_Pago As Object = New CLS_ComprobanteBAL
            Dim Comprobante_Pago As Object = New CLS_gComprobanteInfo
            Dim ReciboBAL As New CLS_ReciboBAL
            ComprobanteInfo = New CLS_ComprobanteInfo
            Dim xml As DataTable = Nothing
            Dim XMLPago As DataRow
            Dim CFDXML As String
            Dim ComplementoPagoDetalleBAL As CLS_RecepcionPagosBAL = New CLS_RecepcionPagosBAL
            Dim ComplementoPagoBAL As CLS_ComplementosPagosBAL = New CLS_ComplementosPagosBAL
            Dim ListDocumentosRelacionados As List(Of CLS_DoctoRelacionado) = New List(Of CLS_DoctoRelacionado)
            Dim Parity As Double = 0
            Dim gMaestraBAL As CLS_gMaestraBAL = New CLS_gMaestraBAL
            BitacoraInfo = New CLS_BitacoraInfo
            ' The command created at declaration is disposed and replaced, so the transaction used
            ' below is a fresh one.
            SqlCommand.Dispose()
            SqlCommand = New CLS_SqlCommandWithTransaction(GuardataonnectionString)
            ' With an empty UUID nothing is read or written and no bitácora row is saved; the
            ' method simply returns 0.
            If Not String.IsNullOrEmpty(UUID) Then

                XMLPago = ComplementoPagoDetalleBAL.GetCFDXMLByPagos(Num_Doc, UUID)
                ' If GetCFDXMLByPagos returns no row, reading its CFDXML column throws and the
                ' failure is logged through the catch below.
                CFDXML = XMLPago("CFDXML")
                If Not ComplementoPagoBAL.GetCompPagoByOperationID(UUID, GuardataonnectionString) Then
                    ComprobanteInfo = GetComprobanteInfo(Origen, UUID)
                    UpdateComprobanteTable(ComprobanteInfo, Origen, SqlCommand)

                    Dim gMaestraInfoComplementoPago As CLS_gMaestraInfo = FillgMaestraObject(ComprobanteInfo, Origen, GuardataonnectionString)
                    gMaestraInfoComplementoPago.ID = gMaestraBAL.Save(gMaestraInfoComplementoPago, Nothing, SqlCommand)
                    BitacoraInfo = FillBitacoraObject(gMaestraInfoComplementoPago)

                    'save xml file
                    Dim _xDoc As New Xml.XmlDocument
                    _xDoc.LoadXml(gMaestraInfoComplementoPago.XML)
                    _xDoc.Save(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml"))

                    Dim dtTemp As New DataTable
                    dtTemp.Columns.Add("FullFileName")
                    Dim row = dtTemp.NewRow
                    row("FullFileName") = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml")
                    dtTemp.Rows.Add(row)
                    Comprobante_Pago = CLS_IoXMLBAL.CreategComprobanteObject(row, gMaestraInfoComplementoPago.ID, "3.3")
                    FacturaBAL_Pago.Save(Comprobante_Pago, SqlCommand)
                    BitacoraInfo = FillBitacoraObject(gMaestraInfoComplementoPago)
                    BitacoraInfo.Message = "Complemento pago"
                    ' Commit comes before Save3_3Pagos, which uses the connection string, and
                    ' before contador is set, so a failure in that later step returns 0 even
                    ' though the master and comprobante rows remain.
                    SqlCommand.CommitTransaction()
                    ReciboBAL.Save3_3Pagos(CFDXML, gMaestraInfoComplementoPago.ID, GuardataonnectionString, False)
                    BitacoraBAL.Save(BitacoraInfo)
                    contador = 1
                Else
                    Dim gMaestraInfo As CLS_gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(UUID, SqlCommand)
                    ComprobanteInfo = GetComprobanteInfo(Origen, UUID)
                    UpdateComprobanteTable(ComprobanteInfo, Origen, SqlCommand)
                    BitacoraInfo = FillBitacoraObject(gMaestraInfo)
                    BitacoraInfo.Message = "Ya existe el complemento pago"
                    SqlCommand.CommitTransaction()
                    BitacoraBAL.Save(BitacoraInfo)
                End If
            End If
        Catch ex As Exception
            ' Rolls back the current transaction and writes the failure to the bitácora instead of
            ' rethrowing it, so callers see only the 0 result.
            SqlCommand.RollBackTransaction()
            If BitacoraInfo Is Nothing OrElse String.IsNullOrEmpty(BitacoraInfo.Evento) Then
                BitacoraInfo.Evento = "Envío a Guardata"
                BitacoraInfo.FechaDeEvento = Now.Date
                BitacoraInfo.FechaImportacion = Now.Date
                If ComprobanteInfo IsNot Nothing Then
                    BitacoraInfo.FileName = ComprobanteInfo.FolioSeries
                End If
                BitacoraInfo.IdgMaestra = 0
                BitacoraInfo.Origen = Origen
                BitacoraInfo.Usuario = gUsuario.Login
                BitacoraInfo.XML = "0"
            End If
            BitacoraInfo.Message = ex.Message
            BitacoraBAL.Save(BitacoraInfo)
        Finally
            If SqlCommand IsNot Nothing Then
                SqlCommand.Dispose()
            End If
        End Try
        Return contador
    End Function

    ''' <summary>
    ''' Follows the StartImportation loop, but flags each comprobante as cancelled in Guardata
    ''' before persisting it. It does not look up payment form or method, save taxes or payment
    ''' complements, and passes Nothing instead of the auto-import flags. Counter grows only for
    ''' documents that were not yet in the master table, and errors are returned keyed by UUID.
    ''' </summary>
    Public Function StartCancelacion(ByVal ListUUID As String,
                                     ByVal ConnectionString As String,
                                     ByVal splashScreenManager As SplashScreenManager,
                                     ByVal Origen As String,
                                     ByRef Counter As Int32) As Hashtable
        Try
            Dim Errores As New Hashtable
            Dim ListUUIDs() As String = ListUUID.Split(";")
            Dim gMaestraBAL As New CLS_gMaestraBAL
            Dim gMaestraInfo As CLS_gMaestraInfo
            Dim BitacoraBAL As New CLS_BitacoraBAL
            Dim BitacoraInfo As New CLS_BitacoraInfo
            Dim ComprobanteBAL As New CLS_ComprobanteBAL
            Dim Comprobante As New CLS_gComprobanteInfo
            Dim ComprobanteInfo As CLS_ComprobanteInfo
            Dim SqlCommand As CLS_SqlCommandWithTransaction

            For Each UUID As String In ListUUIDs
                ComprobanteInfo = New CLS_ComprobanteInfo
                BitacoraInfo = New CLS_BitacoraInfo
                SqlCommand = New CLS_SqlCommandWithTransaction(ConnectionString)
                Try
                    ComprobanteInfo = GetComprobanteInfo(Origen, UUID)

                    If ComprobanteInfo IsNot Nothing Then

                        gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(UUID, SqlCommand)

                        ' The flag is set before either branch so the object handed to
                        ' UpdateComprobanteTable and FillgMaestraObject already carries the
                        ' cancellation in both cases.
                        ComprobanteInfo.IsCancelledInGuardata = True
                        If gMaestraInfo IsNot Nothing AndAlso gMaestraInfo.ID > 0 Then
                            UpdateComprobanteTable(ComprobanteInfo, Origen, SqlCommand)
                            Dim id As Integer = gMaestraInfo.ID
                            ' Rebuilding the master object drops its ID, so the saved ID is
                            ' restored before Save and Save's returned ID is kept.
                            gMaestraInfo = FillgMaestraObject(ComprobanteInfo, Origen, ConnectionString)
                            gMaestraInfo.ID = id
                            gMaestraInfo.ID = gMaestraBAL.Save(gMaestraInfo, Nothing, SqlCommand)
                            BitacoraInfo = FillBitacoraObject(gMaestraInfo)
                            BitacoraInfo.Message = "Ya existe el comprobante"
                            SqlCommand.CommitTransaction()
                            ' Documents that already existed are updated and logged but do not add
                            ' to Counter.
                            Application.DoEvents()
                        Else
                            UpdateComprobanteTable(ComprobanteInfo, Origen, SqlCommand)
                            gMaestraInfo = FillgMaestraObject(ComprobanteInfo, Origen, ConnectionString)
                            gMaestraInfo.ID = gMaestraBAL.Save(gMaestraInfo, Nothing, SqlCommand)
                            BitacoraInfo = FillBitacoraObject(gMaestraInfo)

                            'save xml file
                            Dim _xDoc As New Xml.XmlDocument
                            _xDoc.LoadXml(gMaestraInfo.XML)
                            _xDoc.Save(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml"))

                            Dim dtTemp As New DataTable
                            dtTemp.Columns.Add("FullFileName")
                            Dim row = dtTemp.NewRow
                            row("FullFileName") = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml")
                            dtTemp.Rows.Add(row)
                            Comprobante = CLS_IoXMLBAL.CreategComprobanteObject(row, gMaestraInfo.ID, ComprobanteInfo.Version)
                            ComprobanteBAL.Save(Comprobante, SqlCommand)
                            BitacoraInfo = FillBitacoraObject(gMaestraInfo)

                            SqlCommand.CommitTransaction()
                            Dim AdditionalBAL As New CLS_AdditionalComponentsBAL With {.ConnectionString = ConnectionString}
                            ' Unlike the import path, the auto-import flags are passed as Nothing
                            ' here.
                            AdditionalBAL.FillAdditionalBooks(Origen, IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml"), Nothing)
                            Try
                                ' Unlike the import path, a failure to delete the temporary file
                                ' is ignored, so it never turns a saved cancellation into an error
                                ' entry.
                                System.IO.File.Delete(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "FacturaPDF.xml"))
                            Catch ex As Exception

                            End Try
                            Counter += 1
                            Application.DoEvents()
                        End If

                    Else
                        Throw New Exception("No se ha podido obtener la información del comprobante.")
                    End If
                Catch ex As Exception
                    ' The command is always created before the Try, so it can be rolled back here
                    ' without a null check.
                    SqlCommand.RollBackTransaction()
                    Errores(UUID) = ex.Message
                    If BitacoraInfo Is Nothing OrElse String.IsNullOrEmpty(BitacoraInfo.Evento) Then
                        BitacoraInfo.Evento = "Envío a Guardata"
                        BitacoraInfo.FechaDeEvento = Now.Date
                        BitacoraInfo.FechaImportacion = Now.Date
                        If ComprobanteInfo IsNot Nothing Then
                            BitacoraInfo.FileName = ComprobanteInfo.FolioSeries
                        End If
                        BitacoraInfo.IdgMaestra = 0
                        BitacoraInfo.Origen = Origen
                        BitacoraInfo.Usuario = gUsuario.Login
                        BitacoraInfo.XML = "0"
                    End If
                    BitacoraInfo.Message = ex.Message
                Finally
                    ' One bitácora row per UUID in every outcome, saved with the BitacoraBAL
                    ' created before the loop.
                    BitacoraBAL.Save(BitacoraInfo)
                    If SqlCommand IsNot Nothing Then
                        SqlCommand.Dispose()
                    End If
                End Try
            Next
            Return Errores
        Catch e As Exception
            Throw New Exception(e.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads the Timbre Fiscal Digital from the CFD XML and, when it carries a UUID, writes that
    ''' UUID and the stamping time to the header row whose num_doc equals ComprobanteId. It returns
    ''' the UUID, or an empty string when there is no stamp or no UUID. The update runs on the
    ''' system connection string from the global configuration, not on a connection passed in.
    ''' </summary>
    Public Overloads Function VerificaUUID(ByVal ComprobanteId As Integer, ByVal CFDXML As String) As String
        Try
            Dim fHandler As New CFDLib.Bussines.FacturaHandler
            Dim timbreFiscal As CFDLib.Entities.TimbreFiscalDigitalEntity = fHandler.GetTimbreFiscalDigital(CFDXML)
            If timbreFiscal IsNot Nothing AndAlso (Not String.IsNullOrEmpty(timbreFiscal.UUID)) Then
                Dim dlMaestra As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
                ' The header table name is resolved at run time from the received-CFD key instead
                ' of being hard-coded in the SQL.
                Dim EncTable As String = dlMaestra.GetHeaderTableName("eFact_ReceivedCFD")
                ' Builds a yyyy-MM-dd HH:mm:ss text independent of the current culture; a time of
                ' 9:05:07 becomes "09:05:07" because each part is zero-padded.
                Dim xFecha As String = (timbreFiscal.FechaTimbrado.Year.ToString("0000") + "-" + timbreFiscal.FechaTimbrado.Month.ToString("00") + "-" + timbreFiscal.FechaTimbrado.Day.ToString("00") + " " + timbreFiscal.FechaTimbrado.Hour.ToString("00") + ":" + timbreFiscal.FechaTimbrado.Minute.ToString("00") + ":" + timbreFiscal.FechaTimbrado.Second.ToString("00"))
                ' The UUID has its single quotes doubled before being placed between quotes;
                ' ComprobanteId is an Integer and is inserted as a bare number.
                Dim Sql As String = String.Format("Update {0} set uuid = '{1}', FechaTimbrado = '{2}' where num_doc = {3}", EncTable, timbreFiscal.UUID.Replace("'", "''"), xFecha, ComprobanteId)
                LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(Sql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                Return (timbreFiscal.UUID)
            Else
                Return ""
            End If
        Catch ex As Exception
            ' Only the message is carried into the new exception, so the original type and stack
            ' trace are not passed to the caller.
            Throw New Exception(ex.Message)
        End Try
    End Function
End Class
