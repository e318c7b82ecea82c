' Imports fiscal invoices (CFDI 3.2 and 3.3) from a source ("Origen") into the Guardata master,
' comprobante, tax and log (bitácora) tables, one UUID at a time. StartImportation and
' StartCancelacion split a semicolon-separated UUID list. For each UUID they load the invoice,
' then either refresh the existing master row or insert a new one, each in its own transaction,
' and log the outcome in a Finally block. When an import creates a new record, it rewrites the
' invoice XML to tempfile.xml in the working directory, builds the comprobante row from that path
' and reads the file back for taxes. After the main commit, SaveComplemento_Pago and Save_Pago
' import the related 3.3 payment documents in their own transactions. FechaCancelacionToGuardata
' works out the Guardata connection string and feeds every cancelled UUID back through
' StartImportation, one per call.
Imports System.IO
Imports System.Xml
Imports System.Text
Imports LORVAVEX.PROCNASA.DataAccess
Imports DevExpress
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.Utils
Imports LORVAVEX.MINETRA.CoreFoundation.EBOOK.Entity
Imports LORVAVEX.MINETRA.CoreFoundation.EBOOK.BusinessLayer
Imports CFDLib.Entities
Imports CFDLib.Bussines
Imports CFDLib
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business.CLS_IoXMLBAL
Imports LORVAVEX.MINETRA.WinForms

''' <summary>
''' Every public entry point creates its own CLS_SqlCommandWithTransaction for each record it
''' handles, commits it before any work that runs against the plain connection string, and disposes
''' it in Finally.
''' </summary>
Public Class CLS_Interface2Guardata
    Inherits Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore

    Dim cbookq As CoreFoundation.eBook.BusinessLayer.CLS_BookDataset

    ''' <summary>
    ''' SaveComplemento_Pago resets this to an empty string at the start of each call and returns
    ''' its value when it finishes.
    ''' </summary>
    Public Property ComplementosPagosImportados As String

    ''' <summary>
    ''' Returns a Hashtable that maps each failed UUID to its exception message, so an empty table
    ''' means every UUID was handled. Counter is ByRef and goes up by one for each UUID whose update
    ''' or insert path runs to the end. It is not reset here, so callers can add to it across
    ''' several calls.
    ''' </summary>
    Public Function StartImportation(ByVal ListUUID As String, ByVal ConnectionString As String, ByVal splashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager, ByVal Origen As String, ByRef Counter As Integer) As Collections.Hashtable
        Try
            Dim ErrorsTable As New Collections.Hashtable
            ' An empty ListUUID, or one that ends in ";", produces an empty entry. The loop still
            ' runs for that entry and passes it to GetComprobanteInfo.
            Dim lstUUid As String() = ListUUID.Split(";")
            Dim gMaestraBAL As New Business.CLS_gMaestraBAL
            Dim bitacoraBL As New CLS_BitacoraBAL
            Dim bitacoraInfo As New CLS_BitacoraInfo
            Dim gComprobanteBAL As New CLS_ComprobanteBAL
            Dim gComprobanteInfo As New Entity.CLS_gComprobanteInfo
            Dim gTrasladosBAL As New CLS_gTrasladosBAL
            gTrasladosBAL.TypeModule = Business.CLS_gTrasladosBAL.TypeSystem.WinForms
            Dim gRetencionesBAL As New CLS_gRetencionesBAL
            gRetencionesBAL.TypeModule = Business.CLS_gRetencionesBAL.TypeSystem.WinForms
            Dim oGeneralConfigBAL As New CLS_GeneralConfigBAL
            oGeneralConfigBAL.ConnectionString = ConnectionString
            Dim oGeneralConfigInfo As New CLS_GeneralConfigInfo
            oGeneralConfigInfo = oGeneralConfigBAL.GetGeneralConfig()
            ' The positions are fixed: client, supplier, worker, products, supplier products,
            ' worker products. FillAdditionalBooks receives this list on the insert path only, so
            ' the order must not change.
            Dim aReport As New Collections.Generic.List(Of Boolean)
            aReport.Add(oGeneralConfigInfo.AutoImportClient)
            aReport.Add(oGeneralConfigInfo.AutoImportSupplier)
            aReport.Add(oGeneralConfigInfo.AutoImportTrabajador)
            aReport.Add(oGeneralConfigInfo.AutoImportProducts)
            aReport.Add(oGeneralConfigInfo.AutoImportSupplierProducts)
            aReport.Add(oGeneralConfigInfo.AutoImportTrabajadorProducts)
            ' Each UUID has its own Try, so one failure is recorded in ErrorsTable and the loop
            ' moves on to the next UUID instead of stopping the batch.
            For Each uuid As String In lstUUid
                Dim cfdxml As String = uuid
                Dim Comprobante As New CLS_ComprobanteInfo
                ' A fresh log object per UUID keeps the Finally block from saving the previous
                ' UUID's entry again.
                bitacoraInfo = New CLS_BitacoraInfo
                ' This transaction belongs to this one UUID. It is committed on success, rolled
                ' back in the Catch and disposed in the Finally below.
                Dim uDBAccess As New CLS_SqlCommandWithTransaction(ConnectionString)
                Try
                    ' GetComprobanteInfo returns Nothing when the source has no such invoice. The
                    ' Else branch then throws, so a missing invoice is reported through
                    ' ErrorsTable like any other error.
                    Comprobante = GetComprobanteInfo(Origen, cfdxml)

                    If Comprobante IsNot Nothing Then
                        ' The payment form and method come first from the operation linked to the
                        ' invoice's series. Whatever that leaves blank is filled from the XML
                        ' further down.
                        Dim PaymentTypeKey, PaymentTypeMethod As String
                        PaymentTypeKey = String.Empty
                        PaymentTypeMethod = String.Empty
                        Try
                            Dim oSerie As CLS_SerieInfo
                            ' If the series or its operation is missing, both values stay empty
                            ' and the XML fallback fills them.
                            oSerie = (New BusinessLayer.CLS_SerieBAL).GetSeriesBySerie(Comprobante.FolioSeries)
                            If oSerie IsNot Nothing Then
                                Dim oOperacion As CLS_OperacionInfo
                                oOperacion = New CLS_OperacionBAL().GetOperacion(oSerie, Comprobante.OperationId)
                                If oOperacion IsNot Nothing Then
                                    PaymentTypeKey = oOperacion.FormaPago
                                    PaymentTypeMethod = oOperacion.MetodoPago
                                End If
                            End If

                        Catch : End Try

                        ' Only the value that is still blank is taken from the XML. For example,
                        ' if the operation supplied a form but no method, a 3.3 invoice keeps that
                        ' form and takes MetodoPago from the XML. Versions other than "3.2" and
                        ' "3.3" keep whatever blanks remain.
                        If String.IsNullOrWhiteSpace(PaymentTypeKey) OrElse String.IsNullOrWhiteSpace(PaymentTypeMethod) Then
                            Select Case Comprobante.Version.ToString
                                Case "3.2"
                                    Dim oComprobante As New EntityObjects.cfdv3_2.Comprobante
                                    ' In 3.2 the fields are named formaDePago and metodoDePago,
                                    ' while the 3.3 schema uses FormaPago and MetodoPago. That is
                                    ' why each version is deserialized into its own type.
                                    oComprobante = EntityObjects.cfdv3_2.Comprobante.Deserialize(Comprobante.CFDXML)
                                    If String.IsNullOrWhiteSpace(PaymentTypeKey) Then
                                        PaymentTypeKey = oComprobante.formaDePago
                                    End If

                                    If String.IsNullOrWhiteSpace(PaymentTypeMethod) Then
                                        PaymentTypeMethod = oComprobante.metodoDePago
                                    End If
                                Case "3.3"
                                    Dim oComprobante33 As New EntityObjects.cfdv3_3.Comprobante
                                    oComprobante33 = EntityObjects.cfdv3_3.Comprobante.Deserialize(Comprobante.CFDXML)

                                    If String.IsNullOrWhiteSpace(PaymentTypeKey) Then
                                        PaymentTypeKey = oComprobante33.FormaPago
                                    End If

                                    If String.IsNullOrWhiteSpace(PaymentTypeMethod) Then
                                        PaymentTypeMethod = oComprobante33.MetodoPago
                                    End If
                            End Select
                        End If
                        ' Looking up the existing master row through uDBAccess keeps it inside
                        ' this UUID's transaction. A row with ID greater than 0 sends the UUID
                        ' down the update path, and anything else is inserted.
                        Dim gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(cfdxml, uDBAccess)


                        If gMaestraInfo IsNot Nothing AndAlso gMaestraInfo.ID > 0 Then
                            splashScreenManager.SetWaitFormDescription("Actualizando")
                            ' The log entry is built from the stored row before FillgMaestraObject
                            ' replaces gMaestraInfo with a fresh object.
                            bitacoraInfo = FillBitacoraObject(gMaestraInfo)
                            bitacoraInfo.Message = "Actualizando"
                            ' The comprobante table is refreshed before the master object is
                            ' rebuilt, and both steps use the same transaction.
                            UpdateComprobanteTable(Comprobante, Origen, uDBAccess)
                            ' FillgMaestraObject builds a new object with no identity. Copying the
                            ' stored ID and IdPDF back onto it makes Save update the existing row
                            ' and keep any PDF already attached.
                            Dim gMaestraID As Integer = gMaestraInfo.ID
                            Dim gMaestraIdPDF As Integer = gMaestraInfo.IdPDF
                            gMaestraInfo = FillgMaestraObject(Comprobante, Origen, ConnectionString)
                            gMaestraInfo.ID = gMaestraID
                            gMaestraInfo.IdPDF = gMaestraIdPDF
                            gMaestraInfo.FechaFacturacion = Comprobante.InvoiceDate
                            gMaestraInfo.FechaTimbrado = Comprobante.FechaTimbrado
                            gMaestraInfo.FechaCancelacion = Comprobante.CancelledOn
                            ' Formatting Now as text and parsing it back with CDate drops the
                            ' fractional seconds from the status-change time.
                            gMaestraInfo.FechaCambioEstatus = CDate(Date.Now.ToString("dd-MM-yyyy HH:mm:ss"))
                            ' When Paridad is above 1, the amounts are divided by it. For example,
                            ' Total 2000 with Paridad 20 is stored as 100. A Paridad of 1 or less,
                            ' including 0, copies the amounts unchanged, so no division by zero
                            ' happens.
                            If Comprobante.Paridad > 1 Then
                                gMaestraInfo.Total = Comprobante.Total / Comprobante.Paridad
                                gMaestraInfo.Subtotal = Comprobante.SubTotal / Comprobante.Paridad
                                gMaestraInfo.Iva = Comprobante.Iva / Comprobante.Paridad
                            Else
                                gMaestraInfo.Total = Comprobante.Total
                                gMaestraInfo.Subtotal = Comprobante.SubTotal
                                gMaestraInfo.Iva = Comprobante.Iva
                            End If
                            gMaestraInfo.FormaDePago = PaymentTypeKey
                            gMaestraInfo.MetodoDePago = PaymentTypeMethod
                            ' A PDF is attached only when the row has none yet. The file is looked
                            ' up by the invoice's book, the operation and the "CLI" key, and
                            ' SavePDFDocument returns the new PDF id.
                            If gMaestraInfo.IdPDF <= 0 Then
                                Dim FileAttachClient As New CLS_FileFieldAttachmentBAL
                                If Not String.IsNullOrEmpty(FileAttachClient.GetFileName(Comprobante.OperationBookId, "PDF", Comprobante.OperationId, "CLI").Trim()) Then
                                    gMaestraInfo.IdPDF = SavePDFDocument(gMaestraInfo, FileAttachClient.GetFileData(Comprobante.OperationBookId, "PDF", Comprobante.OperationId, "CLI"))
                                End If
                            End If

                            gMaestraBAL.Save(gMaestraInfo, , uDBAccess)

                            ' The commit comes before SaveComplemento_Pago, which opens its own
                            ' transaction and logs its own errors in its Catch.
                            uDBAccess.CommitTransaction()
                            SaveComplemento_Pago(Comprobante, Origen, ConnectionString, uuid)
                            Counter += 1
                            ' DoEvents lets the wait form repaint between UUIDs, because this loop
                            ' runs on the UI thread.
                            Application.DoEvents()
                        Else

                            'Si es null entoces insertamos el registro en bd.
                            splashScreenManager.SetWaitFormDescription("Insertando")
                            ' The comprobante table is updated before the master row is built,
                            ' just as on the update path, and both share this UUID's transaction.
                            UpdateComprobanteTable(Comprobante, Origen, uDBAccess)
                            gMaestraInfo = FillgMaestraObject(Comprobante, Origen, ConnectionString)
                            gMaestraInfo.FormaDePago = PaymentTypeKey
                            gMaestraInfo.MetodoDePago = PaymentTypeMethod

                            Dim PDFFileAttachment As New CLS_FileFieldAttachmentBAL
                            Dim pdfFileName As String = PDFFileAttachment.GetFileName(Comprobante.OperationBookId, "PDF", Comprobante.OperationId, "CLI").Trim()
                            If Not String.IsNullOrEmpty(pdfFileName) Then
                                gMaestraInfo.IdPDF = SavePDFDocument(gMaestraInfo, PDFFileAttachment.GetFileData(Comprobante.OperationBookId, "PDF", Comprobante.OperationId, "CLI"))
                            End If

                            ' Save returns the new identity. The comprobante row, the taxes, the
                            ' local taxes and the log entry created below all use that ID as their
                            ' foreign key.
                            gMaestraInfo.ID = gMaestraBAL.Save(gMaestraInfo, , uDBAccess)

                            bitacoraInfo = FillBitacoraObject(gMaestraInfo)
                            ' Mover archivos al historial
                            ' Actualiza Ruta
                            Dim doc As New XmlDocument
                            ' The stored XML is written to a fixed file name in the current
                            ' directory. Every later step on this path reads the invoice back from
                            ' that file, which is overwritten each time a record is inserted.
                            doc.LoadXml(gMaestraInfo.XML)
                            Dim pathName As String = System.IO.Path.Combine(Environment.CurrentDirectory, "tempfile.xml")
                            doc.Save(pathName)

                            ' CreategComprobanteObject takes a DataRow, so the file path is
                            ' wrapped in a one-column, one-row table.
                            Dim dtComprobante As New DataTable
                            dtComprobante.Columns.Add("PATH")
                            Dim EFTableRow As DataRow
                            EFTableRow = dtComprobante.NewRow
                            EFTableRow("PATH") = System.IO.Path.Combine(Environment.CurrentDirectory, "tempfile.xml")
                            dtComprobante.Rows.Add(EFTableRow)
                            gComprobanteInfo = CreategComprobanteObject(EFTableRow, gMaestraInfo.ID, Comprobante.Version, String.Empty)
                            ' lastID, the new comprobante row's id, is kept for the product-tax
                            ' step further down.
                            Dim lastID = gComprobanteBAL.Save(gComprobanteInfo, uDBAccess)
                            ' Actualiza Ruta
                            bitacoraInfo = FillBitacoraObject(gMaestraInfo)
                            ' Everything after this commit runs on ConnectionString rather than
                            ' uDBAccess. If a later step fails, the master and comprobante rows
                            ' stay committed, while the UUID is still recorded in ErrorsTable and
                            ' the log.
                            uDBAccess.CommitTransaction()

                            Dim AdditonalComponentsBAL As New CLS_AdditionalComponentsBAL
                            AdditonalComponentsBAL.ConnectionString = ConnectionString
                            ' The flags in aReport decide which related books FillAdditionalBooks
                            ' fills from the temporary XML.
                            AdditonalComponentsBAL.FillAdditionalBooks(Origen, pathName, aReport)

                            Dim oComplementos As EntityObjects.Complementos.CLS_ImpuestosLocalesInfo
                            ' The file is reloaded with the version-specific type so its tax
                            ' collections can be checked. Transferred and withheld taxes are saved
                            ' only when the invoice lists at least one of them.
                            If Comprobante.Version = "3.3" Then
                                Dim oComprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(EFTableRow("PATH"))
                                If oComprobante.Impuestos.Traslados.Count > 0 Then
                                    Dim gTrasladosArray As List(Of CLS_gTrasladosInfo) = ImpuestosTrasladosComprobante(EFTableRow, gMaestraInfo.ID, "3.3")
                                    For Each oTrasladosInfo As Entity.CLS_gTrasladosInfo In gTrasladosArray
                                        gTrasladosBAL.Save(oTrasladosInfo, ConnectionString)
                                    Next
                                End If

                                If oComprobante.Impuestos.Retenciones.Count > 0 Then
                                    Dim gRetencionesArray As List(Of CLS_gRetencionesInfo) = ImpuestosRetencionesComprobante(EFTableRow, gMaestraInfo.ID, "3.3")
                                    For Each oRetencionesInfo As Entity.CLS_gRetencionesInfo In gRetencionesArray
                                        gRetencionesBAL.Save(oRetencionesInfo, ConnectionString)
                                    Next
                                End If
                                ' SetImpuestosLocales reads the local-tax complement from the
                                ' invoice's Complemento elements. A result of Nothing skips the
                                ' local-tax block below.
                                oComplementos = SetImpuestosLocales(gMaestraInfo.ID, oComprobante.Complemento.Any)
                            Else
                                Dim oComprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(EFTableRow("PATH"))
                                If oComprobante.Impuestos.Traslados.Count > 0 Then
                                    Dim gTrasladosArray As List(Of CLS_gTrasladosInfo) = ImpuestosTrasladosComprobante(EFTableRow, gMaestraInfo.ID, "3.2")
                                    For Each oTrasladosInfo As Entity.CLS_gTrasladosInfo In gTrasladosArray
                                        gTrasladosBAL.Save(oTrasladosInfo, ConnectionString)
                                    Next
                                End If

                                If oComprobante.Impuestos.Retenciones.Count > 0 Then
                                    Dim gRetencionesArray As List(Of CLS_gRetencionesInfo) = ImpuestosRetencionesComprobante(EFTableRow, gMaestraInfo.ID, "3.2")
                                    For Each oRetencionesInfo As Entity.CLS_gRetencionesInfo In gRetencionesArray
                                        gRetencionesBAL.Save(oRetencionesInfo, ConnectionString)

                                    Next
                                End If

                                ' The 3.2 branch mirrors the 3.3 one and only passes "3.2" to the
                                ' tax helpers.
                                oComplementos = SetImpuestosLocales(gMaestraInfo.ID, oComprobante.Complemento.Any)
                            End If


                            If oComplementos IsNot Nothing Then
                                Dim bILBal As New BusinessLayer.Complementos.CLS_ImpuestosLocalesBAL
                                bILBal.TypeModule = BusinessLayer.Complementos.CLS_ImpuestosLocalesBAL.TypeSystem.WinForms
                                ' The parent local-tax row must be saved first, because its
                                ' returned id becomes the foreign key of every withheld and
                                ' transferred local tax saved after it.
                                Dim oILId As Integer = bILBal.Save(oComplementos, ConnectionString)
                                If oComplementos.RetencionesLocales IsNot Nothing Then

                                    Dim bGRIBAL As New BusinessLayer.Complementos.CLS_RetencionesLocalesBAL
                                    bGRIBAL.TypeModule = BusinessLayer.Complementos.CLS_RetencionesLocalesBAL.TypeSystem.WinForms

                                    For Each oRetencionLocal As EntityObjects.Complementos.CLS_RetencionesLocalesInfo In oComplementos.RetencionesLocales
                                        'Actualizando la llave foránea
                                        oRetencionLocal.IdImpuestoLocal = oILId
                                        bGRIBAL.Save(oRetencionLocal, ConnectionString)
                                    Next
                                End If
                                'Traslados Locales
                                If oComplementos.TrasladoLocales IsNot Nothing Then

                                    Dim bTLBal As New BusinessLayer.Complementos.CLS_TrasladosLocalesBAL
                                    bTLBal.TypeModule = BusinessLayer.Complementos.CLS_TrasladosLocalesBAL.TypeSystem.WinForms

                                    For Each oTrasLocales As EntityObjects.Complementos.CLS_TrasladosLocalesInfo In oComplementos.TrasladoLocales
                                        'Actualizando la llave foránea
                                        oTrasLocales.IdImpuestoLocal = oILId
                                        bTLBal.Save(oTrasLocales, ConnectionString)
                                    Next

                                End If
                            End If

                            Dim oImpuestoProductoBAL As New Business.CLS_ImpuestoProducto_BAL
                            oImpuestoProductoBAL.TypeModule = Business.CLS_ImpuestoProducto_BAL.TypeSystem.WinForms
                            oImpuestoProductoBAL.ConnectionString = ConnectionString
                            ' The product taxes are derived from the raw CFDXML and tied to the
                            ' comprobante row through lastID. A result of Nothing saves nothing.
                            Dim oImpuestoProducto As List(Of CLS_ImpuestoProducto_Info) = oImpuestoProductoBAL.GetImpuestos(lastID, Comprobante.CFDXML, ConnectionString)
                            If oImpuestoProducto IsNot Nothing Then
                                oImpuestoProductoBAL.SaveList(oImpuestoProducto)
                            End If
                            ' The payment complement is attempted after every other insert step,
                            ' using its own transaction.
                            SaveComplemento_Pago(Comprobante, Origen, ConnectionString, uuid)
                            Try
                                ' If the temporary file cannot be deleted, the exception is
                                ' rethrown into the per-UUID Catch. The UUID is then recorded as
                                ' failed even though its data is already committed.
                                File.Delete(System.IO.Path.Combine(Environment.CurrentDirectory, "tempfile.xml"))
                            Catch ex As Exception
                                Throw ex
                            End Try
                            ' Counter only goes up after every step on this path has finished.
                            Counter += 1
                            Application.DoEvents()
                        End If
                    Else
                        Throw New Exception("No se encontró la factura en el origen")
                    End If
                Catch ex As Exception
                    If uDBAccess IsNot Nothing Then
                        ' The rollback only affects work that is not yet committed. If the failure
                        ' happened after CommitTransaction, the rows already written stay in
                        ' place.
                        uDBAccess.RollBackTransaction()
                    End If
                    ' Keyed by UUID. A UUID that fails twice in one list keeps its latest message.
                    ErrorsTable(cfdxml) = ex.Message
                    ' A log entry that no step has filled yet gets default values, with the
                    ' folio/series as its file name when the invoice was loaded. Every failed
                    ' entry ends up with the exception text as its Message.
                    If bitacoraInfo Is Nothing OrElse String.IsNullOrEmpty(bitacoraInfo.Evento) Then
                        bitacoraInfo.Evento = "Ninguna acción realizada"
                        bitacoraInfo.FechaDeEvento = Now.Date
                        bitacoraInfo.FechaImportacion = Now.Date
                        If Comprobante IsNot Nothing Then
                            bitacoraInfo.FileName = Comprobante.FolioSeries
                        End If
                        bitacoraInfo.IdgMaestra = 0
                        bitacoraInfo.Origen = Origen
                        bitacoraInfo.Usuario = gUsuario.Login
                        bitacoraInfo.XML = "No se afecto el XML"
                    End If
                    bitacoraInfo.Message = ex.Message
                Finally

                    ' The log entry is saved for every UUID, whether it succeeded or failed, and
                    ' the transaction is disposed afterwards.
                    Dim bitacoraBAL As New CLS_BitacoraBAL
                    bitacoraBAL.ConnectionString = ConnectionString
                    bitacoraBAL.Save(bitacoraInfo)
                    If uDBAccess IsNot Nothing Then
                        uDBAccess.Dispose()
                    End If
                End Try
            Next
            ' Callers read success from an empty table. The Counter argument gives the number of
            ' UUIDs that completed.
            Return ErrorsTable
        Catch ex As Exception
            ' Any error outside the per-UUID handling, such as the configuration read, is rethrown
            ' as a new Exception that carries only the message.
            Throw New Exception(ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Builds an empty table with 26 columns in a fixed order. Each column is created only by name,
    ''' so every one holds String values.
    ''' </summary>
    Private Function getDTEBOOKQ() As DataTable
        Dim oDT As New DataTable
        Dim matriz() As String = {"UUID", "RFC", "RazonSocial", "CUENTA", "SERIE", "FOLIO", "IMPORTE", "IVA", "TOTAL", "CODIGO", "DESCRIPCION", "PATH", "FORMA_PAGO", "METODO_PAGO", "Operador",
        "RFC_PROVEEDOR", "PROVEEDOR", "CUENTA_PROVEEDOR", "CODIGO_PROVEEDOR", "INCLUYE_PRODUCTO-SERVICIO", "IMPORTE_DOLARES", "IVA_DOLARES", "TOTAL_DOLARES", "PARIDAD", "CUENTA_PARIDAD", "VIGENTE"}
        For Each val_columna As String In matriz
            Dim column As New DataColumn(val_columna)
            oDT.Columns.Add(column)
        Next
        Return oDT
    End Function

   ''' <summary>
   ''' Imports the payment documents tied to a 3.3 invoice: each related document found by UUID gets
   ''' its own master and comprobante rows, linked by Save3_3Pagos. Invoices of any other version
   ''' return right away without doing anything.
   ''' </summary>
   Public Function SaveComplemento_Pago(ComprobanteInfo As CLS_ComprobanteInfo, Origen As String, GuardataonnectionString As String, UUID As String) As String
        Dim Total_Comp As Integer = 0
        ' The property is cleared first, so the value returned always starts from an empty string
        ' on every call.
        Me.ComplementosPagosImportados = String.Empty
        Dim uDBAccess As New CLS_SqlCommandWithTransaction(GuardataonnectionString)
        Dim bitacoraBL As New CLS_BitacoraBAL
        bitacoraBL.ConnectionString = GuardataonnectionString
        Dim bitacoraInfo As New CLS_BitacoraInfo
        Try
            ' Only the version of the incoming invoice is used. The parameter is replaced with an
            ' empty object right after this check and is reassigned for each related document.
            If ComprobanteInfo.Version = "3.3" Then
                Dim gComprobanteBAL As New CLS_ComprobanteBAL
                Dim gComprobanteInfo As New CLS_gComprobanteInfo
                Dim gReciboBAL As New CLS_ReciboBAL
                ComprobanteInfo = New CLS_ComprobanteInfo()
                Dim RecibosComp As BusinessLayer.Complementos.CLS_RecepcionPagosBAL = New BusinessLayer.Complementos.CLS_RecepcionPagosBAL
                Dim oComplementosPayment As New CLS_ComplementosPagosBAL
                Dim oListDocs As New List(Of EntityObjects.Complementos.CLS_DoctoRelacionado)
                Dim gMaestraBAL As New Business.CLS_gMaestraBAL
                ' Each returned document carries the OperacionId used to fetch its payment row.
                oListDocs = RecibosComp.GetDocuByUUID(UUID)
                Dim gMaestraInfo As CLS_gMaestraInfo
                ' The whole loop sits inside a single Try. The first exception stops all remaining
                ' documents, is logged once and rolls back only the current document's
                ' transaction.
                If oListDocs.Count > 0 Then
                    For i As Integer = 0 To oListDocs.Count - 1

                        bitacoraInfo = New CLS_BitacoraInfo()
                        ' Each related document gets a fresh transaction, and the previous one is
                        ' disposed first. A commit for one document therefore never covers
                        ' another.
                        If uDBAccess IsNot Nothing Then
                            uDBAccess.Dispose()
                        End If
                        uDBAccess = New CLS_SqlCommandWithTransaction(GuardataonnectionString)
                        Dim NoDocRelacionado As Integer = oListDocs(i).OperacionId

                        Dim dtPagos As DataRow = RecibosComp.GetXMLByOperacionID(NoDocRelacionado)

                        ' A related document with no payment row is skipped, and the
                        ' remaining documents in oListDocs are still processed.
                        If dtPagos Is Nothing Then
                            Continue For
                        End If

                        ' ComponenteUUID links the receipt to the payment, while the UUID column
                        ' identifies the payment document to import.
                        Dim uuidRelacionadoComp As String = dtPagos("ComponenteUUID")
                        Dim XmlComp As String = dtPagos("UUID")
                        ' The document is processed when either of the two values is present. When
                        ' both are empty, nothing is done and nothing is logged for it.
                        If Not String.IsNullOrEmpty(uuidRelacionadoComp) Or Not String.IsNullOrEmpty(XmlComp) Then
                            ' A payment document that is already imported is not inserted again.
                            ' The Else branch only refreshes its comprobante row and logs that it
                            ' already exists.
                            If Not oComplementosPayment.GetCompPagoByOperationID(XmlComp, GuardataonnectionString) Then
                                ComprobanteInfo = GetComprobanteInfo(Origen, XmlComp)
                                UpdateComprobanteTable(ComprobanteInfo, Origen, uDBAccess)
                                gMaestraInfo = FillgMaestraObject(ComprobanteInfo, Origen, GuardataonnectionString)
                                ' Save returns the new master id, which Save3_3Pagos uses below to
                                ' link the receipt.
                                gMaestraInfo.ID = gMaestraBAL.Save(gMaestraInfo, , uDBAccess)
                                bitacoraInfo = FillBitacoraObject(gMaestraInfo)

                                Dim doc As New XmlDocument
                                ' The XML goes through the same tempfile.xml path as in
                                ' StartImportation so CreategComprobanteObject can read it from
                                ' disk.
                                doc.LoadXml(gMaestraInfo.XML)
                                Dim pathName As String = System.IO.Path.Combine(Environment.CurrentDirectory, "tempfile.xml")
                                doc.Save(pathName)

                                Dim dtComprobante As New DataTable
                                dtComprobante.Columns.Add("PATH")
                                Dim EFTableRow As DataRow
                                EFTableRow = dtComprobante.NewRow
                                EFTableRow("PATH") = System.IO.Path.Combine(Environment.CurrentDirectory, "tempfile.xml")
                                dtComprobante.Rows.Add(EFTableRow)

                                gComprobanteInfo = CreategComprobanteObject(EFTableRow, gMaestraInfo.ID, "3.3", String.Empty)
                                gComprobanteBAL.Save(gComprobanteInfo, uDBAccess)
                                bitacoraInfo = FillBitacoraObject(gMaestraInfo)

                                ' The receipt link and the log entry are saved after the commit
                                ' and outside this transaction.
                                uDBAccess.CommitTransaction()

                                gReciboBAL.Save3_3Pagos(uuidRelacionadoComp, gMaestraInfo.ID, GuardataonnectionString, False)

                                Total_Comp = Total_Comp + 1
                                ' Unlike StartImportation, this method saves each log entry right
                                ' away rather than in Finally.
                                bitacoraBL.Save(bitacoraInfo)
                            Else
                                ' On this path the existing master row is loaded only to fill the
                                ' log entry. The comprobante table is still updated inside the
                                ' transaction.
                                gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(XmlComp, uDBAccess)
                                ComprobanteInfo = GetComprobanteInfo(Origen, XmlComp)
                                UpdateComprobanteTable(ComprobanteInfo, Origen, uDBAccess)
                                bitacoraInfo = FillBitacoraObject(gMaestraInfo)
                                bitacoraInfo.Message = "El documento relacionado de la factura ya existe"
                                uDBAccess.CommitTransaction()
                                bitacoraBL.Save(bitacoraInfo)

                            End If
                        End If


                    Next

                End If
            End If
        Catch ex As Exception
            ' The rollback targets the current document's transaction. Documents committed earlier
            ' in the loop keep their rows.
            uDBAccess.RollBackTransaction()
            ' The same default log entry used in StartImportation is filled here. Because
            ' ComprobanteInfo was reset, the file name shows the folio/series of whichever
            ' document was loaded last.
            If bitacoraInfo Is Nothing OrElse String.IsNullOrEmpty(bitacoraInfo.Evento) Then
                bitacoraInfo.Evento = "Ninguna acción realizada"
                bitacoraInfo.FechaDeEvento = Date.Now.Date
                bitacoraInfo.FechaImportacion = Date.Now.Date
                If ComprobanteInfo IsNot Nothing Then
                    bitacoraInfo.FileName = ComprobanteInfo.FolioSeries
                End If
                bitacoraInfo.IdgMaestra = 0
                bitacoraInfo.Origen = Origen
                bitacoraInfo.Usuario = gUsuario.Login
                bitacoraInfo.XML = "No se afecto el XML"
            End If
            bitacoraInfo.Message = ex.Message
            bitacoraBL.Save(bitacoraInfo)
        Finally
            If uDBAccess IsNot Nothing Then
                uDBAccess.Dispose()
            End If

        End Try
        ' No exception leaves this method through its Catch. Errors only show up in the log.
        Return Me.ComplementosPagosImportados

    End Function

    ''' <summary>
    ''' Imports a single payment document identified by Num_Doc and UUID. It returns 1 when a new
    ''' master row was created, and 0 when UUID is empty, when the document already existed or when
    ''' an error was logged.
    ''' </summary>
    Public Function Save_Pago(Origen As String, GuardataonnectionString As String, Num_Doc As String, UUID As String) As Integer
        Dim Total_Comp As Integer = 0
        Dim ComprobanteInfo As CLS_ComprobanteInfo = Nothing
        ' This first transaction is disposed and replaced inside the Try, so the one used for the
        ' work is always the one created there.
        Dim uDBAccess As New CLS_SqlCommandWithTransaction(GuardataonnectionString)
        Dim bitacoraBL As New CLS_BitacoraBAL
        bitacoraBL.ConnectionString = GuardataonnectionString
        Dim bitacoraInfo As New CLS_BitacoraInfo
        Try

            Dim gComprobanteBAL As New CLS_ComprobanteBAL
            Dim gComprobanteInfo As New CLS_gComprobanteInfo
            Dim gReciboBAL As New CLS_ReciboBAL
            ComprobanteInfo = New CLS_ComprobanteInfo()
            Dim RecibosComp As BusinessLayer.Complementos.CLS_RecepcionPagosBAL = New BusinessLayer.Complementos.CLS_RecepcionPagosBAL()
            Dim oComplementosPayment As New CLS_ComplementosPagosBAL
            Dim gMaestraBAL As New Business.CLS_gMaestraBAL
            Dim gMaestraInfo As CLS_gMaestraInfo
            bitacoraInfo = New CLS_BitacoraInfo()
            If uDBAccess IsNot Nothing Then
                uDBAccess.Dispose()
            End If
            uDBAccess = New CLS_SqlCommandWithTransaction(GuardataonnectionString)

            ' An empty UUID skips all work. Nothing is logged and the method returns 0.
            If Not String.IsNullOrEmpty(UUID) Then

                ' GetCFDXMLByPagos is cast to a DataRow to read ComponenteUUID. If no row is
                ' returned, the read throws, and the Catch logs the error and the method returns
                ' 0.
                Dim uuidRelacionadoComp As String = DirectCast(RecibosComp.GetCFDXMLByPagos(Num_Doc, UUID), DataRow).Item("ComponenteUUID")
                ' An existing payment document is not created again. Only its comprobante row is
                ' refreshed and the log notes that it already exists.
                If Not oComplementosPayment.GetCompPagoByOperationID(UUID, GuardataonnectionString) Then
                    ComprobanteInfo = GetComprobanteInfo(Origen, UUID)
                    UpdateComprobanteTable(ComprobanteInfo, Origen, uDBAccess)
                    gMaestraInfo = FillgMaestraObject(ComprobanteInfo, Origen, GuardataonnectionString)
                    gMaestraInfo.ID = gMaestraBAL.Save(gMaestraInfo, , uDBAccess)
                    bitacoraInfo = FillBitacoraObject(gMaestraInfo)

                    Dim doc As New XmlDocument
                    doc.LoadXml(gMaestraInfo.XML)
                    Dim pathName As String = System.IO.Path.Combine(Environment.CurrentDirectory, "tempfile.xml")
                    doc.Save(pathName)

                    Dim dtComprobante As New DataTable
                    dtComprobante.Columns.Add("PATH")
                    Dim EFTableRow As DataRow
                    EFTableRow = dtComprobante.NewRow
                    EFTableRow("PATH") = System.IO.Path.Combine(Environment.CurrentDirectory, "tempfile.xml")
                    dtComprobante.Rows.Add(EFTableRow)

                    ' The comprobante row is always created as version "3.3", because only 3.3
                    ' invoices carry these payment documents.
                    gComprobanteInfo = CreategComprobanteObject(EFTableRow, gMaestraInfo.ID, "3.3", String.Empty)
                    gComprobanteBAL.Save(gComprobanteInfo, uDBAccess)
                    bitacoraInfo = FillBitacoraObject(gMaestraInfo)
                    bitacoraInfo.Message = "El documento relacionado de la factura fué creado"

                    ' The commit covers the master and comprobante rows. The receipt link and the
                    ' log entry are saved afterwards on the connection string.
                    uDBAccess.CommitTransaction()

                    gReciboBAL.Save3_3Pagos(uuidRelacionadoComp, gMaestraInfo.ID, GuardataonnectionString, False)
                    bitacoraBL.Save(bitacoraInfo)
                    Total_Comp = 1
                Else
                    gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(UUID, uDBAccess)
                    ComprobanteInfo = GetComprobanteInfo(Origen, UUID)
                    UpdateComprobanteTable(ComprobanteInfo, Origen, uDBAccess)
                    bitacoraInfo = FillBitacoraObject(gMaestraInfo)
                    bitacoraInfo.Message = "El documento relacionado de la factura ya existe"
                    uDBAccess.CommitTransaction()
                    bitacoraBL.Save(bitacoraInfo)

                End If
            End If

        Catch ex As Exception
            ' The rollback covers only uncommitted work. If a failure happens after the commit,
            ' the master row stays and the return value remains 0.
            uDBAccess.RollBackTransaction()
            If bitacoraInfo Is Nothing OrElse String.IsNullOrEmpty(bitacoraInfo.Evento) Then
                bitacoraInfo.Evento = "Ninguna acción realizada"
                bitacoraInfo.FechaDeEvento = Date.Now.Date
                bitacoraInfo.FechaImportacion = Date.Now.Date
                If ComprobanteInfo IsNot Nothing Then
                    bitacoraInfo.FileName = ComprobanteInfo.FolioSeries
                End If
                bitacoraInfo.IdgMaestra = 0
                bitacoraInfo.Origen = Origen
                bitacoraInfo.Usuario = gUsuario.Login
                bitacoraInfo.XML = "No se afecto el XML"
            End If
            bitacoraInfo.Message = ex.Message
            bitacoraBL.Save(bitacoraInfo)
        Finally
            If uDBAccess IsNot Nothing Then
                uDBAccess.Dispose()
            End If
        End Try
        Return Total_Comp
    End Function

    ''' <summary>
    ''' Follows StartImportation's per-UUID pattern, but marks each invoice with
    ''' IsCancelledInGuardata before filling the master row. It returns the same UUID-to-message
    ''' error table.
    ''' </summary>
    Public Function StartCancelacion(ByVal ListUUID As String, ByVal ConnectionString As String, ByVal splashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager, ByVal Origen As String, ByRef Counter As Integer) As Collections.Hashtable
        Try
            Dim ErrorsTable As New Collections.Hashtable
            Dim lstUUid As String() = ListUUID.Split(";")
            Dim gMaestraBAL As New Business.CLS_gMaestraBAL
            Dim bitacoraBL As New CLS_BitacoraBAL
            Dim bitacoraInfo As New CLS_BitacoraInfo
            Dim gComprobanteBAL As New CLS_ComprobanteBAL
            Dim gComprobanteInfo As New Entity.CLS_gComprobanteInfo
            ' An empty list or a trailing ";" gives an empty UUID, just as in StartImportation.
            For i As Integer = 0 To lstUUid.Length - 1
                Dim cfdxml As String = lstUUid(i)
                Dim Comprobante As New CLS_ComprobanteInfo
                bitacoraInfo = New CLS_BitacoraInfo
                Dim uDBAccess As New CLS_SqlCommandWithTransaction(ConnectionString)
                Try
                    Comprobante = GetComprobanteInfo(Origen, cfdxml)

                    If Comprobante IsNot Nothing Then
                        Dim gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(cfdxml, uDBAccess)
                        ' The flag is set before both branches, so UpdateComprobanteTable and
                        ' FillgMaestraObject always receive the invoice marked as cancelled.
                        Comprobante.IsCancelledInGuardata = True
                        ' Only the stored ID is carried over here. IdPDF, the dates, the amounts
                        ' and the payment fields all come from FillgMaestraObject as it sets them.
                        If gMaestraInfo IsNot Nothing AndAlso gMaestraInfo.ID > 0 Then
                            UpdateComprobanteTable(Comprobante, Origen, uDBAccess)
                            Dim gMaestraID As Integer = gMaestraInfo.ID
                            gMaestraInfo = FillgMaestraObject(Comprobante, Origen, ConnectionString)
                            gMaestraInfo.ID = gMaestraID
                            gMaestraInfo.ID = gMaestraBAL.Save(gMaestraInfo, , uDBAccess)
                            bitacoraInfo = FillBitacoraObject(gMaestraInfo)
                            bitacoraInfo.Message = "Actualizando"
                            uDBAccess.CommitTransaction()
                            ' This update path does not increase Counter. Only newly inserted
                            ' cancellations are counted.
                            Application.DoEvents()



                        Else
                            ' The insert path saves the master and comprobante rows and the
                            ' related books only. No taxes, PDF or payment documents are imported
                            ' for a cancellation.
                            UpdateComprobanteTable(Comprobante, Origen, uDBAccess)
                            gMaestraInfo = FillgMaestraObject(Comprobante, Origen, ConnectionString)
                            gMaestraInfo.ID = gMaestraBAL.Save(gMaestraInfo, , uDBAccess)
                            bitacoraInfo = FillBitacoraObject(gMaestraInfo)
                            ' Mover archivos al historial
                            ' Actualiza Ruta
                            Dim doc As New XmlDocument
                            doc.LoadXml(gMaestraInfo.XML)
                            Dim pathName As String = System.IO.Path.Combine(Environment.CurrentDirectory, "tempfile.xml")
                            doc.Save(pathName)

                            Dim dtComprobante As New DataTable
                            dtComprobante.Columns.Add("PATH")
                            Dim EFTableRow As DataRow
                            EFTableRow = dtComprobante.NewRow
                            EFTableRow("PATH") = System.IO.Path.Combine(Environment.CurrentDirectory, "tempfile.xml")
                            dtComprobante.Rows.Add(EFTableRow)
                            gComprobanteInfo = CreategComprobanteObject(EFTableRow, gMaestraInfo.ID, Comprobante.Version, String.Empty)
                            gComprobanteBAL.Save(gComprobanteInfo, uDBAccess)
                            ' Actualiza Ruta
                            bitacoraInfo = FillBitacoraObject(gMaestraInfo)
                            uDBAccess.CommitTransaction()

                            Dim AdditonalComponentsBAL As New CLS_AdditionalComponentsBAL
                            AdditonalComponentsBAL.ConnectionString = ConnectionString
                            ' Passing Nothing instead of the auto-import flag list leaves any
                            ' auto-import choice to FillAdditionalBooks.
                            AdditonalComponentsBAL.FillAdditionalBooks(Origen, pathName, Nothing)

                            Try
                                ' Unlike StartImportation, a failed delete of the temporary file
                                ' is ignored here, so the UUID still counts as done.
                                File.Delete(System.IO.Path.Combine(Environment.CurrentDirectory, "tempfile.xml"))
                            Catch
                            End Try
                            Counter += 1
                            Application.DoEvents()
                        End If
                    Else
                        Throw New Exception("No se encontró la factura en el origen")
                    End If
                Catch ex As Exception
                    uDBAccess.RollBackTransaction()
                    ' The error is keyed by UUID. A UUID that fails twice in the same list keeps
                    ' only its latest message.
                    ErrorsTable(cfdxml) = ex.Message
                    If bitacoraInfo Is Nothing OrElse String.IsNullOrEmpty(bitacoraInfo.Evento) Then
                        bitacoraInfo.Evento = "Ninguna acción realizada"
                        bitacoraInfo.FechaDeEvento = Now.Date
                        bitacoraInfo.FechaImportacion = Now.Date
                        If Comprobante IsNot Nothing Then
                            bitacoraInfo.FileName = Comprobante.FolioSeries
                        End If
                        bitacoraInfo.IdgMaestra = 0
                        bitacoraInfo.Origen = Origen
                        bitacoraInfo.Usuario = gUsuario.Login
                        bitacoraInfo.XML = "No se afecto el XML"
                    End If
                    bitacoraInfo.Message = ex.Message
                Finally
                    ' Every UUID leaves a log entry, whether it succeeded or failed.
                    bitacoraBL.Save(bitacoraInfo)
                    If uDBAccess IsNot Nothing Then
                        uDBAccess.Dispose()
                    End If
                End Try
            Next
            Return ErrorsTable
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads the stamp from CFDXML. When it has a UUID, that UUID and the stamp time are written
    ''' onto the header row of ComprobanteId and the UUID is returned. It returns an empty string
    ''' when there is no stamp or UUID.
    ''' </summary>
    Public Function VerificaUUID(ByVal ComprobanteId As Integer, ByVal CFDXML As String) As String
        Try

            Dim TimbreFiscal As TimbreFiscalDigitalEntity = New FacturaHandler().GetTimbreFiscalDigital(CFDXML)
            If TimbreFiscal IsNot Nothing Then
                If Not String.IsNullOrEmpty(TimbreFiscal.UUID) Then
                    ' The target table name is not fixed. It comes from the header table
                    ' configured for the "AddendasHeaderTab" book.
                    Dim TableName As String = (New CoreFoundation.EBOOK.BusinessLayer.CLS_Book()).GetBook("AddendasHeaderTab").HeaderTableName
                    ' Each part is zero-padded to two digits, which gives a "yyyy-MM-dd HH:mm:ss"
                    ' text. Month 3 becomes "03" and hour 9 becomes "09", while the four-digit
                    ' year is left as it is.
                    Dim NewFechaCancelacion As String = String.Format("{0}-{1}-{2} {3}:{4}:{5}", TimbreFiscal.FechaTimbrado.Year.ToString("00"), TimbreFiscal.FechaTimbrado.Month.ToString("00"), TimbreFiscal.FechaTimbrado.Day.ToString("00"), TimbreFiscal.FechaTimbrado.Hour.ToString("00"), TimbreFiscal.FechaTimbrado.Minute.ToString("00"), TimbreFiscal.FechaTimbrado.Second.ToString("00"))
                    ' The UUID has its single quotes doubled before it is placed in the statement.
                    ' The statement runs on the system connection, not on the connection used for
                    ' the imports.
                    SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET UUID='{1}',[Fecha Timbrado]='{2}' WHERE ComprobanteID={3}", TableName, TimbreFiscal.UUID.Replace("'", "''"), NewFechaCancelacion, ComprobanteId), PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    Return TimbreFiscal.UUID
                End If
            End If
            Return String.Empty
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' After the user confirms, works out the Guardata book connection and runs StartImportation
    ''' once for each cancelled UUID. Errors are shown per row, and a final message is always shown
    ''' once the loop ends.
    ''' </summary>
    Public Sub FechaCancelacionToGuardata()

        ' The wait form is created here with no parent form and is only shown after the user
        ' confirms.
        Dim splashScreenManager As New DevExpress.XtraSplashScreen.SplashScreenManager(CType(Nothing, Form), GetType(WaitForm1), False, False)
        Try

            If System.Windows.Forms.MessageBox.Show("¿Desea actualizar los comprobantes cancelados?", "Base de datos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                splashScreenManager.ShowWaitForm()
                Dim oProjecto As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = New CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
                Dim EbookServer As String = Nothing
                Dim oLicenseBal As CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                Dim oChk_Net As CoreFoundation.Chk_Net.BusinessLayer.CLS_Project = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
                Dim oProjects As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo) = oChk_Net.DeserializeProjects()
                If oProjects IsNot Nothing Then
                    If oProjects.Count > 0 Then
                        ' The loop does not stop at the first match, so if several projects share
                        ' the id, the last one wins. With IdGuardataProject set to 0, the project
                        ' is matched by the configured ProjectCode instead.
                        For Each oProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo In oProjects
                            If gGeneralConfig.IdGuardataProject = 0 Then
                                If oProject.Id = CDbl(PROCNASA.GLOBAL.CONFIG.ProjectCode) Then
                                    EbookServer = SqlHelper.BuildSQLConnectionString(oProject.EbookServer, oProject.EbookUser, oProject.EbookPassword, oProject.EbookDatabase)
                                End If
                            Else
                                If oProject.Id = gGeneralConfig.IdGuardataProject Then
                                    EbookServer = SqlHelper.BuildSQLConnectionString(oProject.EbookServer, oProject.EbookUser, oProject.EbookPassword, oProject.EbookDatabase)
                                End If
                            End If
                        Next
                    End If
                End If

                ' If no local project matched, the project is taken from the system first and then
                ' from the license service. If both return Nothing, building the string throws,
                ' and the outer Catch shows the connection error.
                If String.IsNullOrWhiteSpace(EbookServer) Then
                    oLicenseBal = New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                    oLicenseBal.LicenseServiceActive()
                    oProjecto = oChk_Net.GetProjectFromSys(gGeneralConfig.IdGuardataProject)
                    If oProjecto Is Nothing Then
                        oProjecto = oLicenseBal.GetProject(gGeneralConfig.IdGuardataProject)
                    End If
                    EbookServer = SqlHelper.BuildSQLConnectionString(oProjecto.EbookServer, oProjecto.EbookUser, oProjecto.EbookPassword, oProjecto.EbookDatabase)
                End If
                ' Each row of this table must have a "UUID" column, which is passed to
                ' StartImportation as a one-item list.
                Dim tablacancelados As DataTable = (New BusinessLayer.CLS_ComprobanteBAL).GetAllUUIDCancelled()
                Dim Contador As Integer = 0
                For rowcount As Integer = 0 To tablacancelados.Rows.Count - 1
                    Try
                        splashScreenManager.SetWaitFormCaption("Actualizando Guardata")
                        ' The description shows progress from 1, for example "3 de 10" while the
                        ' third of ten rows is running.
                        splashScreenManager.SetWaitFormDescription($"Actualizando Cancelado {rowcount + 1} de {tablacancelados.Rows.Count}")
                        ' One UUID per call, so a thrown error is shown for that row and the loop
                        ' continues. Errors returned in the error table are shown as well.
                        Dim erroresCancelados As Collections.Hashtable = StartImportation(tablacancelados.Rows(rowcount)("UUID"), EbookServer, splashScreenManager, "Guardata", Contador)
                        If erroresCancelados IsNot Nothing Then
                            For Each errorCancelado As Collections.DictionaryEntry In erroresCancelados
                                System.Windows.Forms.MessageBox.Show($"{errorCancelado.Key}: {errorCancelado.Value}", "Importación", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Next
                        End If
                    Catch ex As Exception
                        System.Windows.Forms.MessageBox.Show(ex.Message, "Importación", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End Try
                Next
                System.Windows.Forms.MessageBox.Show("Se actualizaron los comprobantes cancelados en Guardata.", "Base de datos", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch ex As Exception
            ' The wait form is closed before the error dialog so the dialog is not hidden behind
            ' it.
            If splashScreenManager.IsSplashFormVisible Then splashScreenManager.CloseWaitForm()
            splashScreenManager.Dispose()
            System.Windows.Forms.MessageBox.Show($"No se pudo conectar con la base de datos de Guardata, porque:exist {ex.Message}.", "Base de datos", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Finally
            If splashScreenManager.IsSplashFormVisible Then splashScreenManager.CloseWaitForm()
            splashScreenManager.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the names of the top-level tables in facturakTablas whose Orden is below 100,
    ''' highest Orden first. It returns Nothing instead of an empty list when no row matches.
    ''' </summary>
    Private Function GetOrigenes() As ArrayList
        Dim resultOrigenes As ArrayList = Nothing
        Try
            Dim oCommand As New Text.StringBuilder("SELECT * FROM facturakTablas")
            oCommand.AppendLine()
            oCommand.AppendLine("WHERE Orden < '100'")
            ' A row whose TablaPadre names another table in facturakTablas is excluded. A row with
            ' a NULL TablaPadre also fails the NOT IN test under SQL rules and is left out.
            oCommand.AppendLine("AND TablaPadre  NOT IN (")
            oCommand.AppendLine("SELECT TablaNombre FROM facturakTablas")
            oCommand.AppendLine(") order by Orden desc;")
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(oCommand.ToString, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            If dt IsNot Nothing Then
                If dt.Rows.Count > 0 Then
                    Dim Origenes As New ArrayList
                    resultOrigenes = Origenes
                    For Each row As DataRow In dt.Rows
                        resultOrigenes.Add(row("TablaNombre"))
                    Next
                End If
            End If
        Catch ex As Exception
            ' Any query error is rethrown with a Spanish prefix, carrying only the original
            ' message.
            Throw New Exception(String.Format("No se pudo obtener origen(es) porque:{0}", ex.Message))
        End Try
        Return resultOrigenes
    End Function

End Class
