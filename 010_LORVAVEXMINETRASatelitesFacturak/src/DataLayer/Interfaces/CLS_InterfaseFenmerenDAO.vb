' Imports pairs of pipe-delimited files from the configured input directory as invoice operations
' and stores each one through the inherited Insert. For each .dig header file that has a matching
' .CPO detail file, ImportDocuments reads the header fields into one
' CLS_InterfaseGenericOperationInfo and adds one detail record for each .CPO line that starts with
' a pipe. When a .com file sits beside them, it also attaches foreign-trade data. The source files
' are then closed and moved to a month-stamped archive folder named after the header's serie
' field, and only after that is the operation inserted. A failure in one file is reported through
' CoreException helpers and SetNewMensaje, and the loop goes on to the next file.
Imports System.IO
Imports System.Text
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports CCE = LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer

Namespace DataLayer.Interfaces

  Public Class CLS_InterfaseFenmerenDAO : Inherits CLS_GenericSQLInterfaseDAO

    ''' <summary>
    ''' Hands the connection string to the base class and starts ConversionTable as an empty table
    ''' with three string columns: Id, Fact and UnitNew.
    ''' </summary>
    Public Sub New(ByVal SQLConnString As String)
      MyBase.new(SQLConnString)
      Me.ConversionTable = New DataTable
      Me.ConversionTable.Columns.Add("Id", GetType(String))
      Me.ConversionTable.Columns.Add("Fact", GetType(String))
      Me.ConversionTable.Columns.Add("UnitNew", GetType(String))
    End Sub


    ''' <summary>
    ''' Processes every .dig file in gSystemConfig.InputDirectory in turn. Each file has its own
    ''' Try, so one bad file is reported and skipped while the rest still import. Missing
    ''' configuration or an empty input directory setting stops the whole run, through the outer
    ''' handler.
    ''' </summary>
    Public Sub ImportDocuments()
      Try
        If Not gSystemConfig Is Nothing Then
          If Not String.IsNullOrEmpty(gSystemConfig.InputDirectory) Then
            Dim mFilePath As String = ""
            Dim files() As String = Directory.GetFiles(gSystemConfig.InputDirectory, "*.dig")
            If Not files Is Nothing AndAlso files.Length > 0 Then
              For Each mFileName As String In files
                mFilePath = ""
                Dim mFile As FileInfo = New FileInfo(mFileName)
                Dim mStreamMaestra As StreamReader = Nothing
                Dim mStreamDetalle As StreamReader = Nothing
                Dim mStreamCCE As StreamReader = Nothing
                Try
                  ' Exact extension match ignoring case, so 'A1.DIG' is accepted while a name such
                  ' as 'A1.digx', which the three-letter search pattern can also return, is
                  ' skipped.
                  If String.Compare(mFile.Extension, ".dig", True) = 0 Then
                    Dim mDigFile As String = mFile.FullName
                    ' Sibling file names come from replacing the extension text: 'C:\in\A1.dig'
                    ' gives 'C:\in\A1.CPO' and 'C:\in\A1.com'.
                    Dim mCPOFile As String = Replace(mFile.FullName, mFile.Extension, ".CPO")
                    Dim mCCEFile As String = Replace(mFile.FullName, mFile.Extension, ".com")
                    ' The .dig header and the .CPO detail are both required, while the .com
                    ' foreign-trade file is optional. Without the .CPO the Else branch throws and
                    ' the per-file handler reports it.
                    If File.Exists(mDigFile) AndAlso File.Exists(mCPOFile) Then
                      '
                      ' Extraigo el DIG y el CPO
                      '
                      mStreamMaestra = New StreamReader(mDigFile, Encoding.UTF8)
                      mStreamDetalle = New StreamReader(mCPOFile, Encoding.UTF8)
                      If File.Exists(mCCEFile) Then
                        ' The .com file is read with the system's default ANSI code page, unlike
                        ' the UTF-8 header and detail files.
                        mStreamCCE = New StreamReader(mCCEFile, System.Text.Encoding.Default)
                      End If
                      If Not mStreamMaestra Is Nothing Then
                        Dim sText As String = mStreamMaestra.ReadToEnd
                        If Not sText Is Nothing Then
                          ' The whole .dig file becomes one field array, so header fields are
                          ' addressed by position. Fields 1 to 52 are always read; later positions
                          ' are read only when the array is long enough.
                          Dim mStringData() As String = sText.Split("|")
                          Dim mNewData As New CLS_InterfaseGenericOperationInfo
                          With mNewData
                            .TipoComprobante.Descripcion = GetStringValue(mStringData, 1)
                            .FolioNumber = GetDecimalValue(mStringData, 2)
                            .FolioSerie = GetStringValue(mStringData, 3)
                            ' The serie is prefixed with the document type: a type ' FA' and a
                            ' serie 'B ' give 'FAB'. The archive folder further down uses the raw
                            ' field 3, not this combined value.
                            .FolioSerie = .TipoComprobante.Descripcion.Trim + .FolioSerie.Trim
                            ' CInt rounds the decimal to the nearest integer, sending halves to
                            ' the even number, so 2.5 becomes 2.
                            .Sucursal.Id = CInt(GetDecimalValue(mStringData, 4))
                            .FormaPago = GetStringValue(mStringData, 6)
                            .CondicionesPago = GetStringValue(mStringData, 7)
                            .MetodoPago = GetStringValue(mStringData, 8)
                            .MotivoDescuento = GetStringValue(mStringData, 9)
                            .Moneda = GetStringValue(mStringData, 10)
                            .Paridad = GetDecimalValue(mStringData, 11)
                            .NumeroControl = GetStringValue(mStringData, 12)
                            .NumeroOrden = GetStringValue(mStringData, 13)
                            .NumeroRemision = GetStringValue(mStringData, 14)
                            .Receptor.ClaveCliente = GetStringValue(mStringData, 15)
                            ' When a .com file exists, the receiver RFC is set to a fixed literal
                            ' instead of field 16.
                            .Receptor.Rfc = IIf(File.Exists(mCCEFile), "XEXX010101000", GetStringValue(mStringData, 16))
                            .Receptor.NombreComercial = GetStringValue(mStringData, 17)
                            .Receptor.RazonSocial = GetStringValue(mStringData, 18)
                            .Receptor.DomicilioFical.Calle = GetStringValue(mStringData, 19)
                            .Receptor.DomicilioFical.noExterior = GetStringValue(mStringData, 20)
                            .Receptor.DomicilioFical.noInterior = GetStringValue(mStringData, 21)
                            .Receptor.DomicilioFical.Referencia = GetStringValue(mStringData, 22)
                            .Receptor.DomicilioFical.Colonia = GetStringValue(mStringData, 23)
                            .Receptor.DomicilioFical.Localidad = GetStringValue(mStringData, 24)
                            .Receptor.DomicilioFical.Municipio = GetStringValue(mStringData, 25)
                            .Receptor.DomicilioFical.Estado = GetStringValue(mStringData, 26)
                            .Receptor.DomicilioFical.Pais = GetStringValue(mStringData, 27)
                            .Receptor.DomicilioFical.CodigoPostal = GetStringValue(mStringData, 28)
                            .Receptor.Email = GetStringValue(mStringData, 29)
                            .EntregarA.NombreComercial = GetStringValue(mStringData, 30)
                            .EntregarA.RazonSocial = GetStringValue(mStringData, 31)
                            .EntregarA.DomicilioFical.Calle = GetStringValue(mStringData, 32)
                            .EntregarA.DomicilioFical.Estado = GetStringValue(mStringData, 33)
                            .Subtotal = GetDecimalValue(mStringData, 34)
                            .DescuentoPorciento = GetDecimalValue(mStringData, 35)
                            .DescuentoImporte = GetDecimalValue(mStringData, 36)
                            .IvaRetenido = GetDecimalValue(mStringData, 37)
                            .IsrRetenido = GetDecimalValue(mStringData, 38)
                            .TasaIva = GetDecimalValue(mStringData, 39)
                            .TotalIva = GetDecimalValue(mStringData, 40)

                            ' ISH amounts start at zero so they have a value when the record is
                            ' too short for fields 56 and 57. The HOTEL rule near the end can
                            ' still overwrite them.
                            .ISHPorciento = 0
                            .ISHImporte = 0

                            .TotalImporte = GetDecimalValue(mStringData, 41)
                            .Estatus = GetStringValue(mStringData, 42)
                            .Observaciones1 = GetStringValue(mStringData, 43)
                            .Observaciones2 = GetStringValue(mStringData, 44)
                            .Observaciones3 = GetStringValue(mStringData, 45)
                            .Observaciones4 = GetStringValue(mStringData, 46)
                            .Observaciones5 = GetStringValue(mStringData, 47)
                            .ExtraNumerico1 = GetDecimalValue(mStringData, 48)
                            .ExtraNumerico2 = GetDecimalValue(mStringData, 49)
                            .ExtraNumerico3 = GetDecimalValue(mStringData, 50)
                            .ExtraNumerico4 = GetDecimalValue(mStringData, 51)
                            .ExtraNumerico5 = GetDecimalValue(mStringData, 52)
                            ' Each Length > n guard makes sure index n exists. A split array of 55
                            ' elements reads fields 53 and 54 but leaves the IEPS amount and both
                            ' ISH values as they were.
                            If mStringData.Length > 53 Then
                              ' Only a value of exactly 1 marks the operation editable; 0, 2 or
                              ' any other number gives False.
                              .esEditable = IIf(GetDecimalValue(mStringData, 53) = 1, True, False)
                            End If
                            If mStringData.Length > 54 Then
                              .IepsPorciento = GetDecimalValue(mStringData, 54)
                            End If
                            If mStringData.Length > 55 Then
                              .IepsImporte = GetDecimalValue(mStringData, 55)
                            End If
                            If mStringData.Length > 56 Then
                              .ISHPorciento = GetDecimalValue(mStringData, 56)
                            End If
                            If mStringData.Length > 57 Then
                              .ISHImporte = GetDecimalValue(mStringData, 57)
                            End If

                            ' Records the bare source file name, the same name under which the
                            ' .dig is archived below.
                            .FacturakFileNameTXT = mFile.Name
                            If mStringData.Length > 58 Then mNewData.NumCtaPago = GetStringValue(mStringData, 58)

                            If mStringData.Length > 59 Then mNewData.SerieFolioFiscalOriginal = GetStringValue(mStringData, 59)
                            If mStringData.Length > 60 Then mNewData.FolioFiscalOriginal = GetStringValue(mStringData, 60)
                            If mStringData.Length > 61 Then mNewData.MontoFolioFiscalOriginal = GetDecimalValue(mStringData, 61)
                            If mStringData.Length > 62 Then
                              ' An empty date field leaves FechaFolioFiscalOriginal unset instead
                              ' of calling the parser.
                              If Not String.IsNullOrEmpty(GetStringValue(mStringData, 62)) Then mNewData.FechaFolioFiscalOriginal = CLS_DateTime.ParseExact(GetStringValue(mStringData, 62))
                            End If
                            If mStringData.Length > 63 Then mNewData.Observaciones6 = GetStringValue(mStringData, 63)
                            If mStringData.Length > 64 Then mNewData.Observaciones7 = GetStringValue(mStringData, 64)
                            If mStringData.Length > 65 Then mNewData.Observaciones8 = GetStringValue(mStringData, 65)
                            If mStringData.Length > 66 Then mNewData.Observaciones9 = GetStringValue(mStringData, 66)
                            If mStringData.Length > 67 Then mNewData.Observaciones10 = GetStringValue(mStringData, 67)

                            If mStringData.Length > 68 Then mNewData.ExtraNumerico6 = GetDecimalValue(mStringData, 68)
                            If mStringData.Length > 69 Then mNewData.ExtraNumerico7 = GetDecimalValue(mStringData, 69)
                            If mStringData.Length > 70 Then mNewData.ExtraNumerico8 = GetDecimalValue(mStringData, 70)
                            If mStringData.Length > 71 Then mNewData.ExtraNumerico9 = GetDecimalValue(mStringData, 71)
                            If mStringData.Length > 72 Then mNewData.ExtraNumerico10 = GetDecimalValue(mStringData, 72)
                            If mStringData.Length > 73 Then mNewData.PDFFile = GetStringValue(mStringData, 73)

                            ' Runs after all optional fields, so for a HOTEL prefix ExtraNumerico1
                            ' and 2 replace whatever ISH values fields 56 and 57 supplied.
                            If gSystemConfig.SucursalPrefix = "HOTEL" Then
                              .ISHPorciento = .ExtraNumerico1
                              .ISHImporte = .ExtraNumerico2
                            End If
                          End With
                          ' Reads the .CPO file one line at a time. Each accepted line adds one
                          ' CLS_OperacionDetalleInfo to the operation's Detalle list, in file
                          ' order.
                          While Not mStreamDetalle.EndOfStream
                            sText = mStreamDetalle.ReadLine
                            Dim dstr() As String = Split(sText, "|")
                            ' Blank lines and lines not starting with '|' are skipped. Checking
                            ' the trimmed text first keeps Substring(0, 1) from running on an
                            ' empty line. Because of the leading pipe, element 0 of the split is
                            ' empty, and the values read here start at index 2.
                            If Not dstr Is Nothing AndAlso sText.Trim <> String.Empty AndAlso sText.Substring(0, 1) = "|" Then
                              Dim mNewDetalle As New CLS_OperacionDetalleInfo
                              With mNewDetalle
                                .Cantidad = GetDecimalValue(dstr, 2)
                                .Unidades = GetStringValue(dstr, 3)
                                .Identificacion = GetStringValue(dstr, 4)
                                .Codigo = GetStringValue(dstr, 5)
                                .Descripcion = GetStringValue(dstr, 6)
                                .ValorUnitario = GetDecimalValue(dstr, 7)
                                .DescuentoPorciento = GetDecimalValue(dstr, 8)
                                .DescuentoImporte = GetDecimalValue(dstr, 9)
                                .IvaPorciento = GetDecimalValue(dstr, 10)
                                .IvaImporte = GetDecimalValue(dstr, 11)
                                .Importe = GetDecimalValue(dstr, 12)
                                .Observaciones = GetStringValue(dstr, 13)
                                ' Fields from 14 on are optional on each line. Each guard checks
                                ' that its index exists, so a shorter line leaves the remaining
                                ' properties at their defaults.
                                If dstr.Length > 14 Then .Pedimento = GetStringValue(dstr, 14)
                                If dstr.Length > 15 Then .FhaPedimento = GetStringValue(dstr, 15)
                                If dstr.Length > 16 Then .AduanaPedimento = GetStringValue(dstr, 16)

                                If dstr.Length > 17 Then .IepsPorcentaje = GetDecimalValue(dstr, 17)
                                If dstr.Length > 18 Then .IepsImporte = GetDecimalValue(dstr, 18)

                                If dstr.Length > 19 Then .Observaciones2 = GetStringValue(dstr, 19)
                                If dstr.Length > 20 Then .Observaciones3 = GetStringValue(dstr, 20)
                                If dstr.Length > 21 Then .Observaciones4 = GetStringValue(dstr, 21)
                                If dstr.Length > 22 Then .Observaciones5 = GetStringValue(dstr, 22)

                                If dstr.Length > 23 Then .ExtraNumerico1 = GetDecimalValue(dstr, 23)
                                If dstr.Length > 24 Then .ExtraNumerico2 = GetDecimalValue(dstr, 24)
                                If dstr.Length > 25 Then .ExtraNumerico3 = GetDecimalValue(dstr, 25)
                                If dstr.Length > 26 Then .ExtraNumerico4 = GetDecimalValue(dstr, 26)
                                If dstr.Length > 27 Then .ExtraNumerico5 = GetDecimalValue(dstr, 27)

                                ' Any non-zero number converts to True and zero to False, so '1'
                                ' gives True and '0' gives False.
                                If dstr.Length > 28 Then .ExcluirDelCFD = Convert.ToBoolean(GetDecimalValue(dstr, 28))
                                If dstr.Length > 29 Then .ExcluirDeImpresion = Convert.ToBoolean(GetDecimalValue(dstr, 29))

                                If dstr.Length > 30 Then .Observaciones6 = GetStringValue(dstr, 30)
                                If dstr.Length > 31 Then .Observaciones7 = GetStringValue(dstr, 31)
                                If dstr.Length > 32 Then .Observaciones8 = GetStringValue(dstr, 32)
                                If dstr.Length > 33 Then .Observaciones9 = GetStringValue(dstr, 33)
                                If dstr.Length > 34 Then .Observaciones10 = GetStringValue(dstr, 34)


                                If dstr.Length > 35 Then .ExtraNumerico6 = GetDecimalValue(dstr, 35)
                                If dstr.Length > 36 Then .ExtraNumerico7 = GetDecimalValue(dstr, 36)
                                If dstr.Length > 37 Then .ExtraNumerico8 = GetDecimalValue(dstr, 37)
                                If dstr.Length > 38 Then .ExtraNumerico9 = GetDecimalValue(dstr, 38)
                                If dstr.Length > 39 Then .ExtraNumerico10 = GetDecimalValue(dstr, 39)


                              End With
                              mNewData.Detalle.Add(mNewDetalle)
                            End If
                          End While
                          ' The .com file is read whole with ReadToEnd, so the loop body runs once
                          ' and the file is treated as a single pipe-led foreign-trade record.
                          ' Fields 3 to 29 are indexed directly, so a record with fewer elements
                          ' raises an exception that the per-file handler reports.
                          If File.Exists(mCCEFile) Then
                            While Not mStreamCCE.EndOfStream
                              sText = mStreamCCE.ReadToEnd
                              Dim dstr() As String = Split(sText, "|")
                              If Not dstr Is Nothing AndAlso sText.Trim <> String.Empty AndAlso sText.Substring(0, 1) = "|" Then
                                Dim Lst As New List(Of CCE.CLS_ComercioExteriorInfo)
                                Dim CCE As New CCE.CLS_ComercioExteriorInfo
                                With CCE
                                  ' Version is always set to the literal '1.0'; it is not read
                                  ' from the file.
                                  .Version = "1.0"
                                  .TipoOperacion = dstr(3).Trim
                                  .ClaveDePedimento = dstr(4).Trim
                                  ' Empty certificate and subdivision fields leave those
                                  ' properties unset, while non-numeric text makes Convert.ToInt32
                                  ' throw.
                                  If Not String.IsNullOrEmpty(dstr(5).Trim) Then
                                    .CertificadoOrigen = Convert.ToInt32(dstr(5).Trim)
                                  End If
                                  .NumCertificadoOrigen = dstr(6).Trim
                                  .NumeroExportadorConfiable = dstr(7).Trim
                                  .Incoterm = dstr(8).Trim
                                  If Not String.IsNullOrEmpty(dstr(9).Trim) Then
                                    .Subdivision = Convert.ToInt32(dstr(9).Trim)
                                  End If
                                  .Observaciones = dstr(10).Trim
                                  ' An empty exchange rate or USD total becomes 0.
                                  .TipoCambioUSD = If(Not String.IsNullOrEmpty(dstr(11).Trim), Convert.ToDecimal(dstr(11).Trim), 0D)
                                  .TotalUSD = If(Not String.IsNullOrEmpty(dstr(12).Trim), Convert.ToDecimal(dstr(12).Trim), 0D)
                                  .Emisor = New CCE.CLS_Emisor
                                  .Emisor.Curp = dstr(13).Trim()
                                  .Receptor = New CCE.CLS_Receptor
                                  .Receptor.Curp = dstr(14).Trim()
                                  .Receptor.NumRegIdTrib = dstr(15).Trim()
                                  .Destinatario = New CCE.CLS_Destinatario
                                  .Destinatario.NumRegIdTrib = dstr(16).Trim()
                                  .Destinatario.Rfc = dstr(17).Trim()
                                  .Destinatario.Curp = dstr(18).Trim()
                                  .Destinatario.Nombre = dstr(19).Trim()
                                  .Destinatario.Domicilio = New CCE.CLS_Domicilio
                                  .Destinatario.Domicilio.Calle = dstr(20).Trim()
                                  .Destinatario.Domicilio.NumeroExterior = dstr(21).Trim()
                                  .Destinatario.Domicilio.NumeroInterior = dstr(22).Trim()
                                  .Destinatario.Domicilio.Colonia = dstr(23).Trim()
                                  .Destinatario.Domicilio.Localidad = dstr(24).Trim()
                                  .Destinatario.Domicilio.Referencia = dstr(25).Trim()
                                  .Destinatario.Domicilio.Municipio = dstr(26).Trim()
                                  .Destinatario.Domicilio.Estado = dstr(27).Trim()
                                  .Destinatario.Domicilio.Pais = dstr(28).Trim()
                                  .Destinatario.Domicilio.CodigoPostal = dstr(29).Trim()

                                  .Mercancias = New List(Of CCE.CLS_Mercancia)
                                  ' Goods start at element 32 and take 12 elements each; offsets
                                  ' 0, 1, 5, 8 and 9 are read. With 44 elements, one item is read
                                  ' from elements 32 to 41, then Idx becomes 44 and the loop
                                  ' stops. The condition only checks that element Idx exists, so a
                                  ' trailing group of fewer than ten elements makes the read at
                                  ' offset 9 throw.
                                  Dim Idx As Integer = 32
                                  While (dstr.Count >= Idx + 1)
                                    Dim Merc As New CCE.CLS_Mercancia
                                    Merc.NoIdentificacion = dstr(Idx).Trim()
                                    Merc.FraccionArancelaria = dstr(Idx + 1).Trim()
                                    ' Customs quantity, unit and unit value are fixed to zero or
                                    ' empty here rather than read from the record.
                                    Merc.CantidadAduana = 0
                                    Merc.UnidadAduana = ""
                                    Merc.ValorUnitarioAduana = 0
                                    ' An empty dollar-value field becomes 0.
                                    Merc.ValorDolares = IIf(Not String.IsNullOrEmpty(dstr(Idx + 5).Trim), dstr(Idx + 5).Trim(), 0)
                                    Merc.DescripcionesEspecificas = New List(Of CCE.CLS_DescripcionEspecifica)
                                    Dim Desc As New CCE.CLS_DescripcionEspecifica
                                    ' Each item gets exactly one specific description, holding its
                                    ' sub-model and serial number.
                                    Desc.SubModelo = dstr(Idx + 8).Trim()
                                    Desc.NumeroSerie = dstr(Idx + 9).Trim()
                                    Merc.DescripcionesEspecificas.Add(Desc)
                                    .Mercancias.Add(Merc)
                                    Idx += 12
                                  End While
                                End With
                                Lst.Add(CCE)
                                ' The operation's CCE list holds the single record built from the
                                ' file.
                                mNewData.CCE = Lst
                              End If
                            End While
                          End If
                          ' The streams are closed before the moves below, because the source
                          ' files cannot be moved while they are still open.
                          mStreamMaestra.Close()
                          mStreamDetalle.Close()
                          If Not mStreamCCE Is Nothing Then mStreamCCE.Close()
                          mStreamMaestra.Dispose()
                          mStreamDetalle.Dispose()
                          If Not mStreamCCE Is Nothing Then mStreamCCE.Dispose()
                          ' The archive base is the value of mod_path_ for the input directory,
                          ' followed by '_' and the current year and month in yyyyMM form. Each
                          ' header serie gets its own subfolder under it.
                          Dim mArchiveBase As String = String.Format("{0}{1}", mod_path_(gSystemConfig.InputDirectory), Format(Now, "_yyyyMM"))
                          Dim mArchivePath As String = Path.Combine(mArchiveBase, mStringData(3).Trim)
                          ' Field 3 becomes a folder name, so a serie such as '..\other' that
                          ' resolves outside the archive base is refused, and the file is reported
                          ' as failed.
                          If Not IsInsideFolder(mArchiveBase, mArchivePath) Then
                            Throw New Exception(String.Format("La serie '{0}' no es válida para la carpeta de archivo.", mStringData(3).Trim))
                          End If
                          ' mFilePath is emptied for each file and set only here, so the error
                          ' handler receives this file's folder or an empty one.
                          mFilePath = mArchivePath
                          If Not Directory.Exists(mFilePath) Then Directory.CreateDirectory(mFilePath)
                          Dim mOldDigFile As String = Path.Combine(mFilePath, mFile.Name)
                          Dim mOldCpoFile As String = Path.Combine(mFilePath, Replace(mFile.Name, mFile.Extension, ".CPO"))
                          Dim mOldCCEFile As String = Path.Combine(mFilePath, Replace(mFile.Name, mFile.Extension, ".com"))
                          ' Same-named files from an earlier import into this month and serie are
                          ' deleted first, since File.Move throws when the destination already
                          ' exists.
                          If File.Exists(mOldDigFile) Then File.Delete(mOldDigFile)
                          If File.Exists(mOldCpoFile) Then File.Delete(mOldCpoFile)
                          If File.Exists(mOldCCEFile) Then File.Delete(mOldCCEFile)
                          ' The files are moved rather than copied, so a processed pair is not
                          ' found again by the next run.
                          File.Move(mDigFile, mOldDigFile)
                          File.Move(mCPOFile, mOldCpoFile)
                          If File.Exists(mCCEFile) Then File.Move(mCCEFile, mOldCCEFile)
                          ' Insert runs only after the files are archived, so an exception from
                          ' Insert reaches the handler with mFilePath already pointing at the
                          ' archive folder.
                          Me.Insert(mNewData)
                        End If
                      End If
                    Else
                      Throw New Exception(String.Format("No encontré la tabla de detalle."))
                    End If
                  End If
                Catch ex As Exception
                  If Not mStreamMaestra Is Nothing Then
                    mStreamMaestra.Close()
                    mStreamMaestra.Dispose()
                  End If
                  If Not mStreamDetalle Is Nothing Then
                    mStreamDetalle.Close()
                    mStreamDetalle.Dispose()
                  End If
                  If Not mStreamCCE Is Nothing Then
                    mStreamCCE.Close()
                    mStreamCCE.Dispose()
                  End If
                  Dim mErrMsg As String = "ErrorImportacion:" & mFile.Name & ":" & ex.Message
                  ex = New CoreException(ex.Message, mErrMsg)
                  Call CoreException.CoreException_MoverArchivosImportacion_AError(mFile.Name, mFilePath)
                  Call CoreException.CoreException_EnviarCorreoError(String.Concat("ErrorImportacion:", mFile.Name), "")
                  SetNewMensaje(mErrMsg)
                End Try
              Next mFileName
            End If

          Else
            Throw New Exception(String.Format("Debe indicar el directorio de entrada de la interface."))
          End If
        Else
          Throw New Exception(String.Format("Debe completar la configuración de la interface."))
        End If
      Catch ex As Exception
        Dim mMessage As String
        mMessage = String.Format("CLS_FilesGenericDAO.ImportDocuments: {0}", ex.Message)
        Console.WriteLine(mMessage)
        Throw New Exception(mMessage)
      End Try
    End Sub
    ''' <summary>
    ''' Normalizes both paths with Path.GetFullPath and strips trailing separators. It then accepts
    ''' the target only if it equals the base or starts with the base plus a separator, ignoring
    ''' case. For base 'C:\arch', 'C:\arch\A' passes, while 'C:\arch2\A' and 'C:\arch\..\x' fail.
    ''' </summary>
    Private Function IsInsideFolder(ByVal basePath As String, ByVal targetPath As String) As Boolean
      Dim mBase As String = Path.GetFullPath(basePath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
      Dim mTarget As String = Path.GetFullPath(targetPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
      Return String.Equals(mTarget, mBase, StringComparison.OrdinalIgnoreCase) OrElse
        mTarget.StartsWith(mBase & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Reads the rest of the stream and splits it on '|'; returns Nothing when the stream is
    ''' Nothing.
    ''' </summary>
    Private Function SplitDataIntoStrings(ByVal mFile As StreamReader) As String()
      Dim sData As String
      Dim mRegs() As String = Nothing

      If Not mFile Is Nothing Then
        sData = mFile.ReadToEnd
        If Not sData Is Nothing Then
          mRegs = sData.Split("|")
        End If
      End If
      SplitDataIntoStrings = mRegs
    End Function

    Private m_conv As DataTable
    ''' <summary>
    ''' The constructor fills this with an empty table of three string columns; the shown import
    ''' code does not read it.
    ''' </summary>
    Public Property ConversionTable As DataTable
      Get
        Return m_conv
      End Get
      Set(ByVal value As DataTable)
        m_conv = value
      End Set
    End Property
  End Class

End Namespace
