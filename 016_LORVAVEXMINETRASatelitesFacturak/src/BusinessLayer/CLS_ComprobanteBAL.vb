' Supports electronic invoices (comprobantes) in this satellite. It stages the Crystal Reports
' template for an operation in the temp directory and creates the eBook books that hold invoices:
' the main book, a received-invoices book and twelve monthly books per year. It copies an existing
' operation into a fresh, unstamped operation, either in the series' own book or in the
' eFact_FacturasFijas book. It also validates CFD XML against an XSD and picks a print template by
' matching print rules against report data. IsCFDXmlValid and its event handler share _IsValid,
' _ResultMessage and Reader, so the handler only reports correctly while that method's read loop
' is running.
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Xml.Schema
Imports System.Windows.Forms
Imports SpreadsheetGear
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports coresec = LORVAVEX.MINETRA.CoreFoundation.Security.BusinessLayer
Imports Facturak.Cfd.V3.Utilerias.Sat

Namespace BusinessLayer
  Partial Public Class CLS_ComprobanteBAL

#Region "Attributes"

    ''' <summary>
    ''' Data-access object used by CreateComprobanteBook for CheckFields; the two table getters
    ''' replace it with a new instance on every call.
    ''' </summary>
    Protected m_ComprobanteDAO As New CLS_ComprobanteDAO
    ''' <summary>
    ''' Validation outcome shared between IsCFDXmlValid and ReaderSettings_ValidationEventHandler;
    ''' reset to True at the start of each validation and cleared by the handler.
    ''' </summary>
    Private _IsValid As Boolean
    Private _ResultMessage As String
    ''' <summary>
    ''' Underlying text reader of the current validation; the handler reads its LineNumber and
    ''' LinePosition to locate each error, so it must be assigned before the validating reader
    ''' starts.
    ''' </summary>
    Public Reader As XmlTextReader
#End Region

    'Devuelve el RPT asignado
    Public Function LookForRPTPublished(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As String
      'Valores default
      Dim fileNameLocation As String = ""
      ' Holds either the attachment bytes from eBook, the cached file's bytes for the size check,
      ' or the embedded default report.
      Dim fileData() As Byte = Nothing
      Dim ResultText As String = ""
      Try
        ResultText = ""
        ' An OperationType of zero or less skips all lookup and returns the empty string.
        If ComprobanteInfo.OperationType > 0 Then
          'Buscar primero si hay un archivo RPT Asignado en eBook
          'Buscando el RPT con la opcion de RPT y comparando con si es predeterminado
          Dim FileAttachBAL As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_FileAttach()
          FileAttachBAL.ConnectionString = Me.ConnectionString
          Dim fileAttachInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo
          ' The attachment is looked up by module name plus operation type; an empty FileName
          ' means no report is assigned to this operation type.
          fileAttachInfo = FileAttachBAL.GetFileAttach(gSystemConfig.ModuleName, ComprobanteInfo.OperationType, False)
          ' The caller receives only the bare file name, never the full path, so it must combine
          ' the name with TempDirectory itself.
          If fileAttachInfo.FileName <> "" Then
            fileNameLocation = Path.Combine(gSystemConfig.TempDirectory, fileAttachInfo.FileName)
            If Not Directory.Exists(gSystemConfig.TempDirectory) Then
              IO.Directory.CreateDirectory(gSystemConfig.TempDirectory)
            End If
            If Directory.Exists(gSystemConfig.TempDirectory) Then
              'Si existe el archivo, verificar el tama?o para aceptar guardarlo nuevamente
              If Not IO.File.Exists(fileNameLocation) Then
                'Obtener el contenido del archivo
                fileData = FileAttachBAL.GetFileData(fileAttachInfo.Id)
                CLS_FileAccess.WriteFile(fileNameLocation, fileData)
              Else
                ' The cache check runs only when the recorded size is positive. For example, a
                ' recorded FileSize of 20480 with a cached file of 19000 bytes triggers a fresh
                ' download that overwrites the file; equal sizes keep the cached copy.
                If fileAttachInfo.FileSize > 0 Then
                  fileData = IO.File.ReadAllBytes(fileNameLocation)
                  If fileData IsNot Nothing Then
                    If fileData.Length <> fileAttachInfo.FileSize Then
                      'Obtener el contenido del archivo
                      fileData = FileAttachBAL.GetFileData(fileAttachInfo.Id)
                      CLS_FileAccess.WriteFile(fileNameLocation, fileData)
                    End If
                  End If
                End If
              End If
              ' If the file still does not exist after writing, control falls through to the final
              ' Return and the caller gets an empty string.
              If File.Exists(fileNameLocation) Then
                ResultText = fileAttachInfo.FileName
                Return ResultText
              End If
            Else
              ' Reached only when CreateDirectory above returned without the directory existing.
              Throw New Exception("No fue posible crear el directorio temporal para el archivo de Crystal Reports.")
            End If
          Else
            'No hay un RPT asignado a la operacion, carga la predeterminada de modulo
            fileNameLocation = Path.Combine(gSystemConfig.TempDirectory, "DefaultFacturaKiosko.rpt")
            If Not Directory.Exists(gSystemConfig.TempDirectory) Then
              IO.Directory.CreateDirectory(gSystemConfig.TempDirectory)
            End If
            If Directory.Exists(gSystemConfig.TempDirectory) Then
              'Si existe el archivo, verificar el tama?o para aceptar guardarlo nuevamente
              If Not IO.File.Exists(fileNameLocation) Then
                ' Unlike the attachment path, an existing default file is never size-checked, so a
                ' stale copy in the temp directory is kept.
                fileData = My.Resources.DefaultFacturaKiosko
                CLS_FileAccess.WriteFile(fileNameLocation, fileData)
              End If
            Else
              Throw New Exception("No fue posible crear el directorio temporal para el archivo de Crystal Reports.")
            End If
            ResultText = "DefaultFacturaKiosko.rpt"
            Return ResultText
          End If
        End If
      Catch ex As Exception
        Throw ex
      End Try
      Return ResultText
    End Function

    ''' <summary>
    ''' Checks the books for the current calendar year.
    ''' </summary>
    Public Function CheckIfBookExists() As Boolean
      Return CheckIfBookExists(Now.Year)
    End Function

    ''' <summary>
    ''' Returns True only when the main book, eFact_ReceivedCFD and all twelve monthly books of Year
    ''' exist. Because result is only ever ANDed, a single missing book makes it False, yet every
    ''' remaining book is still queried.
    ''' </summary>
    Public Function CheckIfBookExists(ByVal Year As Integer) As Boolean
      Dim exists As Boolean = True
      Dim doesntExists As Boolean = False
      Try
        Dim result As Boolean = True
        Dim BookName As String = String.Format("{0}", CLS_ComprobanteDAO.BookName)
        Dim BookBAL As New CLS_Book
        BookBAL.ConnectionString = ConnectionString
        If BookBAL.ChkifBookExists(BookName) Then
          result = result And exists
        Else
          result = result And doesntExists
        End If
        BookName = String.Format("{0}", "eFact_ReceivedCFD")
        If BookBAL.ChkifBookExists(BookName) Then
          result = result And exists
        Else
          result = result And doesntExists
        End If
        ' The "0#" format pads to at least two digits. Year 2024 stays "2024" and month 3 becomes
        ' "03", so March's book name is BookName followed by "202403".
        Dim Periodo As String = Format(Year, "0#")
        Dim Mes As String
        Dim imes As Integer
        For imes = 1 To 12
          Mes = Format(imes, "0#")
          BookName = String.Format("{0}{1}{2}", CLS_ComprobanteDAO.BookName, Periodo, Mes)
          If BookBAL.ChkifBookExists(BookName) Then
            result = result And exists
          Else
            result = result And doesntExists
          End If
        Next
        Return result
      Catch ex As Exception
        Throw ex
      End Try
    End Function

    ''' <summary>
    ''' Runs a one-time upgrade of existing CFD books when the eFact_Cfds template is behind version
    ''' 4.3.0.6. It then ensures the book set for the current and the next year, and only afterwards
    ''' stamps the new version.
    ''' </summary>
    Public Function VerifyComprobanteBook() As Boolean
      Try
        Dim result As Boolean = True
        Dim ConfDoc As New LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.CLS_Template("eFact_Cfds")
        result = ConfDoc.Cve_Doc > 0 AndAlso String.Compare("4.3.0.6", ConfDoc.Version, True) > 0
        Dim ComprobanteDAO As New CLS_ComprobanteDAO
        If result Then
          ComprobanteDAO.VerifyExistingCFDBooks()
        End If
        ' Covers two years, for example 2024 and 2025, so next year's monthly books exist before
        ' the year changes.
        For i As Integer = Now.Year To Now.Year + 1
          If Not CheckIfBookExists(i) Then
            CreateComprobanteBook(i)
          End If
        Next
        ' The version is written last, so an exception from the upgrade or from book creation
        ' leaves the old version in place and the upgrade runs again on the next call.
        If result Then
          ConfDoc.Version = "4.3.0.6"
          ConfDoc.Update()
        End If
        Return True
      Catch ex As Exception
        Dim ExceptionMessage As String = String.Format("CLS_ComprobanteBAL.VerifyComprobanteBook: {0}", ex.Message)
        Console.WriteLine(ExceptionMessage)
        Throw New Exception(ExceptionMessage)
      End Try
    End Function

    ''' <summary>
    ''' Creates any missing books for the current calendar year.
    ''' </summary>
    Public Function CreateComprobanteBook() As Integer
      Return CreateComprobanteBook(Now.Year)
    End Function

    ''' <summary>
    ''' Creates whichever books of the set are missing. The main book is built first because its
    ''' template is the source of the fixed fields for the received book and the monthly books.
    ''' Returns the last BookId assigned, which is 0 when nothing had to be created in this call.
    ''' </summary>
    Public Function CreateComprobanteBook(ByVal Year As Integer) As Integer
      Try
        Dim BookName As String = String.Format("{0}", CLS_ComprobanteDAO.BookName)
        Dim BookId As Integer
        Dim BookBAL As New CLS_Book
        BookBAL.ConnectionString = ConnectionString
        'After creating the book, we can add the fields to the book we need
        'to save editable data for this satellite
        If Not BookBAL.ChkifBookExists(BookName) Then
          ' Only the main book is created through CreateBook with its own parameters. The others
          ' are cloned from its template through CreateBookOnlyWithFixedFields.
          BookId = MOD_Funciones.CreateBook(BookName, "Comprobantes", True, False, 370, ConnectionString)
          If BookId > 0 Then
            m_ComprobanteDAO.CheckFields(BookName)
          End If
        End If
        ' The template is loaded by the main book's name, so it exists only once that book exists;
        ' otherwise the method throws below.
        Dim sourceTemplate As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Template(CLS_ComprobanteDAO.BookName)
        If sourceTemplate.Id > 0 Then
          BookName = String.Format("{0}", "eFact_ReceivedCFD")
          If Not BookBAL.ChkifBookExists(BookName) Then
            BookId = MOD_Funciones.CreateBookOnlyWithFixedFields(BookName, "Comprobantes Recibidos", False, sourceTemplate.Id, ConnectionString)
          End If
          ' BookId is not reset per book. CheckFields runs for an existing book whenever an
          ' earlier step in this call produced a positive BookId.
          If BookId > 0 Then
            m_ComprobanteDAO.CheckFields(BookName)
          End If
          Dim Periodo As String = Format(Year, "0#")
          Dim Mes As String
          Dim imes As Integer
          For imes = 1 To 12
            Mes = Format(imes, "0#")
            BookName = String.Format("{0}{1}{2}", CLS_ComprobanteDAO.BookName, Periodo, Mes)
            If Not BookBAL.ChkifBookExists(BookName) Then
              BookId = MOD_Funciones.CreateBookOnlyWithFixedFields(BookName, String.Format("Comprobantes {0} de {1}", CLS_DateTime.GetMonthName_ESMX(imes), Periodo), False, sourceTemplate.Id, ConnectionString)
            End If
            'Checar si los campos del libro aun existen
            If BookId > 0 Then
              m_ComprobanteDAO.CheckFields(BookName)
            End If
          Next
        Else
          Throw New Exception("No fue posible encontrar la plantilla para los CFDs")
        End If
        Return BookId
      Catch ex As Exception
        Throw ex
      End Try
    End Function

    ''' <summary>
    ''' Checks the fields of the current year's books without needing an instance.
    ''' </summary>
    Public Shared Function CheckFields() As Integer
      Return CheckFields(Now.Year)
    End Function

    ''' <summary>
    ''' Runs the DAO field check over the same book names that CreateComprobanteBook produces. Each
    ''' call overwrites Result, so the value returned is the result for the December book.
    ''' </summary>
    Public Shared Function CheckFields(ByVal Year As Integer) As Integer
      Try
        Dim BookName As String = String.Format("{0}", CLS_ComprobanteDAO.BookName)
        Dim ComprobanteDAO As New CLS_ComprobanteDAO
        Dim Result As Integer = ComprobanteDAO.CheckFields(BookName)
        BookName = String.Format("{0}", "eFact_ReceivedCFD")
        Result = ComprobanteDAO.CheckFields(BookName)
        For iMes As Integer = 1 To 12
          Dim Periodo As String = Year.ToString
          ' Builds the same two-digit month as Format(imes, "0#") in the other methods; for
          ' example, 9 gives "09" and 11 gives "11".
          Dim Mes As String = IIf(iMes < 10, "0" & iMes.ToString, iMes.ToString)
          BookName = String.Format("{0}{1}{2}", CLS_ComprobanteDAO.BookName, Periodo, Mes)
          'Checar si los campos del libro aun existen
          Result = ComprobanteDAO.CheckFields(BookName)
        Next
        Return Result
      Catch ex As Exception
        Throw ex
      End Try
    End Function

#Region "Operaciones"
    ''' <summary>
    ''' Each call swaps in a new DAO instance before delegating, replacing the shared field.
    ''' </summary>
    Public Function GetComprobanteTableSchema() As DataTable
      Try
        m_ComprobanteDAO = New CLS_ComprobanteDAO
        Return m_ComprobanteDAO.GetComprobanteTableSchema()
      Catch ex As Exception
        Throw ex
      End Try
    End Function

    ''' <summary>
    ''' Returns the invoices of the given year and month that the DAO reports as not yet sent to the
    ''' concentrator; a new DAO replaces the shared field first.
    ''' </summary>
    Public Function GetComprobantesNoEnviadosConcentradorTable(ByVal anio As Integer, ByVal mes As Integer) As DataTable
      Try
        m_ComprobanteDAO = New CLS_ComprobanteDAO
        Return m_ComprobanteDAO.GetComprobantesNoEnviadosConcentradorTable(anio, mes)
      Catch ex As Exception
        Throw ex
      End Try
    End Function

    ''' <summary>
    ''' Duplicates the operation behind an invoice as a new operation in the book of the named
    ''' series. The invoice is loaded only to obtain its OperationId. The imported header is then
    ''' stripped of generation, cancellation, stamp, folio and policy data before Save, so the copy
    ''' can be invoiced again. Returns True even when the import produced no header row and nothing
    ''' was saved.
    ''' </summary>
    Public Function CopyAndCreateOperationFromComprobante(ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal SerieName As String) As Boolean
      Try
        Dim ComprobanteBAL As New CLS_ComprobanteBAL
        Dim comprobanteInfo As New CLS_ComprobanteInfo
        comprobanteInfo.Id = ComprobanteId
        comprobanteInfo.ComprobanteBookId = ComprobanteBookId
        comprobanteInfo.FolioSeries = SerieName
        comprobanteInfo = ComprobanteBAL.GetComprobante(comprobanteInfo)
        Dim SerieBal As New CLS_SerieBAL
        Dim serieInfo As CLS_SerieInfo
        serieInfo = SerieBal.GetSeriesBySerie(SerieName)
        ' The target book comes from the series, so the copy lands in the book configured for
        ' SerieName rather than in the book the invoice came from.
        Dim eBook As New CLS_Book_Document(New CLS_Book().GetBook(serieInfo.BookId))
        eBook.ImportDocument(serieInfo.BookId, comprobanteInfo.OperationId)
        If eBook.dtEnc IsNot Nothing Then
          If eBook.dtEnc.Rows.Count > 0 Then
            eBook.dtEnc.Rows(0)("ISGENERATED") = False
            eBook.dtEnc.Rows(0)("IsCancelled") = False
            eBook.dtEnc.Rows(0)("CancelledOn") = DBNull.Value
            eBook.dtEnc.Rows(0)("IsCancelledonSAT") = 0
            eBook.dtEnc.Rows(0)("CancelledOnSAT") = DBNull.Value
            eBook.dtEnc.Rows(0)("FolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("SerieFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("FechaFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("MontoFolioFiscalOrig") = DBNull.Value
            ' Zeroing the invoice link and clearing UUID and FolioSerie detaches the copy from the
            ' original stamped invoice.
            eBook.dtEnc.Rows(0)("ComprobanteBookId") = 0
            eBook.dtEnc.Rows(0)("ComprobanteId") = 0
            eBook.dtEnc.Rows(0)("UUID") = DBNull.Value
            eBook.dtEnc.Rows(0)("FechaTimbrado") = DBNull.Value
            eBook.dtEnc.Rows(0)("FolioSerie") = DBNull.Value
            eBook.dtEnc.Rows(0)("FolioNumber") = DBNull.Value
            eBook.dtEnc.Rows(0)("InvoiceDate") = DBNull.Value
            eBook.dtEnc.Rows(0)("cxcFolioPoliza") = DBNull.Value
            eBook.dtEnc.Rows(0)("cxcFolioPolizaCanc") = DBNull.Value
            eBook.Save()
          End If
        End If
        Return True
      Catch ex As Exception
        Dim ExceptionMessage As String = String.Format("CLS_ComprobanteBAL.CopyAndCreateOperationFromComprobante: {0}", ex.Message)
        Console.WriteLine(ExceptionMessage)
        Throw New Exception(ExceptionMessage)
      End Try
    End Function

    ''' <summary>
    ''' Same copy as CopyAndCreateOperationFromComprobante, but the new header also records the
    ''' relation type, the related UUID and the original invoice date given by the caller. Returns
    ''' the Id returned by Save, or 0 when no header row was imported.
    ''' </summary>
    Public Function CopyAndCreateOperationFromComprobanteRefacturacion(ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal SerieName As String, ByVal TipoRelacion As String, ByVal UUIDRelacion As String, ByVal FHAFacturaOriginalRefact As Date) As Integer
      Dim savedId As Integer = 0
      Try
        Dim ComprobanteBAL As New CLS_ComprobanteBAL
        Dim comprobanteInfo As New CLS_ComprobanteInfo
        comprobanteInfo.Id = ComprobanteId
        comprobanteInfo.ComprobanteBookId = ComprobanteBookId
        comprobanteInfo.FolioSeries = SerieName
        comprobanteInfo = ComprobanteBAL.GetComprobante(comprobanteInfo)
        Dim SerieBal As New CLS_SerieBAL
        Dim serieInfo As CLS_SerieInfo
        serieInfo = SerieBal.GetSeriesBySerie(SerieName)
        Dim eBook As New CLS_Book_Document(New CLS_Book().GetBook(serieInfo.BookId))
        eBook.ImportDocument(serieInfo.BookId, comprobanteInfo.OperationId)
        If eBook.dtEnc IsNot Nothing Then
          If eBook.dtEnc.Rows.Count > 0 Then
            eBook.dtEnc.Rows(0)("ISGENERATED") = False
            eBook.dtEnc.Rows(0)("IsCancelled") = False
            eBook.dtEnc.Rows(0)("CancelledOn") = DBNull.Value
            eBook.dtEnc.Rows(0)("IsCancelledonSAT") = 0
            eBook.dtEnc.Rows(0)("CancelledOnSAT") = DBNull.Value
            eBook.dtEnc.Rows(0)("FolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("SerieFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("FechaFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("MontoFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("ComprobanteBookId") = 0
            eBook.dtEnc.Rows(0)("ComprobanteId") = 0
            eBook.dtEnc.Rows(0)("UUID") = DBNull.Value
            eBook.dtEnc.Rows(0)("FechaTimbrado") = DBNull.Value
            eBook.dtEnc.Rows(0)("FolioSerie") = DBNull.Value
            eBook.dtEnc.Rows(0)("FolioNumber") = DBNull.Value
            eBook.dtEnc.Rows(0)("InvoiceDate") = DBNull.Value
            eBook.dtEnc.Rows(0)("cxcFolioPoliza") = DBNull.Value
            eBook.dtEnc.Rows(0)("cxcFolioPolizaCanc") = DBNull.Value
            ' These three fields are set after all the resets, so their values are the ones saved
            ' with the copy.
            eBook.dtEnc.Rows(0)("TipoRelacionCFDIRelacionado") = TipoRelacion
            eBook.dtEnc.Rows(0)("UUIDCFDIRelacionado") = UUIDRelacion
            eBook.dtEnc.Rows(0)("FHAFacturaOriginalRefact") = FHAFacturaOriginalRefact
            savedId = eBook.Save()
          End If
        End If
        Return savedId
      Catch ex As Exception
        Dim ExceptionMessage As String = String.Format("CLS_ComprobanteBAL.CopyAndCreateOperationFromComprobante: {0}", ex.Message)
        Console.WriteLine(ExceptionMessage)
        Throw New Exception(ExceptionMessage)
      End Try
    End Function

    ''' <summary>
    ''' Copies the invoice's operation into the eFact_FacturasFijas book rather than into the
    ''' series' book. The source document is still read from the series' book through
    ''' ImportDocument. Unlike the two copy methods, CancelledOnSAT keeps its imported value.
    ''' </summary>
    Public Function SendOperationToFacturasFijas(ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal SerieName As String, ByVal AplicationDate As Date, Optional ByVal Periodicidad As String = Nothing) As Boolean
      Try
        Dim ComprobanteBAL As New CLS_ComprobanteBAL
        Dim comprobanteInfo As New CLS_ComprobanteInfo
        comprobanteInfo.Id = ComprobanteId
        comprobanteInfo.ComprobanteBookId = ComprobanteBookId
        comprobanteInfo.FolioSeries = SerieName
        comprobanteInfo = ComprobanteBAL.GetComprobante(comprobanteInfo)
        Dim SerieBal As New CLS_SerieBAL
        Dim serieInfo As CLS_SerieInfo
        serieInfo = SerieBal.GetSeriesBySerie(SerieName)
        Dim FacturasFijasBAL As New CLS_FacturasFijasBAL
        ' Called before the book is loaded by name so that eFact_FacturasFijas can be verified
        ' before GetBook runs.
        FacturasFijasBAL.VerifyFacturasFijas()
        Dim eBook As New CLS_Book_Document(New CLS_Book().GetBook("eFact_FacturasFijas"))
        eBook.ImportDocument(serieInfo.BookId, comprobanteInfo.OperationId)
        If eBook.dtEnc IsNot Nothing Then
          If eBook.dtEnc.Rows.Count > 0 Then
            eBook.dtEnc.Rows(0)("ISGENERATED") = False
            eBook.dtEnc.Rows(0)("IsCancelled") = False
            eBook.dtEnc.Rows(0)("CancelledOn") = DBNull.Value
            eBook.dtEnc.Rows(0)("IsCancelledonSAT") = 0
            eBook.dtEnc.Rows(0)("FolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("SerieFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("FechaFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("MontoFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("ComprobanteBookId") = 0
            eBook.dtEnc.Rows(0)("ComprobanteId") = 0
            eBook.dtEnc.Rows(0)("UUID") = DBNull.Value
            eBook.dtEnc.Rows(0)("FechaTimbrado") = DBNull.Value
            ' IsDate always holds for a Date argument, so only the date test matters. Passing
            ' Nothing gives 1/1/0001, which leaves Periodicidad and SiguienteFecha as imported. A
            ' real date sets SiguienteFecha, and Periodicidad defaults to 2 when none is given.
            If IsDate(AplicationDate) AndAlso AplicationDate > New Date(1900, 1, 1) Then
              eBook.dtEnc.Rows(0)("Periodicidad") = If(String.IsNullOrEmpty(Periodicidad), CObj(2), Periodicidad)
              eBook.dtEnc.Rows(0)("SiguienteFecha") = AplicationDate
            End If
            eBook.dtEnc.Rows(0)("FolioSerie") = DBNull.Value
            eBook.dtEnc.Rows(0)("FolioNumber") = DBNull.Value
            eBook.dtEnc.Rows(0)("InvoiceDate") = DBNull.Value
            eBook.dtEnc.Rows(0)("cxcFolioPoliza") = DBNull.Value
            eBook.dtEnc.Rows(0)("cxcFolioPolizaCanc") = DBNull.Value
            eBook.Save()
          End If
        End If
        Return True
      Catch ex As Exception
        Dim ExceptionMessage As String = String.Format("CLS_ComprobanteBAL.SendOperationToFacturasFijas: {0}", ex.Message)
        Console.WriteLine(ExceptionMessage)
        Throw New Exception(ExceptionMessage)
      End Try
    End Function

    ''' <summary>
    ''' Variant of SendOperationToFacturasFijas that takes the operation Id directly, skipping the
    ''' invoice lookup. OperacionBookId is not read; the source book is always the one configured
    ''' for SerieName.
    ''' </summary>
    Public Function SendOperationToFacturasFijas2(ByVal OperacionId As Integer, ByVal OperacionBookId As Integer, ByVal SerieName As String, ByVal AplicationDate As Date, Optional ByVal Periodicidad As String = Nothing) As Boolean
      Try
        Dim SerieBal As New CLS_SerieBAL
        Dim serieInfo As CLS_SerieInfo
        serieInfo = SerieBal.GetSeriesBySerie(SerieName)
        Dim FacturasFijasBAL As New CLS_FacturasFijasBAL
        FacturasFijasBAL.VerifyFacturasFijas()
        Dim eBook As New CLS_Book_Document(New CLS_Book().GetBook("eFact_FacturasFijas"))
        eBook.ImportDocument(serieInfo.BookId, OperacionId)
        If eBook.dtEnc IsNot Nothing Then
          If eBook.dtEnc.Rows.Count > 0 Then
            eBook.dtEnc.Rows(0)("ISGENERATED") = False
            eBook.dtEnc.Rows(0)("IsCancelled") = False
            eBook.dtEnc.Rows(0)("CancelledOn") = DBNull.Value
            eBook.dtEnc.Rows(0)("IsCancelledonSAT") = 0
            eBook.dtEnc.Rows(0)("FolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("SerieFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("FechaFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("MontoFolioFiscalOrig") = DBNull.Value
            eBook.dtEnc.Rows(0)("ComprobanteBookId") = 0
            eBook.dtEnc.Rows(0)("ComprobanteId") = 0
            eBook.dtEnc.Rows(0)("UUID") = DBNull.Value
            eBook.dtEnc.Rows(0)("FechaTimbrado") = DBNull.Value
            If IsDate(AplicationDate) AndAlso AplicationDate > New Date(1900, 1, 1) Then
              eBook.dtEnc.Rows(0)("Periodicidad") = If(String.IsNullOrEmpty(Periodicidad), CObj(2), Periodicidad)
              eBook.dtEnc.Rows(0)("SiguienteFecha") = AplicationDate
            End If
            eBook.dtEnc.Rows(0)("FolioSerie") = DBNull.Value
            eBook.dtEnc.Rows(0)("FolioNumber") = DBNull.Value
            eBook.dtEnc.Rows(0)("InvoiceDate") = DBNull.Value
            eBook.dtEnc.Rows(0)("cxcFolioPoliza") = DBNull.Value
            eBook.dtEnc.Rows(0)("cxcFolioPolizaCanc") = DBNull.Value
            eBook.Save()
          End If
        End If
        Return True
      Catch ex As Exception
        Dim ExceptionMessage As String = String.Format("CLS_ComprobanteBAL.SendOperationToFacturasFijas2: {0}", ex.Message)
        Console.WriteLine(ExceptionMessage)
        Throw New Exception(ExceptionMessage)
      End Try
    End Function

#End Region

    'funcion que valida los comprobantes que se van a validar para cumpliar 
    'con los requerimientos de insert o update 
    Public Function IsCFDXmlValid(ByVal XSDString As String, ByVal XMLString As String, ByRef ResultMessage As String) As Boolean

      ' Returns True when the XML passes the schema, apart from undeclared-element messages, which
      ' the handler ignores. Any other problems are returned through ResultMessage as one
      ' concatenated string.
      Try
        _IsValid = True
        _ResultMessage = ""

        ' Both strings are encoded as UTF-8 into memory streams, so no file access is involved.
        ' With XmlResolver set to Nothing, external resources referenced by the document are not
        ' fetched.
        Reader = New XmlTextReader(New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(XMLString)))
        Reader.XmlResolver = Nothing

        Dim fileXsd As IO.Stream

        ' The 'fileXsd' is an IO.Stream object that is initialized
        ' with the target (your) schema.
        fileXsd = New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(XSDString))
        Dim xmlSchema = New XmlSchema()
        ' Problems in the schema itself go to the same handler, so they also mark the result
        ' invalid and appear in ResultMessage.
        xmlSchema = XmlSchema.Read(fileXsd, AddressOf ReaderSettings_ValidationEventHandler)
        Dim settings = New XmlReaderSettings()

        settings.ValidationType = ValidationType.Schema

        settings.Schemas.Add(xmlSchema)
        AddHandler settings.ValidationEventHandler, New ValidationEventHandler(AddressOf ReaderSettings_ValidationEventHandler)


        Dim readerSettings = XmlReader.Create(Reader, settings)

        ' Validation happens only as the document is read, so the loop must run to the end for
        ' every error to reach the handler.
        While readerSettings.Read()
          ' Just read... but you could do whatever you wish to do here.
          ' Use ReaderSettings_ValidationEventHandler to look out for any associations between IsValid and your other code.
        End While

        readerSettings.Close()
        ' The shared fields are copied out only after reading ends. An exception during reading
        ' propagates without setting ResultMessage.
        ResultMessage = _ResultMessage
        Return _IsValid
      Catch ex1 As UnauthorizedAccessException
        Throw ex1
      Catch ex As Exception
        Throw ex
      End Try
    End Function

    ''' <summary>
    ''' Collects validation messages for IsCFDXmlValid. Messages about undeclared elements, in both
    ''' the English and the Spanish wording, are dropped, so elements outside the schema never fail
    ''' validation.
    ''' </summary>
    Private Sub ReaderSettings_ValidationEventHandler(ByVal Sender As Object, ByVal args As ValidationEventArgs)
      Dim CurrentMessage As String
      If (InStr(args.Message, "element is not declared") <= 0) AndAlso (InStr(args.Message, "No se ha declarado el elemento ") <= 0) Then
        ' The position comes from the underlying text reader, which the validating reader
        ' advances. Messages are appended without a separator, so several errors form one
        ' continuous string.
        CurrentMessage = String.Format("Line: {0} - Position: {1} - {2}", Reader.LineNumber, Reader.LinePosition, args.Message)
        _ResultMessage &= CurrentMessage
        _IsValid = False
      End If
    End Sub

    ''' <summary>
    ''' Resolves the print template for an invoice when the caller has no report data yet. It looks
    ''' up the invoice's series, builds the report dataset with a new instance sharing this
    ''' connection string, and applies the rule matching in the other overload. Errors are rethrown
    ''' with the method name prefixed.
    ''' </summary>
    Public Function GetComprobantePrintRule(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As CLS_PrintTemplateInfo
      Dim PrintTemplateInfo As CLS_PrintTemplateInfo = Nothing
      Try
        Dim ComprobanteBal As New CLS_ComprobanteBAL
        ComprobanteBal.ConnectionString = ConnectionString

        Dim serieBAL As New CLS_SerieBAL
        serieBAL.ConnectionString = ConnectionString
        Dim SerieInfo As CLS_SerieInfo = serieBAL.GetSeriesBySerie(ComprobanteInfo.FolioSeries)

        Dim ds As DataSet = ComprobanteBal.GetReportDataSource(ComprobanteInfo, SerieInfo)

        PrintTemplateInfo = GetComprobantePrintRule(ComprobanteInfo, SerieInfo, ds)
      Catch ex As Exception
        Dim ExceptionMessage As String = String.Format("CLS_ComprobanteBAL.GetComprobantePrintRule: {0}", ex.Message)
        Console.WriteLine(ExceptionMessage)
        Throw New Exception(ExceptionMessage)
      End Try
      Return PrintTemplateInfo
    End Function

    ''' <summary>
    ''' Returns the template of the first print rule, in list order, whose every condition matches
    ''' the dataset. Returns Nothing when there are no rules, the dataset has no tables, or no rule
    ''' matches.
    ''' </summary>
    Public Function GetComprobantePrintRule(ByVal ComprobanteInfo As CLS_ComprobanteInfo, _
                                            ByVal SerieInfo As CLS_SerieInfo, ByVal ds As DataSet) As CLS_PrintTemplateInfo
      Dim PrintTemplateInfo As CLS_PrintTemplateInfo = Nothing
      Dim ShowReport As Boolean = True
      Dim ShowCurrentRule As Boolean = False

      Dim BAL As New CLS_PrintRuleBAL
      BAL.ConnectionString = ConnectionString

      ' Loaded outside the Try, so a failure here propagates to the caller instead of being shown
      ' in a message box.
      Dim listRules As List(Of CLS_RuleInfo) = BAL.GetPrintRuleList
      Try

        If listRules IsNot Nothing AndAlso listRules.Count > 0 Then
          If ds IsNot Nothing AndAlso ds.Tables IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            'Obtener la informacion que se va a comparar
            For Each PrintRuleInfo As CLS_RuleInfo In listRules

              ' Rules without a template or without conditions are never chosen.
              If PrintRuleInfo IsNot Nothing AndAlso PrintRuleInfo.TemplateId > 0 AndAlso _
                 PrintRuleInfo.Rules IsNot Nothing AndAlso PrintRuleInfo.Rules.Count > 0 Then
                ShowReport = True
                For Each Rule As CLS_RuleInfo.CLS_RuleFieldsInfo In PrintRuleInfo.Rules
                  ShowCurrentRule = False
                  ' A condition with an empty name or value, or a name that is not exactly
                  ' "Table.Field", is skipped and leaves the rule's outcome unchanged. A rule
                  ' whose conditions are all skipped therefore matches.
                  If Not String.IsNullOrEmpty(Rule.RuleFieldName) AndAlso Not String.IsNullOrEmpty(Rule.RuleFieldValue) Then
                    Dim CurrentData As String() = Split(Rule.RuleFieldName, ".")
                    If CurrentData IsNot Nothing AndAlso CurrentData.Length = 2 Then
                      Dim TableName As String = CurrentData(0)
                      Dim FieldName As String = CurrentData(1)
                      Dim FieldValue As String = Rule.RuleFieldValue

                      ' A condition holds when any row of the named table has that field equal to
                      ' the value, ignoring case. For example, "Enc.Serie" with value "a" matches
                      ' a row whose Serie is "A". A missing table or column makes the condition
                      ' fail.
                      If ds.Tables.Contains(TableName) AndAlso ds.Tables(TableName).Columns.Contains(FieldName) Then
                        For Each dr As DataRow In ds.Tables(TableName).Rows
                          If String.Compare(dr.Item(FieldName).ToString, FieldValue, True) = 0 Then
                            ShowCurrentRule = True
                            Exit For
                          End If
                        Next
                      End If
                      'Si se quiere saber si en general la regla se debe de aplicar
                      ShowReport = If(ShowReport = False, False, ShowCurrentRule)
                      If ShowReport = False Then
                        Exit For
                      End If
                    End If
                  End If
                Next

                'Si Mostar Reporte tiene un valor verdadero, se encontro la regla que cumple con los datos, salir y obtener la definicion del reporte
                If ShowReport Then
                  Dim BALPrintTemplate As New CLS_PrintTemplateBAL
                  BALPrintTemplate.ConnectionString = ConnectionString
                  PrintTemplateInfo = BALPrintTemplate.GetPrintTemplate(PrintRuleInfo.TemplateId)
                  Exit For
                End If
              End If

            Next

          End If
        End If
      Catch ex As Exception
        ' Errors are shown to the user rather than thrown, and the method then returns whatever
        ' template was found before the failure, usually Nothing.
        MessageBox.Show(String.Format("GetComprobantePrintRule: {0}", ex.Message))
      End Try

      Return PrintTemplateInfo
    End Function


  End Class
End Namespace
