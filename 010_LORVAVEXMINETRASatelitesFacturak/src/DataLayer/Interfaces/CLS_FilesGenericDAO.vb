' Imports invoice and payment layout files from the input directory set in gSystemConfig into the
' interface tables. ImportDocuments first lists the .dig header files. Each header needs a .cpo
' detail file of the same name and may have a .com file. The value in field 1 of the '|'-split
' header chooses one of three field layouts (3.3, 4.0, or an older one where field 1 is the
' voucher type). The header is built into one CLS_InterfaseGenericOperationInfo with its detail
' lines, the files are moved into a dated folder per series, and Insert is called. Only when no
' .dig file exists does it read .pag files, where each H line collects the D lines after it before
' InsertPago runs. Failures are caught per file: in Facturak_To_Terra mode the header is read
' again, mapped to a result code through the VerificarCamposObligatorios functions and written by
' CreateFileCodTerra, then the files go to an error folder, a mail is sent and SetNewMensaje
' records the text.
Imports System.IO
Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.ImportInterfase.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Namespace DataLayer.Interfaces

    ''' <summary>
    ''' Holds no state of its own beyond what the base class keeps, such as ConnectionString. Each
    ''' import reads the global gSystemConfig for directories, encoding, feedback mode, branch
    ''' prefix and client message, so that global must be filled before any public method is called.
    ''' </summary>
    Public Class CLS_FilesGenericDAO : Inherits CLS_GenericSQLInterfaseDAO

#Region "Constructor"

        ''' <summary>
        ''' The connection string given here becomes ConnectionString. GetNC, GetCatalogoSeries and
        ''' the payment control-number check use it. GetSeriesTerra and GetCompanyEmisorRfc ignore
        ''' it and read global connection strings instead.
        ''' </summary>
        Public Sub New(SQLConnString As String)
            MyBase.New(SQLConnString)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Processes every matching file in the input directory in one pass and keeps going after a
        ''' failed file. ListRFcsInterface is optional, but in Facturak_To_Terra mode the emitter
        ''' check calls FindAll on it, so callers in that mode must pass a list. In other modes it
        ''' is never read. The method returns nothing, and its only results are table inserts, moved
        ''' files, .RES files and messages.
        ''' </summary>
        Public Overridable Sub ImportDocuments(Optional ListRFcsInterface As List(Of CLS_ConfiguracionInfo) = Nothing)
            ' Errors that are not caught per file (missing configuration, an unreadable directory,
            ' a failure inside a per-file error handler) reach the outer catch. There the method
            ' name is added to the message and the exception is thrown again, which stops the
            ' files not yet handled.
            Try
                ' Without gSystemConfig nothing is read, and the exception thrown at the end of
                ' the method asks for the interface configuration to be completed.
                If gSystemConfig IsNot Nothing Then
                    'leer los archivos cpo y verificar el directorio donde se estan moviendo los archivos
                    If Not String.IsNullOrEmpty(gSystemConfig.InputDirectory) Then
                        ' One header object per .dig file; it is replaced for each file before any
                        ' field is assigned, so values never carry over from the previous file.
                        Dim objDoc As CLS_InterfaseGenericOperationInfo
                        'buscar los archivos DIG si no hay, buscar pags

                        Dim dtSerieT As DataTable

                        ' The interface configuration is reloaded on every call. Its InterfaseType
                        ' decides whether the emitter RFC comes from the file (MultiEmpresa) or
                        ' from the company record.
                        Dim objConfig As New CLS_ConfiguracionInfo
                        Dim objConfiguracionBAL As New CLS_ConfiguracionBAL
                        ' The instance created on the line above is discarded; only the loaded
                        ' configuration is used.
                        objConfig = objConfiguracionBAL.LoadConfiguracionInterfase

                        ' The company record is used only by the 4.0 layout, as the fallback when
                        ' the header leaves the business name empty.
                        Dim companyBAL As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
                        Dim companyInfo = companyBAL.GetCompaniaInfo()

                        ' The general configuration supplies the fallback RegimenFiscal for 4.0
                        ' headers whose field 7 is empty.
                        Dim GeneralconfigBAL As New BusinessLayer.CLS_GeneralConfigBAL
                        Dim generalinfo As New CLS_GeneralConfigInfo
                        generalinfo = GeneralconfigBAL.LoadGeneralConfiguracion

                        ' Target folder of the last file that got far enough to have one computed.
                        ' The error mover receives it, so a file that fails before its own folder
                        ' is known is handed the previous file's folder, or an empty string if it
                        ' is the first file.
                        Dim PreviousFolder = ""
                        ' Directory.GetFiles with a three-letter extension pattern also returns
                        ' names whose extension only starts with dig, such as .digx. The exact
                        ' extension check inside the loop filters those out.
                        Dim Files() As String = Directory.GetFiles(gSystemConfig.InputDirectory, "*.dig")


                        ' Series resolved from the series table in Facturak_To_Terra mode and
                        ' written into the .RES file on error. It is declared outside the loop, so
                        ' a file that fails before its lookup reports the series of the file
                        ' before it.
                        Dim SerieFact As String = ""
                        ' Payment files are handled only in the Else branch. A run that finds even
                        ' one .dig file processes headers only, and .pag files wait for a later
                        ' run with no .dig files.
                        If Files IsNot Nothing AndAlso Files.Length > 0 Then
                            ' The series table is loaded once per run and only in
                            ' Facturak_To_Terra mode. In other modes dtSerieT stays unassigned and
                            ' the series comes straight from the header.
                            If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then
                                dtSerieT = GetSeriesTerra()

                            End If
                            'Si hay archivos DIG los leemos y los insertamos.
                            For Each itm In Files

                                ' The three readers start as Nothing so the catch block can close
                                ' whichever ones were opened before the failure.
                                Dim Fi As New FileInfo(itm)
                                Dim StreamFile As StreamReader = Nothing
                                Dim StreamDetFile As StreamReader = Nothing
                                Dim StreamCEFile As StreamReader = Nothing
                                ' Path of the header file that the Facturak_To_Terra error handler
                                ' reads again. It holds the input path until the header is moved,
                                ' then the moved path.
                                Dim filedig As String = ""

                                ' Per-file handler: any exception from here to the Insert sends
                                ' this one file to error handling, and the loop goes on with the
                                ' next file.
                                Try

                                    ' A case-insensitive compare accepts .DIG and .dig alike.
                                    ' Other extensions returned by the wildcard are skipped with
                                    ' no error and no move.
                                    If String.Compare(Fi.Extension, ".dig", True) = 0 Then
                                        Dim fileNameDigComplete As String = Fi.FullName
                                        ' Replace swaps the extension text inside the full path.
                                        ' For example, C:\in\FAC_1.dig gives C:\in\FAC_1.cpo for
                                        ' the details and C:\in\FAC_1.com for the foreign-trade
                                        ' data.
                                        Dim fileNameDetComplete As String = Replace(Fi.FullName, Fi.Extension, ".cpo")
                                        Dim fileNameDetComplete2 As String = Replace(Fi.FullName, Fi.Extension, ".com")
                                        ' Recorded before any reading, so the error handler has a
                                        ' path even when opening the readers fails.
                                        filedig = fileNameDigComplete
                                        ' The header and the detail file must both exist.
                                        ' Otherwise the Else branch throws "No encontré la tabla
                                        ' de detalle." and the file goes through error handling.
                                        ' The .com file is optional.
                                        If File.Exists(fileNameDigComplete) AndAlso File.Exists(fileNameDetComplete) Then
                                            ' Header and detail use the encoding chosen in
                                            ' configuration, through GetEncodingType.
                                            StreamFile = New StreamReader(fileNameDigComplete, GetEncodingType(gSystemConfig.Encoding))
                                            StreamDetFile = New StreamReader(fileNameDetComplete, GetEncodingType(gSystemConfig.Encoding))
                                            If File.Exists(fileNameDetComplete2) Then
                                                ' The .com file is always read with
                                                ' Encoding.Default, whatever encoding is configured
                                                ' for the other two files.
                                                StreamCEFile = New StreamReader(fileNameDetComplete2, System.Text.Encoding.Default)

                                            End If

                                            ' Always true, since the reader was just created. The
                                            ' whole parsing block sits inside this check.
                                            If StreamFile IsNot Nothing Then
                                                ' The whole header is read as one string and split
                                                ' only on '|', so line breaks are not separators. A
                                                ' second line would merge into the fields of the
                                                ' first.
                                                Dim strstream = StreamFile.ReadToEnd()  ' getting string from readetextline
                                                Dim strdetstream As String ' getting string from readtoend
                                                Dim digLineas As String()
                                                ' Number of header lines that hold data. It is
                                                ' filled only in Facturak_To_Terra mode and stays 0
                                                ' otherwise, so the more-than-one-record checks can
                                                ' fire only in that mode.
                                                Dim lineNumDig = 0
                                                'CONTEO DE REGISTROS PARA HEADER PARA SABER COUNT 
                                                If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then
                                                    ' A second reader is needed because StreamFile has
                                                    ' already been read to the end. It is closed right
                                                    ' after counting so it does not hold the file open
                                                    ' during the later move.
                                                    Dim streamreaderdig = New StreamReader(fileNameDigComplete, GetEncodingType(gSystemConfig.Encoding))
                                                    Dim Linedig As String
                                                    While Not streamreaderdig.EndOfStream
                                                        Linedig = streamreaderdig.ReadLine()
                                                        ' A line counts only when it is neither empty nor
                                                        ' exactly one space. A header followed by a blank
                                                        ' line counts as 1, but a header plus another data
                                                        ' line counts as 2 and later fails with code 025.
                                                        If Not String.IsNullOrEmpty(Linedig) And Linedig <> " " Then
                                                            lineNumDig = lineNumDig + 1
                                                        End If
                                                    End While
                                                    If streamreaderdig IsNot Nothing Then
                                                        streamreaderdig.Close()
                                                        streamreaderdig.Dispose()
                                                    End If
                                                End If


                                                If strstream IsNot Nothing Then


                                                    ' The layout starts with '|', so piece 0 is empty
                                                    ' and field n sits at index n. For example,
                                                    ' "|3.3|X|I|..." gives digLineas(1) = "3.3" and
                                                    ' digLineas(3) = "I". A header with no '|' has only
                                                    ' piece 0, and reading digLineas(1) throws.
                                                    digLineas = strstream.Split("|"c) ' <--- Using this to Generate the Order information 

                                                    ' A fresh object per file; the branches below fill
                                                    ' it according to the version field.
                                                    objDoc = New CLS_InterfaseGenericOperationInfo

                                                    ' Field 1 chooses the layout: "3.3" uses these
                                                    ' positions. Any other non-empty value except "4.0"
                                                    ' is read as the older layout, where field 1 is the
                                                    ' voucher type. "4.0" has its own longer layout. An
                                                    ' empty field 1 matches no branch and leaves the
                                                    ' object unfilled.
                                                    If digLineas(1) = "3.3" Then


                                                        'llenamos el objeto objDoc

                                                        objDoc.RfcEmisor = IIf(objConfig.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.MultiEmpresa, GetStringValue(digLineas, 2), GetCompanyEmisorRfc())
                                                        ' The emitter RFC set above comes from field 2 only
                                                        ' in MultiEmpresa mode; otherwise it is the company
                                                        ' record's RFC. IIf evaluates both arguments, so
                                                        ' GetCompanyEmisorRfc runs for every 3.3 header in
                                                        ' either mode.
                                                        objDoc.Version = GetStringValue(digLineas, 1)
                                                        ' Field 3 is the voucher type. The numeric folio
                                                        ' follows in field 4, and the Facturak_To_Terra
                                                        ' error handler reads the same position for the .RES
                                                        ' file.
                                                        objDoc.TipoComprobante.Descripcion = GetStringValue(digLineas, 3)
                                                        'Se toma el Numero de Documento Numerico
                                                        objDoc.FolioNumber = GetDecimalValue(digLineas, 4)
                                                        'Se toma la serie
                                                        If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then
                                                            ' In Facturak_To_Terra mode a header file must hold
                                                            ' a single record. The exception text is matched
                                                            ' word for word by the catch block to produce code
                                                            ' 025, so it must not change.
                                                            If lineNumDig > 1 Then
                                                                Throw New Exception("Error se encontro mas de un registro en el Layout de encabezado.")
                                                            End If

                                                            ' The emitter RFC and series checks run only when
                                                            ' the series table returned rows. An empty or
                                                            ' missing table leaves the series empty instead of
                                                            ' failing.
                                                            If dtSerieT IsNot Nothing AndAlso dtSerieT.Rows.Count > 0 Then
                                                                'Comprobamos que este en nuestra lista de RFCs que podemos timbrar
                                                                Dim objInfoRfcconfig = ListRFcsInterface.FindAll(Function(no) no.RfcCompany = objDoc.RfcEmisor)
                                                                ' List.FindAll returns an empty list rather than
                                                                ' Nothing, so Count = 0 is the test that matters. An
                                                                ' emitter missing from the allowed list throws the
                                                                ' text mapped to code 028.
                                                                If objInfoRfcconfig Is Nothing Or objInfoRfcconfig.Count = 0 Then
                                                                    Throw New Exception("Error en RFC Emisor del Layout.")
                                                                End If
                                                                'Buscar serie para factura
                                                                Dim TipoDoc As String = Fi.Name.Split("_"c)(0)
                                                                ' The document type is the file name up to the first
                                                                ' underscore, so FAC_000123.dig gives FAC. The first
                                                                ' row whose RFC_Emisor and TipoDocumento match
                                                                ' supplies the series. Both values go into the
                                                                ' Select filter text as they are.
                                                                Dim rowSeries() As DataRow = dtSerieT.Select(String.Format("RFC_Emisor='{0}' and TipoDocumento='{1}'", objDoc.RfcEmisor, TipoDoc))
                                                                If rowSeries.Count > 0 Then
                                                                    ' The series is kept in both objDoc and SerieFact,
                                                                    ' so the error handler can report it even if the
                                                                    ' file fails after this point.
                                                                    objDoc.FolioSerie = rowSeries(0)("Serie").ToString
                                                                    SerieFact = rowSeries(0)("Serie").ToString
                                                                Else
                                                                    ' A type with no row for this emitter is not an
                                                                    ' error; the document is imported with an empty
                                                                    ' series.
                                                                    objDoc.FolioSerie = ""
                                                                    SerieFact = ""
                                                                End If
                                                            Else
                                                                ' The same empty series as the no-match case, used
                                                                ' when the series table is empty or was not loaded.
                                                                objDoc.FolioSerie = ""
                                                                SerieFact = ""
                                                            End If
                                                        Else
                                                            ' Outside Facturak_To_Terra mode the series is taken
                                                            ' from field 5, the same field that names the
                                                            ' destination folder for 3.3 files.
                                                            objDoc.FolioSerie = GetStringValue(digLineas, 5)
                                                        End If

                                                        ' Branch id comes from field 6. Convert.ToInt32
                                                        ' rounds a decimal half to even, so 2.5 becomes 2
                                                        ' and 3.5 becomes 4. Field 7 is not read in this
                                                        ' layout.
                                                        objDoc.Sucursal.Id = Convert.ToInt32(GetDecimalValue(digLineas, 6))
                                                        ' Payment form, terms, method, discount reason and
                                                        ' currency come from fields 8 to 12 in order.
                                                        objDoc.FormaPago = GetStringValue(digLineas, 8)
                                                        objDoc.CondicionesPago = GetStringValue(digLineas, 9)
                                                        objDoc.MetodoPago = GetStringValue(digLineas, 10)
                                                        objDoc.MotivoDescuento = GetStringValue(digLineas, 11)
                                                        objDoc.Moneda = GetStringValue(digLineas, 12)
                                                        ' In Facturak_To_Terra mode the exchange rate is
                                                        ' checked against the currency. Other modes use the
                                                        ' looser rule in the Else branch.
                                                        If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then

                                                            ' For MXN a rate of 0 becomes 1, so "MXN" with 0
                                                            ' gives Paridad 1, and "MXN" with 17.5 keeps 17.5.
                                                            If GetStringValue(digLineas, 12) = "MXN" Then
                                                                objDoc.Paridad = IIf(GetDecimalValue(digLineas, 13) = 0, 1, GetDecimalValue(digLineas, 13))
                                                            Else
                                                                ' A foreign currency with a missing or zero rate is
                                                                ' rejected. For example, "USD" with 0 throws.
                                                                If GetDecimalValue(digLineas, 13) = 0 Then
                                                                    ' This text is matched in the catch block to report
                                                                    ' code 033, so the wording must stay exactly as it
                                                                    ' is.
                                                                    Throw New Exception("Error en el TipoCambio de la factura.")
                                                                End If
                                                                objDoc.Paridad = GetDecimalValue(digLineas, 13)
                                                            End If
                                                        Else
                                                            ' Outside Facturak_To_Terra mode only MXN with a
                                                            ' zero rate is changed, to 1. A foreign currency
                                                            ' with 0 keeps 0. The And here evaluates both sides.
                                                            objDoc.Paridad = IIf(GetStringValue(digLineas, 12) = "MXN" And GetDecimalValue(digLineas, 13) = 0, 1, GetDecimalValue(digLineas, 13))
                                                        End If
                                                        ' Control, order and delivery numbers come from
                                                        ' fields 14 to 16. The related-CFDI relation type
                                                        ' and UUID follow in 17 and 18.
                                                        objDoc.NumeroControl = GetStringValue(digLineas, 14)
                                                        objDoc.NumeroOrden = GetStringValue(digLineas, 15)
                                                        objDoc.NumeroRemision = GetStringValue(digLineas, 16)
                                                        objDoc.TipoRelacionCFDIRelacionado = GetStringValue(digLineas, 17)
                                                        objDoc.UUIDCFDIRelacionado = GetStringValue(digLineas, 18)

                                                        'Receptor
                                                        objDoc.Receptor.ClaveCliente = GetStringValue(digLineas, 19)
                                                        ' The receiver block runs in order through fields 19
                                                        ' to 33: customer key, RFC, trade name, business
                                                        ' name, address parts and email.
                                                        objDoc.Receptor.Rfc = GetStringValue(digLineas, 20)
                                                        objDoc.Receptor.NombreComercial = GetStringValue(digLineas, 21)
                                                        objDoc.Receptor.RazonSocial = GetStringValue(digLineas, 22)
                                                        objDoc.Receptor.DomicilioFical.Calle = GetStringValue(digLineas, 23)
                                                        objDoc.Receptor.DomicilioFical.noExterior = GetStringValue(digLineas, 24)
                                                        objDoc.Receptor.DomicilioFical.noInterior = GetStringValue(digLineas, 25)
                                                        objDoc.Receptor.DomicilioFical.Referencia = GetStringValue(digLineas, 26)
                                                        objDoc.Receptor.DomicilioFical.Colonia = GetStringValue(digLineas, 27)
                                                        objDoc.Receptor.DomicilioFical.Localidad = GetStringValue(digLineas, 28)
                                                        objDoc.Receptor.DomicilioFical.Municipio = GetStringValue(digLineas, 29)
                                                        objDoc.Receptor.DomicilioFical.Estado = GetStringValue(digLineas, 30)
                                                        objDoc.Receptor.DomicilioFical.Pais = GetStringValue(digLineas, 31)
                                                        objDoc.Receptor.DomicilioFical.CodigoPostal = GetStringValue(digLineas, 32)
                                                        objDoc.Receptor.Email = GetStringValue(digLineas, 33)

                                                        'EntregarA
                                                        objDoc.EntregarA.NombreComercial = GetStringValue(digLineas, 34)
                                                        ' The deliver-to block uses fields 34 to 38 and
                                                        ' carries only names, street, state and country.
                                                        objDoc.EntregarA.RazonSocial = GetStringValue(digLineas, 35)
                                                        objDoc.EntregarA.DomicilioFical.Calle = GetStringValue(digLineas, 36)
                                                        objDoc.EntregarA.DomicilioFical.Estado = GetStringValue(digLineas, 37)
                                                        objDoc.EntregarA.DomicilioFical.Pais = GetStringValue(digLineas, 38)

                                                        ' Tax residence, foreign tax id and CFDI use are
                                                        ' fields 39 to 41.
                                                        objDoc.ResidenciaFiscal = GetStringValue(digLineas, 39)
                                                        objDoc.NumRegIdTrib = GetStringValue(digLineas, 40)
                                                        objDoc.UsoCFDI = GetStringValue(digLineas, 41)
                                                        ' Amounts in fields 42 to 53 are read as decimals in
                                                        ' this fixed order: subtotal, discount, IEPS, ISH,
                                                        ' withholdings, VAT rate and amount, then total.
                                                        objDoc.Subtotal = GetDecimalValue(digLineas, 42)
                                                        objDoc.DescuentoPorciento = GetDecimalValue(digLineas, 43)
                                                        objDoc.DescuentoImporte = GetDecimalValue(digLineas, 44)
                                                        objDoc.IepsPorciento = GetDecimalValue(digLineas, 45)
                                                        objDoc.IepsImporte = GetDecimalValue(digLineas, 46)
                                                        ' These ISH values can be overwritten later by
                                                        ' ExtraNumerico1 and 2 when the branch prefix is
                                                        ' HOTEL.
                                                        objDoc.ISHPorciento = GetDecimalValue(digLineas, 47)
                                                        objDoc.ISHImporte = GetDecimalValue(digLineas, 48)
                                                        objDoc.IvaRetenido = GetDecimalValue(digLineas, 49)
                                                        objDoc.IsrRetenido = GetDecimalValue(digLineas, 50)

                                                        objDoc.TasaIva = GetDecimalValue(digLineas, 51)
                                                        objDoc.TotalIva = GetDecimalValue(digLineas, 52)
                                                        objDoc.TotalImporte = GetDecimalValue(digLineas, 53)

                                                        ' Status is field 54, free-text observations are
                                                        ' fields 55 to 64, and numeric extras are fields 65
                                                        ' to 74.
                                                        objDoc.Estatus = GetStringValue(digLineas, 54)
                                                        objDoc.Observaciones1 = GetStringValue(digLineas, 55)
                                                        objDoc.Observaciones2 = GetStringValue(digLineas, 56)
                                                        objDoc.Observaciones3 = GetStringValue(digLineas, 57)
                                                        objDoc.Observaciones4 = GetStringValue(digLineas, 58)
                                                        objDoc.Observaciones5 = GetStringValue(digLineas, 59)
                                                        objDoc.Observaciones6 = GetStringValue(digLineas, 60)
                                                        objDoc.Observaciones7 = GetStringValue(digLineas, 61)
                                                        objDoc.Observaciones8 = GetStringValue(digLineas, 62)
                                                        objDoc.Observaciones9 = GetStringValue(digLineas, 63)
                                                        objDoc.Observaciones10 = GetStringValue(digLineas, 64)
                                                        objDoc.ExtraNumerico1 = GetDecimalValue(digLineas, 65)
                                                        objDoc.ExtraNumerico2 = GetDecimalValue(digLineas, 66)
                                                        objDoc.ExtraNumerico3 = GetDecimalValue(digLineas, 67)
                                                        objDoc.ExtraNumerico4 = GetDecimalValue(digLineas, 68)
                                                        objDoc.ExtraNumerico5 = GetDecimalValue(digLineas, 69)
                                                        objDoc.ExtraNumerico6 = GetDecimalValue(digLineas, 70)
                                                        objDoc.ExtraNumerico7 = GetDecimalValue(digLineas, 71)
                                                        objDoc.ExtraNumerico8 = GetDecimalValue(digLineas, 72)
                                                        objDoc.ExtraNumerico9 = GetDecimalValue(digLineas, 73)
                                                        objDoc.ExtraNumerico10 = GetDecimalValue(digLineas, 74)
                                                        ' Editable only when field 75 is exactly 1; any
                                                        ' other number, including 2, gives False.
                                                        objDoc.esEditable = IIf(GetDecimalValue(digLineas, 75) = 1, True, False)
                                                        objDoc.NumCtaPago = GetStringValue(digLineas, 76)

                                                        ' Serie, folio and amount of the original fiscal
                                                        ' document come from fields 77 to 79, with its date
                                                        ' in field 80.
                                                        objDoc.SerieFolioFiscalOriginal = GetStringValue(digLineas, 77)
                                                        objDoc.FolioFiscalOriginal = GetStringValue(digLineas, 78)
                                                        objDoc.MontoFolioFiscalOriginal = GetDecimalValue(digLineas, 79)
                                                        ' An empty date or "0" stores the fixed value parsed
                                                        ' by CDate from "01/01/01" as the date of the
                                                        ' original fiscal folio.
                                                        If GetStringValue(digLineas, 80) = "" OrElse GetStringValue(digLineas, 80) = "0" Then
                                                            objDoc.FechaFolioFiscalOriginal = CDate("01/01/01")
                                                        Else
                                                            ' When the global license serial equals this
                                                            ' literal, the field 80 date is parsed with CDate
                                                            ' and must fall within the last 72 hours. With any
                                                            ' other serial it is parsed by
                                                            ' CLS_DateTime.ParseExact with no age limit.
                                                            If LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseSerial = "XXXX-XXXX-XXXX-0000" Then
                                                                Dim date_ As Date = Date.Now
                                                                Dim hours As Double = -72
                                                                ' The cutoff is now minus 72 hours. CompareTo is
                                                                ' negative when the cutoff is earlier than the
                                                                ' document date, which means the document is recent
                                                                ' enough. For example, at 10:00 on day 4 a document
                                                                ' dated 11:00 on day 1 passes, while one dated 09:00
                                                                ' on day 1 fails.
                                                                Dim compare As Integer = date_.AddHours(hours).CompareTo(CDate(GetStringValue(digLineas, 80)))

                                                                If compare < 0 Then
                                                                    objDoc.FechaFolioFiscalOriginal = CDate(GetStringValue(digLineas, 80))
                                                                Else
                                                                    ' This text has no special entry in the catch block,
                                                                    ' so in Facturak_To_Terra mode it ends up under code
                                                                    ' 005, 006 or 013.
                                                                    Throw New Exception("La factura no se puede timbrar porque han pasado más de 72 horas después de su emisión.")
                                                                End If
                                                            Else
                                                                ' The text of field 80 is handed to the library
                                                                ' parser unchanged. A value it cannot read throws
                                                                ' and fails the file.
                                                                objDoc.FechaFolioFiscalOriginal = LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.ParseExact(GetStringValue(digLineas, 80))
                                                            End If

                                                        End If
                                                        ' Field 81 is kept as text. Field 82 is not read in
                                                        ' this layout.
                                                        objDoc.MontoCFDisRelacionados = GetStringValue(digLineas, 81)

                                                        ' The source file name stays with the record, so
                                                        ' imported rows can be traced back to their .dig
                                                        ' file.
                                                        objDoc.FacturakFileNameTXT = Fi.Name
                                                        ' With the HOTEL branch prefix, the hotel tax values
                                                        ' come from the first two numeric extras and replace
                                                        ' fields 47 and 48.
                                                        If gSystemConfig.SucursalPrefix = "HOTEL" Then
                                                            objDoc.ISHPorciento = objDoc.ExtraNumerico1
                                                            objDoc.ISHImporte = objDoc.ExtraNumerico2
                                                        End If

                                                        ' For this one emitter and receiver pair,
                                                        ' observations 2 and 4 are taken as six characters
                                                        ' and rewritten in reverse pairs with "20" in front,
                                                        ' so "AABBCC" becomes "20CC-BB-AA". A value shorter
                                                        ' than six characters makes Substring throw and
                                                        ' fails the file.
                                                        If objDoc.RfcEmisor = "EMI010101AB1" AndAlso objDoc.Receptor.Rfc = "REC020202CD2" Then
                                                            objDoc.Observaciones2 = String.Format("20{0}-{1}-{2}", objDoc.Observaciones2.Substring(4, 2), objDoc.Observaciones2.Substring(2, 2), objDoc.Observaciones2.Substring(0, 2))
                                                            objDoc.Observaciones4 = String.Format("20{0}-{1}-{2}", objDoc.Observaciones4.Substring(4, 2), objDoc.Observaciones4.Substring(2, 2), objDoc.Observaciones4.Substring(0, 2))
                                                        End If

                                                        ' The configured client message is added to
                                                        ' observation 3 after a space, so an empty
                                                        ' observation becomes " message".
                                                        If Not String.IsNullOrEmpty(gSystemConfig.MessageToClient) Then
                                                            objDoc.Observaciones3 &= " " & gSystemConfig.MessageToClient
                                                        End If
                                                        ' IDCliente (field 83) and local taxes (field 84)
                                                        ' are optional. Length greater than n means index n
                                                        ' exists, so a header that ends at field 82 still
                                                        ' loads.
                                                        If digLineas.Length > 83 Then
                                                            objDoc.IDCliente = Convert.ToInt32(GetDecimalValue(digLineas, 83))
                                                        End If
                                                        If digLineas.Length > 84 Then
                                                            objDoc.ImpuestosLocales = GetStringValue(digLineas, 84)
                                                        End If

                                                        ' Each line of the .cpo file is one detail line.
                                                        ' Lines are read one at a time, unlike the header,
                                                        ' which is read whole.
                                                        While Not StreamDetFile.EndOfStream

                                                            strdetstream = StreamDetFile.ReadLine ' getting string from readetextline
                                                            Dim detLineas() As String = Split(strdetstream, "|")

                                                            ' Only non-blank lines that begin with '|' become
                                                            ' details. Other lines are skipped without error, so
                                                            ' a line missing its leading bar is lost without any
                                                            ' message.
                                                            If detLineas IsNot Nothing AndAlso strdetstream.Trim <> String.Empty AndAlso strdetstream.Substring(0, 1) = "|" Then

                                                                Dim strdet As CLS_OperacionDetalleInfo = New CLS_OperacionDetalleInfo

                                                                ' As in the header, piece 0 is the empty text before
                                                                ' the leading bar. Piece 1 is not read, and the
                                                                ' fields start at product key 2, quantity 3 and unit
                                                                ' key 4.
                                                                strdet.ClaveProdServ = GetStringValue(detLineas, 2)
                                                                strdet.Cantidad = GetDecimalValue(detLineas, 3)
                                                                strdet.ClaveUnidad = GetStringValue(detLineas, 4)
                                                                ' A numeric unit name is replaced: "3" becomes "NO
                                                                ' APLICA", while "PIEZA" is kept as it is.
                                                                strdet.Unidades = IIf(IsNumeric(GetStringValue(detLineas, 5)), "NO APLICA", GetStringValue(detLineas, 5))
                                                                strdet.Identificacion = GetStringValue(detLineas, 6)
                                                                strdet.Codigo = GetStringValue(detLineas, 7)
                                                                strdet.Descripcion = GetStringValue(detLineas, 8)
                                                                ' Unit value is field 9. Discount, VAT and IEPS
                                                                ' percent and amount pairs follow in fields 10 to
                                                                ' 15.
                                                                strdet.ValorUnitario = GetDecimalValue(detLineas, 9)

                                                                strdet.DescuentoPorciento = GetDecimalValue(detLineas, 10)
                                                                strdet.DescuentoImporte = GetDecimalValue(detLineas, 11)
                                                                strdet.IvaPorciento = GetDecimalValue(detLineas, 12)
                                                                strdet.IvaImporte = GetDecimalValue(detLineas, 13)
                                                                strdet.IepsPorcentaje = GetDecimalValue(detLineas, 14)
                                                                strdet.IepsImporte = GetDecimalValue(detLineas, 15)

                                                                ' Line amount is field 16. The VAT and ISR
                                                                ' withholding percent and amount pairs follow in
                                                                ' fields 17 to 20.
                                                                strdet.Importe = GetDecimalValue(detLineas, 16)
                                                                strdet.IVARetPorcentaje = GetDecimalValue(detLineas, 17)
                                                                strdet.IVARetImporte = GetDecimalValue(detLineas, 18)
                                                                strdet.ISRRetPorcentaje = GetDecimalValue(detLineas, 19)
                                                                strdet.ISRRetImporte = GetDecimalValue(detLineas, 20)

                                                                ' A customs entry number, date or office of "0" is
                                                                ' stored as empty text, so senders can put 0 where
                                                                ' there is no customs data.
                                                                strdet.Pedimento = IIf(String.Compare(GetStringValue(detLineas, 21), "0", True) = 0, "", GetStringValue(detLineas, 21))
                                                                strdet.FhaPedimento = IIf(String.Compare(GetStringValue(detLineas, 22), "0", True) = 0, "", GetStringValue(detLineas, 22))
                                                                strdet.AduanaPedimento = IIf(String.Compare(GetStringValue(detLineas, 23), "0", True) = 0, "", GetStringValue(detLineas, 23))
                                                                ' Line observations 1 to 10 are fields 24 to 33, and
                                                                ' numeric extras 1 to 10 are fields 34 to 43.
                                                                strdet.Observaciones = GetStringValue(detLineas, 24)
                                                                strdet.Observaciones2 = GetStringValue(detLineas, 25)
                                                                strdet.Observaciones3 = GetStringValue(detLineas, 26)
                                                                strdet.Observaciones4 = GetStringValue(detLineas, 27)
                                                                strdet.Observaciones5 = GetStringValue(detLineas, 28)
                                                                strdet.Observaciones6 = GetStringValue(detLineas, 29)
                                                                strdet.Observaciones7 = GetStringValue(detLineas, 30)
                                                                strdet.Observaciones8 = GetStringValue(detLineas, 31)
                                                                strdet.Observaciones9 = GetStringValue(detLineas, 32)
                                                                strdet.Observaciones10 = GetStringValue(detLineas, 33)
                                                                strdet.ExtraNumerico1 = GetDecimalValue(detLineas, 34)
                                                                strdet.ExtraNumerico2 = GetDecimalValue(detLineas, 35)
                                                                strdet.ExtraNumerico3 = GetDecimalValue(detLineas, 36)
                                                                strdet.ExtraNumerico4 = GetDecimalValue(detLineas, 37)
                                                                strdet.ExtraNumerico5 = GetDecimalValue(detLineas, 38)
                                                                strdet.ExtraNumerico6 = GetDecimalValue(detLineas, 39)
                                                                strdet.ExtraNumerico7 = GetDecimalValue(detLineas, 40)
                                                                strdet.ExtraNumerico8 = GetDecimalValue(detLineas, 41)
                                                                strdet.ExtraNumerico9 = GetDecimalValue(detLineas, 42)
                                                                strdet.ExtraNumerico10 = GetDecimalValue(detLineas, 43)
                                                                ' Each exclusion flag is True only when its field
                                                                ' equals 1, so 0, empty and 2 all give False.
                                                                strdet.ExcluirDelCFD = IIf(GetDecimalValue(detLineas, 44) = 1, True, False)
                                                                strdet.ExcluirDeImpresion = IIf(GetDecimalValue(detLineas, 45) = 1, True, False)

                                                                ' Property account (field 46) is optional and read
                                                                ' only when the line has more than 46 pieces.
                                                                If detLineas.Length > 46 Then
                                                                    strdet.CuentaPredial = GetStringValue(detLineas, 46)
                                                                End If

                                                                ' Details are added in file order, so the order of
                                                                ' lines in the .cpo is kept in the record.
                                                                objDoc.Detalle.Add(strdet)
                                                            End If


                                                        End While

                                                    ElseIf Not String.IsNullOrEmpty(digLineas(1)) AndAlso digLineas(1) <> "4.0" Then

                                                        ' In this older layout the emitter is always the
                                                        ' company record's RFC, the Version property is not
                                                        ' set, and field 1 is the voucher type instead of a
                                                        ' version.
                                                        With objDoc
                                                            .RfcEmisor = GetCompanyEmisorRfc()
                                                            .TipoComprobante.Descripcion = GetStringValue(digLineas, 1)
                                                            .FolioNumber = GetDecimalValue(digLineas, 2)
                                                            ' The series here is field 3, which is also the
                                                            ' folder name chosen for every non-3.3 file when the
                                                            ' files are moved.
                                                            .FolioSerie = GetStringValue(digLineas, 3)
                                                            ' Branch id is field 4; field 5 is not read in this
                                                            ' layout.
                                                            .Sucursal.Id = Convert.ToInt32(GetDecimalValue(digLineas, 4))
                                                            .FormaPago = GetStringValue(digLineas, 6)
                                                            .CondicionesPago = GetStringValue(digLineas, 7)
                                                            .MetodoPago = GetStringValue(digLineas, 8)
                                                            .MotivoDescuento = GetStringValue(digLineas, 9)
                                                            .Moneda = GetStringValue(digLineas, 10)
                                                            ' The exchange rate is taken as it is: no MXN
                                                            ' default, and no check in Facturak_To_Terra mode.
                                                            ' The series-table lookup and emitter check do not
                                                            ' run for this layout either.
                                                            .Paridad = GetDecimalValue(digLineas, 11)
                                                            .NumeroControl = GetStringValue(digLineas, 12)
                                                            .NumeroOrden = GetStringValue(digLineas, 13)
                                                            .NumeroRemision = GetStringValue(digLineas, 14)
                                                            'Receptor
                                                            .Receptor.ClaveCliente = GetStringValue(digLineas, 15)
                                                            ' Receiver fields run in order through 15 to 29, in
                                                            ' the same sequence as the 3.3 layout.
                                                            .Receptor.Rfc = GetStringValue(digLineas, 16)
                                                            .Receptor.NombreComercial = GetStringValue(digLineas, 17)
                                                            .Receptor.RazonSocial = GetStringValue(digLineas, 18)
                                                            .Receptor.DomicilioFical.Calle = GetStringValue(digLineas, 19)
                                                            .Receptor.DomicilioFical.noExterior = GetStringValue(digLineas, 20)
                                                            .Receptor.DomicilioFical.noInterior = GetStringValue(digLineas, 21)
                                                            .Receptor.DomicilioFical.Referencia = GetStringValue(digLineas, 22)
                                                            .Receptor.DomicilioFical.Colonia = GetStringValue(digLineas, 23)
                                                            .Receptor.DomicilioFical.Localidad = GetStringValue(digLineas, 24)
                                                            .Receptor.DomicilioFical.Municipio = GetStringValue(digLineas, 25)
                                                            .Receptor.DomicilioFical.Estado = GetStringValue(digLineas, 26)
                                                            .Receptor.DomicilioFical.Pais = GetStringValue(digLineas, 27)
                                                            .Receptor.DomicilioFical.CodigoPostal = GetStringValue(digLineas, 28)
                                                            .Receptor.Email = GetStringValue(digLineas, 29)
                                                            'EntregarA
                                                            .EntregarA.NombreComercial = GetStringValue(digLineas, 30)
                                                            ' Deliver-to has no country field in this layout;
                                                            ' its block ends with the state at field 33.
                                                            .EntregarA.RazonSocial = GetStringValue(digLineas, 31)
                                                            .EntregarA.DomicilioFical.Calle = GetStringValue(digLineas, 32)
                                                            .EntregarA.DomicilioFical.Estado = GetStringValue(digLineas, 33)

                                                            ' Amounts are fields 34 to 41. This older order has
                                                            ' no IEPS in the fixed part, and the ISH values
                                                            ' start at 0.
                                                            .Subtotal = GetDecimalValue(digLineas, 34)
                                                            .DescuentoPorciento = GetDecimalValue(digLineas, 35)
                                                            .DescuentoImporte = GetDecimalValue(digLineas, 36)
                                                            .IvaRetenido = GetDecimalValue(digLineas, 37)
                                                            .IsrRetenido = GetDecimalValue(digLineas, 38)
                                                            .TasaIva = GetDecimalValue(digLineas, 39)
                                                            .TotalIva = GetDecimalValue(digLineas, 40)
                                                            ' ISH is reset here, then replaced by fields 56 and
                                                            ' 57 if present, then by the HOTEL override. The
                                                            ' last of these wins.
                                                            .ISHPorciento = 0
                                                            .ISHImporte = 0

                                                            .TotalImporte = GetDecimalValue(digLineas, 41)

                                                            ' Status is field 42, observations 1 to 5 are fields
                                                            ' 43 to 47, and numeric extras 1 to 5 are fields 48
                                                            ' to 52.
                                                            .Estatus = GetStringValue(digLineas, 42)
                                                            .Observaciones1 = GetStringValue(digLineas, 43)
                                                            .Observaciones2 = GetStringValue(digLineas, 44)
                                                            .Observaciones3 = GetStringValue(digLineas, 45)
                                                            .Observaciones4 = GetStringValue(digLineas, 46)
                                                            .Observaciones5 = GetStringValue(digLineas, 47)

                                                            .ExtraNumerico1 = GetDecimalValue(digLineas, 48)
                                                            .ExtraNumerico2 = GetDecimalValue(digLineas, 49)
                                                            .ExtraNumerico3 = GetDecimalValue(digLineas, 50)
                                                            .ExtraNumerico4 = GetDecimalValue(digLineas, 51)
                                                            .ExtraNumerico5 = GetDecimalValue(digLineas, 52)
                                                            ' From field 53 on, every field is optional and
                                                            ' guarded by a length check, so shorter files keep
                                                            ' default values. For example, a 54-piece header
                                                            ' reads esEditable from index 53 and nothing after
                                                            ' it.
                                                            If digLineas.Length > 53 Then
                                                                .esEditable = IIf(GetDecimalValue(digLineas, 53) = 1, True, False)
                                                            End If
                                                            If digLineas.Length > 54 Then
                                                                .IepsPorciento = GetDecimalValue(digLineas, 54)
                                                            End If
                                                            If digLineas.Length > 55 Then
                                                                .IepsImporte = GetDecimalValue(digLineas, 55)
                                                            End If
                                                            If digLineas.Length > 56 Then
                                                                .ISHPorciento = GetDecimalValue(digLineas, 56)
                                                            End If
                                                            If digLineas.Length > 57 Then
                                                                .ISHImporte = GetDecimalValue(digLineas, 57)
                                                            End If

                                                            .FacturakFileNameTXT = Fi.Name

                                                            If digLineas.Length > 58 Then
                                                                .NumCtaPago = GetStringValue(digLineas, 58)
                                                            End If
                                                            If digLineas.Length > 59 Then
                                                                .SerieFolioFiscalOriginal = GetStringValue(digLineas, 59)
                                                            End If
                                                            If digLineas.Length > 60 Then
                                                                .FolioFiscalOriginal = GetStringValue(digLineas, 60)
                                                            End If
                                                            If digLineas.Length > 61 Then
                                                                .MontoFolioFiscalOriginal = GetDecimalValue(digLineas, 61)
                                                            End If
                                                            ' The original folio date is parsed only when the
                                                            ' field exists and is not empty. This layout has no
                                                            ' 72-hour rule.
                                                            If digLineas.Length > 62 AndAlso Not String.IsNullOrEmpty(GetStringValue(digLineas, 62)) Then
                                                                .FechaFolioFiscalOriginal = LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.ParseExact(GetStringValue(digLineas, 62))
                                                            End If

                                                            If digLineas.Length > 63 Then
                                                                ' Observations 6 to 10 (fields 63 to 67) and extras
                                                                ' 6 to 10 (fields 68 to 72) come after the
                                                                ' original-folio block here, not next to their
                                                                ' lower-numbered partners.
                                                                .Observaciones6 = GetStringValue(digLineas, 63)
                                                            End If

                                                            If digLineas.Length > 64 Then
                                                                .Observaciones7 = GetStringValue(digLineas, 64)
                                                            End If

                                                            If digLineas.Length > 65 Then
                                                                .Observaciones8 = GetStringValue(digLineas, 65)
                                                            End If

                                                            If digLineas.Length > 66 Then
                                                                .Observaciones9 = GetStringValue(digLineas, 66)
                                                            End If

                                                            If digLineas.Length > 67 Then
                                                                .Observaciones10 = GetStringValue(digLineas, 67)
                                                            End If


                                                            If digLineas.Length > 68 Then
                                                                .ExtraNumerico6 = GetDecimalValue(digLineas, 68)
                                                            End If
                                                            If digLineas.Length > 69 Then
                                                                .ExtraNumerico7 = GetDecimalValue(digLineas, 69)
                                                            End If
                                                            If digLineas.Length > 70 Then
                                                                .ExtraNumerico8 = GetDecimalValue(digLineas, 70)
                                                            End If
                                                            If digLineas.Length > 71 Then
                                                                .ExtraNumerico9 = GetDecimalValue(digLineas, 71)
                                                            End If
                                                            If digLineas.Length > 72 Then
                                                                .ExtraNumerico10 = GetDecimalValue(digLineas, 72)
                                                            End If
                                                            If digLineas.Length > 73 Then
                                                                ' Field 73 is read as a decimal into PDFFile; it
                                                                ' exists only in this layout.
                                                                .PDFFile = GetDecimalValue(digLineas, 73)
                                                            End If

                                                            ' The HOTEL override runs after the optional ISH
                                                            ' fields, so with that prefix ExtraNumerico1 and 2
                                                            ' win over fields 56 and 57.
                                                            If gSystemConfig.SucursalPrefix = "HOTEL" Then
                                                                .ISHPorciento = .ExtraNumerico1
                                                                .ISHImporte = .ExtraNumerico2
                                                            End If
                                                        End With

                                                        ' Older detail lines start with quantity at field 2.
                                                        ' They have no product or unit key, and they use the
                                                        ' same leading-bar rule as the other layouts.
                                                        While Not StreamDetFile.EndOfStream

                                                            strdetstream = StreamDetFile.ReadLine ' getting string from readetextline
                                                            Dim detLineas() As String = Split(strdetstream, "|")

                                                            If detLineas IsNot Nothing AndAlso strdetstream.Trim <> String.Empty AndAlso strdetstream.Substring(0, 1) = "|" Then

                                                                Dim strdet As CLS_OperacionDetalleInfo = New CLS_OperacionDetalleInfo
                                                                With strdet
                                                                    .Cantidad = GetDecimalValue(detLineas, 2)
                                                                    ' Same unit rule as the other layouts: a numeric
                                                                    ' unit becomes "NO APLICA".
                                                                    .Unidades = IIf(IsNumeric(GetStringValue(detLineas, 3)), "NO APLICA", GetStringValue(detLineas, 3))
                                                                    .Identificacion = GetStringValue(detLineas, 4)
                                                                    .Codigo = GetStringValue(detLineas, 5)
                                                                    .Descripcion = GetStringValue(detLineas, 6)
                                                                    ' Unit value, discount, VAT and line amount are
                                                                    ' fields 7 to 12, and the first observation is field
                                                                    ' 13.
                                                                    .ValorUnitario = GetDecimalValue(detLineas, 7)
                                                                    .DescuentoPorciento = GetDecimalValue(detLineas, 8)
                                                                    .DescuentoImporte = GetDecimalValue(detLineas, 9)
                                                                    .IvaPorciento = GetDecimalValue(detLineas, 10)
                                                                    .IvaImporte = GetDecimalValue(detLineas, 11)
                                                                    .Importe = GetDecimalValue(detLineas, 12)
                                                                    .Observaciones = GetStringValue(detLineas, 13)
                                                                    ' Everything from field 14 on is optional, guarded
                                                                    ' by length, so detail lines from shorter versions
                                                                    ' of this layout still load.
                                                                    If detLineas.Length > 14 Then
                                                                        ' Unlike the 3.3 and 4.0 detail layouts, a customs
                                                                        ' value of "0" is stored as "0" here, not as empty
                                                                        ' text.
                                                                        .Pedimento = GetStringValue(detLineas, 14)
                                                                    End If
                                                                    If detLineas.Length > 15 Then
                                                                        .FhaPedimento = GetStringValue(detLineas, 15)
                                                                    End If
                                                                    If detLineas.Length > 16 Then
                                                                        .AduanaPedimento = GetStringValue(detLineas, 16)
                                                                    End If
                                                                    If detLineas.Length > 17 Then
                                                                        .IepsPorcentaje = GetDecimalValue(detLineas, 17)
                                                                    End If
                                                                    If detLineas.Length > 18 Then
                                                                        .IepsImporte = GetDecimalValue(detLineas, 18)
                                                                    End If
                                                                    If detLineas.Length > 19 Then
                                                                        .Observaciones2 = GetStringValue(detLineas, 19)
                                                                    End If

                                                                    If detLineas.Length > 20 Then
                                                                        .Observaciones3 = GetStringValue(detLineas, 20)
                                                                    End If
                                                                    If detLineas.Length > 21 Then
                                                                        .Observaciones4 = GetStringValue(detLineas, 21)
                                                                    End If
                                                                    If detLineas.Length > 22 Then
                                                                        .Observaciones5 = GetStringValue(detLineas, 22)
                                                                    End If
                                                                    If detLineas.Length > 23 Then
                                                                        .ExtraNumerico1 = GetDecimalValue(detLineas, 23)
                                                                    End If
                                                                    If detLineas.Length > 24 Then
                                                                        .ExtraNumerico2 = GetDecimalValue(detLineas, 24)
                                                                    End If
                                                                    If detLineas.Length > 25 Then
                                                                        .ExtraNumerico3 = GetDecimalValue(detLineas, 25)
                                                                    End If
                                                                    If detLineas.Length > 26 Then
                                                                        .ExtraNumerico4 = GetDecimalValue(detLineas, 26)
                                                                    End If
                                                                    If detLineas.Length > 27 Then
                                                                        .ExtraNumerico5 = GetDecimalValue(detLineas, 27)
                                                                    End If
                                                                    If detLineas.Length > 28 Then
                                                                        ' Convert.ToBoolean makes any non-zero value True,
                                                                        ' so 2 excludes the line here, while the 3.3 and 4.0
                                                                        ' layouts need exactly 1.
                                                                        .ExcluirDelCFD = Convert.ToBoolean(GetDecimalValue(detLineas, 28))
                                                                    End If
                                                                    If detLineas.Length > 29 Then
                                                                        .ExcluirDeImpresion = Convert.ToBoolean(GetDecimalValue(detLineas, 29))
                                                                    End If

                                                                    If detLineas.Length > 30 Then
                                                                        .Observaciones6 = GetStringValue(detLineas, 30)
                                                                    End If
                                                                    If detLineas.Length > 31 Then
                                                                        .Observaciones7 = GetStringValue(detLineas, 31)
                                                                    End If

                                                                    If detLineas.Length > 32 Then
                                                                        .Observaciones8 = GetStringValue(detLineas, 32)
                                                                    End If
                                                                    If detLineas.Length > 33 Then
                                                                        .Observaciones9 = GetStringValue(detLineas, 33)
                                                                    End If
                                                                    If detLineas.Length > 34 Then
                                                                        .Observaciones10 = GetStringValue(detLineas, 34)
                                                                    End If

                                                                    If detLineas.Length > 35 Then
                                                                        .ExtraNumerico6 = GetDecimalValue(detLineas, 35)
                                                                    End If
                                                                    If detLineas.Length > 36 Then
                                                                        .ExtraNumerico7 = GetDecimalValue(detLineas, 36)
                                                                    End If
                                                                    If detLineas.Length > 37 Then
                                                                        .ExtraNumerico8 = GetDecimalValue(detLineas, 37)
                                                                    End If
                                                                    If detLineas.Length > 38 Then
                                                                        .ExtraNumerico9 = GetDecimalValue(detLineas, 38)
                                                                    End If
                                                                    If detLineas.Length > 39 Then
                                                                        .ExtraNumerico10 = GetDecimalValue(detLineas, 39)
                                                                    End If
                                                                End With
                                                                ' Older details are appended in file order, just
                                                                ' like the other layouts.
                                                                objDoc.Detalle.Add(strdet)
                                                            End If


                                                        End While
                                                    ElseIf digLineas(1) = "4.0" Then
                                                        ' A 4.0 header must split into at least 88 pieces,
                                                        ' or the file is rejected before any field is read.
                                                        ' Fields from 88 on are still read by position
                                                        ' without their own length checks.
                                                        If digLineas.Length < 88 Then
                                                            Throw New Exception("No se tiene la cantidad de datos necesarios separados por |")
                                                        End If

                                                        'llenamos el objeto objDoc
                                                        With objDoc
                                                            ' Several 4.0 fields pass True as a third argument
                                                            ' to GetStringValue or GetDecimalValue, the same
                                                            ' fields that VerificarCamposObligatorios lists for
                                                            ' the 3.3 layout, such as version, RFC, currency,
                                                            ' postal code and totals.
                                                            .Version = GetStringValue(digLineas, 1, True)
                                                            ' Emitter RFC is field 5 in MultiEmpresa mode;
                                                            ' otherwise it is the company record's RFC.
                                                            .RfcEmisor = If(objConfig.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.MultiEmpresa, GetStringValue(digLineas, 5, True), GetCompanyEmisorRfc())
                                                            ' Field 25, read below as the customer key, decides
                                                            ' how periodicity, months and year (fields 2 to 4)
                                                            ' are read. When it is XAXX010101000 they are read
                                                            ' with True. Otherwise they are read with False, and
                                                            ' an empty year becomes Nothing.
                                                            If GetStringValue(digLineas, 25) = "XAXX010101000" Then
                                                                .Periodicidad = GetStringValue(digLineas, 2, True)
                                                                .Meses = GetStringValue(digLineas, 3, True)
                                                                .AnioSAT = GetStringValue(digLineas, 4, True)
                                                            Else
                                                                .Periodicidad = GetStringValue(digLineas, 2, False)
                                                                .Meses = GetStringValue(digLineas, 3, False)
                                                                .AnioSAT = If(String.IsNullOrEmpty(GetStringValue(digLineas, 4, False)), Nothing, GetStringValue(digLineas, 4, False))
                                                            End If

                                                            ' An empty business name or tax regime in the header
                                                            ' falls back to the company record or the general
                                                            ' configuration. A value that is present is used
                                                            ' instead.
                                                            .RazonSocial = If(String.IsNullOrEmpty(GetStringValue(digLineas, 6)), companyInfo.RazonSocial, GetStringValue(digLineas, 6, True))
                                                            .RegimenFiscal = If(String.IsNullOrEmpty(GetStringValue(digLineas, 7)), generalinfo.RegimenFiscal, GetStringValue(digLineas, 7, True))

                                                            ' Field 8 is read as it is. Voucher type is field 9
                                                            ' and the numeric folio field 10.
                                                            .FacAtrAdquirente = GetStringValue(digLineas, 8)
                                                            .TipoComprobante.Descripcion = GetStringValue(digLineas, 9, True)
                                                            .FolioNumber = GetDecimalValue(digLineas, 10)

                                                            'si es terra
                                                            If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then
                                                                ' The Facturak_To_Terra checks match the 3.3 branch:
                                                                ' a single header record, the emitter in the allowed
                                                                ' list, and the series looked up by the file-name
                                                                ' prefix. The two copies have to change together.
                                                                If lineNumDig > 1 Then
                                                                    Throw New Exception("Error se encontro mas de un registro en el Layout de encabezado.")
                                                                End If
                                                                ' If the series table is empty or not loaded, the
                                                                ' series is left empty, the same as in the 3.3
                                                                ' branch.
                                                                If dtSerieT IsNot Nothing AndAlso dtSerieT.Rows.Count > 0 Then
                                                                    'Comprobamos que este en nuestra lista de RFCs que podemos timbrar
                                                                    Dim objInfoRfcconfig = ListRFcsInterface.FindAll(Function(no) no.RfcCompany = objDoc.RfcEmisor)
                                                                    ' An emitter missing from the allowed list throws
                                                                    ' the text that the catch block maps to code 028.
                                                                    If objInfoRfcconfig Is Nothing Or objInfoRfcconfig.Count = 0 Then
                                                                        Throw New Exception("Error en RFC Emisor del Layout.")
                                                                    End If
                                                                    'Buscar serie para factura
                                                                    Dim TipoDoc As String = Fi.Name.Split("_"c)(0)
                                                                    ' The first row matching this emitter and the
                                                                    ' file-name prefix before the first underscore
                                                                    ' supplies the series.
                                                                    Dim rowSeries() As DataRow = dtSerieT.Select(String.Format("RFC_Emisor='{0}' and TipoDocumento='{1}'", objDoc.RfcEmisor, TipoDoc))
                                                                    If rowSeries.Count > 0 Then
                                                                        objDoc.FolioSerie = rowSeries(0)("Serie").ToString
                                                                        SerieFact = rowSeries(0)("Serie").ToString
                                                                    Else
                                                                        objDoc.FolioSerie = ""
                                                                        SerieFact = ""
                                                                    End If
                                                                Else
                                                                    objDoc.FolioSerie = ""
                                                                    SerieFact = ""
                                                                End If
                                                            Else
                                                                ' Outside Facturak_To_Terra mode the series comes
                                                                ' from field 11.
                                                                objDoc.FolioSerie = GetStringValue(digLineas, 11, True)
                                                            End If
                                                            ' Branch id is field 12, rounded half to even by
                                                            ' Convert.ToInt32. Field 13 is not read.
                                                            .Sucursal.Id = Convert.ToInt32(GetDecimalValue(digLineas, 12))
                                                            ' Payment form, terms, method and discount reason
                                                            ' are fields 14 to 17, and currency is field 18.
                                                            .FormaPago = GetStringValue(digLineas, 14)
                                                            .CondicionesPago = GetStringValue(digLineas, 15)
                                                            .MetodoPago = GetStringValue(digLineas, 16)
                                                            .MotivoDescuento = GetStringValue(digLineas, 17)
                                                            .Moneda = GetStringValue(digLineas, 18, True)

                                                            'si es terra
                                                            If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then
                                                                ' The same rate rule as the 3.3 layout, on fields 18
                                                                ' and 19: MXN with 0 becomes 1, and a foreign
                                                                ' currency with 0 throws the code 033 text.
                                                                If GetStringValue(digLineas, 18) = "MXN" Then
                                                                    .Paridad = IIf(GetDecimalValue(digLineas, 19) = 0, 1, GetDecimalValue(digLineas, 19))
                                                                Else
                                                                    If GetDecimalValue(digLineas, 19) = 0 Then
                                                                        Throw New Exception("Error en el TipoCambio de la factura.")
                                                                    End If
                                                                    .Paridad = GetDecimalValue(digLineas, 19)
                                                                End If
                                                            Else
                                                                ' Outside Facturak_To_Terra mode only MXN with 0
                                                                ' becomes 1; a foreign rate of 0 is kept.
                                                                .Paridad = IIf(GetStringValue(digLineas, 18) = "MXN" And GetDecimalValue(digLineas, 19) = 0, 1, GetDecimalValue(digLineas, 19))
                                                            End If
                                                            ' Control, order and delivery numbers are fields 20
                                                            ' to 22, and the related CFDI relation type and UUID
                                                            ' are 23 and 24.
                                                            .NumeroControl = GetStringValue(digLineas, 20, True)
                                                            .NumeroOrden = GetStringValue(digLineas, 21)
                                                            .NumeroRemision = GetStringValue(digLineas, 22)
                                                            .TipoRelacionCFDIRelacionado = GetStringValue(digLineas, 23)
                                                            .UUIDCFDIRelacionado = GetStringValue(digLineas, 24)
                                                            'Receptor
                                                            .Receptor.ClaveCliente = GetStringValue(digLineas, 25)
                                                            ' Receiver RFC is field 26, one place after the
                                                            ' customer key that also chose how fields 2 to 4 are
                                                            ' read.
                                                            .Receptor.Rfc = GetStringValue(digLineas, 26, True)
                                                            .Receptor.NombreComercial = GetStringValue(digLineas, 27)
                                                            .Receptor.RazonSocial = GetStringValue(digLineas, 28)
                                                            ' The receiver tax regime (field 29) is stored both
                                                            ' on the document and on its receiver, and the
                                                            ' address follows in fields 30 to 39.
                                                            .RegimenFiscalReceptor = GetStringValue(digLineas, 29)
                                                            .Receptor.RegimenFiscalReceptor = GetStringValue(digLineas, 29)
                                                            .Receptor.DomicilioFical.Calle = GetStringValue(digLineas, 30)
                                                            .Receptor.DomicilioFical.noExterior = GetStringValue(digLineas, 31)
                                                            .Receptor.DomicilioFical.noInterior = GetStringValue(digLineas, 32)
                                                            .Receptor.DomicilioFical.Referencia = GetStringValue(digLineas, 33)
                                                            .Receptor.DomicilioFical.Colonia = GetStringValue(digLineas, 34)
                                                            .Receptor.DomicilioFical.Localidad = GetStringValue(digLineas, 35)
                                                            .Receptor.DomicilioFical.Municipio = GetStringValue(digLineas, 36)
                                                            .Receptor.DomicilioFical.Estado = GetStringValue(digLineas, 37)
                                                            .Receptor.DomicilioFical.Pais = GetStringValue(digLineas, 38)
                                                            .Receptor.DomicilioFical.CodigoPostal = GetStringValue(digLineas, 39, True)
                                                            .Receptor.Email = GetStringValue(digLineas, 40)

                                                            ' Field 46 is stored as the receiver's tax residence
                                                            ' here and again as the document's tax residence a
                                                            ' few lines below.
                                                            .Receptor.ResidenciaFiscal = GetStringValue(digLineas, 46)

                                                            'EntregarA
                                                            .EntregarA.NombreComercial = GetStringValue(digLineas, 41)
                                                            ' Deliver-to names, street, state and country are
                                                            ' fields 41 to 45.
                                                            .EntregarA.RazonSocial = GetStringValue(digLineas, 42)
                                                            .EntregarA.DomicilioFical.Calle = GetStringValue(digLineas, 43)
                                                            .EntregarA.DomicilioFical.Estado = GetStringValue(digLineas, 44)
                                                            .EntregarA.DomicilioFical.Pais = GetStringValue(digLineas, 45)
                                                            .ResidenciaFiscal = GetStringValue(digLineas, 46)

                                                            ' Foreign tax id is field 47, CFDI use field 48, and
                                                            ' the amounts run in order through fields 49 to 60.
                                                            .NumRegIdTrib = GetStringValue(digLineas, 47)
                                                            .UsoCFDI = GetStringValue(digLineas, 48, True)
                                                            .Subtotal = GetDecimalValue(digLineas, 49, True)
                                                            .DescuentoPorciento = GetDecimalValue(digLineas, 50)
                                                            .DescuentoImporte = GetDecimalValue(digLineas, 51)
                                                            .IepsPorciento = GetDecimalValue(digLineas, 52)
                                                            .IepsImporte = GetDecimalValue(digLineas, 53)
                                                            .IvaRetenido = GetDecimalValue(digLineas, 54)
                                                            .IsrRetenido = GetDecimalValue(digLineas, 55)
                                                            .ISHPorciento = GetDecimalValue(digLineas, 56)
                                                            .ISHImporte = GetDecimalValue(digLineas, 57)

                                                            .TasaIva = GetDecimalValue(digLineas, 58)
                                                            .TotalIva = GetDecimalValue(digLineas, 59)
                                                            .TotalImporte = GetDecimalValue(digLineas, 60, True)

                                                            ' The cancellation reason and substitute folio
                                                            ' (fields 62 and 63) come right after status and
                                                            ' exist only in this layout.
                                                            .Estatus = GetStringValue(digLineas, 61)
                                                            .MotivoCancelacion = GetStringValue(digLineas, 62)
                                                            .FolioSustitucion = GetStringValue(digLineas, 63)
                                                            ' Observations 1 to 10 are fields 64 to 73, and
                                                            ' numeric extras 1 to 10 are fields 74 to 83.
                                                            .Observaciones1 = GetStringValue(digLineas, 64)
                                                            .Observaciones2 = GetStringValue(digLineas, 65)
                                                            .Observaciones3 = GetStringValue(digLineas, 66)
                                                            .Observaciones4 = GetStringValue(digLineas, 67)
                                                            .Observaciones5 = GetStringValue(digLineas, 68)
                                                            .Observaciones6 = GetStringValue(digLineas, 69)
                                                            .Observaciones7 = GetStringValue(digLineas, 70)
                                                            .Observaciones8 = GetStringValue(digLineas, 71)
                                                            .Observaciones9 = GetStringValue(digLineas, 72)
                                                            .Observaciones10 = GetStringValue(digLineas, 73)

                                                            .ExtraNumerico1 = GetDecimalValue(digLineas, 74)
                                                            .ExtraNumerico2 = GetDecimalValue(digLineas, 75)
                                                            .ExtraNumerico3 = GetDecimalValue(digLineas, 76)
                                                            .ExtraNumerico4 = GetDecimalValue(digLineas, 77)
                                                            .ExtraNumerico5 = GetDecimalValue(digLineas, 78)
                                                            .ExtraNumerico6 = GetDecimalValue(digLineas, 79)
                                                            .ExtraNumerico7 = GetDecimalValue(digLineas, 80)
                                                            .ExtraNumerico8 = GetDecimalValue(digLineas, 81)
                                                            .ExtraNumerico9 = GetDecimalValue(digLineas, 82)
                                                            .ExtraNumerico10 = GetDecimalValue(digLineas, 83)

                                                            ' Editable only when field 84 equals exactly 1.
                                                            .esEditable = IIf(GetDecimalValue(digLineas, 84) = 1, True, False)

                                                            ' Payment account and the original fiscal folio
                                                            ' serie, folio and amount are fields 85 to 88.
                                                            .NumCtaPago = GetStringValue(digLineas, 85)
                                                            .SerieFolioFiscalOriginal = GetStringValue(digLineas, 86)
                                                            .FolioFiscalOriginal = GetStringValue(digLineas, 87)
                                                            .MontoFolioFiscalOriginal = GetDecimalValue(digLineas, 88)
                                                            ' The same date rules as field 80 of the 3.3 layout,
                                                            ' applied here to field 89, including the 72-hour
                                                            ' limit under the listed license serial.
                                                            If GetStringValue(digLineas, 89) = "" OrElse GetStringValue(digLineas, 89) = "0" Then
                                                                .FechaFolioFiscalOriginal = CDate("01/01/01")
                                                            Else
                                                                If LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseSerial = "XXXX-XXXX-XXXX-0000" Then

                                                                    Dim date_ As Date = Date.Now
                                                                    Dim hours As Double = -72
                                                                    Dim compare As Integer = date_.AddHours(hours).CompareTo(CDate(GetStringValue(digLineas, 89)))
                                                                    If compare < 0 Then
                                                                        .FechaFolioFiscalOriginal = CDate(GetStringValue(digLineas, 89))
                                                                    Else
                                                                        Throw New Exception("La factura no se puede timbrar porque han pasado más de 72 horas después de su emisión.")
                                                                    End If
                                                                Else
                                                                    .FechaFolioFiscalOriginal = LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.ParseExact(GetStringValue(digLineas, 89))
                                                                End If


                                                            End If

                                                            ' Field 91 is kept as text; field 90 is not read.
                                                            .MontoCFDisRelacionados = GetStringValue(digLineas, 91)
                                                            .FacturakFileNameTXT = Fi.Name
                                                            ' The HOTEL override again replaces ISH with the
                                                            ' first two numeric extras, after fields 56 and 57
                                                            ' were read.
                                                            If gSystemConfig.SucursalPrefix = "HOTEL" Then
                                                                .ISHPorciento = .ExtraNumerico1
                                                                .ISHImporte = .ExtraNumerico2
                                                            End If
                                                            ' The same six-character rewrite of observations 2
                                                            ' and 4 as in the 3.3 layout, for the same emitter
                                                            ' and receiver pair.
                                                            If .RfcEmisor = "EMI010101AB1" AndAlso .Receptor.Rfc = "REC020202CD2" Then
                                                                .Observaciones2 = String.Format("20{0}-{1}-{2}", .Observaciones2.Substring(4, 2), .Observaciones2.Substring(2, 2), .Observaciones2.Substring(0, 2))
                                                                .Observaciones4 = String.Format("20{0}-{1}-{2}", .Observaciones4.Substring(4, 2), .Observaciones4.Substring(2, 2), .Observaciones4.Substring(0, 2))
                                                            End If

                                                            If Not String.IsNullOrEmpty(gSystemConfig.MessageToClient) Then
                                                                .Observaciones3 &= " " & gSystemConfig.MessageToClient
                                                            End If
                                                            ' IDCliente and Exportacion (fields 92 and 93) are
                                                            ' read only when there are more than 91 pieces.
                                                            ' Local taxes (field 94) need more than 93 pieces.
                                                            If digLineas.Length > 91 Then
                                                                .IDCliente = Convert.ToInt32(GetDecimalValue(digLineas, 92))
                                                                .Exportacion = GetStringValue(digLineas, 93, True)
                                                            End If

                                                            If digLineas.Length > 93 Then
                                                                .ImpuestosLocales = GetStringValue(digLineas, 94)
                                                            End If

                                                        End With
                                                        ' 4.0 detail lines follow the 3.3 positions up to
                                                        ' the line amount. Then ObjetoImp at field 17 moves
                                                        ' the withholdings to 18 to 21 and the customs data
                                                        ' to 22 to 24.
                                                        While Not StreamDetFile.EndOfStream

                                                            strdetstream = StreamDetFile.ReadLine ' getting string from readetextline
                                                            Dim detLineas() As String = Split(strdetstream, "|")

                                                            If detLineas IsNot Nothing AndAlso strdetstream.Trim <> String.Empty AndAlso strdetstream.Substring(0, 1) = "|" Then

                                                                Dim strdet As CLS_OperacionDetalleInfo = New CLS_OperacionDetalleInfo

                                                                strdet.ClaveProdServ = GetStringValue(detLineas, 2, True)
                                                                strdet.Cantidad = GetDecimalValue(detLineas, 3, True)
                                                                strdet.ClaveUnidad = GetStringValue(detLineas, 4, True)
                                                                strdet.Unidades = IIf(IsNumeric(GetStringValue(detLineas, 5)), "NO APLICA", GetStringValue(detLineas, 5))
                                                                strdet.Identificacion = GetStringValue(detLineas, 6)
                                                                strdet.Codigo = GetStringValue(detLineas, 7)
                                                                strdet.Descripcion = GetStringValue(detLineas, 8, True)
                                                                strdet.ValorUnitario = GetDecimalValue(detLineas, 9, True)
                                                                strdet.DescuentoPorciento = GetDecimalValue(detLineas, 10)
                                                                strdet.DescuentoImporte = GetDecimalValue(detLineas, 11)
                                                                strdet.IvaPorciento = GetDecimalValue(detLineas, 12)
                                                                strdet.IvaImporte = GetDecimalValue(detLineas, 13)
                                                                strdet.IepsPorcentaje = GetDecimalValue(detLineas, 14)
                                                                strdet.IepsImporte = GetDecimalValue(detLineas, 15)
                                                                strdet.Importe = GetDecimalValue(detLineas, 16, True)
                                                                ' ObjetoImp exists only in the 4.0 detail layout;
                                                                ' the other layouts never set it.
                                                                strdet.ObjetoImp = GetStringValue(detLineas, 17, True)
                                                                strdet.IVARetPorcentaje = GetDecimalValue(detLineas, 18)
                                                                strdet.IVARetImporte = GetDecimalValue(detLineas, 19)
                                                                strdet.ISRRetPorcentaje = GetDecimalValue(detLineas, 20)
                                                                strdet.ISRRetImporte = GetDecimalValue(detLineas, 21)

                                                                ' A customs value of "0" becomes empty text, as in
                                                                ' the 3.3 detail layout.
                                                                strdet.Pedimento = IIf(String.Compare(GetStringValue(detLineas, 22), "0", True) = 0, "", GetStringValue(detLineas, 22))
                                                                strdet.FhaPedimento = IIf(String.Compare(GetStringValue(detLineas, 23), "0", True) = 0, "", GetStringValue(detLineas, 23))
                                                                strdet.AduanaPedimento = IIf(String.Compare(GetStringValue(detLineas, 24), "0", True) = 0, "", GetStringValue(detLineas, 24))

                                                                ' Fields 25 to 28 are not read; observations start
                                                                ' at 29 and numeric extras at 39.
                                                                strdet.Observaciones = GetStringValue(detLineas, 29)
                                                                strdet.Observaciones2 = GetStringValue(detLineas, 30)
                                                                strdet.Observaciones3 = GetStringValue(detLineas, 31)
                                                                strdet.Observaciones4 = GetStringValue(detLineas, 32)
                                                                strdet.Observaciones5 = GetStringValue(detLineas, 33)
                                                                strdet.Observaciones6 = GetStringValue(detLineas, 34)
                                                                strdet.Observaciones7 = GetStringValue(detLineas, 35)
                                                                strdet.Observaciones8 = GetStringValue(detLineas, 36)
                                                                strdet.Observaciones9 = GetStringValue(detLineas, 37)
                                                                strdet.Observaciones10 = GetStringValue(detLineas, 38)

                                                                strdet.ExtraNumerico1 = GetDecimalValue(detLineas, 39)
                                                                strdet.ExtraNumerico2 = GetDecimalValue(detLineas, 40)
                                                                strdet.ExtraNumerico3 = GetDecimalValue(detLineas, 41)
                                                                strdet.ExtraNumerico4 = GetDecimalValue(detLineas, 42)
                                                                strdet.ExtraNumerico5 = GetDecimalValue(detLineas, 43)
                                                                strdet.ExtraNumerico6 = GetDecimalValue(detLineas, 44)
                                                                strdet.ExtraNumerico7 = GetDecimalValue(detLineas, 45)
                                                                strdet.ExtraNumerico8 = GetDecimalValue(detLineas, 46)
                                                                strdet.ExtraNumerico9 = GetDecimalValue(detLineas, 47)
                                                                strdet.ExtraNumerico10 = GetDecimalValue(detLineas, 48)
                                                                ' Exclusion flags are fields 49 and 50 and need
                                                                ' exactly 1. Property account is field 51 when
                                                                ' present.
                                                                strdet.ExcluirDelCFD = IIf(GetDecimalValue(detLineas, 49) = 1, True, False)
                                                                strdet.ExcluirDeImpresion = IIf(GetDecimalValue(detLineas, 50) = 1, True, False)

                                                                If detLineas.Length > 50 Then
                                                                    strdet.CuentaPredial = GetStringValue(detLineas, 51)
                                                                End If

                                                                ' 4.0 details are appended in file order.
                                                                objDoc.Detalle.Add(strdet)
                                                            End If


                                                        End While

                                                    End If

                                                    ' ReadToEnd on the first pass uses up the stream, so
                                                    ' the loop body runs once and the whole .com file is
                                                    ' treated as one '|'-separated record.
                                                    If File.Exists(fileNameDetComplete2) Then
                                                        Do Until StreamCEFile.EndOfStream
                                                            strdetstream = StreamCEFile.ReadToEnd ' getting string from readetextline
                                                            Dim detLineas() As String = Split(strdetstream, "|")
                                                            ' The foreign-trade record follows the same rule as
                                                            ' detail lines: it must be non-blank and start with
                                                            ' '|', or it is ignored.
                                                            If detLineas IsNot Nothing AndAlso strdetstream.Trim <> String.Empty AndAlso strdetstream.Substring(0, 1) = "|" Then

                                                                ' The list always holds this single entry and
                                                                ' replaces whatever CCE the document had before.
                                                                Dim listCCE As New List(Of CLS_ComercioExteriorInfo)
                                                                Dim objCCE As New CLS_ComercioExteriorInfo

                                                                With objCCE
                                                                    ' Positions are read directly instead of through
                                                                    ' GetStringValue, so a record with fewer than 53
                                                                    ' pieces throws and fails the whole file, header and
                                                                    ' details included.
                                                                    .Version = detLineas(2).Trim
                                                                    .MotivoTraslado = detLineas(3).Trim
                                                                    .TipoOperacion = detLineas(4).Trim
                                                                    .ClaveDePedimento = detLineas(5).Trim
                                                                    ' An empty origin certificate or subdivision is left
                                                                    ' unset. Any other text must be an integer, or
                                                                    ' Convert.ToInt32 throws.
                                                                    If Not String.IsNullOrEmpty(detLineas(6).Trim) Then
                                                                        .CertificadoOrigen = Convert.ToInt32(detLineas(6).Trim)
                                                                    End If
                                                                    .NumCertificadoOrigen = detLineas(7).Trim
                                                                    .NumeroExportadorConfiable = detLineas(8).Trim
                                                                    .Incoterm = detLineas(9).Trim
                                                                    If Not String.IsNullOrEmpty(detLineas(10).Trim) Then
                                                                        .Subdivision = Convert.ToInt32(detLineas(10).Trim)
                                                                    End If
                                                                    .Observaciones = detLineas(11).Trim
                                                                    ' An empty USD exchange rate or USD total becomes 0.
                                                                    ' Other text is converted with the current culture's
                                                                    ' number format.
                                                                    .TipoCambioUSD = If(Not String.IsNullOrEmpty(detLineas(12).Trim), Convert.ToDecimal(detLineas(12).Trim), 0D)
                                                                    .TotalUSD = If(Not String.IsNullOrEmpty(detLineas(13).Trim), Convert.ToDecimal(detLineas(13).Trim), 0D)

                                                                    ' Emitter CURP and address are fields 14 to 24,
                                                                    ' owner fields 25 and 26, receiver fields 27 to 38,
                                                                    ' and destination fields 39 to 52. Every block is
                                                                    ' built new.
                                                                    .Emisor = New CLS_Emisor
                                                                    .Emisor.Curp = detLineas(14).Trim
                                                                    .Emisor.Domicilio = New CLS_Domicilio
                                                                    .Emisor.Domicilio.Calle = detLineas(15).Trim
                                                                    .Emisor.Domicilio.NumeroExterior = detLineas(16).Trim
                                                                    .Emisor.Domicilio.NumeroInterior = detLineas(17).Trim
                                                                    .Emisor.Domicilio.Colonia = detLineas(18).Trim
                                                                    .Emisor.Domicilio.Localidad = detLineas(19).Trim
                                                                    .Emisor.Domicilio.Referencia = detLineas(20).Trim
                                                                    .Emisor.Domicilio.Municipio = detLineas(21).Trim
                                                                    .Emisor.Domicilio.Estado = detLineas(22).Trim
                                                                    .Emisor.Domicilio.Pais = detLineas(23).Trim
                                                                    .Emisor.Domicilio.CodigoPostal = detLineas(24).Trim

                                                                    .Propietario = New CLS_Propietario
                                                                    .Propietario.NumRegIdTrib = detLineas(25).Trim
                                                                    .Propietario.ResidenciaFiscal = detLineas(26).Trim

                                                                    .Receptor = New CLS_Receptor
                                                                    .Receptor.Curp = detLineas(27).Trim
                                                                    .Receptor.NumRegIdTrib = detLineas(28).Trim
                                                                    .Receptor.Domicilio = New CLS_Domicilio
                                                                    .Receptor.Domicilio.Calle = detLineas(29).Trim
                                                                    .Receptor.Domicilio.NumeroExterior = detLineas(30).Trim
                                                                    .Receptor.Domicilio.NumeroInterior = detLineas(31).Trim
                                                                    .Receptor.Domicilio.Colonia = detLineas(32).Trim
                                                                    .Receptor.Domicilio.Localidad = detLineas(33).Trim
                                                                    .Receptor.Domicilio.Referencia = detLineas(34).Trim
                                                                    .Receptor.Domicilio.Municipio = detLineas(35).Trim
                                                                    .Receptor.Domicilio.Estado = detLineas(36).Trim
                                                                    .Receptor.Domicilio.Pais = detLineas(37).Trim
                                                                    .Receptor.Domicilio.CodigoPostal = detLineas(38).Trim

                                                                    .Destinatario = New CLS_Destinatario
                                                                    .Destinatario.NumRegIdTrib = detLineas(39).Trim
                                                                    .Destinatario.Rfc = detLineas(40).Trim
                                                                    .Destinatario.Curp = detLineas(41).Trim
                                                                    .Destinatario.Nombre = detLineas(42).Trim
                                                                    .Destinatario.Domicilio = New CLS_Domicilio
                                                                    .Destinatario.Domicilio.Calle = detLineas(43).Trim
                                                                    .Destinatario.Domicilio.NumeroExterior = detLineas(44).Trim
                                                                    .Destinatario.Domicilio.NumeroInterior = detLineas(45).Trim
                                                                    .Destinatario.Domicilio.Colonia = detLineas(46).Trim
                                                                    .Destinatario.Domicilio.Localidad = detLineas(47).Trim
                                                                    .Destinatario.Domicilio.Referencia = detLineas(48).Trim
                                                                    .Destinatario.Domicilio.Municipio = detLineas(49).Trim
                                                                    .Destinatario.Domicilio.Estado = detLineas(50).Trim
                                                                    .Destinatario.Domicilio.Pais = detLineas(51).Trim
                                                                    .Destinatario.Domicilio.CodigoPostal = detLineas(52).Trim

                                                                    .Mercancias = New List(Of CLS_Mercancia)

                                                                    ' Merchandise blocks start at piece 55 (pieces 53
                                                                    ' and 54 are not read) and take 12 pieces each, of
                                                                    ' which the first ten are used. The loop only checks
                                                                    ' that piece i exists, so any block it starts must
                                                                    ' have all ten pieces. For example, 67 pieces read
                                                                    ' one block at 55, then stop because 67 is not at
                                                                    ' least 68.
                                                                    Dim i As Integer = 55
                                                                    While detLineas.Count >= (i + 1)
                                                                        Dim objMercancia As New CLS_Mercancia()
                                                                        objMercancia.NoIdentificacion = detLineas(i).Trim
                                                                        objMercancia.FraccionArancelaria = detLineas(i + 1).Trim
                                                                        ' An empty quantity, unit value or dollar value
                                                                        ' becomes 0. Non-empty text is converted when it is
                                                                        ' assigned to the property.
                                                                        objMercancia.CantidadAduana = IIf(Not String.IsNullOrEmpty(detLineas(i + 2).Trim), detLineas(i + 2).Trim, 0)
                                                                        objMercancia.UnidadAduana = detLineas(i + 3).Trim
                                                                        objMercancia.ValorUnitarioAduana = IIf(Not String.IsNullOrEmpty(detLineas(i + 4).Trim), detLineas(i + 4).Trim, 0)
                                                                        objMercancia.ValorDolares = IIf(Not String.IsNullOrEmpty(detLineas(i + 5).Trim), detLineas(i + 5).Trim, 0)

                                                                        ' Each merchandise item gets exactly one specific
                                                                        ' description, built from the four pieces after its
                                                                        ' values.
                                                                        objMercancia.DescripcionesEspecificas = New List(Of CLS_DescripcionEspecifica)
                                                                        Dim objDescripcionEspecifica As New CLS_DescripcionEspecifica
                                                                        objDescripcionEspecifica.Marca = detLineas(i + 6).Trim
                                                                        objDescripcionEspecifica.Modelo = detLineas(i + 7).Trim
                                                                        objDescripcionEspecifica.SubModelo = detLineas(i + 8).Trim
                                                                        objDescripcionEspecifica.NumeroSerie = detLineas(i + 9).Trim
                                                                        objMercancia.DescripcionesEspecificas.Add(objDescripcionEspecifica)


                                                                        .Mercancias.Add(objMercancia)
                                                                        ' Moves to the next block; pieces i+10 and i+11 of
                                                                        ' each block are skipped.
                                                                        i += 12
                                                                    End While

                                                                End With

                                                                listCCE.Add(objCCE)
                                                                objDoc.CCE = listCCE
                                                            End If

                                                        Loop
                                                    End If

                                                    ' All readers are closed before the move because
                                                    ' File.Move cannot move a file while an open handle
                                                    ' blocks it. The counting reader was already closed
                                                    ' earlier.
                                                    StreamFile.Close()
                                                    StreamDetFile.Close()

                                                    If StreamCEFile IsNot Nothing Then
                                                        StreamCEFile.Close()
                                                    End If

                                                    ' Dispose follows Close so the handles are released
                                                    ' before the moves below.
                                                    StreamFile.Dispose()
                                                    StreamDetFile.Dispose()

                                                    If StreamCEFile IsNot Nothing Then
                                                        StreamCEFile.Dispose()
                                                    End If

                                                    ' The dated folder is the mod_path_ result for the
                                                    ' input directory with an underscore and the current
                                                    ' year and month appended, so a new folder starts
                                                    ' each calendar month.
                                                    Dim DatedFolder As String = String.Format("{0}{1}", LORVAVEX.PROCNASA.Funciones.mod_path_(gSystemConfig.InputDirectory), Format(Now, "_yyyyMM"))
                                                    ' 3.3 files are sorted by field 5 and every other
                                                    ' version by field 3. IIf evaluates both choices, so
                                                    ' the header must have at least six pieces whatever
                                                    ' its version.
                                                    Dim SerieFolder As String = IIf(digLineas(1) = "3.3", Path.Combine(DatedFolder, digLineas(5).Trim), Path.Combine(DatedFolder, digLineas(3).Trim))
                                                    ' Path.Combine returns the series text itself when
                                                    ' it is rooted, and ".." parts climb upward, so the
                                                    ' result is checked to stay inside the dated folder.
                                                    ' An empty series resolves to the dated folder
                                                    ' itself and is accepted.
                                                    If Not IsInsideFolder(DatedFolder, SerieFolder) Then
                                                        Throw New Exception("La serie del Layout no es un nombre de carpeta válido.")
                                                    End If
                                                    ' Set before the directory is created, so the error
                                                    ' handler receives this folder for any failure from
                                                    ' here to the end of Insert.
                                                    PreviousFolder = SerieFolder

                                                    If Not Directory.Exists(PreviousFolder) Then
                                                        Directory.CreateDirectory(PreviousFolder)
                                                    End If

                                                    'Get file path in new directory
                                                    Dim digPath As String = Path.Combine(PreviousFolder, Fi.Name)
                                                    ' Moved detail and foreign-trade files get
                                                    ' upper-case extensions, whatever the case of the
                                                    ' input names.
                                                    Dim detPath As String = Path.Combine(PreviousFolder, Replace(Fi.Name, Fi.Extension, ".CPO"))
                                                    Dim comPath As String = Path.Combine(PreviousFolder, Replace(Fi.Name, Fi.Extension, ".COM"))

                                                    'Delete previous file if exsists
                                                    If File.Exists(digPath) Then
                                                        ' An older copy with the same name is deleted
                                                        ' because File.Move throws when the destination
                                                        ' exists. Importing the same file twice in a month
                                                        ' replaces the earlier copy.
                                                        File.Delete(digPath)
                                                    End If

                                                    If File.Exists(detPath) Then
                                                        File.Delete(detPath)
                                                    End If

                                                    If File.Exists(comPath) Then
                                                        File.Delete(comPath)
                                                    End If

                                                    'Move files to new directory
                                                    File.Move(fileNameDigComplete, digPath)
                                                    ' The Terra branch of the catch rereads the header from
                                                    ' where it now is.
                                                    filedig = digPath
                                                    ' The detail file is moved after filedig has been
                                                    ' updated, so if this move fails the error handler
                                                    ' reads the header from its new place.
                                                    File.Move(fileNameDetComplete, detPath)

                                                    ' The foreign-trade file is moved only when it
                                                    ' existed. Insert follows, so a document is inserted
                                                    ' only after all its files are in the series folder.
                                                    If File.Exists(fileNameDetComplete2) Then
                                                        File.Move(fileNameDetComplete2, comPath)
                                                    End If

                                                    'Insertar en la tabla temporal segun el objDoc que llenamos
                                                    Me.Insert(objDoc)

                                                End If
                                            End If
                                        Else
                                            ' Reached when the header exists without its .cpo
                                            ' partner; the header then goes through the same error
                                            ' handling as any parse failure.
                                            Throw New Exception("No encontré la tabla de detalle.")
                                        End If
                                    End If

                                Catch ex As Exception

                                    ' Whichever readers were opened are closed, so the error mover
                                    ' can move the files. Closing a reader that is already closed
                                    ' does nothing.
                                    If StreamFile IsNot Nothing Then
                                        StreamFile.Close()
                                        StreamFile.Dispose()
                                    End If
                                    If StreamDetFile IsNot Nothing Then
                                        StreamDetFile.Close()
                                        StreamDetFile.Dispose()
                                    End If
                                    If StreamCEFile IsNot Nothing Then
                                        StreamCEFile.Close()
                                        StreamCEFile.Dispose()
                                    End If
                                    'terra
                                    If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then
                                        ' In Facturak_To_Terra mode every failed file produces a
                                        ' .RES result file with a code and a description for the
                                        ' caller.
                                        Dim Digvalues As String()
                                        Dim TotalRfcs As Integer = 0
                                        Dim MessageValue As String = ""
                                        Dim CodigoValue As String = ""
                                        Dim DescripcionValue As String = ""
                                        ' The header is read again from filedig, the input path or
                                        ' the moved path. An exception here is not caught per
                                        ' file; it leaves through the outer handler and stops the
                                        ' remaining files.
                                        StreamFile = New StreamReader(filedig, GetEncodingType(gSystemConfig.Encoding))
                                        Digvalues = StreamFile.ReadToEnd().Split("|"c)
                                        ' Despite its name, this is the number of '|' pieces in
                                        ' the header, used to tell a short layout from missing
                                        ' fields.
                                        TotalRfcs = Digvalues.Length
                                        StreamFile.Close()
                                        StreamFile.Dispose()

                                        If ex.Message.Contains("Error en RFC Emisor del Layout.") Then
                                            ' Codes are chosen in order: known exception texts
                                            ' first (028, 026, 025, 033), then fewer than 83
                                            ' pieces gives 005, then empty required fields give
                                            ' 006, and anything else gives 013.
                                            CodigoValue = "028"
                                            DescripcionValue = "Error en RFC Emisor del Layout."
                                            MessageValue = "No se encuentra el RFC emisor en la lista de RFCs configurados en el archivo CompanyInfo.xml"
                                        ElseIf ex.Message.Contains("Error en el TipoRelacion o CFDIsRelacionados relacionado Nota de Crédito.") Then
                                            ' Matched only by exact text; the exception message
                                            ' must hold this wording for code 026 to be reported.
                                            CodigoValue = "026"
                                            DescripcionValue = "Error en el TipoRelacion o CFDIsRelacionados relacionado Nota de Crédito."
                                            MessageValue = "Se encuentra vacio el TipoRelacionn(Posicion 17 )  o CFDIsRelacionados(Posicion 18 )  para la serie de Nota de Crédito"

                                        ElseIf ex.Message.Contains("Error se encontro mas de un registro en el Layout de encabezado.") Then
                                            ' Raised by the single-record checks in both the 3.3
                                            ' and 4.0 branches.
                                            CodigoValue = "025"
                                            DescripcionValue = "Error en numero de registros del Layout encabezado"
                                            MessageValue = "Se encontraron mas de un registro en el encabezado"
                                        ElseIf ex.Message.Contains("Error en el TipoCambio de la factura.") Then
                                            ' Raised by either header layout when a foreign
                                            ' currency has a zero or missing rate.
                                            CodigoValue = "033"
                                            DescripcionValue = "Error en el TipoCambio de la factura."
                                            MessageValue = "Error TipoCambio llego como vacio o cero,en el encabezado del archivo.DIG, para modena extranjera."
                                        ElseIf TotalRfcs < 83 Then
                                            ' For example, a header cut off at 70 pieces gets code
                                            ' 005 whatever the real exception was, as long as its
                                            ' text matched none of the checks above.
                                            CodigoValue = "005"
                                            DescripcionValue = "Error en total de campos del Layout"
                                            MessageValue = "El total de campos no coincide con los campos estandares del Layout."
                                        Else
                                            ' With 83 or more pieces, every position that
                                            ' VerificarCamposObligatorios reads exists, so the
                                            ' check cannot go out of range.
                                            Dim ListErrors = VerificarCamposObligatorios(Digvalues)
                                            If ListErrors IsNot Nothing AndAlso ListErrors.Count > 0 Then
                                                ' The list holds code, description and message in
                                                ' that order, the shape built by
                                                ' VerificarCamposObligatorios.
                                                CodigoValue = ListErrors(0).ToString
                                                DescripcionValue = ListErrors(1).ToString
                                                MessageValue = ListErrors(2).ToString
                                            Else
                                                ' The fallback reports the original exception text.
                                                ' Line breaks are removed so the .RES record stays
                                                ' on one line.
                                                CodigoValue = "013"
                                                DescripcionValue = "Error de Importacion"
                                                MessageValue = ex.Message.Replace(vbCrLf, "").Replace(vbLf, "").Replace(vbCr, "")
                                            End If
                                        End If

                                        ' The folio is piece 4 of the header, read as a decimal
                                        ' and passed on as text. SerieFact is the series resolved
                                        ' for this file, or the one left from an earlier file.
                                        CreateFileCodTerra(Fi.Name, "", SerieFact, GetDecimalValue(Digvalues, 4), CodigoValue, String.Format("{0} ({1})", DescripcionValue, MessageValue))

                                    End If

                                    ' The message has the form ErrorImportacion:FAC_1.dig:text,
                                    ' and SetNewMensaje stores that same string.
                                    Dim DescriptionError As String = String.Format("ErrorImportacion:{0}:{1}", Fi.Name, ex.Message)
                                    ex = New CoreException(ex.Message, DescriptionError)
                                    'Move files to error directory
                                    CoreException.CoreException_MoverArchivosImportacion_AError(Fi.Name, PreviousFolder)
                                    'Send Mail
                                    CoreException.CoreException_EnviarCorreoError(String.Format("ErrorImportacion:{0}", Fi.Name), "")
                                    ' Once the message is stored, the loop continues with the next
                                    ' .dig file.
                                    SetNewMensaje(DescriptionError)
                                End Try
                            Next

                        Else
                            ' Payment files are read only on runs that found no .dig file at all.
                            Dim PagFiles() As String = Directory.GetFiles(gSystemConfig.InputDirectory, "*.pag")
                            ' One DAO serves the whole loop, to check whether each payment control
                            ' number may be used.
                            Dim PagDoctoRelaDaoInterphase As New CLS_RecepcionPagosDAO

                            If PagFiles IsNot Nothing Then
                                If PagFiles.Length > 0 Then
                                    'Si hay archivos PAG los leemos y los insertamos.
                                    For Each itm In PagFiles
                                        ' Number of H records read so far in this file. The D
                                        ' lines collected since the last H are attached to payment
                                        ' countPagos - 1.
                                        Dim countPagos As Integer = 0
                                        Dim fi_ As New FileInfo(itm)
                                        Dim PagfileName As String = ""
                                        Dim PagStreamFile As StreamReader = Nothing
                                        Try

                                            ' Exact extension check, for the same reason as with
                                            ' .dig: the wildcard also returns longer extensions.
                                            If String.Compare(fi_.Extension, ".pag", True) = 0 Then

                                                Dim fileNameDigComplete As String = fi_.FullName
                                                If File.Exists(fileNameDigComplete) Then

                                                    ' PagfileName is set only after the reader opens, so
                                                    ' if opening fails the error handler gets an empty
                                                    ' path.
                                                    PagStreamFile = New StreamReader(fileNameDigComplete, GetEncodingType(gSystemConfig.Encoding))
                                                    PagfileName = fileNameDigComplete
                                                    ' objPagoList collects one entry per H line, while
                                                    ' the second list gathers the D lines of the current
                                                    ' payment until the next H or the end of the file.
                                                    Dim objPagoList As New List(Of CLS_InterphasePago)
                                                    Dim objPagoDetailDoctoRela As New List(Of CLS_InterphaseDoctoRelacionado)

                                                    ' .pag files are read line by line, and each line is
                                                    ' one H or D record.
                                                    While Not PagStreamFile.EndOfStream
                                                        Dim strLine As String = PagStreamFile.ReadLine()

                                                        ' Unlike .dig, a .pag line does not start with '|',
                                                        ' so piece 0 is the record type. For example,
                                                        ' "H|2.0|C1|..." gives type H, version 2.0 and
                                                        ' control number C1.
                                                        Dim strArray As String() = Split(strLine, "|")
                                                        ' Blank lines are skipped. Any type other than H or
                                                        ' D is ignored without error.
                                                        If strArray IsNot Nothing AndAlso strLine.Trim <> String.Empty Then

                                                            Dim objPago As New CLS_InterphasePago
                                                            With objPago
                                                                ' H starts a new payment. Before it is filled, the D
                                                                ' lines gathered for the previous payment are
                                                                ' attached to that payment.
                                                                If strArray(0) = "H" Then
                                                                    ' In Facturak_To_Terra mode the emitter (field 4 in
                                                                    ' MultiEmpresa mode, the company RFC otherwise) must
                                                                    ' be in the allowed list, or the code 028 text is
                                                                    ' thrown.
                                                                    If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then
                                                                        'Comprobamos que este en nuestra lista de RFCs que podemos timbrar
                                                                        Dim objInfoRfcconfig = ListRFcsInterface.FindAll(Function(no) no.RfcCompany = If(objConfig.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.MultiEmpresa, GetStringValue(strArray, 4), GetCompanyEmisorRfc()))
                                                                        If objInfoRfcconfig Is Nothing Or objInfoRfcconfig.Count = 0 Then
                                                                            Throw New Exception("Error en RFC Emisor del Layout.")
                                                                        End If
                                                                    End If

                                                                    ' For example, H D D H gives the first payment two
                                                                    ' documents. H followed directly by H throws "Error
                                                                    ' de formato." because the earlier payment has no
                                                                    ' documents.
                                                                    If countPagos >= 1 AndAlso objPagoDetailDoctoRela.Count >= 1 Then
                                                                        objPagoList(countPagos - 1).Documentos = objPagoDetailDoctoRela
                                                                        objPagoDetailDoctoRela = New List(Of CLS_InterphaseDoctoRelacionado)
                                                                    ElseIf countPagos >= 1 And objPagoDetailDoctoRela.Count = 0 Then
                                                                        Throw New Exception("Error de formato.")
                                                                    End If

                                                                    .Version = GetStringValue(strArray, 1)
                                                                    ' The control number (field 2) is required. When
                                                                    ' VerificaPago returns False it is rejected as
                                                                    ' already in use, unless the status in field 24 is
                                                                    ' "C".
                                                                    If GetStringValue(strArray, 2) <> "" Then
                                                                        If PagDoctoRelaDaoInterphase.VerificaPago(GetStringValue(strArray, 2), ConnectionString) Then
                                                                            .NoDeControl = GetStringValue(strArray, 2)
                                                                        Else
                                                                            If GetStringValue(strArray, 24) <> "C" Then
                                                                                Throw New Exception(String.Format("El NoDeControl: {0} ya está en uso.", GetStringValue(strArray, 2)))
                                                                            Else
                                                                                .NoDeControl = GetStringValue(strArray, 2)
                                                                            End If
                                                                        End If
                                                                    Else
                                                                        Throw New Exception("El campo (NoDeControl) es obligatorio")
                                                                    End If
                                                                    ' Account, emitter, receiver RFC and name, email,
                                                                    ' payment date, form and currency are fields 3 to
                                                                    ' 10. The emitter falls back to the company RFC
                                                                    ' outside MultiEmpresa mode.
                                                                    .CuentaPago = GetStringValue(strArray, 3)
                                                                    .EmisorRFC = IIf(objConfig.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.MultiEmpresa, GetStringValue(strArray, 4), GetCompanyEmisorRfc())
                                                                    .RFC = GetStringValue(strArray, 5)
                                                                    .RazonSocial = GetStringValue(strArray, 6)
                                                                    .ReceptorEmail = GetStringValue(strArray, 7)
                                                                    .FechaPago = GetStringValue(strArray, 8)
                                                                    .FormaDePagoP = GetStringValue(strArray, 9)
                                                                    .MonedaP = GetStringValue(strArray, 10)
                                                                    ' The same rate rule as invoices: in
                                                                    ' Facturak_To_Terra mode MXN with 0 becomes 1, and a
                                                                    ' foreign currency with 0 throws the text mapped to
                                                                    ' 031.
                                                                    If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then

                                                                        If GetStringValue(strArray, 10) = "MXN" Then
                                                                            .TipoCambioP = IIf(GetDecimalValue(strArray, 11) = 0, 1, GetDecimalValue(strArray, 11))
                                                                        Else
                                                                            If GetDecimalValue(strArray, 11) = 0 Then
                                                                                Throw New Exception("Error en TipoCambioP.")
                                                                            End If
                                                                            .TipoCambioP = GetDecimalValue(strArray, 11)
                                                                        End If
                                                                    Else
                                                                        ' Outside Facturak_To_Terra mode the rate is stored
                                                                        ' as it is, with no MXN default.
                                                                        .TipoCambioP = GetDecimalValue(strArray, 11)
                                                                    End If
                                                                    ' Branch id is field 12. The bank and payment-chain
                                                                    ' fields follow in 13 to 22, and the amount in 23.
                                                                    .IdSucursal = Convert.ToInt32(GetDecimalValue(strArray, 12))
                                                                    .NumOperacion = GetStringValue(strArray, 13)
                                                                    .RfcEmisorCtaOrd = GetStringValue(strArray, 14)
                                                                    .NomBancoOrdExt = GetStringValue(strArray, 15)
                                                                    .CtaOrdenante = GetStringValue(strArray, 16)
                                                                    .RfcEmisorCtaBen = GetStringValue(strArray, 17)
                                                                    .CtaBeneficiario = GetStringValue(strArray, 18)
                                                                    .TipoCadPago = GetStringValue(strArray, 19)
                                                                    .CertPago = GetStringValue(strArray, 20)
                                                                    .CadPago = GetStringValue(strArray, 21)
                                                                    .SelloPago = GetStringValue(strArray, 22)
                                                                    .Monto = GetDecimalValue(strArray, 23)
                                                                    .FacturakFileNameTXT = fi_.Name
                                                                    ' Status is field 24, the same field that allows a
                                                                    ' control number already in use when it is "C".
                                                                    .Estatus = GetStringValue(strArray, 24)
                                                                    .MotivoCancelacion = GetStringValue(strArray, 25)
                                                                    .FolioSustitucion = GetStringValue(strArray, 26)
                                                                    .Observaciones = GetStringValue(strArray, 27)
                                                                    .Observaciones2 = GetStringValue(strArray, 28)
                                                                    .Observaciones3 = GetStringValue(strArray, 29)
                                                                    .Observaciones4 = GetStringValue(strArray, 30)
                                                                    .Observaciones5 = GetStringValue(strArray, 31)
                                                                    .Observaciones6 = GetStringValue(strArray, 32)
                                                                    .Observaciones7 = GetStringValue(strArray, 33)
                                                                    .Observaciones8 = GetStringValue(strArray, 34)
                                                                    .Observaciones9 = GetStringValue(strArray, 35)
                                                                    .Observaciones10 = GetStringValue(strArray, 36)
                                                                    ' Numeric extras go through Convert.ToInt32, so
                                                                    ' fractions round half to even: 2.5 gives 2 and 3.5
                                                                    ' gives 4.
                                                                    .Extranumerico = Convert.ToInt32(GetDecimalValue(strArray, 37))
                                                                    .Extranumerico2 = Convert.ToInt32(GetDecimalValue(strArray, 38))
                                                                    .Extranumerico3 = Convert.ToInt32(GetDecimalValue(strArray, 39))
                                                                    .Extranumerico4 = Convert.ToInt32(GetDecimalValue(strArray, 40))
                                                                    .Extranumerico5 = Convert.ToInt32(GetDecimalValue(strArray, 41))
                                                                    .Extranumerico6 = Convert.ToInt32(GetDecimalValue(strArray, 42))
                                                                    .Extranumerico7 = Convert.ToInt32(GetDecimalValue(strArray, 43))
                                                                    .Extranumerico8 = Convert.ToInt32(GetDecimalValue(strArray, 44))
                                                                    .Extranumerico9 = Convert.ToInt32(GetDecimalValue(strArray, 45))
                                                                    .Extranumerico10 = Convert.ToInt32(GetDecimalValue(strArray, 46))

                                                                    ' Version 2.0 always reads relation type, UUID,
                                                                    ' client id, editable flag and ERP marker from
                                                                    ' fields 47 to 51.
                                                                    If .Version = "2.0" Then
                                                                        .TipoRelacionCFDIRelacionado = GetStringValue(strArray, 47)
                                                                        .UUIDCFDIRelacionado = GetStringValue(strArray, 48)
                                                                        .IDCliente = Convert.ToInt32(GetDecimalValue(strArray, 49))
                                                                        .esEditable = Convert.ToBoolean(GetDecimalValue(strArray, 50))
                                                                        .ERPProcesado = GetDecimalValue(strArray, 51)
                                                                    Else
                                                                        ' Other versions are told apart by piece count. 49
                                                                        ' or 50 pieces put the ERP marker at 49. 51 pieces
                                                                        ' add the client id at 49 and move ERP to 50. 52
                                                                        ' pieces add the editable flag at 50 and ERP at 51.
                                                                        ' More than 52 pieces match none of these and keep
                                                                        ' the defaults.
                                                                        If strArray.Count > 48 Then
                                                                            If strArray.Count > 48 And strArray.Count <= 50 Then
                                                                                .TipoRelacionCFDIRelacionado = GetStringValue(strArray, 47)
                                                                                .UUIDCFDIRelacionado = GetStringValue(strArray, 48)
                                                                                .ERPProcesado = GetDecimalValue(strArray, 49)
                                                                                .IDCliente = 0
                                                                                .esEditable = False
                                                                            End If
                                                                            If strArray.Count = 51 Then
                                                                                .TipoRelacionCFDIRelacionado = GetStringValue(strArray, 47)
                                                                                .UUIDCFDIRelacionado = GetStringValue(strArray, 48)
                                                                                .IDCliente = Convert.ToInt32(GetDecimalValue(strArray, 49))
                                                                                .ERPProcesado = GetDecimalValue(strArray, 50)
                                                                                .esEditable = False
                                                                            End If
                                                                            If strArray.Count = 52 Then

                                                                                .TipoRelacionCFDIRelacionado = GetStringValue(strArray, 47)
                                                                                .UUIDCFDIRelacionado = GetStringValue(strArray, 48)
                                                                                .IDCliente = Convert.ToInt32(GetDecimalValue(strArray, 49))
                                                                                ' The editable value is 1 only when field 50 equals
                                                                                ' exactly 1, and 0 otherwise.
                                                                                .esEditable = If(GetDecimalValue(strArray, 50) = 1, 1, 0)
                                                                                .ERPProcesado = GetDecimalValue(strArray, 51)
                                                                            End If
                                                                        Else
                                                                            ' With 48 pieces or fewer only the ERP marker is
                                                                            ' read, from field 47; the client id is 0 and the
                                                                            ' payment is not editable.
                                                                            .ERPProcesado = GetDecimalValue(strArray, 47)
                                                                            .IDCliente = 0
                                                                            .esEditable = False
                                                                        End If

                                                                    End If
                                                                    ' Added before its D lines arrive; they are attached
                                                                    ' when the next H or the end of the file is reached.
                                                                    objPagoList.Add(objPago)
                                                                    countPagos += 1
                                                                Else
                                                                    ' Any record that is not H goes here, but only D
                                                                    ' records fill and keep a related document.
                                                                    Dim objDoctoRela As New CLS_InterphaseDoctoRelacionado

                                                                    With objDoctoRela
                                                                        If strArray(0) = "D" Then

                                                                            ' Document id, control number, serie, folio,
                                                                            ' currency and method are fields 1 to 6 of the D
                                                                            ' line.
                                                                            .IdDocumento = GetStringValue(strArray, 1)
                                                                            .NoDeControl = GetStringValue(strArray, 2)
                                                                            .Serie = GetStringValue(strArray, 3)
                                                                            .Folio = GetStringValue(strArray, 4)
                                                                            .MonedaDR = GetStringValue(strArray, 5)
                                                                            .MetodoDePagoDR = GetStringValue(strArray, 6)
                                                                            ' The same rate rule on the related document: in
                                                                            ' Facturak_To_Terra mode MXN with 0 becomes 1, and a
                                                                            ' foreign currency with 0 throws the code 032 text.
                                                                            If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then
                                                                                If GetStringValue(strArray, 5) = "MXN" Then
                                                                                    .TipoCambioDR = IIf(GetDecimalValue(strArray, 7) = 0, 1, GetDecimalValue(strArray, 7))
                                                                                Else
                                                                                    If GetDecimalValue(strArray, 7) = 0 Then
                                                                                        Throw New Exception("Error en el TipoCambioDR.")
                                                                                    End If
                                                                                    .TipoCambioDR = GetDecimalValue(strArray, 7)
                                                                                End If
                                                                            Else
                                                                                .TipoCambioDR = GetDecimalValue(strArray, 7)
                                                                            End If
                                                                            ' Installment, previous balance, amount paid and
                                                                            ' remaining balance are fields 8 to 11. Observations
                                                                            ' and integer extras follow in fields 12 to 31.
                                                                            .NumParcialidad = GetDecimalValue(strArray, 8)
                                                                            .ImpSaldoAnt = GetDecimalValue(strArray, 9)
                                                                            .ImpPagado = GetDecimalValue(strArray, 10)
                                                                            .ImpSaldoInsoluto = GetDecimalValue(strArray, 11)
                                                                            .Observaciones = GetStringValue(strArray, 12)
                                                                            .Observaciones2 = GetStringValue(strArray, 13)
                                                                            .Observaciones3 = GetStringValue(strArray, 14)
                                                                            .Observaciones4 = GetStringValue(strArray, 15)
                                                                            .Observaciones5 = GetStringValue(strArray, 16)
                                                                            .Observaciones6 = GetStringValue(strArray, 17)
                                                                            .Observaciones7 = GetStringValue(strArray, 18)
                                                                            .Observaciones8 = GetStringValue(strArray, 19)
                                                                            .Observaciones9 = GetStringValue(strArray, 20)
                                                                            .Observaciones10 = GetStringValue(strArray, 21)
                                                                            .Extranumerico = Convert.ToInt32(GetDecimalValue(strArray, 22))
                                                                            .Extranumerico2 = Convert.ToInt32(GetDecimalValue(strArray, 23))
                                                                            .Extranumerico3 = Convert.ToInt32(GetDecimalValue(strArray, 24))
                                                                            .Extranumerico4 = Convert.ToInt32(GetDecimalValue(strArray, 25))
                                                                            .Extranumerico5 = Convert.ToInt32(GetDecimalValue(strArray, 26))
                                                                            .Extranumerico6 = Convert.ToInt32(GetDecimalValue(strArray, 27))
                                                                            .Extranumerico7 = Convert.ToInt32(GetDecimalValue(strArray, 28))
                                                                            .Extranumerico8 = Convert.ToInt32(GetDecimalValue(strArray, 29))
                                                                            .Extranumerico9 = Convert.ToInt32(GetDecimalValue(strArray, 30))
                                                                            .Extranumerico10 = Convert.ToInt32(GetDecimalValue(strArray, 31))

                                                                            ' D lines that come before the first H are also
                                                                            ' collected, and they end up on the first payment.
                                                                            objPagoDetailDoctoRela.Add(objDoctoRela)
                                                                        End If
                                                                    End With
                                                                End If

                                                            End With
                                                        End If
                                                        ' After the last line, any D lines still pending are
                                                        ' attached to the last payment. A last H with no D
                                                        ' lines raises no error here.
                                                        If PagStreamFile.EndOfStream Then
                                                            If countPagos >= 1 AndAlso objPagoDetailDoctoRela.Count >= 1 Then

                                                                objPagoList(countPagos - 1).Documentos = objPagoDetailDoctoRela
                                                                objPagoDetailDoctoRela = New List(Of CLS_InterphaseDoctoRelacionado)

                                                            End If
                                                        End If
                                                    End While

                                                    ' The reader is closed before the move, for the same
                                                    ' file-lock reason as with .dig files.
                                                    PagStreamFile.Close()
                                                    PagStreamFile.Dispose()
                                                    ' Payments are filed in a fixed PAG subfolder of the
                                                    ' month's dated folder, not by series.
                                                    PreviousFolder = Path.Combine(LORVAVEX.PROCNASA.Funciones.mod_path_(gSystemConfig.InputDirectory) & Format(Now, "_yyyyMM"), "PAG")
                                                    'Create directory if not exsist
                                                    If Not Directory.Exists(PreviousFolder) Then
                                                        Directory.CreateDirectory(PreviousFolder)
                                                    End If

                                                    'Get file path in new directory
                                                    Dim pagPath As String = Path.Combine(PreviousFolder, fi_.Name)

                                                    'Delete previous file if exsists
                                                    If File.Exists(pagPath) Then
                                                        ' An earlier copy with the same name is removed so
                                                        ' File.Move does not fail on an existing target.
                                                        File.Delete(pagPath)
                                                    End If

                                                    'Move files to new directory
                                                    File.Move(fileNameDigComplete, pagPath)
                                                    ' The whole file's payments are inserted together,
                                                    ' and only after the file has been moved.
                                                    InsertPago(objPagoList)
                                                End If
                                            End If
                                        Catch ex As Exception

                                            ' The payment reader is closed if it was opened, so
                                            ' the error mover can move the file.
                                            If PagStreamFile IsNot Nothing Then
                                                PagStreamFile.Close()
                                                PagStreamFile.Dispose()
                                            End If
                                            'terra
                                            If gSystemConfig.FeedBackProcess = CLS_ConfiguracionInfo.eFeedBackProcess.Facturak_To_Terra Then
                                                Dim Digvalues As String()
                                                Dim TotalRfcs As Integer = 0
                                                Dim MessageValue As String = ""
                                                Dim CodigoValue As String = ""
                                                Dim DescripcionValue As String = ""
                                                ' The whole .pag file is split on '|', so line
                                                ' breaks stay inside pieces and only the positions
                                                ' of the first line line up with the checks below.
                                                PagStreamFile = New StreamReader(PagfileName, GetEncodingType(gSystemConfig.Encoding))
                                                Digvalues = PagStreamFile.ReadToEnd().Split("|"c)
                                                TotalRfcs = Digvalues.Length
                                                PagStreamFile.Close()
                                                PagStreamFile.Dispose()

                                                If ex.Message.Contains("Error se encontro mas de un registro en el Layout de encabezado.") Then
                                                    ' Payment codes: known texts first (025, 028, 031,
                                                    ' 032), then fewer than 49 pieces gives 005, then
                                                    ' empty required header fields give 006, and
                                                    ' anything else gives 013.
                                                    CodigoValue = "025"
                                                    DescripcionValue = "Error en numero de registros del Layout encabezado"
                                                    MessageValue = ex.Message.Replace(vbCrLf, "").Replace(vbLf, "").Replace(vbCr, "")
                                                ElseIf ex.Message.Contains("Error en RFC Emisor del Layout.") Then
                                                    CodigoValue = "028"
                                                    DescripcionValue = "Error en RFC Emisor del Layout."
                                                    MessageValue = "No se encuentra el RFC emisor en la lista de RFCs configurados en el archivo CompanyInfo.xml"
                                                ElseIf ex.Message.Contains("Error en TipoCambioP.") Then
                                                    CodigoValue = "031"
                                                    DescripcionValue = "Error en TipoCambioP."
                                                    MessageValue = "El TipoCambioP llego como vacío o cero,  en el encabezado del archivo .PAG, para moneda extranjera."
                                                ElseIf ex.Message.Contains("Error en el TipoCambioDR.") Then
                                                    CodigoValue = "032"
                                                    DescripcionValue = "Error en el TipoCambioDR."
                                                    MessageValue = "El TipoCambioDR llego como vacío o cero,  en el detalle del archivo .PAG, para moneda extranjera."
                                                ElseIf TotalRfcs < 49 Then
                                                    ' For example, a .pag whose first line has only 30
                                                    ' pieces gets 005 unless its exception text matched
                                                    ' one of the known cases.
                                                    CodigoValue = "005"
                                                    DescripcionValue = "Error en total de campos del Layout"
                                                    MessageValue = "El total de campos no coincide con los campos estandares del Layout."
                                                Else
                                                    ' With 49 or more pieces, positions 1 to 13 read by
                                                    ' the payment check all exist.
                                                    Dim ListErrors = VerificarCamposObligatoriosPagos(Digvalues)
                                                    If ListErrors IsNot Nothing AndAlso ListErrors.Count > 0 Then
                                                        CodigoValue = ListErrors(0).ToString
                                                        DescripcionValue = ListErrors(1).ToString
                                                        MessageValue = ListErrors(2).ToString
                                                    Else
                                                        CodigoValue = "013"
                                                        DescripcionValue = "Error de Importacion"
                                                        MessageValue = ex.Message.Replace(vbCrLf, "").Replace(vbLf, "").Replace(vbCr, "")
                                                    End If
                                                End If

                                                ' Payments carry no series. The folio reported is
                                                ' piece 4 of the first line.
                                                CreateFileCodTerra(fi_.Name, "", "", GetDecimalValue(Digvalues, 4), CodigoValue, String.Format("{0} ({1})", DescripcionValue, MessageValue))
                                            End If

                                            ' Same message format as for headers, followed by the
                                            ' payment-specific error mover, a mail, and the stored
                                            ' message.
                                            Dim DescriptionError As String = String.Format("ErrorImportacion:{0}:{1}", fi_.Name, ex.Message)
                                            ex = New CoreException(ex.Message, DescriptionError)
                                            'Move files to error directory
                                            CoreException.CoreException_MoverArchivosImportacion_AErrorPago(fi_.Name, PreviousFolder)
                                            'Send Mail
                                            CoreException.CoreException_EnviarCorreoError(String.Format("ErrorImportacion:{0}", fi_.Name), "")
                                            SetNewMensaje(DescriptionError)
                                        End Try
                                    Next
                                End If
                            End If
                        End If
                    Else
                        ' Thrown inside the outer try, so the caller receives it with the
                        ' method-name prefix added.
                        Throw New Exception("Debe indicar el directorio de entrada de la interface.")
                    End If
                Else
                    Throw New Exception("Debe completar la configuración de la interface.")
                End If

            Catch ex As Exception
                ' The caller gets a plain Exception whose text is the method name plus the
                ' original message. The text is also written to the console.
                Dim msg = String.Format("CLS_FilesGenericDAO.ImportDocuments: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Sub

        ''' <summary>
        ''' Reads the rest of the reader and splits it on '|'. It returns Nothing when the reader is
        ''' Nothing.
        ''' </summary>
        Private Function SplitDataIntoStrings(mFile As StreamReader) As String()

            Dim FileData As String = ""  ' getting string from readetextline
            Dim FileLines As String() = Nothing

            If mFile IsNot Nothing Then
                FileData = mFile.ReadToEnd()
                If FileData IsNot Nothing Then
                    FileLines = FileData.Split("|"c)
                End If
            End If

            Return FileLines

        End Function

        ''' <summary>
        ''' Removes only Environment.NewLine (a CR LF pair on Windows). A lone LF or CR stays in the
        ''' text.
        ''' </summary>
        Private Function DelSaltodelinea(Cadena As String) As String
            Return Cadena.Replace(Environment.NewLine, "")
        End Function

        ''' <summary>
        ''' Both paths are made absolute with GetFullPath, which resolves ".." and relative parts,
        ''' and trailing separators are trimmed. The target counts as inside when it equals the base
        ''' or starts with the base plus a separator, ignoring case. For example, with base C:\in_x,
        ''' C:\in_x\A passes, while C:\in_x2 and C:\in_x\..\y fail.
        ''' </summary>
        Private Function IsInsideFolder(BaseFolder As String, TargetFolder As String) As Boolean
            Dim basePath As String = Path.GetFullPath(BaseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
            Dim targetPath As String = Path.GetFullPath(TargetFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
            Return String.Equals(targetPath, basePath, StringComparison.OrdinalIgnoreCase) OrElse
                targetPath.StartsWith(basePath & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
        End Function

#End Region

#Region "Override"

        ''' <summary>
        ''' Maps the configured encoding number to a .NET encoding. Unknown values fall back to
        ''' Encoding.Default, the same as the ANSI choice.
        ''' </summary>
        Private Function GetEncodingType(Encoding As Integer) As System.Text.Encoding
            Select Case Encoding
                Case CLS_ConfiguracionInfo.eEncoding.AnsiEncoding
                    Return System.Text.Encoding.Default
                Case CLS_ConfiguracionInfo.eEncoding.ASCIIEncoding
                    Return System.Text.Encoding.ASCII
                Case CLS_ConfiguracionInfo.eEncoding.UTF7Encoding
                    Return System.Text.Encoding.UTF7
                Case CLS_ConfiguracionInfo.eEncoding.UTF8Encoding
                    Return System.Text.Encoding.UTF8
                Case Else
                    Return System.Text.Encoding.Default
            End Select
        End Function

        ''' <summary>
        ''' Writes a one-line .RES result file for a layout, at most once per name. Any exception,
        ''' including a bad file name or a missing output directory, is swallowed, so callers never
        ''' see a failure from here.
        ''' </summary>
        Public Sub CreateFileCodTerra(FileName As String, UUID As String, Serie As String, Folio As String, Codigo As String, Descripcion As String, Optional FechaTimbrado As String = "")
            Try
                ' The file name must contain an underscore. For FAC_000123.dig the name recorded
                ' is 000123.dig. Without an underscore the index fails, and the empty catch means
                ' no file is written.
                Dim JustFileName As String = FileName.Split("_"c)(1)

                ' Directory.GetParent returns the folder above OutputDirectory, or OutputDirectory
                ' itself when that setting ends with a separator.
                Dim ParentDirectory As String = Directory.GetParent(gSystemConfig.OutputDirectory).FullName
                ' Mid drops the last four characters, the dot and a three-letter extension, so
                ' "FAC_000123.dig" becomes "FAC_000123.RES". The file goes in the parent of
                ' OutputDirectory, not in OutputDirectory itself.
                Dim newfilename As String = Path.Combine(ParentDirectory, $"{Mid(FileName, 1, FileName.Length - 4)}.RES")
                ' Ensure that the target does not exist.
                Dim fs1 As FileStream
                ' An existing result file is never overwritten, so the first result written for a
                ' name is kept and later ones are dropped.
                If Not File.Exists(newfilename) Then
                    fs1 = File.Create(newfilename)
                    ' Add text to the file.
                    Dim info As Byte() = New UTF8Encoding(True).GetBytes($"|{JustFileName}|{Serie}|{Folio}|{UUID}|{FechaTimbrado}|{Codigo}|{Descripcion}|")
                    ' The record is |name|serie|folio|uuid|fecha|codigo|descripcion| as UTF-8.
                    ' GetBytes adds no byte-order mark. For example, ("FAC_000123.dig", "", "A",
                    ' "123", "005", "X") writes |000123.dig|A|123|||005|X|.
                    fs1.Write(info, 0, info.Length)
                    fs1.Close()
                End If
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Checks fixed header positions and collects the label of every empty one into a comma
        ''' list. It returns an empty list when all are filled, or three items: code 006, a
        ''' description and a message. Positions up to 53 are read, so the array must have at least
        ''' 54 pieces. A value of one space counts as filled.
        ''' </summary>
        Public Function VerificarCamposObligatorios(HeaderString() As String) As List(Of String)

            Dim result As New List(Of String)
            Dim ValoresObligatorios As String = ""
            'Camp 1
            If String.IsNullOrEmpty(HeaderString(1)) Then 'Version
                ValoresObligatorios = ValoresObligatorios & "Version,"
            End If
            'Camp 2
            If String.IsNullOrEmpty(HeaderString(2)) Then 'RFC Emisor
                ValoresObligatorios = ValoresObligatorios & "RFC Emisor,"
            End If
            'Camp 3
            If String.IsNullOrEmpty(HeaderString(3)) Then 'TipoComprobante
                ValoresObligatorios = ValoresObligatorios & "TipoComprobante,"
            End If
            'Camp 8
            If String.IsNullOrEmpty(HeaderString(8)) Then 'Forma de pago
                ValoresObligatorios = ValoresObligatorios & "Forma de pago,"
            End If
            'Camp 10
            If String.IsNullOrEmpty(HeaderString(10)) Then 'Version
                ValoresObligatorios = ValoresObligatorios & "Version,"
            End If
            'Camp 12
            If String.IsNullOrEmpty(HeaderString(12)) Then 'Metodo de Pago
                ValoresObligatorios = ValoresObligatorios & "Metodo de Pago,"
            End If
            'Camp 14
            If String.IsNullOrEmpty(HeaderString(14)) Then 'No. de Control
                ValoresObligatorios = ValoresObligatorios & "No. de Control,"
            End If
            'Camp 19
            If String.IsNullOrEmpty(HeaderString(19)) Then 'ClaveCliente
                ValoresObligatorios = ValoresObligatorios & "ClaveCliente,"
            End If
            'Camp 20
            If String.IsNullOrEmpty(HeaderString(20)) Then 'Receptor Rfc
                ValoresObligatorios = ValoresObligatorios & "Receptor Rfc,"
            End If
            'Camp 21
            If String.IsNullOrEmpty(HeaderString(21)) Then 'Receptor Nombre Comercial
                ValoresObligatorios = ValoresObligatorios & "Receptor Nombre Comercial,"
            End If
            'Camp 22
            If String.IsNullOrEmpty(HeaderString(22)) Then 'Receptor Razon Social 
                ValoresObligatorios = ValoresObligatorios & "Receptor Razon Social ,"
            End If
            'Camp 23
            If String.IsNullOrEmpty(HeaderString(23)) Then 'Receptor Calle
                ValoresObligatorios = ValoresObligatorios & "Receptor Calle,"
            End If
            'Camp 24
            If String.IsNullOrEmpty(HeaderString(24)) Then 'Receptor noExterior
                ValoresObligatorios = ValoresObligatorios & "Receptor noExterior,"
            End If
            'Camp 27
            If String.IsNullOrEmpty(HeaderString(27)) Then 'Receptor Colonia
                ValoresObligatorios = ValoresObligatorios & "Receptor Colonia,"
            End If
            'Camp 29
            If String.IsNullOrEmpty(HeaderString(29)) Then 'Receptor Municipio
                ValoresObligatorios = ValoresObligatorios & "Receptor Municipio,"
            End If
            'Camp 30
            If String.IsNullOrEmpty(HeaderString(30)) Then 'Receptor Estado
                ValoresObligatorios = ValoresObligatorios & "Receptor Estado,"
            End If
            'Camp 31
            If String.IsNullOrEmpty(HeaderString(31)) Then 'Receptor Pais
                ValoresObligatorios = ValoresObligatorios & "Receptor Pais,"
            End If
            'Camp 32
            If String.IsNullOrEmpty(HeaderString(32)) Then 'Receptor CodigoPostal
                ValoresObligatorios = ValoresObligatorios & "Receptor CodigoPostal,"
            End If
            'Camp 41
            If String.IsNullOrEmpty(HeaderString(41)) Then 'UsoCFDI
                ValoresObligatorios = ValoresObligatorios & "UsoCFDI,"
            End If
            'Camp 42
            If String.IsNullOrEmpty(HeaderString(42)) Then 'Subtotal
                ValoresObligatorios = ValoresObligatorios & "Subtotal,"
            End If
            'Camp 51
            If String.IsNullOrEmpty(HeaderString(51)) Then 'TasaIva
                ValoresObligatorios = ValoresObligatorios & "TasaIva,"
            End If
            'Camp 52
            If String.IsNullOrEmpty(HeaderString(52)) Then 'TotalIva
                ValoresObligatorios = ValoresObligatorios & "TotalIva,"
            End If
            'Camp 53
            If String.IsNullOrEmpty(HeaderString(53)) Then 'TotalImporte
                ValoresObligatorios = ValoresObligatorios & "TotalImporte,"
            End If

            ' Labels keep their trailing comma. For example, if positions 20 and 32 are empty, the
            ' message contains (Receptor Rfc,Receptor CodigoPostal,).
            If Not String.IsNullOrEmpty(ValoresObligatorios) Then
                result.Add("006")
                result.Add("Error en campos obligatorios")
                result.Add($"No se envió un campo obligatorio en el Layout ({ValoresObligatorios}), se especifiacrá el campo.")
            End If

            Return result

        End Function
        ''' <summary>
        ''' Finds the series table's name through the book connection and returns its rows with
        ''' NUM_DOC above 0. If no name is found it returns Nothing. Errors are thrown again with
        ''' only their message. ImportDocuments reads the RFC_Emisor, TipoDocumento and Serie
        ''' columns.
        ''' </summary>
        Public Function GetSeriesTerra() As DataTable
            Try
                Dim CiaTipoterra As String = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.CONN_STRING_BOOK}.GetHeaderTableName("Tab_CIAXTIPO_Terra")
                If Not String.IsNullOrEmpty(CiaTipoterra) Then
                    Return PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0", CiaTipoterra), LORVAVEX.PROCNASA.[GLOBAL].CONFIG.CONN_STRING_BOOK)
                End If

                Return Nothing
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Returns NUM_DOC of the first operation type described exactly as 'NOTAS DE CRÉDITO', or
        ''' 0 when none exists. It uses this instance's connection string.
        ''' </summary>
        Public Function GetNC() As Integer
            Dim TableOperType As String = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName("eFact_OperType")
            Dim Res_Num As Integer = 0
            Dim dt As DataTable
            dt = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("select NUM_DOC from {0} where TypeDescription = 'NOTAS DE CRÉDITO'", TableOperType), ConnectionString)
            If dt.Rows.Count > 0 Then
                Res_Num = dt.Rows(0)("NUM_DOC")
            End If
            Return Res_Num
        End Function

        ''' <summary>
        ''' Finds a series in the folios table, left-joined to the operation types, and returns the
        ''' first row or Nothing. CFDType 1, 2 and 5 are labelled Ingreso, Egreso and pago, and
        ''' other values give NULL. A Nothing series is searched as empty text, and single quotes
        ''' are doubled before the value goes into the query.
        ''' </summary>
        Public Function GetCatalogoSeries(Serie As String) As DataRow

            Dim Folio As String = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName("eFact_Folios")
            Dim OperTyoe As String = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName("eFact_OperType")
            Dim dt As DataTable


            dt = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT EP.TypeDescription , EF.RFC,EF.Series ,EF.OperationType,EP.CFDType, CASE  WHEN EP.CFDType=1 THEN 'Ingreso' 
                                              when EP.CFDType=2 then 'Egreso' when EP.CFDType=5 then 'pago' end as 'tipo de comprobante'  
                                              FROM {0} EF LEFT OUTER JOIN {1} EP ON EF.OperationType = EP.NUM_DOC where Series='{2}'", Folio, OperTyoe, If(Serie, "").Replace("'", "''")), ConnectionString)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)
            End If

            Return Nothing

        End Function

        ''' <summary>
        ''' The same check and result shape as the invoice version, here for positions 1, 2, 3, 6,
        ''' 7, 9, 10, 11 and 13, so the array needs at least 14 pieces. The payment error handler
        ''' calls it only after confirming 49 or more.
        ''' </summary>
        Public Function VerificarCamposObligatoriosPagos(HeaderString() As String) As List(Of String)
            Dim result As New List(Of String)
            Dim ValoresObligatorios As String = ""
            'camp 1
            If String.IsNullOrEmpty(HeaderString(1)) Then 'Header
                ValoresObligatorios = ValoresObligatorios & "Header,"
            End If
            'camp 2
            If String.IsNullOrEmpty(HeaderString(2)) Then 'Version
                ValoresObligatorios = ValoresObligatorios & "Version,"
            End If
            'camp 3
            If String.IsNullOrEmpty(HeaderString(3)) Then 'NoDeControl
                ValoresObligatorios = ValoresObligatorios & "NoDeControl,"
            End If
            'camp 6
            If String.IsNullOrEmpty(HeaderString(6)) Then 'RFC Cliente
                ValoresObligatorios = ValoresObligatorios & "RFC Cliente,"
            End If
            'camp 7
            If String.IsNullOrEmpty(HeaderString(7)) Then 'Razon Social
                ValoresObligatorios = ValoresObligatorios & "Razon Social,"
            End If
            'camp 9
            If String.IsNullOrEmpty(HeaderString(9)) Then 'FechaPago
                ValoresObligatorios = ValoresObligatorios & "FechaPago,"
            End If
            'camp 10
            If String.IsNullOrEmpty(HeaderString(10)) Then 'FormaDePago
                ValoresObligatorios = ValoresObligatorios & "FormaDePago,"
            End If
            'camp 11
            If String.IsNullOrEmpty(HeaderString(11)) Then 'MonedaP
                ValoresObligatorios = ValoresObligatorios & "MonedaP,"
            End If
            'camp 13
            If String.IsNullOrEmpty(HeaderString(13)) Then 'IdSucursal
                ValoresObligatorios = ValoresObligatorios & "IdSucursal,"
            End If
            If Not String.IsNullOrEmpty(ValoresObligatorios) Then
                result.Add("006")
                result.Add("Error en campos obligatorios")
                result.Add($"No se envió un campo obligatorio en el Layout ({ValoresObligatorios}), se especifiacrá el campo.")

            End If
            Return result

        End Function

        ''' <summary>
        ''' Returns the RFC of the company record read through the system connection string. A
        ''' missing record or any exception gives an empty string instead of an error, so an emitter
        ''' RFC can come out empty without the import failing here.
        ''' </summary>
        Private Function GetCompanyEmisorRfc() As String

            Dim RfcEmisor As String = String.Empty
            Try
                Dim CompanyInfo As LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.CLS_CompaniaBAL = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.CLS_CompaniaBAL With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}
                Dim Compania As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo = CompanyInfo.GetCompaniaInfo()
                If Not Compania Is Nothing Then
                    RfcEmisor = Compania.Rfc
                End If
                Return RfcEmisor
            Catch ex As Exception
                Return String.Empty
            End Try
        End Function

#End Region


    End Class

End Namespace
