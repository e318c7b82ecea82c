' Imports sales documents from semicolon-separated text files in the configured input directory.
' ImportDocuments lists the *.txt files and reads each one through ReadDataFromFile. That gives a
' hashtable of header values keyed "section.FIELD" and a list of detail lines, which are mapped
' onto a CLS_InterfaseGenericOperationInfo. Each read file is moved to a monthly archive folder
' before the document is passed to Insert. A failure on one file is handled for that file alone
' through the CoreException helpers, and the loop goes on; missing configuration or a failure
' outside the loop ends the run with an exception.
Imports LORVAVEX.PROCNASA.Funciones

Namespace DataLayer.Interfaces
Public Class CLS_SoldeniaInterfaseSalesDAO
    Inherits CLS_GenericSQLInterfaseDAO

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal SQLConnString As String)
        MyBase.New(SQLConnString)
    End Sub
    ''' <summary>
    ''' Throws when gSystemConfig or its InputDirectory is missing. Those exceptions, and any other
    ''' that escapes the per-file handler, are written to the console and thrown again as a new
    ''' Exception whose message starts with "CLS_FilesGenericDAO.ImportDocuments: ".
    ''' </summary>
    Public Sub ImportDocuments()
        ' Declared outside the loop and rebuilt only for a file that has header values. The Insert
        ' call checks the same condition, so a file with none does not insert the previous file's
        ' document again.
        Dim NewImportedDocument As EntityObjects.CLS_InterfaseGenericOperationInfo = Nothing

        Try
            If gSystemConfig IsNot Nothing Then

                If Not String.IsNullOrEmpty(gSystemConfig.InputDirectory) Then
                    ' Emptied for each file and set only after the file has been read, so the error
                    ' handler gets this file's archive folder or an empty one.
                    Dim _inputDirectory As String = ""                                  ' Directorio de ESTA interface.

                    ' Importamos datos de un documento
                    Dim AllDocumentsFiles As String() = IO.Directory.GetFiles(gSystemConfig.InputDirectory, "*.txt")
                    ' GetFiles returns an empty array when no file matches, which just skips the
                    ' loop. A missing folder makes GetFiles throw, which ends the run through the
                    ' outer handler.
                    If AllDocumentsFiles IsNot Nothing AndAlso AllDocumentsFiles.Length > 0 Then


                        For Each DocumentFileName In AllDocumentsFiles
                            _inputDirectory = ""
                            Dim CurrentFileInfo As IO.FileInfo = New IO.FileInfo(DocumentFileName)
                            Dim DocumentStreamReader As IO.StreamReader = Nothing
                            ' Anything thrown while reading, mapping, moving or inserting this
                            ' file lands in the per-file handler below. Only files whose extension
                            ' equals ".txt", ignoring case, are processed; any other name is
                            ' passed over without notice.
                            Try


                                ' Leemos el contentido (encabezado) del archivo
                                If String.Compare(CurrentFileInfo.Extension, ".txt", True) = 0 Then
                                    Dim DocumentFullFileName As String = CurrentFileInfo.FullName

                                    ' If the file is gone between the listing and this check, the
                                    ' exception below is raised and handled as an import error for
                                    ' this file.
                                    If IO.File.Exists(DocumentFullFileName) Then

                                        DocumentStreamReader = New IO.StreamReader(DocumentFullFileName, System.Text.Encoding.UTF8)
                                        If DocumentStreamReader IsNot Nothing Then

                                            Dim HeaderFields As Hashtable = New Hashtable
                                            Dim DetailList As List(Of EntityObjects.CLS_OperacionDetalleInfo) = New List(Of EntityObjects.CLS_OperacionDetalleInfo)

                                            ' Fills HeaderFields and DetailList in place. A header
                                            ' line without ';', or a key repeated within one
                                            ' section, makes it throw, which sends the file to the
                                            ' error handler.
                                            ReadDataFromFile(DocumentStreamReader, HeaderFields, DetailList)

                                            If HeaderFields IsNot Nothing AndAlso HeaderFields.Count > 0 Then


                                                NewImportedDocument = New EntityObjects.CLS_InterfaseGenericOperationInfo
                                                With NewImportedDocument
                                                    ' A key absent from the file reads as Nothing from
                                                    ' the Hashtable, so the matching property gets
                                                    ' Nothing and no error is raised. Keys join the
                                                    ' lower-case section and the upper-case field: the
                                                    ' line "serie;A" under "[CFD]" is stored as
                                                    ' "cfd.SERIE" with value "A".
                                                    .TipoComprobante.Descripcion = (HeaderFields.Item("cfd.TIPODECOMPROBANTE"))
                                                    .FolioSerie = (HeaderFields.Item("cfd.SERIE"))
                                                    ' Branch, currency and exchange rate are fixed for
                                                    ' every imported document and are not read from the
                                                    ' file.
                                                    .Sucursal.Id = 1
                                                    .FormaPago = (HeaderFields.Item("cfd.FORMADEPAGO"))
                                                    .CondicionesPago = (HeaderFields.Item("cfd.CONDICIONESDEPAGO"))
                                                    .MetodoPago = (HeaderFields.Item("cfd.METODODEPAGO"))
                                                    .MotivoDescuento = ""
                                                    .Moneda = "MXN"
                                                    .Paridad = 1
                                                    .NumeroControl = (HeaderFields.Item("cfd.MENSAJEPDF"))

                                                    ' Some file values feed two properties:
                                                    ' cfd.NUMCLIENTE also fills Observaciones1,
                                                    ' receptor.RAZONSOCIAL fills both names, and
                                                    ' receptor.DELEG fills both Localidad and Municipio.
                                                    .Receptor.ClaveCliente = (HeaderFields.Item("cfd.NUMCLIENTE"))
                                                    .Receptor.Rfc = HeaderFields.Item("receptor.RFC")
                                                    .Receptor.NombreComercial = HeaderFields.Item("receptor.RAZONSOCIAL")
                                                    .Receptor.RazonSocial = HeaderFields.Item("receptor.RAZONSOCIAL")
                                                    .Receptor.DomicilioFical.Calle = HeaderFields.Item("receptor.CALLE")
                                                    .Receptor.DomicilioFical.noExterior = HeaderFields.Item("receptor.NUMEXT")
                                                    .Receptor.DomicilioFical.noInterior = HeaderFields.Item("receptor.NUMINT")
                                                    .Receptor.DomicilioFical.Referencia = ""
                                                    .Receptor.DomicilioFical.Colonia = HeaderFields.Item("receptor.COLONIA")
                                                    .Receptor.DomicilioFical.Localidad = HeaderFields.Item("receptor.DELEG")
                                                    .Receptor.DomicilioFical.Municipio = HeaderFields.Item("receptor.DELEG")
                                                    .Receptor.DomicilioFical.Estado = HeaderFields.Item("receptor.ESTADO")
                                                    .Receptor.DomicilioFical.Pais = HeaderFields.Item("receptor.PAIS")
                                                    .Receptor.DomicilioFical.CodigoPostal = HeaderFields.Item("receptor.CP")
                                                    .Receptor.Email = HeaderFields.Item("receptor.EMAIL1")

                                                    .EntregarA.NombreComercial = ""
                                                    .EntregarA.RazonSocial = ""
                                                    .EntregarA.DomicilioFical.Calle = ""
                                                    .EntregarA.DomicilioFical.Estado = ""

                                                    .Subtotal = (HeaderFields.Item("cfd.SUBTOTAL"))
                                                    .DescuentoPorciento = 0
                                                    .DescuentoImporte = (HeaderFields.Item("cfd.DESCUENTO"))
                                                    .IvaRetenido = (0)
                                                    .IsrRetenido = (0)
                                                    .TasaIva = (HeaderFields.Item("impuesto_trasladado.TASA"))
                                                    .TotalIva = (HeaderFields.Item("impuesto_trasladado.IMPORTE"))
                                                    .ISHPorciento = (0)
                                                    .ISHImporte = (0)
                                                    .TotalImporte = HeaderFields.Item("cfd.TOTAL")
                                                    .Estatus = ""

                                                    .Observaciones1 = (HeaderFields.Item("cfd.NUMCLIENTE"))
                                                    .Observaciones2 = (HeaderFields.Item("cfd.RUTA"))
                                                    .Observaciones3 = ""
                                                    .Observaciones4 = ""
                                                    .Observaciones5 = ""
                                                    .ExtraNumerico1 = (0)
                                                    .ExtraNumerico2 = (0)
                                                    .ExtraNumerico3 = (0)
                                                    .ExtraNumerico4 = (0)
                                                    .ExtraNumerico5 = (0)
                                                    .esEditable = False
                                                    .IepsPorciento = (0)
                                                    .IepsImporte = (0)
                                                    .ISHPorciento = (0)
                                                    .ISHImporte = (0)
                                                    .FacturakFileNameTXT = CurrentFileInfo.Name

                                                    .Observaciones6 = ""
                                                    .Observaciones7 = ""
                                                    .Observaciones8 = ""
                                                    .Observaciones9 = ""
                                                    .Observaciones10 = ""
                                                    .ExtraNumerico6 = (0)
                                                    .ExtraNumerico7 = (0)
                                                    .ExtraNumerico8 = (0)
                                                    .ExtraNumerico9 = (0)
                                                    .ExtraNumerico10 = (0)

                                                    .Detalle = DetailList

                                                End With

                                            End If


                                            ' The reader must be closed before the move, since its
                                            ' open handle on the file would make File.Move fail.
                                            DocumentStreamReader.Close()
                                            DocumentStreamReader.Dispose()
                                            ' The archive folder is mod_path_ of the input folder
                                            ' plus a "_yyyyMM" suffix for the current month, with
                                            ' an "A" subfolder. Setting _inputDirectory here also
                                            ' tells the error handler which folder now holds the
                                            ' file.
                                            _inputDirectory = IO.Path.Combine(mod_path_(gSystemConfig.InputDirectory) & Format(Now, "_yyyyMM"), "A")
                                            If Not IO.Directory.Exists(_inputDirectory) Then
                                                IO.Directory.CreateDirectory(_inputDirectory)
                                            End If

                                            ' An older file with the same name in the archive is
                                            ' deleted first, because File.Move throws when the
                                            ' destination already exists.
                                            Dim ExportedFileName As String = IO.Path.Combine(_inputDirectory, CurrentFileInfo.Name)
                                            If IO.File.Exists(ExportedFileName) Then
                                                IO.File.Delete(ExportedFileName)
                                            End If

                                            IO.File.Move(DocumentFullFileName, ExportedFileName)

                                            ' Insert runs only after the move. If Insert fails,
                                            ' the file already sits in the archive folder, and the
                                            ' handler is given that folder through
                                            ' _inputDirectory.
                                            If HeaderFields IsNot Nothing AndAlso HeaderFields.Count > 0 Then Insert(NewImportedDocument)
                                        End If
                                    Else

                                        Throw New Exception("No encontré la tabla de detalle.")

                                    End If

                                End If

                            Catch ex As Exception
                                ' Closes the reader when the failure came before the normal close,
                                ' so the error helper can move the file. Closing a reader that is
                                ' already closed has no further effect.
                                If DocumentStreamReader IsNot Nothing Then
                                    DocumentStreamReader.Close()
                                    DocumentStreamReader.Dispose()
                                End If
                                ' The error text names the file and carries the original message.
                                ' It goes to CoreException, to the file mover along with
                                ' _inputDirectory, to the error mail and to SetNewMensaje, and the
                                ' loop then carries on with the next file.
                                Dim StrErrorInfo As String = String.Concat("ErrorImportacion:", CurrentFileInfo.Name, ":", ex.Message)
                                ex = New CoreException(ex.Message, StrErrorInfo)
                                CoreException.CoreException_MoverArchivosImportacion_AError(CurrentFileInfo.Name, _inputDirectory)
                                CoreException.CoreException_EnviarCorreoError(String.Concat("ErrorImportacion:", CurrentFileInfo.Name), "")
                                SetNewMensaje(StrErrorInfo)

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
            Dim MessageInfo As String = String.Format("CLS_FilesGenericDAO.ImportDocuments: {0}", ex.Message)
            Console.WriteLine(MessageInfo)
            Throw New Exception(MessageInfo)
        End Try

    End Sub

    ''' <summary>
    ''' Reads everything left in the reader and splits it on '|'. Returns Nothing when the reader is
    ''' Nothing; an empty remainder gives a one-element array holding an empty string.
    ''' </summary>
    Private Function SplitDataIntoStrings(ByVal mFile As IO.StreamReader) As String()

        Dim oInfo As String
        Dim oData As String() = Nothing
        If mFile IsNot Nothing Then

            oInfo = mFile.ReadToEnd()
            If oInfo IsNot Nothing Then
                oData = oInfo.Split("|"c)
            End If

        End If
        Return oData


    End Function

    ''' <summary>
    ''' Reads the file in two phases. Until a "[concepto]" section header appears, each non-empty
    ''' "key;value" line is added to HeaderHash under the current section, and lines before any
    ''' header go under "data". From that header on, each bracketed line starts a new detail object
    ''' in DetailsList, and the key lines after it set that object's fields.
    ''' </summary>
    Private Function ReadDataFromFile(ByVal HeaderFileStream As IO.StreamReader, ByRef HeaderHash As Hashtable, ByRef DetailsList As List(Of EntityObjects.CLS_OperacionDetalleInfo)) As Integer
        Dim Line As String = ""
        Dim CurrentLine As String()
        Dim ActualTable As String = "data"
        Dim CurrentDetails As EntityObjects.CLS_OperacionDetalleInfo = Nothing

        Do Until HeaderFileStream.EndOfStream
            Line = HeaderFileStream.ReadLine()
            If Line.Length = 0 Then Continue Do
            ' A line takes the section branch when its first character is '[' or its last
            ' character is ']'. An empty line is skipped.
            If Not Line.StartsWith("[") And Not Line.EndsWith("]") Then
                CurrentLine = Line.Split(";"c)
                ' Only the first two ';' parts are used: "Calle;Reforma;12" under "[receptor]"
                ' stores "receptor.CALLE" = "Reforma". A line with no ';' fails at CurrentLine(1),
                ' and a key repeated within one section makes Hashtable.Add throw.
                Dim ContainerTable = String.Format("{0}.{1}", ActualTable.ToLower, CurrentLine(0).ToString.ToUpper)
                Dim FieldValue = CurrentLine(1).ToString()
                HeaderHash.Add(ContainerTable, FieldValue)
            Else
                ' Strips the first and last character, so "[Receptor]" gives "receptor". ToLower
                ' makes section names case-insensitive.
                ActualTable = Mid(Line, 2, Len(Line) - 2).ToLower
            End If

            ' Leaves the loop with Line still holding the "[concepto]" header, so the second
            ' loop's first pass creates the first detail object before any of its fields are read.
            If ActualTable = "concepto" Then

                Exit Do
            End If
        Loop

        ' ActualTable is never changed in this loop, so every later bracketed line, whatever its
        ' name, starts another detail item. CurrentDetails is never Nothing here, because the
        ' first line handled is the concepto header.
        Do While ActualTable = "concepto" AndAlso Line IsNot Nothing
            If Not Line.StartsWith("[") And Not Line.EndsWith("]") Then
                CurrentLine = Line.Split(";"c)
                ' Unknown keys and empty lines match no case and are ignored. A key repeated
                ' within one item overwrites the earlier value.
                Select Case CurrentLine(0).ToString.ToUpper
                    Case "CODIGO" : CurrentDetails.Codigo = GetStringValue(CurrentLine, 1)
                    Case "CANTIDAD" : CurrentDetails.Cantidad = GetDecimalValue(CurrentLine, 1)
                    Case "UNIDAD" : CurrentDetails.Unidades = GetStringValue(CurrentLine, 1)
                    Case "DESCRIPCION" : CurrentDetails.Descripcion = GetStringValue(CurrentLine, 1)
                    Case "PRECIO" : CurrentDetails.ValorUnitario = GetDecimalValue(CurrentLine, 1)
                    Case "IMPORTE" : CurrentDetails.Importe = GetDecimalValue(CurrentLine, 1)
                    Case "PRECPUB" : CurrentDetails.ExtraNumerico1 = GetDecimalValue(CurrentLine, 1)
                    Case "CVTA" : CurrentDetails.Observaciones = GetStringValue(CurrentLine, 1)
                End Select
            Else
                ' For example, two "[concepto]" blocks, each with its own CODIGO line, produce two
                ' entries in DetailsList in file order.
                CurrentDetails = New EntityObjects.CLS_OperacionDetalleInfo
                If CurrentDetails IsNot Nothing Then
                    DetailsList.Add(CurrentDetails)
                End If
            End If
            ' The read comes last, so each line is handled on the next pass. ReadLine returns
            ' Nothing at the end of the file, which ends this loop.
            Line = HeaderFileStream.ReadLine
        Loop

    End Function


End Class
End Namespace
