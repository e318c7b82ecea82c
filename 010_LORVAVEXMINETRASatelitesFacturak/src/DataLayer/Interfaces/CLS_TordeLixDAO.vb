' Imports invoice batches from CSV files placed in the configured input folder and passes each
' invoice to Insert. ImportDocuments scans for Header files, pairs each one with a Detail file and
' an optional SerialNumbers file, and builds one CLS_InterfaseGenericOperationInfo per header row.
' It attaches the detail rows whose folio matches, then merges serial rows into those details as
' customs numbers and observation text. Once a file's rows are inserted, its files move into a
' monthly subfolder. A failure inside one file is logged and reported, and the loop goes on to the
' next file.
Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Tools
Imports LORVAVEX.MINETRA.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.PROCNASA


Namespace DataLayer.Interfaces

    ''' <summary>
    ''' Data-access class for this import. Connection handling comes from
    ''' CLS_GenericSQLInterfaseDAO, and so does the Insert call that ImportDocuments uses to store
    ''' each assembled operation.
    ''' </summary>
    Public Class CLS_TordeLixDAO
        Inherits CLS_GenericSQLInterfaseDAO

#Region "CONSTRUCTORES"

        Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Hands the connection string to the base class. GetCompanyEmisorRfc still reads its own
        ''' connection string from the global configuration.
        ''' </summary>
        Sub New(SQLConnString As String)
            MyBase.New(SQLConnString)

        End Sub

#End Region

#Region "IMPORTACION"
        ''' <summary>
        ''' Processes every header file in the input folder in one pass. A missing configuration or
        ''' input folder raises an error. Errors inside a single file are caught per file, so one
        ''' bad batch does not stop the others.
        ''' </summary>
        Public Sub ImportDocuments()
            Try
                ' gSystemConfig has to be set, with a non-empty InputDirectory, before anything is
                ' read. Otherwise one of the two errors at the end of the method is thrown.
                If Not gSystemConfig Is Nothing Then
                    If Not String.IsNullOrEmpty(gSystemConfig.InputDirectory) Then
                        Dim InfoConfig As New CLS_ConfiguracionInfo
                        Dim BalConfig As New CLS_ConfiguracionBAL

                        Dim DirDestino As String = ""

                        ' The search pattern keeps only files whose name starts with Header. With
                        ' a three-letter extension, Windows pattern matching can also return
                        ' longer extensions, which the extension test below filters out.
                        Dim ArchivosLst() As String = Directory.GetFiles(gSystemConfig.InputDirectory, "Header*.csv")
                        Dim fInfo As FileInfo

                        ' An empty input folder simply ends the method with nothing imported.
                        If ArchivosLst IsNot Nothing AndAlso ArchivosLst.Length > 0 Then
                            '*
                            '* Se iteran los archivos de la carpeta
                            '*
                            For Each ArchivoItem As String In ArchivosLst
                                ' The destination is cleared for each file so that an error report
                                ' never carries the previous file's folder.
                                DirDestino = ""
                                fInfo = New FileInfo(ArchivoItem)

                                ' This inner Try gives each file its own failure handling. Any
                                ' exception from reading, mapping, inserting or moving goes to the
                                ' per-file Catch.
                                Try

                                    ' The extension is compared case-insensitively, so
                                    ' Header_A.CSV is accepted, but a longer extension such as
                                    ' .csvx is skipped.
                                    If String.Compare(fInfo.Extension, ".csv", True) = 0 Then

                                        Dim HeaderFile As String = fInfo.FullName
                                        ' Sibling files are named by text replacement. For
                                        ' example, Header_001.csv pairs with Detail_001.csv here
                                        ' and SerialNumbers_001.csv on the next line.
                                        Dim DetailFile As String = Replace(fInfo.FullName, "Header", "Detail")
                                        Dim SerialFile As String = Replace(fInfo.FullName, "Header", "SerialNumbers")

                                        ' Both a header and a detail file are required. A header
                                        ' with no detail file is neither processed nor moved, so
                                        ' it stays in the input folder.
                                        If File.Exists(HeaderFile) AndAlso File.Exists(DetailFile) Then

                                            Dim OneLineSep() As String
                                            Dim LineaDetail() As String

                                            ' Both files are read completely into memory as UTF-8.
                                            ' Every header row is later matched against the whole
                                            ' detail array.
                                            OneLineSep = File.ReadAllLines(HeaderFile, Text.Encoding.UTF8)
                                            LineaDetail = File.ReadAllLines(DetailFile, Text.Encoding.UTF8)

                                            If File.Exists(SerialFile) Then
                                                File.ReadAllLines(DetailFile, Text.Encoding.UTF8)
                                            End If

                                            '* 
                                            '* Procesamiento del archivo 
                                            '*
                                            If OneLineSep IsNot Nothing And OneLineSep.Length > 0 Then
                                                ' Each header line becomes exactly one operation
                                                ' passed to Insert.
                                                For Each LineaItem As String In OneLineSep
                                                    ' Columns are positional after a plain comma split.
                                                    ' GetStringValue trims each field and strips double
                                                    ' quotes.
                                                    Dim HeaderData() As String = LineaItem.Split(","c)
                                                    Dim Operacion As New CLS_InterfaseGenericOperationInfo

                                                    ' The company RFC is looked up once per header row,
                                                    ' so each row costs a database query.
                                                    Operacion.RfcEmisor = GetCompanyEmisorRfc()
                                                    Operacion.Version = "3.3"
                                                    ' The sign of column 4 decides the document kind. A
                                                    ' negative amount gives CR with series NC, and
                                                    ' anything else gives F with series SE. The same
                                                    ' test drives the sign flips on the amounts further
                                                    ' down.
                                                    Operacion.TipoComprobante.Descripcion = CStr(IIf(CDbl(GetStringValue(HeaderData, 4)) < 0, "CR", "F"))
                                                    ' The folio is the decimal form of column 2 turned
                                                    ' back into text. Detail rows are matched against
                                                    ' this string, so they must write the folio the same
                                                    ' way.
                                                    Operacion.FolioNumber = CStr(GetDecimalValue(HeaderData, 2))
                                                    Operacion.FolioSerie = CStr(IIf(CDbl(GetStringValue(HeaderData, 4)) < 0, "NC", "SE"))
                                                    Operacion.Sucursal.Id = 1
                                                    Operacion.FormaPago = "99"
                                                    Operacion.CondicionesPago = ""
                                                    Operacion.MetodoPago = "PPD"
                                                    Operacion.MotivoDescuento = ""
                                                    ' The currency code MXP becomes MXN, and every other
                                                    ' code from column 33 is kept unchanged.
                                                    Operacion.Moneda = CStr(IIf(GetStringValue(HeaderData, 33) = "MXP", "MXN", GetStringValue(HeaderData, 33)))
                                                    ' A missing or zero exchange rate in column 43
                                                    ' defaults to 1.
                                                    Operacion.Paridad = CDec(IIf(GetDecimalValue(HeaderData, 43) = 0, 1, GetDecimalValue(HeaderData, 43)))

                                                    ' A dollar rate below 1 is taken as quoted the other
                                                    ' way round and inverted. For example, 0.05 becomes
                                                    ' 1 / 0.05 = 20.
                                                    If Operacion.Moneda = "USD" AndAlso Operacion.Paridad < 1 Then
                                                        Operacion.Paridad = 1 / Operacion.Paridad
                                                    End If

                                                    ' NumeroControl keeps the original header folio. The
                                                    ' serial-number step relies on it after FolioNumber
                                                    ' is overwritten. NumeroOrden keeps the raw column 2
                                                    ' text.
                                                    Operacion.NumeroControl = CStr(GetDecimalValue(HeaderData, 2))
                                                    Operacion.NumeroOrden = GetStringValue(HeaderData, 2)
                                                    Operacion.NumeroRemision = GetStringValue(HeaderData, 1)
                                                    Operacion.TipoRelacionCFDIRelacionado = ""
                                                    Operacion.UUIDCFDIRelacionado = ""
                                                    ' Customer data comes from columns 21 to 32. Column
                                                    ' 22 fills both the trade name and the legal name.
                                                    Operacion.Receptor.Rfc = GetStringValue(HeaderData, 21)
                                                    Operacion.Receptor.NombreComercial = GetStringValue(HeaderData, 22)
                                                    Operacion.Receptor.RazonSocial = GetStringValue(HeaderData, 22)
                                                    Operacion.Receptor.DomicilioFical.Calle = GetStringValue(HeaderData, 24)
                                                    Operacion.Receptor.DomicilioFical.noExterior = GetStringValue(HeaderData, 25)
                                                    Operacion.Receptor.DomicilioFical.noInterior = GetStringValue(HeaderData, 26)
                                                    Operacion.Receptor.DomicilioFical.Referencia = ""
                                                    Operacion.Receptor.DomicilioFical.Colonia = GetStringValue(HeaderData, 27)
                                                    Operacion.Receptor.DomicilioFical.Localidad = ""
                                                    Operacion.Receptor.DomicilioFical.Municipio = GetStringValue(HeaderData, 28)
                                                    Operacion.Receptor.DomicilioFical.Estado = GetStringValue(HeaderData, 29)
                                                    Operacion.Receptor.DomicilioFical.Pais = GetStringValue(HeaderData, 30)
                                                    Operacion.Receptor.DomicilioFical.CodigoPostal = GetStringValue(HeaderData, 31)
                                                    Operacion.Receptor.Email = GetStringValue(HeaderData, 32)
                                                    Operacion.EntregarA.NombreComercial = ""
                                                    Operacion.EntregarA.RazonSocial = ""
                                                    Operacion.EntregarA.DomicilioFical.Calle = ""
                                                    Operacion.EntregarA.DomicilioFical.Estado = ""
                                                    Operacion.EntregarA.DomicilioFical.Pais = ""
                                                    Operacion.ResidenciaFiscal = ""
                                                    Operacion.NumRegIdTrib = ""
                                                    Operacion.UsoCFDI = "P01"
                                                    ' For CR documents, the subtotal, VAT total and
                                                    ' total are multiplied by -1. A column value read as
                                                    ' -150 is therefore stored as 150.
                                                    Operacion.Subtotal = CDec(IIf(Operacion.TipoComprobante.Descripcion = "CR", GetDecimalValue(HeaderData, 4) * -1, GetDecimalValue(HeaderData, 4)))
                                                    Operacion.DescuentoPorciento = 0
                                                    Operacion.DescuentoImporte = 0
                                                    Operacion.IepsPorciento = 0
                                                    Operacion.IepsImporte = 0
                                                    Operacion.ISHPorciento = 0
                                                    Operacion.ISHImporte = 0
                                                    Operacion.IvaRetenido = 0
                                                    Operacion.IsrRetenido = 0
                                                    ' The VAT rate arrives as a fraction and is stored
                                                    ' as a percentage, so 0.16 becomes 16.
                                                    Operacion.TasaIva = GetDecimalValue(HeaderData, 6) * 100
                                                    Operacion.TotalIva = CDec(IIf(Operacion.TipoComprobante.Descripcion = "CR", GetDecimalValue(HeaderData, 7) * -1, GetDecimalValue(HeaderData, 7)))
                                                    Operacion.TotalImporte = CDec(IIf(Operacion.TipoComprobante.Descripcion = "CR", GetDecimalValue(HeaderData, 20) * -1, GetDecimalValue(HeaderData, 20)))
                                                    ' Free-text observations come from columns 3 and 41.
                                                    ' The remaining text and numeric extras are cleared.
                                                    Operacion.Observaciones1 = GetStringValue(HeaderData, 3)
                                                    Operacion.Observaciones2 = GetStringValue(HeaderData, 41)
                                                    Operacion.Observaciones3 = ""
                                                    Operacion.Observaciones4 = ""
                                                    Operacion.Observaciones5 = ""
                                                    Operacion.Observaciones6 = ""
                                                    Operacion.Observaciones7 = ""
                                                    Operacion.Observaciones8 = ""
                                                    Operacion.Observaciones9 = ""
                                                    Operacion.Observaciones10 = ""
                                                    Operacion.ExtraNumerico1 = 0
                                                    Operacion.ExtraNumerico2 = 0
                                                    Operacion.ExtraNumerico3 = 0
                                                    Operacion.ExtraNumerico4 = 0
                                                    Operacion.ExtraNumerico5 = 0
                                                    Operacion.ExtraNumerico6 = 0
                                                    Operacion.ExtraNumerico7 = 0
                                                    Operacion.ExtraNumerico8 = 0
                                                    Operacion.ExtraNumerico9 = 0
                                                    Operacion.ExtraNumerico10 = 0
                                                    Operacion.esEditable = False
                                                    Operacion.NumCtaPago = ""
                                                    Operacion.SerieFolioFiscalOriginal = ""
                                                    Operacion.FolioFiscalOriginal = ""
                                                    Operacion.MontoFolioFiscalOriginal = 0
                                                    Operacion.FechaFolioFiscalOriginal = CDate("01/01/01")
                                                    Operacion.MontoCFDisRelacionados = CStr(0)
                                                    ' Records the header file name on the operation.
                                                    Operacion.FacturakFileNameTXT = fInfo.Name

                                                    '*
                                                    '* Detalle de la operacion
                                                    '*
                                                    For Each LineaDet As String In LineaDetail
                                                        ' Every detail line of the file is scanned for every
                                                        ' header row. Blank lines and lines for other folios
                                                        ' are ignored.
                                                        Dim DetailData() As String = Split(LineaDet, ",")

                                                        ' A detail line belongs to this operation when its
                                                        ' column 1, trimmed and unquoted, equals the folio
                                                        ' text built from header column 2. The comparison is
                                                        ' exact text.
                                                        If LineaDet.Trim <> String.Empty AndAlso DetailData IsNot Nothing AndAlso Operacion.FolioNumber = GetStringValue(DetailData, 1) Then
                                                            Dim Detalle As New CLS_OperacionDetalleInfo

                                                            Detalle.ClaveProdServ = GetStringValue(DetailData, 14)
                                                            ' For CR documents the quantity, VAT amount and line
                                                            ' amount are negated. The unit value keeps its sign.
                                                            Detalle.Cantidad = CDec(IIf(Operacion.TipoComprobante.Descripcion = "CR", GetDecimalValue(DetailData, 4) * -1, GetDecimalValue(DetailData, 4)))
                                                            ' Column 5 fills both the unit key and the unit
                                                            ' description.
                                                            Detalle.ClaveUnidad = GetStringValue(DetailData, 5)
                                                            Detalle.Unidades = GetStringValue(DetailData, 5)
                                                            Detalle.Identificacion = GetStringValue(DetailData, 6)
                                                            Detalle.Codigo = GetStringValue(DetailData, 7)
                                                            Detalle.Descripcion = GetStringValue(DetailData, 8)
                                                            Detalle.ValorUnitario = GetDecimalValue(DetailData, 10)
                                                            Detalle.DescuentoPorciento = 0
                                                            Detalle.DescuentoImporte = 0
                                                            ' The line VAT rate converts from a fraction to a
                                                            ' percentage, in the same way as the header rate.
                                                            Detalle.IvaPorciento = GetDecimalValue(DetailData, 15) * 100
                                                            Detalle.IvaImporte = CDec(IIf(Operacion.TipoComprobante.Descripcion = "CR", GetDecimalValue(DetailData, 16) * -1, GetDecimalValue(DetailData, 16)))
                                                            Detalle.IepsPorcentaje = 0
                                                            Detalle.IepsImporte = 0
                                                            Detalle.Importe = CDec(IIf(Operacion.TipoComprobante.Descripcion = "CR", GetDecimalValue(DetailData, 11) * -1, GetDecimalValue(DetailData, 11)))
                                                            Detalle.IVARetPorcentaje = 0
                                                            Detalle.IVARetImporte = 0
                                                            Detalle.ISRRetPorcentaje = 0
                                                            Detalle.ISRRetImporte = 0
                                                            Detalle.Pedimento = ""
                                                            Detalle.FhaPedimento = ""
                                                            Detalle.AduanaPedimento = ""
                                                            Detalle.Observaciones = ""
                                                            Detalle.Observaciones2 = ""
                                                            Detalle.Observaciones3 = ""
                                                            Detalle.Observaciones4 = ""
                                                            Detalle.Observaciones5 = ""
                                                            Detalle.Observaciones6 = ""
                                                            Detalle.Observaciones7 = ""
                                                            Detalle.Observaciones8 = ""
                                                            Detalle.Observaciones9 = ""
                                                            Detalle.Observaciones10 = ""
                                                            ' ExtraNumerico1 holds detail column 3, the key that
                                                            ' serial rows use to find their line. ExtraNumerico2
                                                            ' holds column 12, which replaces the folio below.
                                                            Detalle.ExtraNumerico1 = GetDecimalValue(DetailData, 3)
                                                            Detalle.ExtraNumerico2 = GetDecimalValue(DetailData, 12)
                                                            Detalle.ExtraNumerico3 = 0
                                                            Detalle.ExtraNumerico4 = 0
                                                            Detalle.ExtraNumerico5 = 0
                                                            Detalle.ExtraNumerico6 = 0
                                                            Detalle.ExtraNumerico7 = 0
                                                            Detalle.ExtraNumerico8 = 0
                                                            Detalle.ExtraNumerico9 = 0
                                                            Detalle.ExtraNumerico10 = 0
                                                            Detalle.ExcluirDelCFD = False
                                                            Detalle.ExcluirDeImpresion = False

                                                            Operacion.Detalle.Add(Detalle)
                                                        End If
                                                    Next

                                                    ' The folio is replaced only after the detail
                                                    ' matching, which still needed the header-derived
                                                    ' value. It takes column 12 of the first matched
                                                    ' line, so at least one detail row must match.
                                                    ' Otherwise the indexing raises and the per-file
                                                    ' Catch handles it.
                                                    Operacion.FolioNumber = CStr(Operacion.Detalle(0).ExtraNumerico2)

                                                    '*
                                                    '* Numeros de serie
                                                    '*
                                                    If File.Exists(SerialFile) Then
                                                        ' The serial file is read again for each header row.
                                                        ' Only rows whose column 2 equals this operation's
                                                        ' NumeroControl are applied.
                                                        Dim LineaSerial() As String = File.ReadAllLines(SerialFile, Text.Encoding.UTF8)

                                                        For Each SerialItem As String In LineaSerial
                                                            Dim SerialData() As String = Split(SerialItem, ",")

                                                            If SerialData IsNot Nothing AndAlso SerialData.Count > 0 AndAlso Operacion.NumeroControl = GetStringValue(SerialData, 2) Then
                                                                Dim Posicion As Decimal
                                                                Dim Indice As Integer = 0

                                                                ' Finds the detail line whose column-3 key equals
                                                                ' serial column 4. If no line matches, Posicion
                                                                ' keeps its default of 0 and the first line receives
                                                                ' the serial data.
                                                                For Each DetItem As CLS_OperacionDetalleInfo In Operacion.Detalle
                                                                    If DetItem.ExtraNumerico1 = GetDecimalValue(SerialData, 4) Then
                                                                        Posicion = Indice
                                                                        Exit For
                                                                    End If
                                                                    Indice += 1
                                                                Next

                                                                Dim DetalleItem As CLS_OperacionDetalleInfo = Operacion.Detalle(CInt(Posicion))
                                                                Dim Existe As Boolean = False
                                                                ' The line's existing customs numbers are split on
                                                                ' commas so duplicates can be detected. An empty
                                                                ' value yields one empty entry, which never equals a
                                                                ' real number.
                                                                Dim PedimentosLst As Object = Split(DetalleItem.Pedimento, ",")
                                                                Dim Pedimento As String = Replace(GetStringValue(SerialData, 6), """", "")

                                                                ' A customs number without double spaces is
                                                                ' reformatted by inserting double spaces after
                                                                ' characters 2, 4 and 8 of the original. For
                                                                ' example, 123456789012345 becomes 12  34  5678
                                                                ' 9012345. An input shorter than 8 characters makes
                                                                ' the last insert raise.
                                                                If Not Pedimento.Contains("  ") Then
                                                                    Pedimento = Pedimento.Insert(2, "  ")
                                                                    Pedimento = Pedimento.Insert(6, "  ")
                                                                    Pedimento = Pedimento.Insert(12, "  ")
                                                                End If

                                                                ' Marks the number as already present when any
                                                                ' stored entry equals it exactly.
                                                                For Each PedItem As String In PedimentosLst
                                                                    If Pedimento = PedItem Then
                                                                        Existe = True
                                                                    End If
                                                                Next

                                                                ' A number already present leaves the list
                                                                ' unchanged. A new number is appended after a comma,
                                                                ' and on an empty list it becomes the only entry.
                                                                If Existe Then
                                                                    Pedimento = DetalleItem.Pedimento
                                                                ElseIf Not String.IsNullOrEmpty(DetalleItem.Pedimento) Then
                                                                    Pedimento = DetalleItem.Pedimento & "," & Pedimento
                                                                End If

                                                                ' Column 5 of every matching serial row is appended
                                                                ' to the line's observations with a comma separator.
                                                                ' Unlike customs numbers, repeats are not filtered.
                                                                Dim Observaciones As String = DetalleItem.Observaciones

                                                                If String.IsNullOrEmpty(Observaciones) Then
                                                                    Observaciones &= GetStringValue(SerialData, 5)
                                                                Else
                                                                    Observaciones = Observaciones & "," & GetStringValue(SerialData, 5)
                                                                End If

                                                                DetalleItem.Observaciones = Observaciones
                                                                DetalleItem.Pedimento = Pedimento
                                                                DetalleItem = Nothing
                                                            End If
                                                        Next
                                                    End If

                                                    ' The operation is inserted before the files are
                                                    ' moved. If the insert fails, the files stay where
                                                    ' they are and the per-file Catch runs.
                                                    Insert(Operacion)
                                                Next
                                            End If

                                        End If

                                        '*
                                        '* Pasar archivos al directorio de Procesados
                                        '*  

                                        If Not File.Exists(DetailFile) Then Continue For

                                        ' The processed folder name is the mod_path_ result for
                                        ' the input directory followed by an underscore and the
                                        ' current year and month. Each month therefore gets its
                                        ' own folder.
                                        DirDestino = String.Format("{0}{1}", LORVAVEX.PROCNASA.Funciones.mod_path_(gSystemConfig.InputDirectory), Format(Now, "_yyyyMM"))

                                        If Not Directory.Exists(DirDestino) Then
                                            Directory.CreateDirectory(DirDestino)
                                        End If

                                        Dim newFileNameHeader As String = Path.Combine(DirDestino, fInfo.Name)
                                        Dim newFileNameDetail As String = Path.Combine(DirDestino, Replace(fInfo.Name, "Header", "Detail"))
                                        Dim newFileNameSerial As String = Path.Combine(DirDestino, Replace(fInfo.Name, "Header", "SerialNumbers"))

                                        ' Earlier copies with the same names are deleted first,
                                        ' because File.Move raises when the destination file
                                        ' already exists.
                                        If File.Exists(newFileNameHeader) Then
                                            File.Delete(newFileNameHeader)
                                        End If

                                        If File.Exists(newFileNameDetail) Then
                                            File.Delete(newFileNameDetail)
                                        End If

                                        If File.Exists(newFileNameSerial) Then
                                            File.Delete(newFileNameSerial)
                                        End If

                                        ' The header and detail files always move together. The
                                        ' serial file moves only if it exists.
                                        File.Move(HeaderFile, newFileNameHeader)
                                        File.Move(DetailFile, newFileNameDetail)

                                        If File.Exists(SerialFile) Then
                                            File.Move(SerialFile, newFileNameSerial)
                                        End If

                                    End If

                                Catch ex As Exception
                                    ' The error text names the failing file. The files are handed
                                    ' to the error-move routine with DirDestino, which is still
                                    ' empty if the failure happened before the destination was
                                    ' built. An error mail and an interface message follow, and
                                    ' the loop then continues with the next file.
                                    Dim info As String = "ErrorImportacion:" & fInfo.Name & ":" & ex.Message
                                    Dim nCoreEx As New CoreException(ex.Message, info)

                                    CoreException.CoreException_MoverArchivosImportacion_AError(fInfo.Name, DirDestino)
                                    CoreException.CoreException_EnviarCorreoError("ErrorImportacion:" & fInfo.Name, "")

                                    MOD_Interfase.SetNewMensaje(info)
                                End Try
                            Next
                        End If
                    Else
                        Throw New Exception("Debe indicar el directorio de entrada de la interface.")
                    End If
                Else
                    Throw New Exception("Debe completar la configuración de la interface.")
                End If
            Catch ex As Exception
                ' Configuration errors and anything escaping the file loop are logged to the
                ' console. They are rethrown as a new exception that keeps only the message, with
                ' the method name prefixed.
                Dim ExceptionMessage As String = String.Format("CLS_TordeLixDAO.ImportDocuments: {0}", ex.Message)
                Console.WriteLine(ExceptionMessage)
                Throw New Exception(ExceptionMessage)
            End Try
        End Sub

#End Region


#Region "METODOS AUXILIARES"

        ''' <summary>
        ''' Returns the company RFC, or an empty string when there is no company record. A failed
        ''' lookup is thrown to the caller. It is called once per header row.
        ''' </summary>
        Private Function GetCompanyEmisorRfc() As String

            Dim RFC As String = String.Empty
            Dim CompaniaBal As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            Dim CompanyInfo As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo

            Try
                ' The connection string comes from the global system configuration, not from the
                ' connection this DAO was built with.
                CompaniaBal.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                CompanyInfo = CompaniaBal.GetCompaniaInfo()

                If Not CompanyInfo Is Nothing Then
                    RFC = CompanyInfo.Rfc
                End If

                Return RFC
            Catch ex As Exception
                Throw
            End Try

        End Function

        ''' <summary>
        ''' Returns the field at Position, trimmed and with all double quotes removed. For example,
        ''' the element ' "x y" ' becomes 'x y'. A null or empty array, or a position past the end,
        ''' raises an exception whose message is prefixed with a method label and also written to
        ''' the console.
        ''' </summary>
        Private Function GetStringValue(DataArray() As String, Position As Integer) As String

            Try
                If DataArray IsNot Nothing AndAlso DataArray.Length > 0 Then

                    If DataArray.Length > Position Then
                        Return DataArray(Position).ToString.Trim.Replace("""", "")
                    Else
                        Throw New Exception("No puede obtenerse este valor debido a que no tiene la cantidad de datos necesarios separados por |")
                    End If
                Else
                    Throw New Exception("No se cuentan con los datos necesarios para poder obtener el valor.")
                End If
            Catch ex As Exception
                Dim ExceptionMessage As String = String.Format("CLS_GenericSQLInterfaseDAO.GetStringValue: {0}", ex.Message)
                Console.WriteLine(ExceptionMessage)
                Throw New Exception(ExceptionMessage)
            End Try
        End Function

#End Region

    End Class
End Namespace
