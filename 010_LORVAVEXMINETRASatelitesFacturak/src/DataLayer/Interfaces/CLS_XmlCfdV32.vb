' Imports CFD 3.2 invoice XML files from the configured input directory into the generic SQL
' interface store. ImportDocuments deserializes each file into a cfdv3_2.Comprobante and fills a
' CLS_InterfaseGenericOperationInfo with header, first transfer and retention taxes, amounts,
' voucher type, branch, series, receiver address and concept lines. It then moves the file into a
' serie folder under a month folder and calls the base Insert. A failure in one file is contained
' by a per-file Try that hands the file to the CoreException helpers, so the remaining files are
' still processed. gSystemConfig with an input directory must be set before the call.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Queries
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks

Namespace DataLayer.Interfaces
    Public Class CLS_XmlCfdV32
        Inherits CLS_GenericSQLInterfaseDAO

        Public Const BookName As String = ""

#Region " Builders "
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal SQLConnString As String)
            MyBase.New(SQLConnString)
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Runs over every file in the input directory once. Per-file errors are queued as
        ''' messages, while configuration and listing errors are written to the console and
        ''' rethrown.
        ''' </summary>
        Public Overloads Sub ImportDocuments()
            Try
                If (gSystemConfig Is Nothing) = True Then
                    Throw New Exception("Debe completar la configuración de la interface.")
                ElseIf ((String.IsNullOrEmpty(gSystemConfig.InputDirectory)) = True) Then
                    Throw New Exception("Debe indicar el directorio de entrada de la interface.")
                Else
                    Dim mNewDirectory As String = ""
                    ' No extension filter is applied. Any file that cannot be read as a 3.2
                    ' voucher fails in the per-file Try and is sent to the error handling.
                    Dim mfiles As String() = IO.Directory.GetFiles(gSystemConfig.InputDirectory)
                    If Not (mfiles Is Nothing) AndAlso (mfiles.Length > 0) Then
                        For Each File As String In mfiles
                            ' Cleared for every file, so the error mover receives an empty folder
                            ' when a failure comes before the serie folder is computed.
                            mNewDirectory = ""
                            Dim fi As System.IO.FileInfo = New System.IO.FileInfo(File)
                            Dim factFile As String = File
                            Dim isError As String = ""
                            Dim Doc As EntityObjects.cfdv3_2.Comprobante
                            Try
                                Doc = EntityObjects.cfdv3_2.Comprobante.Deserialize(LORVAVEX.PROCNASA.BusinessLayer.CLS_Xml.GetXMLString(factFile, isError))
                                ' A Nothing result skips the file completely, leaving it in the
                                ' input directory with no insert and no message.
                                If (Doc Is Nothing) = False Then
                                    'Crear operacion
                                    Dim newDoc As CLS_InterfaseGenericOperationInfo
                                    Dim ControlTemp As String = Doc.folio
                                    ' The serie is used as read, with no default. If it is absent,
                                    ' Path.Combine below throws ArgumentNullException, unless an
                                    ' earlier step has already failed, and the file goes to the
                                    ' error path.
                                    Dim SerieTemp As String = Doc.serie

                                    'Se crea la operacion
                                    newDoc = MyBase.GetGenericSQLOperation(ControlTemp, SerieTemp)

                                    ' A fresh operation is created only when the base lookup by
                                    ' folio and serie returns Nothing. Either way the same object
                                    ' is filled and inserted.
                                    If (newDoc Is Nothing) = True Then
                                        newDoc = New EntityObjects.CLS_InterfaseGenericOperationInfo()

                                    End If

                                    With newDoc
                                        ' The invoice dates record the import time, not a date
                                        ' taken from the voucher.
                                        .FechaFactura = Now
                                        .InvoiceDate = Now
                                        .CondicionesPago = ""
                                        .FolioSerie = SerieTemp
                                        .FormaPago = Doc.formaDePago
                                        .RfcEmisor = Doc.Emisor.rfc
                                        .esEditable = True
                                        .MetodoPago = Doc.metodoDePago
                                        ' The currency comes from the voucher. Paridad is set only
                                        ' when TipoCambio is present and otherwise keeps its
                                        ' current value.
                                        .Moneda = Doc.Moneda
                                        If Doc.TipoCambio IsNot Nothing Then
                                            .Paridad = CDec(Doc.TipoCambio)
                                        End If
                                        .NumeroControl = ControlTemp
                                        .NumCtaPago = Doc.NumCtaPago
                                        'Impuestos
                                        Dim Traslado As EntityObjects.cfdv3_2.ComprobanteImpuestosTraslado
                                        Dim Retencion As EntityObjects.cfdv3_2.ComprobanteImpuestosRetencion

                                        ' Clearing keeps a reused operation from carrying taxes
                                        ' twice. Only Traslados(0) is read, so a second transfer
                                        ' never reaches TotalIva or Impuestos.
                                        .Impuestos.Clear()
                                        If (Doc.Impuestos Is Nothing) = False AndAlso
                                           (Doc.Impuestos.Traslados Is Nothing) = False AndAlso
                                           (Doc.Impuestos.Traslados.Count > 0) Then
                                            'Iva
                                            'TotalIva TasaIva
                                            Traslado = Doc.Impuestos.Traslados(0)
                                            If (Traslado Is Nothing) = False Then
                                                Dim mImpInfo As CLS_ImpuestoInfo

                                                mImpInfo = New CLS_ImpuestoInfo()
                                                .TasaIva = Traslado.tasa
                                                ' Val parses the leading number with a dot as
                                                ' decimal separator, so "16.00" gives 16 and a value
                                                ' with no leading digits gives 0.
                                                .TotalIva = Val(Traslado.importe)
                                                mImpInfo.Importe = Traslado.importe
                                                mImpInfo.Tasa = Traslado.tasa
                                                .Impuestos.Add(mImpInfo)
                                            End If
                                        End If

                                        ' Only the first retention is read. With none, IvaRetenido
                                        ' is 0.
                                        .IvaRetenido = 0
                                        If (Doc.Impuestos Is Nothing) = False AndAlso
                                           (Doc.Impuestos.Retenciones Is Nothing) = False AndAlso
                                           (Doc.Impuestos.Retenciones.Count > 0) Then

                                            'IvaRetenido
                                            Retencion = Doc.Impuestos.Retenciones(0)
                                            If (Retencion Is Nothing) = False Then
                                                .IvaRetenido = Val(Retencion.importe)
                                            End If

                                        End If

                                        'Importes
                                        .Subtotal = Val(Doc.subTotal)
                                        ' The document total already has the retained tax taken
                                        ' off, so it is stored as it is.
                                        .TotalImporte = Doc.total
                                        ' The flag set to True above ends as False, so the stored
                                        ' operation is not editable.
                                        .esEditable = False

                                        'TipoComprobante
                                        Dim mTipoNegocioBal As New CLS_TipoComprobanteBAL
                                        Dim mIdTipoNegocio As Integer
                                        ' The type id and the Descripcion written over the loaded
                                        ' record are: ingreso 1 with F, egreso 2 with CR, traslado
                                        ' 3 with F, and anything else 1 with F.
                                        Select Case Doc.tipoDeComprobante
                                            Case EntityObjects.cfdv3_2.ComprobanteTipoDeComprobante.ingreso
                                                mIdTipoNegocio = 1
                                                .TipoComprobante = mTipoNegocioBal.GetTipoComprobante(mIdTipoNegocio)
                                                .TipoComprobante.Descripcion = "F"
                                            Case EntityObjects.cfdv3_2.ComprobanteTipoDeComprobante.egreso
                                                mIdTipoNegocio = 2
                                                .TipoComprobante = mTipoNegocioBal.GetTipoComprobante(mIdTipoNegocio)
                                                .TipoComprobante.Descripcion = "CR"
                                            Case EntityObjects.cfdv3_2.ComprobanteTipoDeComprobante.traslado
                                                mIdTipoNegocio = 3
                                                .TipoComprobante = mTipoNegocioBal.GetTipoComprobante(mIdTipoNegocio)
                                                .TipoComprobante.Descripcion = "F"
                                            Case Else
                                                mIdTipoNegocio = 1
                                                .TipoComprobante = mTipoNegocioBal.GetTipoComprobante(1)
                                                .TipoComprobante.Descripcion = "F"
                                        End Select

                                        Dim mSucursalBal As New CLS_SucursalBAL

                                        ' The branch id is fixed at 1 and is also copied to
                                        ' ExpedidoEn.
                                        .Sucursal = mSucursalBal.GetSucursal(1)

                                        Dim mSeriebal As New CLS_SerieBAL

                                        .Serie = mSeriebal.GetSeriesBySerie(.FolioSerie)
                                        'Receptor
                                        .Receptor.Rfc = Doc.Receptor.rfc
                                        .Receptor.RazonSocial = Doc.Receptor.nombre
                                        ' Domicilio is read without a null check, so a receiver
                                        ' without an address throws and the file is treated as
                                        ' failed.
                                        .Receptor.DomicilioFical.Calle = Doc.Receptor.Domicilio.calle
                                        ' Val makes the postal code numeric, so leading zeros are
                                        ' dropped; for example, 01000 becomes 1000.
                                        .Receptor.DomicilioFical.CodigoPostal = Val(Doc.Receptor.Domicilio.codigoPostal)
                                        .Receptor.DomicilioFical.Colonia = Doc.Receptor.Domicilio.colonia
                                        .Receptor.DomicilioFical.Estado = Doc.Receptor.Domicilio.estado
                                        .Receptor.DomicilioFical.Localidad = Doc.Receptor.Domicilio.localidad
                                        .Receptor.DomicilioFical.Municipio = Doc.Receptor.Domicilio.municipio
                                        .Receptor.DomicilioFical.noExterior = Doc.Receptor.Domicilio.noExterior
                                        .Receptor.DomicilioFical.Pais = Doc.Receptor.Domicilio.pais
                                        'Asignar sucursal como lugar de expedicion
                                        .ExpedidoEn = .Sucursal
                                        'Concepto
                                        .FacturakFileNameTXT = fi.Name
                                        ' Cleared so that concept lines from a reused operation
                                        ' are not kept alongside the new ones. An empty Conceptos
                                        ' list leaves Detalle empty.
                                        .Detalle.Clear()
                                        Dim mCounter As Integer
                                        For mCounter = 0 To Doc.Conceptos.Count - 1
                                            Dim Det As EntityObjects.cfdv3_2.ComprobanteConcepto = Doc.Conceptos(mCounter)
                                            Dim mDetalleInfo As New CLS_OperacionDetalleInfo

                                            mDetalleInfo.Cantidad = Det.cantidad
                                            ' Trim runs on unidad in the condition, so a missing
                                            ' unit throws, while a blank unit becomes "No Aplica".
                                            mDetalleInfo.Unidades = IIf(Det.unidad.Trim = "", "No Aplica", Det.unidad)
                                            mDetalleInfo.Descripcion = Det.descripcion
                                            mDetalleInfo.Importe = Det.importe
                                            mDetalleInfo.ValorUnitario = Det.valorUnitario

                                            .Detalle.Add(mDetalleInfo)
                                        Next
                                        'Guardar
                                        'Mover a directorio de procesados
                                        Dim mMonthDirectory As String = LORVAVEX.PROCNASA.Funciones.mod_path_(gSystemConfig.InputDirectory) & Format(Now, "_yyyyMM")
                                        Dim mSerieDirectory As String = IO.Path.Combine(mMonthDirectory, SerieTemp) & IO.Path.DirectorySeparatorChar
                                        ' A serie that would resolve outside the month folder, for
                                        ' example one containing .., raises an exception that the
                                        ' per-file Catch handles.
                                        If Not IsPathInsideFolder(mMonthDirectory, mSerieDirectory) Then
                                            Throw New Exception("La serie del comprobante no es válida como nombre de directorio.")
                                        End If
                                        mNewDirectory = mSerieDirectory
                                        If (IO.Directory.Exists(mNewDirectory) = False) Then
                                            IO.Directory.CreateDirectory(mNewDirectory)
                                        End If
                                        Dim mNewFileName As String = IO.Path.Combine(mNewDirectory, fi.Name)
                                        ' An existing file with the same name is deleted first,
                                        ' because File.Move throws when the target exists.
                                        If (IO.File.Exists(mNewFileName) = True) Then
                                            IO.File.Delete(mNewFileName)
                                        End If
                                        ' The file is moved before Insert runs.
                                        IO.File.Move(File, String.Format("{0}{1}", LORVAVEX.PROCNASA.Funciones.mod_path_(mNewDirectory), fi.Name))
                                        'Guardar la Informacion
                                        MyBase.Insert(newDoc)

                                    End With
                                End If
                            Catch ex As Exception
                                ' The file path and message are reported, the file is passed to
                                ' the error mover with mNewDirectory, an error mail is requested
                                ' and the message is queued before the loop moves on.
                                Dim mMessageException As String = "ErrorImportacion:" & File & ":" & ex.Message
                                ex = New CoreException(ex.Message, mMessageException)
                                CoreException.CoreException_MoverArchivosImportacion_AError(File, mNewDirectory)
                                CoreException.CoreException_EnviarCorreoError("ErrorImportacion:" & File, "")
                                SetNewMensaje(mMessageException)
                            End Try
                        Next
                    End If
                End If
            Catch ex As Exception
                ' Reached by configuration and listing errors and by errors raised inside the
                ' per-file handler. The message is printed to the console and then rethrown.
                Dim mMessageException As String = String.Format("CLS_XMLPelriViaDAO.ImportDocuments: {0}", ex.Message)
                Console.WriteLine(mMessageException)
                Throw New Exception(mMessageException)
            End Try
        End Sub

        ''' <summary>
        ''' Returns True when the full target path equals the base or lies below it, comparing
        ''' case-insensitively after trailing separators are removed. For example, C:\in_X\A\ under
        ''' C:\in_X gives True, while ..\B resolves to a sibling folder and gives False. The
        ''' separator appended to the base stops C:\in_X2 from counting as inside C:\in_X.
        ''' </summary>
        Private Shared Function IsPathInsideFolder(ByVal baseFolder As String, ByVal targetPath As String) As Boolean
            Dim mBase As String = IO.Path.GetFullPath(baseFolder).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
            Dim mTarget As String = IO.Path.GetFullPath(targetPath).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
            Return String.Equals(mTarget, mBase, StringComparison.OrdinalIgnoreCase) OrElse
                   mTarget.StartsWith(mBase & IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
        End Function

#End Region

    End Class
End Namespace
