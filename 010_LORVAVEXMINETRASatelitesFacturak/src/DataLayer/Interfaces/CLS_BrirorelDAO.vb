' Imports CFDI 3.2 invoice XML files from the configured input folder into the database, one file
' at a time. Files whose path contains "Addenda" are deserialized into a Comprobante and mapped
' onto an operation record, which is either fetched by file-name prefix and serie or newly
' created. Each such file is then moved into a dated archive folder, and the record is inserted.
' All other files are only moved to that folder. A failure on one Addenda file is handed to
' CoreException helpers and SetNewMensaje while the loop continues; any other failure ends the run
' and is rethrown with the method name in front.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.Funciones
Namespace DataLayer.Interfaces

    ''' <summary>
    ''' GetGenericSQLOperation, Insert and SetNewMensaje are called without qualification; the
    ''' constructor hands the connection string straight to CLS_GenericSQLInterfaseDAO.
    ''' </summary>
    Public Class CLS_BrirorelDAO
        Inherits CLS_GenericSQLInterfaseDAO

#Region "--Constructors--"
        Public Sub New(ByVal SQLConnString As String)
            MyBase.New(SQLConnString)
        End Sub
#End Region

#Region "--Procedures--"

        Public Sub ImportDocuments()
            Dim _path As String = ""
            Try
                ' Both configuration checks throw inside the outer Try, so the caller gets them
                ' prefixed with "CLS_BrirorelDAO.ImportDocuments: ".
                If gSystemConfig Is Nothing Then
                    Throw New Exception("Debe completar la configuración de la interface.")
                End If
                If String.IsNullOrEmpty(gSystemConfig.InputDirectory) Then
                    Throw New Exception("Debe indicar el directorio de entrada de la interface.")
                End If
                Dim mlst As String()
                Dim oCFDI As EntityObjects.cfdv3_2.Comprobante
                Dim oFileInfo As System.IO.FileInfo
                Dim _xml As String
                ' GetFiles lists only files directly in the input folder, not subfolders, in no
                ' guaranteed order.
                mlst = System.IO.Directory.GetFiles(gSystemConfig.InputDirectory)
                If Not mlst Is Nothing Then
                    If mlst.Length > 0 Then
                        For Each item As String In mlst
                            ' Reset for each file so the per-file Catch never receives the archive
                            ' folder built for an earlier file.
                            _path = ""
                            ' Contains is tested on the full path, not just the file name, so a
                            ' folder name containing "Addenda" also matches.
                            If item.Contains("Addenda") Then
                                oFileInfo = New System.IO.FileInfo(item)
                                _xml = ""
                                ' Reading and deserializing happen inside the per-file Try. A
                                ' failure here goes to the per-file Catch and the loop goes on
                                ' with later files in the input folder.
                                Try
                                    oCFDI = EntityObjects.cfdv3_2.Comprobante.Deserialize(CLS_Xml.GetXMLString(item, _xml))
                                    ' When Deserialize yields Nothing, the file is neither moved
                                    ' nor inserted and no error is raised, so it stays in the
                                    ' input folder.
                                    If Not oCFDI Is Nothing Then
                                        Dim _serie_o_folio As String = ""
                                        Dim _folio_a_facturar As String = ""
                                        Dim facturahelper As CLS_InterfaseGenericOperationInfo = Nothing
                                        ' Takes the file name up to "Addenda", dropping the one
                                        ' character just before it: for "A123_Addenda.xml",
                                        ' LastIndexOf gives 5 and Substring(0, 4) gives "A123". If
                                        ' "Addenda" starts the name, or appears only in the folder
                                        ' part of the path, the length is negative and the
                                        ' exception goes to the per-file Catch.
                                        _serie_o_folio = oFileInfo.Name.Substring(0, oFileInfo.Name.LastIndexOf("Addenda") - 1)
                                        ' A CFDI without serie uses a single space, which is also
                                        ' what the Serie lookup below receives.
                                        _folio_a_facturar = IIf(Not oCFDI.serie Is Nothing, oCFDI.serie, " ")
                                        ' A record already stored for this prefix and serie is
                                        ' reused and overwritten; otherwise a new one is built
                                        ' just below.
                                        facturahelper = GetGenericSQLOperation(_serie_o_folio, _folio_a_facturar)

                                        If facturahelper Is Nothing Then
                                            facturahelper = New CLS_InterfaseGenericOperationInfo
                                        End If

                                        With facturahelper

                                            .FechaFactura = oCFDI.fecha
                                            .InvoiceDate = oCFDI.fecha
                                            .CondicionesPago = ""
                                            .FolioSerie = _folio_a_facturar
                                            .FormaPago = oCFDI.formaDePago
                                            .RfcEmisor = oCFDI.Emisor.rfc
                                            .esEditable = False
                                            .MetodoPago = oCFDI.metodoDePago
                                            ' Missing currency defaults to "MXN" and missing
                                            ' exchange rate to 1.
                                            .Moneda = IIf(Not oCFDI.Moneda Is Nothing, oCFDI.Moneda, "MXN")
                                            If Not oCFDI.TipoCambio Is Nothing Then
                                                .Paridad = oCFDI.TipoCambio
                                            Else
                                                .Paridad = 1
                                            End If
                                            ' The file-name prefix becomes the control number,
                                            ' while FolioSerie holds the CFDI serie.
                                            .NumeroControl = _serie_o_folio
                                            .NumCtaPago = oCFDI.NumCtaPago
                                            .IvaRetenido = 0
                                            If Not oCFDI.Impuestos Is Nothing Then
                                                If Not oCFDI.Impuestos.Traslados Is Nothing Then
                                                    If oCFDI.Impuestos.Traslados.Count > 0 Then
                                                        Dim traslado As EntityObjects.cfdv3_2.ComprobanteImpuestosTraslado
                                                        ' Only the first transferred tax is read; any
                                                        ' further Traslado entries are ignored.
                                                        traslado = oCFDI.Impuestos.Traslados(0)
                                                        If Not traslado Is Nothing Then
                                                            Dim o As New CLS_ImpuestoInfo
                                                            facturahelper.TasaIva = traslado.tasa
                                                            ' Val parses the leading number with a period as
                                                            ' decimal separator and gives 0 for non-numeric
                                                            ' text; o.Importe below gets the raw value instead.
                                                            facturahelper.TotalIva = CType(Val(traslado.importe), Decimal)
                                                            o.Importe = traslado.importe
                                                            o.Tasa = traslado.tasa
                                                            facturahelper.Impuestos.Add(o)
                                                        End If
                                                    End If
                                                End If
                                                If Not oCFDI.Impuestos.Retenciones Is Nothing Then
                                                    If oCFDI.Impuestos.Retenciones.Count > 0 Then
                                                        Dim retencion As EntityObjects.cfdv3_2.ComprobanteImpuestosRetencion
                                                        retencion = oCFDI.Impuestos.Retenciones(0)
                                                        If Not retencion Is Nothing Then
                                                            ' Only the first Retencion is used; IvaRetenido
                                                            ' stays 0 when there is none.
                                                            facturahelper.IvaRetenido = Val(retencion.importe)
                                                        End If
                                                    End If
                                                End If
                                            End If


                                            facturahelper.Subtotal = Val(oCFDI.subTotal)
                                            ' The XML total already has withheld VAT taken off,
                                            ' e.g. 1160 with 106.67 withheld is stored as 1053.33.
                                            facturahelper.TotalImporte = oCFDI.total
                                            facturahelper.esEditable = False

                                            Dim _TC As New CLS_TipoComprobanteBAL
                                            ' ingreso and any unlisted type map to catalogue id 1,
                                            ' egreso to 2 and traslado to 3. Each Descripcion is
                                            ' then overwritten with "F" or "CR", replacing
                                            ' whatever the catalogue returned.
                                            Select Case oCFDI.tipoDeComprobante
                                                Case EntityObjects.cfdv3_2.ComprobanteTipoDeComprobante.ingreso
                                                    facturahelper.TipoComprobante = _TC.GetTipoComprobante(1)
                                                    facturahelper.TipoComprobante.Descripcion = "F"
                                                Case EntityObjects.cfdv3_2.ComprobanteTipoDeComprobante.egreso
                                                    facturahelper.TipoComprobante = _TC.GetTipoComprobante(2)
                                                    facturahelper.TipoComprobante.Descripcion = "CR"
                                                Case EntityObjects.cfdv3_2.ComprobanteTipoDeComprobante.traslado
                                                    facturahelper.TipoComprobante = _TC.GetTipoComprobante(3)
                                                    facturahelper.TipoComprobante.Descripcion = "F"
                                                Case Else
                                                    facturahelper.TipoComprobante = _TC.GetTipoComprobante(1)
                                                    facturahelper.TipoComprobante.Descripcion = "F"
                                            End Select

                                            Dim sucursal As New BusinessLayer.CLS_SucursalBAL
                                            ' Branch id 1 is used for every file, and ExpedidoEn
                                            ' below is set to the same value.
                                            facturahelper.Sucursal = sucursal.GetSucursal(1)
                                            Dim serie As New BusinessLayer.CLS_SerieBAL
                                            facturahelper.Serie = serie.GetSeriesBySerie(facturahelper.FolioSerie)
                                            ' Receptor and its Domicilio must be present in the
                                            ' XML; a missing one raises a NullReferenceException
                                            ' that the per-file Catch handles.
                                            facturahelper.Receptor.Rfc = oCFDI.Receptor.rfc
                                            facturahelper.Receptor.RazonSocial = oCFDI.Receptor.nombre
                                            facturahelper.Receptor.DomicilioFical.Calle = oCFDI.Receptor.Domicilio.calle
                                            ' Val turns the postal code into a number, so a
                                            ' leading zero is not kept: "06600" becomes 6600.
                                            facturahelper.Receptor.DomicilioFical.CodigoPostal = Val(oCFDI.Receptor.Domicilio.codigoPostal)
                                            facturahelper.Receptor.DomicilioFical.Colonia = oCFDI.Receptor.Domicilio.colonia
                                            facturahelper.Receptor.DomicilioFical.Estado = oCFDI.Receptor.Domicilio.estado
                                            facturahelper.Receptor.DomicilioFical.Localidad = oCFDI.Receptor.Domicilio.localidad
                                            facturahelper.Receptor.DomicilioFical.Municipio = oCFDI.Receptor.Domicilio.municipio
                                            facturahelper.Receptor.DomicilioFical.noExterior = oCFDI.Receptor.Domicilio.noExterior
                                            facturahelper.Receptor.DomicilioFical.Pais = oCFDI.Receptor.Domicilio.pais

                                            facturahelper.ExpedidoEn = facturahelper.Sucursal
                                            ' Set to the bare file name here and replaced further
                                            ' down by the archived path.
                                            facturahelper.FacturakFileNameTXT = oFileInfo.Name

                                            ' Clearing first means a reused record gets exactly
                                            ' the CFDI's concepts, not old lines plus new ones.
                                            facturahelper.Detalle.Clear()
                                            For i As Integer = 0 To oCFDI.Conceptos.Count - 1
                                                Dim item2 As EntityObjects.cfdv3_2.ComprobanteConcepto
                                                Dim nFacturaDet As CLS_OperacionDetalleInfo
                                                item2 = oCFDI.Conceptos(i)
                                                nFacturaDet = New CLS_OperacionDetalleInfo
                                                nFacturaDet.Cantidad = item2.cantidad
                                                ' A blank unit becomes "No Aplica"; a unit of
                                                ' Nothing fails on Trim before IIf runs.
                                                nFacturaDet.Unidades = IIf(item2.unidad.Trim = "", "No Aplica", item2.unidad)
                                                nFacturaDet.Descripcion = item2.descripcion
                                                nFacturaDet.Importe = item2.importe
                                                nFacturaDet.ValorUnitario = item2.valorUnitario
                                                facturahelper.Detalle.Add(nFacturaDet)
                                            Next

                                            ' The archive folder name adds an underscore,
                                            ' four-digit year and two-digit month from the current
                                            ' clock to the input folder path.
                                            _path = mod_path_(mod_path_(gSystemConfig.InputDirectory) & Format(Now, "_yyyyMM"))
                                            If Not System.IO.Directory.Exists(_path) Then
                                                System.IO.Directory.CreateDirectory(_path)
                                            End If
                                            Dim pDestPath As String = System.IO.Path.Combine(_path, oFileInfo.Name)
                                            ' An earlier copy in the archive is deleted first, so
                                            ' the move can use the same name.
                                            If System.IO.File.Exists(pDestPath) Then System.IO.File.Delete(pDestPath)
                                            ' The file is moved before Insert, so if Insert fails,
                                            ' the file is already archived and the Catch receives
                                            ' a non-empty _path.
                                            System.IO.File.Move(item, String.Format("{0}{1}", mod_path_(_path), oFileInfo.Name))

                                            facturahelper.FacturakFileNameTXT = String.Format("{0}{1}", mod_path_(_path), oFileInfo.Name)
                                            ' Insert is called for both reused and newly created
                                            ' records.
                                            Insert(facturahelper)

                                        End With

                                    End If

                                Catch ex As Exception
                                    Dim _msg As String
                                    ' Message format is "ErrorImportacion:<full path>:<exception
                                    ' message>".
                                    _msg = "ErrorImportacion:" & item & ":" & ex.Message
                                    ex = New CoreException(ex.Message, _msg)
                                    ' _path holds the archive folder built for this file, or is
                                    ' empty if none was built yet.
                                    CoreException.CoreException_MoverArchivosImportacion_AError(item, _path)
                                    ' Only the path goes into this call; the exception text
                                    ' reaches SetNewMensaje through _msg.
                                    CoreException.CoreException_EnviarCorreoError("ErrorImportacion:" & item, "")
                                    SetNewMensaje(_msg)
                                End Try
                            Else
                                ' Non-Addenda files go to the same monthly folder without being
                                ' read. This branch is outside the per-file Try, so an error here
                                ' stops the remaining files.
                                Dim oFileInfoAddenda As System.IO.FileInfo = New System.IO.FileInfo(item)

                                _path = mod_path_(mod_path_(gSystemConfig.InputDirectory) & Format(Now, "_yyyyMM"))
                                If Not System.IO.Directory.Exists(_path) Then
                                    System.IO.Directory.CreateDirectory(_path)
                                End If
                                Dim pDestPath As String = System.IO.Path.Combine(_path, oFileInfoAddenda.Name)
                                If System.IO.File.Exists(pDestPath) Then System.IO.File.Delete(pDestPath)
                                System.IO.File.Move(item, String.Format("{0}{1}", mod_path_(_path), oFileInfoAddenda.Name))


                            End If

                        Next
                    End If
                End If

            Catch ex As Exception
                ' A new Exception is thrown carrying only the message text; the original exception
                ' is not attached as inner.
                Dim _msg As String = String.Format("CLS_BrirorelDAO.ImportDocuments: {0}", ex.Message)
                System.Console.WriteLine(_msg)
                Throw New Exception(_msg)
            End Try
        End Sub

#End Region

    End Class

End Namespace
