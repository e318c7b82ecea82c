Imports System.IO
Imports System.Xml.Serialization
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace BusinessLayer.Interfaces

    ''' <summary>Nombres de las columnas de la tabla de importación de CFD (ImportCFDXML) con que la leen las pantallas.</summary>
    Public Class ImportCFDXMLBAL
        ''' <summary>Separador de las direcciones de correo de un campo.</summary>
        Public Const ItemSplit As String = ";"
        Public Class FieldsNames
            Public Const IDIMPXML As String = "ImportCFDId"
            Public Const UUID As String = "UUID"
            Public Const RfcEmisor As String = "RfcEmisor"
            Public Const RAZONSOCIALEMISOR As String = "NombreEmisor"
            Public Const NOMBRECOMERCIALEMISOR As String = "NombreComercialEmisor"
            Public Const CLAVE_ESTABLECIMIENTO_EMISOR As String = "ClaveEstablecimientoEmisor"
            Public Const IDPROVEEDOR As String = "IdProveedor"
            Public Const CLAVE_PROVEEDOR As String = "ClaveProveedor"
            Public Const CORREOELECTRONICO As String = "CorreoElectronico"
            Public Const IDRECEPCION As String = "IdRecepcion"
            Public Const IMG_AUTHFILE As String = "ImgAuthFile"
            Public Const VERIFIED As String = "Verified"
            Public Const BERROR As String = "Error"
        End Class
    End Class

    ''' <summary>El usuario final (del portal) de un proveedor.</summary>
    Public Class EndUserSupplier
        ''' <summary>El usuario de login igual a la clave del proveedor, con su contraseña; vacío cuando no lo hay.</summary>
        Public Function GetContactInfoByClaveSupplier(ByVal ClaveSupplier As String) As CLS_ContactUserInfo
            Dim users As DataTable = DataLayer.QueryTable(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.PassConnectionString, "SELECT Login, Password FROM dbUSUARIOS WHERE Login = @p0", ClaveSupplier)
            If users.Rows.Count = 0 Then Return New CLS_ContactUserInfo()
            Return New CLS_ContactUserInfo With {.UserName = users.Rows(0)("Login").ToString(), .Password = users.Rows(0)("Password").ToString()}
        End Function
    End Class

    Public Class DBFieldsColumns
        Public Class ImportCFDXMLColumns
            Public Const Xml As String = "XML"
        End Class
    End Class

    Public Class TableColumns
        Public Class ImportCFDXMLColumns
            Public Const sPath As String = "DirectoryFileNameCFD"
            Public Const sXMLFile As String = "FileNameCFD"
            Public Const bSelect As String = "Seleccionado"
        End Class
    End Class

    ''' <summary>Los nombres de las columnas de la tabla de importación con que la leen la interfase y el servicio.</summary>
    Public Class ImportCFDDataSet
        Public Class eCFDXMLTable
            Public Const NAM_CFD_FILENAME As String = TableColumns.ImportCFDXMLColumns.sXMLFile
            Public Const NAM_TIME_STAMP As String = "FechaTimbrado"
            Public Const NAM_UUID As String = ImportCFDXMLBAL.FieldsNames.UUID
            Public Const NAM_COMPROBANTE_ID As String = "ComprobanteId"
            Public Const NAM_TIPO_COMPROBANTE_ID As String = "TipoComprobanteId"
            Public Const NAM_COMPROBANTE_SERIE As String = "Serie"
            Public Const NAM_COMPROBANTE_FOLIO As String = "Folio"
            Public Const NAM_COMPROBANTE_TOTAL As String = "Total"
            Public Const NAM_EMISOR_CLAVE_EMPRESA As String = "EmisorClaveEmpresa"
            Public Const NAM_EMISOR_NOMBRE As String = ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR
            Public Const NAM_EMISOR_RFC As String = ImportCFDXMLBAL.FieldsNames.RfcEmisor
            Public Const NAM_RECEPTOR_CLAVE_EMPRESA As String = "ReceptorClaveEmpresa"
            Public Const NAM_RECEPTOR_NOMBRE As String = "NombreReceptor"
            Public Const NAM_RECEPTOR_RFC As String = "RfcReceptor"
            Public Const NAM_TOTAL_IMPUESTOS_TRASLADADOS As String = "TotalImpuestosTrasladados"
            Public Const NAM_TOTAL_IMPUESTOS_RETENIDOS As String = "TotalImpuestosRetenidos"
            Public Const NAM_TIMBRADO_SAT As String = "TimbradoSAT"
            Public Const NAM_ES_CANCELADO_SAT As String = "EsCancelado"
            Public Const NAM_ES_VIGENTE_SAT As String = "EsVigenteSAT"
            Public Const NAM_ES_EXISTENTE_SAT As String = "EsExistenteSAT"
            Public Const NAM_TIMBRADO_MAS_DE_24HRS As String = "TimbradoMasDe24Hrs"
            Public Const NAM_ES_CANCELADO As String = "Cancelado"
            Public Const NAM_ENVIADO_EMAIL As String = "AcknowledgmentSent"
            Public Const NAM_CORRECTO_CF_APELLIDOS_RECEPTOR As String = "CorrectoCFApellidosReceptor"
            Public Const NAM_CORRECTO_CF_INACTIVO As String = "CorrectoCFInactivo"
            Public Const NAM_ES_VALIDO As String = "IsValidated"
            Public Const NAM_MESSAGE_ERROR As String = "reasonError"
            Public Const NAM_EXTENDED_PROPERTIES As String = "ExtendedProperties"
        End Class
    End Class

    ''' <summary>
    ''' Importación de CFD: carga los XML de una carpeta en la tabla de importación, los valida ante el SAT (por el servicio de
    ''' Facturak), los copia a la carpeta de importados, avisa de los resultados por correo y mueve los leídos a procesados.
    ''' </summary>
    Public Class CLS_ImportCFDBAL

        Public Const CONST_MSGCANCELED As String = "CANCELADO"

        Public Property CFDDirection As CLS_ComprobanteInfo.eCFDDirection
        Public Property ImportStatus As FacturakService.eImportStatusCFD
        ''' <summary>Carpeta donde quedan los CFD importados: la que da la pantalla o, sin ella, TempPath.</summary>
        Public Property ProcessedDirectory As String
            Get
                Return If(String.IsNullOrEmpty(_ProcessedDirectory), TempPath, _ProcessedDirectory)
            End Get
            Set(ByVal value As String)
                _ProcessedDirectory = value
            End Set
        End Property
        Private _ProcessedDirectory As String = String.Empty
        ''' <summary>Carpeta de los importados cuando la pantalla no da ninguna: la del programa.</summary>
        Public Property TempPath As String = AppDomain.CurrentDomain.BaseDirectory
        Public Property ValidarSoloEnSAT As Boolean = True
        Public Property ActivarFTP As Boolean
        Public ReadOnly Property ImportCFDXMLTable As DataTable
        Public ReadOnly Property ProgressTable As DataTable

        Public Sub New()
            Me.New(CLS_ComprobanteInfo.eCFDDirection.Recibido, String.Empty, FacturakService.eImportStatusCFD.Nothing)
        End Sub

        Public Sub New(ByVal Direction As CLS_ComprobanteInfo.eCFDDirection, ByVal Path As String)
            Me.New(Direction, Path, FacturakService.eImportStatusCFD.Nothing)
        End Sub

        Public Sub New(ByVal Direction As CLS_ComprobanteInfo.eCFDDirection, ByVal Path As String, ByVal Status As FacturakService.eImportStatusCFD)
            CFDDirection = Direction
            ProcessedDirectory = If(Path, String.Empty)
            ImportStatus = Status
            ImportCFDXMLTable = New DataTable("ImportCFDXML")
            With ImportCFDXMLTable.Columns
                .Add(ImportCFDXMLBAL.FieldsNames.IDIMPXML, GetType(Integer)).AutoIncrement = True
                .Add(TableColumns.ImportCFDXMLColumns.bSelect, GetType(Boolean)).DefaultValue = False
                For Each name As String In {"PathDirectoryOrigin", TableColumns.ImportCFDXMLColumns.sPath, TableColumns.ImportCFDXMLColumns.sXMLFile,
                                            DBFieldsColumns.ImportCFDXMLColumns.Xml, "FileReadedBinary", "TypeCFD", "Version", "Serie", "Folio",
                                            ImportCFDXMLBAL.FieldsNames.RfcEmisor, ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR,
                                            ImportCFDXMLBAL.FieldsNames.NOMBRECOMERCIALEMISOR, ImportCFDXMLBAL.FieldsNames.CLAVE_ESTABLECIMIENTO_EMISOR,
                                            "RfcReceptor", "NombreReceptor", ImportCFDXMLBAL.FieldsNames.UUID, "FechaTimbrado", "Estado",
                                            "reasonError", "CFD_IMPORT_STATUS_DESC", "CFD_Status_Code", "CFD_Emisor_Accounting_Id", "CFD_Emisor_External_Id",
                                            "AcknowledgmentSatus", "Validaciones", "AnyFailMessage", "EmisorClaveEmpresa", "ReceptorClaveEmpresa", "ExtendedProperties", ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR,
                                            ImportCFDXMLBAL.FieldsNames.CORREOELECTRONICO, ImportCFDXMLBAL.FieldsNames.IDRECEPCION, ImportCFDXMLBAL.FieldsNames.IMG_AUTHFILE,
                                            "FechaEmision", "FormaPago", "MetodoPago", "TipoCambio", "Moneda", "NumRegIdTrib", "UsoCFDI"}
                    .Add(name, GetType(String))
                Next
                For Each name As String In {"Total", "TotalImpuestosTrasladados", "TotalImpuestosRetenidos"}
                    .Add(name, GetType(Decimal))
                Next
                For Each name As String In {"IsValidated", "EsCancelado", "AcknowledgmentSent", "AcknowledgmentSentNotified", "TimbreAcknowledgmentSent",
                                            "TimbreAcknowledgmentSentNotified", "Comparacion_Bien", "AnyFailValidation", ImportCFDXMLBAL.FieldsNames.VERIFIED, "TimbradoSAT",
                                            "EsVigenteSAT", "EsExistenteSAT", "TimbradoMasDe24Hrs", "Cancelado", "CorrectoCFApellidosReceptor", "CorrectoCFInactivo"}
                    .Add(name, GetType(Boolean)).DefaultValue = False
                Next
                For Each name As String In {ImportCFDXMLBAL.FieldsNames.BERROR, "Estatus", "CFD_IMPORT_STATUS_CODE", "CFD_IMPORTSTATUS", "ProgressHorizontal"}
                    .Add(name, GetType(Integer)).DefaultValue = 0
                Next
                For Each name As String In {ImportCFDXMLBAL.FieldsNames.IDPROVEEDOR, "ComprobanteId", "TipoComprobanteId", "IdSerieFolio"}
                    .Add(name, GetType(Integer))
                Next
                ' Las columnas con que lee la lista el validador de CFD (xCUS010010): archivo, texto, entidades, resultado y contadores.
                For Each name As String In {"SourceFileName", "FileName", "TextFile", "FullName", "FechaComprobante", "CustomersFiscalKey", "CustomersBusinessName",
                                            "SuppliersFiscalKey", "SuppliersBusinessName", "RfcProveedor", "NombreProveedor", "RfcCliente", "NombreCliente",
                                            "ResultadoValidacion", "ProcesadoMsg", "NumCertificado", "CadenaOriginal", "CFDsAttachments"}
                    .Add(name, GetType(String))
                Next
                For Each name As String In {"CFDsInfo", "CFDsCancelados", "SendEmail", "CFDsValidado", "CFDsWithLetter", "CiaRegBaseAdmin", "EstatusFinal", "TieneXml", "TienePdf", "Procesado"}
                    .Add(name, GetType(Boolean)).DefaultValue = False
                Next
                For Each name As String In {"EntityId", "CFDsInvalidos", "CFDsTotal"}
                    .Add(name, GetType(Integer)).DefaultValue = 0
                Next
                ' Las columnas con que lee la lista la importación archivo por archivo (xFEC610114): archivo, serie, folio, emisor, comprobante, fechas, mensajes y errores.
                For Each name As String In {"FISFILE", "ARTIC", "FILE", "ACNUM", "ACCOUNT", "ACTCR", "ARPRC", "RFC", "RAZON_SOCIAL", "FECHA_EMISION", "FechaFactura", "FECHA_VALIDACION", "ACMEMO",
                                            "ERRin", "TIPO", "REFERENCIA", "NO_CERTIFICADO", "ERROR_VALIDACION", "MSG_VALIDACION", "ERROR_IMPORTACION", "ZGUARDATA", "IDValInterna"}
                    .Add(name, GetType(String))
                Next
                .Add("ACTIC", GetType(Integer))
                ' Las columnas que muestra la lista de archivos (XtraImportCFDGrid), con el dato de la fila que nombran.
                For Each shown As String() In {New String() {"Archivo", TableColumns.ImportCFDXMLColumns.sXMLFile}, New String() {"RFC_Emisor", ImportCFDXMLBAL.FieldsNames.RfcEmisor},
                                               New String() {"RazonSocial_Emisor", ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR}, New String() {"Nombre_Emisor", ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR},
                                               New String() {"emisorNombre", ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR}, New String() {"RFC_Receptor", "RfcReceptor"},
                                               New String() {"Razón_Social_Receptor", "NombreReceptor"}, New String() {"receptorNombre", "NombreReceptor"}, New String() {"versionCFD", "Version"},
                                               New String() {"fecha", "FechaEmision"}, New String() {"forma_pago", "FormaPago"}, New String() {"MSG_Importacion", "Validaciones"},
                                               New String() {"ERRORES", "AnyFailValidation"}, New String() {"VALIDACIONOK", ImportCFDXMLBAL.FieldsNames.VERIFIED}}
                    .Add(shown(0), .Item(shown(1)).DataType, String.Format("[{0}]", shown(1)))
                Next
            End With
            ProgressTable = New DataTable("Progress")
            For Each name As String In {"Value", "Max", "MaxValue", "MaximumValue", "ActualValue", "Progress", "Tamaño"}
                ProgressTable.Columns.Add(name, GetType(Integer)).DefaultValue = 0
            Next
            For Each name As String In {"Text", "Title", "ProcessDescription", "Nombre"}
                ProgressTable.Columns.Add(name, GetType(String)).DefaultValue = String.Empty
            Next
            ProgressTable.Rows.Add(ProgressTable.NewRow())
        End Sub

        ''' <summary>Los nombres con que las pantallas escriben y leen un mismo dato de la fila (ruta, también la imagen que mueve "Eliminar Inválidos" hasta que la importación la cambia por su copia; archivo, texto, emisor, receptor, fecha).</summary>
        Private Shared ReadOnly SameColumns As String()() = {New String() {TableColumns.ImportCFDXMLColumns.sPath, "SourceFileName", "FISFILE", ImportCFDXMLBAL.FieldsNames.IMG_AUTHFILE}, New String() {TableColumns.ImportCFDXMLColumns.sXMLFile, "FileName", "ARTIC", "FILE"},
            New String() {DBFieldsColumns.ImportCFDXMLColumns.Xml, "TextFile", "FileReadedBinary"}, New String() {ImportCFDXMLBAL.FieldsNames.RfcEmisor, "RfcProveedor", "SuppliersFiscalKey", "ARPRC", "RFC"},
            New String() {ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR, "NombreProveedor", "SuppliersBusinessName", "RAZON_SOCIAL"}, New String() {"RfcReceptor", "RfcCliente", "CustomersFiscalKey"},
            New String() {"NombreReceptor", "NombreCliente", "CustomersBusinessName"}, New String() {"FechaEmision", "FechaComprobante", "FECHA_EMISION"}, New String() {"Serie", "ACNUM"}, New String() {"Folio", "ACCOUNT"}, New String() {"ComprobanteId", "ACTCR"}}

        ''' <summary>Llena cada nombre vacío de un dato con el primero de sus nombres que lo tiene.</summary>
        Protected Shared Sub JoinColumns(ByVal Row As DataRow)
            For Each names As String() In SameColumns
                Dim value As Object = names.Select(Function(n) Row(n)).FirstOrDefault(Function(v) Not IsDBNull(v) AndAlso v.ToString() <> "")
                If value Is Nothing Then Continue For
                For Each name As String In names
                    If IsDBNull(Row(name)) OrElse Row(name).ToString() = "" Then Row(name) = value
                Next
            Next
        End Sub

        ''' <summary>El texto del archivo (UTF-8 salvo que se dé otra codificación).</summary>
        Public Shared Function ReadTextFile(ByVal FileName As String, Optional ByVal Encoding As System.Text.Encoding = Nothing) As String
            Return File.ReadAllText(FileName, If(Encoding, System.Text.Encoding.UTF8))
        End Function

        ''' <summary>Pone el paso del proceso en la tabla de progreso (las pantallas enlazan sus barras a ella).</summary>
        Protected Sub SetProgress(ByVal Value As Integer, ByVal Max As Integer, ByVal Text As String)
            Dim row As DataRow = ProgressTable.Rows(0)
            For Each name As String In {"Value", "ActualValue", "Progress"}
                row(name) = Value
            Next
            For Each name As String In {"Max", "MaxValue", "MaximumValue"}
                row(name) = Max
            Next
            For Each name As String In {"Text", "Title", "ProcessDescription", "Nombre"}
                row(name) = Text
            Next
            Application.DoEvents()
        End Sub

        ''' <summary>Agrega a la tabla cada XML de la carpeta que aún no está en ella, con los datos de su comprobante; cuántos agregó.</summary>
        Public Function LoadFilesFromDirectory(ByVal InputDirectory As String) As Integer
            Dim files() As String = Directory.GetFiles(InputDirectory, "*.xml")
            Dim added As Integer = 0
            For i As Integer = 0 To files.Length - 1
                SetProgress(i + 1, files.Length, Path.GetFileName(files(i)))
                If ImportCFDXMLTable.Select(String.Format("{0} = '{1}'", TableColumns.ImportCFDXMLColumns.sPath, files(i).Replace("'", "''"))).Length > 0 Then Continue For
                Dim row As DataRow = ImportCFDXMLTable.NewRow()
                row("PathDirectoryOrigin") = InputDirectory
                row(TableColumns.ImportCFDXMLColumns.sPath) = files(i)
                row(TableColumns.ImportCFDXMLColumns.sXMLFile) = Path.GetFileName(files(i))
                row(DBFieldsColumns.ImportCFDXMLColumns.Xml) = ReadTextFile(files(i))
                row("FileReadedBinary") = row(DBFieldsColumns.ImportCFDXMLColumns.Xml)
                row("TypeCFD") = CFDDirection.ToString()
                ReadComprobanteData(row)
                JoinColumns(row)
                ImportCFDXMLTable.Rows.Add(row)
                added += 1
            Next
            Return added
        End Function

        ''' <summary>Versión, serie, folio, total, emisor, receptor y UUID del XML de la fila; una fila que no es un CFD queda con su error.</summary>
        Protected Sub ReadComprobanteData(ByVal Row As DataRow)
            Try
                Dim document As New XmlDocument()
                document.LoadXml(Row(DBFieldsColumns.ImportCFDXMLColumns.Xml).ToString())
                Dim root As XmlElement = document.DocumentElement
                Dim handler As New CFDLib.Bussines.FacturaHandler()
                Row("Version") = root.GetAttribute("Version")
                Row("Serie") = root.GetAttribute("Serie")
                Row("Folio") = root.GetAttribute("Folio")
                Row("Total") = Val(root.GetAttribute("Total"))
                For Each name As String In {"FormaPago", "MetodoPago", "TipoCambio", "Moneda"}
                    Row(name) = root.GetAttribute(name)
                Next
                Row("FechaEmision") = root.GetAttribute("Fecha")
                For Each node As XmlElement In root.ChildNodes.OfType(Of XmlElement)()
                    If node.LocalName = "Emisor" Then
                        Row(ImportCFDXMLBAL.FieldsNames.RfcEmisor) = node.GetAttribute("Rfc")
                        Row(ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR) = node.GetAttribute("Nombre")
                    ElseIf node.LocalName = "Receptor" Then
                        Row("RfcReceptor") = node.GetAttribute("Rfc")
                        Row("NombreReceptor") = node.GetAttribute("Nombre")
                        Row("NumRegIdTrib") = node.GetAttribute("NumRegIdTrib")
                        Row("UsoCFDI") = node.GetAttribute("UsoCFDI")
                    ElseIf node.LocalName = "Impuestos" Then
                        Row("TotalImpuestosTrasladados") = Val(node.GetAttribute("TotalImpuestosTrasladados"))
                        Row("TotalImpuestosRetenidos") = Val(node.GetAttribute("TotalImpuestosRetenidos"))
                    End If
                Next
                Dim timbre As CFDLib.Entities.TimbreFiscalDigitalEntity = handler.GetTimbreFiscalDigital(document.OuterXml)
                If timbre IsNot Nothing Then Row(ImportCFDXMLBAL.FieldsNames.UUID) = timbre.UUID
                Row("TimbradoSAT") = timbre IsNot Nothing
            Catch ex As Exception
                SetVerificationStatus(Row, FacturakService.eImportStatusCFD.Invalid, False, ex.Message)
            End Try
        End Sub

        ''' <summary>Deja en la fila su estatus, si pasó y el mensaje.</summary>
        Public Sub SetVerificationStatus(ByVal Row As DataRow, ByVal Status As Integer, ByVal Success As Boolean, ByVal Message As String)
            Row("Estatus") = Status
            Row("CFD_IMPORT_STATUS_CODE") = Status
            Row("CFD_IMPORTSTATUS") = If(Status = eVerificationStatus.Validado, If(Success, FacturakService.eImportStatusCFD.Valid, FacturakService.eImportStatusCFD.Invalido), Status)
            Row(ImportCFDXMLBAL.FieldsNames.VERIFIED) = Success
            Row(ImportCFDXMLBAL.FieldsNames.BERROR) = If(Success, 0, 1)
            Row("AnyFailValidation") = Not Success
            Row("Validaciones") = Message
            Row("CFD_IMPORT_STATUS_DESC") = Message
            Row("AnyFailMessage") = If(Success, String.Empty, Message)
        End Sub

        ''' <summary>Valida ante el SAT (por el servicio de Facturak) cada fila aún no verificada y relaciona cada una con su proveedor.</summary>
        Public Sub ValidateSATRequirements()
            For Each row As DataRow In ImportCFDXMLTable.Select(ImportCFDXMLBAL.FieldsNames.VERIFIED & " = False AND Estatus = 0")
                JoinColumns(row)
                If IsDBNull(row(ImportCFDXMLBAL.FieldsNames.UUID)) Then ReadComprobanteData(row)
            Next
            Dim pending() As DataRow = ImportCFDXMLTable.Select(ImportCFDXMLBAL.FieldsNames.VERIFIED & " = False AND Estatus = 0")
            Dim proxy As New CLS_FacturakServiceProxy() With {.ActiveService = Not ValidarSoloEnSAT AndAlso New CLS_FacturakServiceProxy().FacturakServiceActive()}
            For i As Integer = 0 To pending.Length - 1
                Dim row As DataRow = pending(i)
                SetProgress(i + 1, pending.Length, String.Format("Validando {0}", row(TableColumns.ImportCFDXMLColumns.sXMLFile)))
                Dim one As DataTable = ImportCFDXMLTable.Clone()
                one.ImportRow(row)
                Dim result As DataRow = proxy.ValidateSATRequirementsWebService(CFDDirection, ProcessedDirectory, ImportStatus, one).Rows(0)
                For Each column As DataColumn In ImportCFDXMLTable.Columns
                    If Not column.ReadOnly AndAlso Not column.AutoIncrement Then row(column) = result(column.ColumnName)
                Next
                Dim valid As Boolean = CBool(result("IsValidated"))
                row("EsVigenteSAT") = String.Equals(result("Estado").ToString(), "Vigente", StringComparison.OrdinalIgnoreCase)
                row("EsExistenteSAT") = Not String.IsNullOrEmpty(result("Estado").ToString()) AndAlso Not result("Estado").ToString().StartsWith("No Encontrado", StringComparison.OrdinalIgnoreCase)
                SetVerificationStatus(row, If(valid, 3, 4), valid, If(valid, "Validado ante el SAT", result("reasonError").ToString()))
            Next
            ' El resultado de cada archivo leído (inválido, válido o rechazado), con los nombres que lee el validador de CFD: se guarda el válido; el rechazado y el válido se avisan.
            For Each row As DataRow In ImportCFDXMLTable.Select("Estatus >= 2 AND Estatus <= 4")
                JoinColumns(row)
                Dim valid As Boolean = CBool(row(ImportCFDXMLBAL.FieldsNames.VERIFIED))
                row("EstatusFinal") = valid : row("ResultadoValidacion") = row("Validaciones")
                row("CFDsInfo") = valid : row("CFDsCancelados") = Not valid : row("SendEmail") = True
            Next
            LoadSupplierInfo()
        End Sub

        ''' <summary>Copia a la carpeta de importados (por dirección) cada CFD validado que no se ha importado; cuántos copió.</summary>
        Public Function ImportCFDs() As Integer
            Dim rows() As DataRow = ImportCFDXMLTable.Select(ImportCFDXMLBAL.FieldsNames.VERIFIED & " = True AND Estatus = 3")
            For i As Integer = 0 To rows.Length - 1
                SetProgress(i + 1, rows.Length, String.Format("Importando {0}", rows(i)(TableColumns.ImportCFDXMLColumns.sXMLFile)))
                ImportCFD(rows(i)(ImportCFDXMLBAL.FieldsNames.UUID).ToString(), rows(i)(ImportCFDXMLBAL.FieldsNames.RfcEmisor).ToString(), rows(i), "Importacion", False, Nothing)
            Next
            Return rows.Length
        End Function

        Public Function ImportCFDs_MultiRFC() As Integer
            Return ImportCFDs()
        End Function

        ''' <summary>Guarda el XML de la fila como &lt;carpeta de importados&gt;\&lt;dirección&gt;\&lt;RFC emisor&gt;_&lt;UUID&gt;.xml.</summary>
        Public Overridable Function ImportCFD(ByVal UUID As String, ByVal RfcEmisor As String, ByVal Row As DataRow, ByVal Origen As String, ByVal IsInstalledNewHash As Boolean, ByVal Owner As Object) As Boolean
            Dim folder As String = Path.Combine(ProcessedDirectory, CFDDirection.ToString())
            Directory.CreateDirectory(folder)
            Dim target As String = Path.Combine(folder, String.Format("{0}_{1}.xml", RfcEmisor, If(String.IsNullOrEmpty(UUID), Row(ImportCFDXMLBAL.FieldsNames.IDIMPXML).ToString(), UUID)))
            File.WriteAllText(target, Row(DBFieldsColumns.ImportCFDXMLColumns.Xml).ToString(), System.Text.Encoding.UTF8)
            Row(ImportCFDXMLBAL.FieldsNames.IMG_AUTHFILE) = target
            If CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibido Then Row("ComprobanteId") = SaveReceived(Row)
            JoinColumns(Row)
            SetVerificationStatus(Row, 5, True, String.Format("Importado ({0})", Origen))
            Return True
        End Function

        ''' <summary>Registra el CFD recibido de la fila en el libro eFact_ReceivedCFD con los datos de su XML (el mismo documento cuando su UUID ya está); su Id.</summary>
        Protected Function SaveReceived(ByVal Row As DataRow) As Integer
            Dim book As New DataLayer.CLS_EntityBook(Of CLS_ComprobanteBAL.CLS_ComprobanteRow)(DataLayer.CLS_ReceivedComprobanteDAO.BookName)
            If String.IsNullOrEmpty(book.TableName()) Then Call New CLS_ComprobanteBAL().CreateComprobanteBook(Now.Year)
            Dim document As New XmlDocument()
            document.LoadXml(Row(DBFieldsColumns.ImportCFDXMLColumns.Xml).ToString())
            Dim root As XmlElement = document.DocumentElement
            Dim timbre As CFDLib.Entities.TimbreFiscalDigitalEntity = New CFDLib.Bussines.FacturaHandler().GetTimbreFiscalDigital(document.OuterXml)
            Dim uuid As String = Row(ImportCFDXMLBAL.FieldsNames.UUID).ToString()
            Dim saved As DataTable = book.GetTable("UUID = @p0", uuid)
            ' Su operación, en la serie de los recibidos (RECIBIDOS, xFEC660010), por la que las solicitudes de cancelación del proveedor lo listan.
            Dim serie As CLS_SerieInfo = SerieRecibidos()
            Dim operacion As New CLS_OperacionInfo With {.Id = If(saved.Rows.Count = 0, 0, CInt(Val(saved.Rows(0)("OperationId").ToString()))), .FolioSerie = root.GetAttribute("Serie"),
                .FolioNumber = root.GetAttribute("Folio"), .FechaFactura = CDate(root.GetAttribute("Fecha")), .InvoiceDate = CDate(root.GetAttribute("Fecha")), .UUID = uuid,
                .Moneda = root.GetAttribute("Moneda"), .Subtotal = Val(root.GetAttribute("SubTotal")), .TotalIva = Val(Row("TotalImpuestosTrasladados").ToString()), .TotalImporte = Val(root.GetAttribute("Total"))}
            operacion.Receptor.Rfc = Row("RfcReceptor").ToString() : operacion.Receptor.RazonSocial = Row("NombreReceptor").ToString()
            Dim operaciones As New CLS_OperacionBAL()
            operaciones.Save(serie, operacion)
            operaciones.UpdateStatusGenerado(operacion)
            Return book.Save(New CLS_ComprobanteBAL.CLS_ComprobanteRow With {.OperationType = serie.OperationType, .OperationBookId = serie.BookId, .OperationId = operacion.Id,
                .FolioSeries = root.GetAttribute("Serie"), .FolioNumber = CInt(Val(root.GetAttribute("Folio"))), .CertificateSerialNumber = root.GetAttribute("NoCertificado"),
                .DigitalSeal = root.GetAttribute("Sello"), .CFDXML = document.OuterXml, .Version = root.GetAttribute("Version"), .UUID = uuid,
                .InvoiceDate = CDate(root.GetAttribute("Fecha")), .FechaTimbrado = If(timbre Is Nothing, Date.MinValue, timbre.FechaTimbrado),
                .EmisorRFC = Row(ImportCFDXMLBAL.FieldsNames.RfcEmisor).ToString(), .EmisorName = Row(ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR).ToString(),
                .ReceptorRFC = Row("RfcReceptor").ToString(), .ReceptorName = Row("NombreReceptor").ToString(), .SubTotal = Val(root.GetAttribute("SubTotal")),
                .IVA = Val(Row("TotalImpuestosTrasladados").ToString()), .Total = Val(root.GetAttribute("Total")), .Moneda = root.GetAttribute("Moneda"),
                .Paridad = Val(root.GetAttribute("TipoCambio"))}, If(saved.Rows.Count = 0, 0, CInt(saved.Rows(0)("NUM_DOC"))))
        End Function

        ''' <summary>La serie de las operaciones de los CFD recibidos; la primera vez se crea con su libro, del tipo de los comprobantes recibidos y con los folios de las series de cancelación.</summary>
        Private Shared Function SerieRecibidos() As CLS_SerieInfo
            Dim series As New CLS_SerieBAL()
            Dim serie As CLS_SerieInfo = series.GetSeriesBySerie("RECIBIDOS")
            If serie Is Nothing Then
                Dim tipo As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().FindBy(New CLS_TipoComprobanteInfo With {.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibido})(0)
                series.Save(New CLS_SerieInfo With {.Serie = "RECIBIDOS", .Rfc = String.Empty, .OperationType = tipo.Id, .FirstFolio = 1, .LastFolio = 1000000}, True)
                serie = series.GetSeriesBySerie("RECIBIDOS")
            End If
            Return serie
        End Function

        Public Function ImportCFD_MultiRFC(ByVal FilePath As String, ByVal FullName As String, ByVal Row As DataRow) As Boolean
            Return ImportCFD(Row(ImportCFDXMLBAL.FieldsNames.UUID).ToString(), Row(ImportCFDXMLBAL.FieldsNames.RfcEmisor).ToString(), Row, FullName, False, Nothing)
        End Function

        ''' <summary>El comprobante del archivo, de la versión 2.x o 3.x de su esquema.</summary>
        Public Function LoadComprobante(ByVal FileName As String, ByVal Version As String) As Object
            Dim document As New XmlDocument()
            document.Load(FileName)
            ' El esquema lo da el espacio de nombres del comprobante; el de la versión 4.0 no tiene clase propia: se devuelve el documento leído.
            Dim type As Type = If(document.DocumentElement.NamespaceURI = "http://www.sat.gob.mx/cfd/2", GetType(EntityObjects.cfdv2_2.Comprobante),
                                  If(document.DocumentElement.NamespaceURI = "http://www.sat.gob.mx/cfd/3", GetType(EntityObjects.cfdv3_2.Comprobante), Nothing))
            If type Is Nothing Then Return document
            Using reader As New XmlNodeReader(document)
                Return New XmlSerializer(type).Deserialize(reader)
            End Using
        End Function

        ''' <summary>True cuando el comprobante se leyó y la fila pasó la validación ante el SAT.</summary>
        Public Function IsValidForImport_MultiRFC(ByVal Comprobante As Object, ByVal Row As DataRow, ByRef NumeroUltimaNegociacion As Integer) As Boolean
            Return Comprobante IsNot Nothing AndAlso CBool(Row(ImportCFDXMLBAL.FieldsNames.VERIFIED))
        End Function

        ''' <summary>True cuando el comprobante se leyó y la fila (si lleva la columna de verificación) pasó la validación ante el SAT.</summary>
        Public Function IsValidForImport(ByVal Comprobante As Object, ByVal Row As DataRow, ByRef Folio As Integer, ByVal IsImportacionPorUsuario As Boolean, ByVal IsInstalledNewHash As Boolean, ByVal Owner As Object) As Boolean
            Return Comprobante IsNot Nothing AndAlso (Not Row.Table.Columns.Contains(ImportCFDXMLBAL.FieldsNames.VERIFIED) OrElse CBool(Row(ImportCFDXMLBAL.FieldsNames.VERIFIED)))
        End Function

        ''' <summary>El proveedor (libro eSupplier) y su correo para el emisor de cada fila.</summary>
        Public Sub LoadSupplierInfo()
            Dim book As New CLS_SupplierBAL()
            For Each row As DataRow In ImportCFDXMLTable.Rows
                Dim supplier As CLS_SupplierInfo = book.GetEntityObjectByRfc(row(ImportCFDXMLBAL.FieldsNames.RfcEmisor).ToString())
                If supplier Is Nothing Then Continue For
                row(ImportCFDXMLBAL.FieldsNames.IDPROVEEDOR) = supplier.Id
                row(ImportCFDXMLBAL.FieldsNames.CORREOELECTRONICO) = supplier.Email
            Next
        End Sub

        ''' <summary>Da por hechos los cambios de la tabla.</summary>
        Public Sub Update()
            ImportCFDXMLTable.AcceptChanges()
        End Sub

        ''' <summary>Mueve a &lt;carpeta de origen&gt;\Procesados los CFD leídos con resultado que aún no se movieron (el archivo que no es un CFD se queda) y cierra la sesión.</summary>
        Public Sub SaveAndFinishSesion()
            For Each row As DataRow In ImportCFDXMLTable.Select("Estatus >= 3 AND Procesado = False AND " & ImportCFDXMLBAL.FieldsNames.UUID & " IS NOT NULL")
                Dim source As String = row(TableColumns.ImportCFDXMLColumns.sPath).ToString()
                If Not File.Exists(source) Then Continue For
                Dim folder As String = Path.Combine(Path.GetDirectoryName(source), "Procesados")
                Directory.CreateDirectory(folder)
                Dim target As String = Path.Combine(folder, Path.GetFileName(source))
                If File.Exists(target) Then File.Delete(target)
                File.Move(source, target)
                If row(ImportCFDXMLBAL.FieldsNames.IMG_AUTHFILE).ToString() = source Then row(ImportCFDXMLBAL.FieldsNames.IMG_AUTHFILE) = target
                row(TableColumns.ImportCFDXMLColumns.sPath) = target
                row("Procesado") = True
            Next
            Update()
        End Sub

        Public Sub MoveToDeleteFolder(ByVal FileName As String)
            If String.IsNullOrEmpty(FileName) OrElse Not File.Exists(FileName) Then Return
            Dim folder As String = Path.Combine(Path.GetDirectoryName(FileName), "Eliminados")
            Directory.CreateDirectory(folder)
            Dim target As String = Path.Combine(folder, Path.GetFileName(FileName))
            If File.Exists(target) Then File.Delete(target)
            File.Move(FileName, target)
        End Sub

        ''' <summary>Tabla HTML con archivo, emisor, UUID, total y resultado de las filas.</summary>
        Public Function CreateHTMLResultBody(ByVal Rows As IEnumerable(Of DataRow)) As String
            Dim html As New System.Text.StringBuilder("<table border=""1""><tr><th>Archivo</th><th>RFC emisor</th><th>UUID</th><th>Total</th><th>Resultado</th></tr>")
            For Each row As DataRow In Rows
                html.AppendFormat("<tr><td>{0}</td><td>{1}</td><td>{2}</td><td>{3}</td><td>{4}</td></tr>", Net.WebUtility.HtmlEncode(row(TableColumns.ImportCFDXMLColumns.sXMLFile).ToString()),
                                  row(ImportCFDXMLBAL.FieldsNames.RfcEmisor), row(ImportCFDXMLBAL.FieldsNames.UUID), row("Total"), Net.WebUtility.HtmlEncode(row("Validaciones").ToString()))
            Next
            Return html.Append("</table>").ToString()
        End Function

        ''' <summary>Los datos del CFD de la fila con ese UUID (o archivo), como tabla de una fila.</summary>
        Public Function GetXmlData(ByVal UUID As String) As DataTable
            Dim result As DataTable = ImportCFDXMLTable.Clone()
            For Each row As DataRow In ImportCFDXMLTable.Rows
                If row(ImportCFDXMLBAL.FieldsNames.UUID).ToString() = UUID OrElse row(ImportCFDXMLBAL.FieldsNames.IMG_AUTHFILE).ToString() = UUID Then result.ImportRow(row)
            Next
            Return result
        End Function

        ''' <summary>Envía al administrador los resultados de las filas validadas (todas, o las no avisadas); cuántas avisó.</summary>
        Public Function SendResultsToAdmin(ByVal Email As String, ByVal AllRows As Boolean) As Integer
            Dim rows() As DataRow = ImportCFDXMLTable.Select("Estatus >= 3" & If(AllRows, "", " AND AcknowledgmentSentNotified = False"))
            If rows.Length = 0 OrElse String.IsNullOrWhiteSpace(Email) Then Return 0
            Dim config As CLS_EstuderConfigurationInfo = New CLS_ClientConfiguration().GetConfig()
            LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(config.SmtpServer, config.SmtpPort, config.SmtpLogin, config.SmtpPass, config.SmtpLogin, "Facturak",
                                                                      Email.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries), "Resultados de la importación de CFD",
                                                                      CreateHTMLResultBody(rows), False, True, Nothing, config.SmtpSSL)
            For Each row As DataRow In rows
                row("AcknowledgmentSentNotified") = True
            Next
            Return rows.Length
        End Function

        ''' <summary>Avisa al administrador de las filas validadas aún no avisadas; True cuando había.</summary>
        Public Function SendPendingCFDByMail() As Boolean
            Dim beta As EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo = New CLS_InterfaseBetaConfigBAL().LoadConfiguration()
            If Not String.IsNullOrEmpty(beta.ImportPath) AndAlso Directory.Exists(beta.ImportPath) Then LoadFilesFromDirectory(beta.ImportPath)
            ValidateSATRequirements()
            Return SendResultsToAdmin(beta.EmailForResults, False) > 0
        End Function

        ''' <summary>Los ids de las filas de ese emisor que esperan negociación (estatus 18 o 19).</summary>
        Public Function ListasRFC(ByVal Rfc As String) As List(Of Integer)
            Return ImportCFDXMLTable.Select(String.Format("{0} = '{1}' AND (Estatus = 18 OR Estatus = 19)", ImportCFDXMLBAL.FieldsNames.RfcEmisor, Rfc.Replace("'", "''"))).
                Select(Function(r) CInt(r(ImportCFDXMLBAL.FieldsNames.IDIMPXML))).ToList()
        End Function

        ''' <summary>Da por rechazadas las filas de la lista (ids separados por comas), reemplazadas por el comprobante dado.</summary>
        Public Sub UpdInLista(ByVal Lista As String, ByVal ComprobanteId As Long)
            For Each id As String In Lista.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                For Each row As DataRow In ImportCFDXMLTable.Select(String.Format("{0} = {1}", ImportCFDXMLBAL.FieldsNames.IDIMPXML, CInt(id)))
                    SetVerificationStatus(row, FacturakService.eImportStatusCFD.Rechazado, False, String.Format("Reemplazado por el comprobante {0}", ComprobanteId))
                Next
            Next
        End Sub

        ''' <summary>Anota en la fila el resultado de la validación interna del cliente.</summary>
        Public Sub ValInterna(ByVal Resultado As Object, ByVal Id As Long)
            For Each row As DataRow In ImportCFDXMLTable.Select(String.Format("{0} = {1}", ImportCFDXMLBAL.FieldsNames.IDIMPXML, Id))
                row("Validaciones") = String.Format("{0} Validación interna: {1}", row("Validaciones"), Resultado).Trim()
            Next
        End Sub

    End Class

    ''' <summary>La importación de CFD de la interfase de villa: la misma, con la lectura del comprobante en un DataSet.</summary>
    Public Class CLS_ImportCFDBALVilla
        Inherits CLS_ImportCFDBAL

        Public Sub New(ByVal Direction As CLS_ComprobanteInfo.eCFDDirection, ByVal Path As String, ByVal Status As FacturakService.eImportStatusCFD)
            MyBase.New(Direction, Path, Status)
        End Sub

        ''' <summary>El texto sin acentos, eñes ni caracteres fuera de letras, dígitos, espacio y puntuación simple.</summary>
        Public Function EliminaCaracteresEspeciales(ByVal Text As String) As String
            Dim plain As String = String.Concat(If(Text, "").Normalize(System.Text.NormalizationForm.FormD).Where(Function(c) Globalization.CharUnicodeInfo.GetUnicodeCategory(c) <> Globalization.UnicodeCategory.NonSpacingMark))
            Return System.Text.RegularExpressions.Regex.Replace(plain, "[^A-Za-z0-9 .,;:_\-/()\r\n]", "")
        End Function

        ''' <summary>El comprobante del archivo como DataSet (el segundo archivo cuando el primero no se lee).</summary>
        Public Shadows Function LoadComprobante(ByVal FileName As String, ByVal FileName2 As String) As DataSet
            Dim data As New DataSet()
            Try
                data.ReadXml(FileName)
            Catch ex As Exception
                data = New DataSet()
                data.ReadXml(FileName2)
            End Try
            Return data
        End Function

        ''' <summary>True cuando el comprobante se leyó y la fila no tiene error, o se fuerza la importación; cuenta los errores.</summary>
        Public Overloads Function IsValidForImport(ByVal Data As DataSet, ByVal Row As DataRow, ByRef CountError As Integer, ByVal ForceFullImport As Boolean, ByVal IsInstalledNewHash As Boolean, ByVal Owner As Object) As Boolean
            Dim valid As Boolean = Data IsNot Nothing AndAlso Data.Tables.Count > 0 AndAlso (ForceFullImport OrElse Not Row.Table.Columns.Contains("Error") OrElse CInt(Row("Error")) = 0)
            If Not valid Then CountError += 1
            Return valid
        End Function

        ''' <summary>Guarda el XML del archivo en la carpeta de importados.</summary>
        Public Overrides Function ImportCFD(ByVal FileName As String, ByVal FileName2 As String, ByVal Row As DataRow, ByVal Origen As String, ByVal IsInstalledNewHash As Boolean, ByVal Owner As Object) As Boolean
            If Row.Table.Columns.Contains(DBFieldsColumns.ImportCFDXMLColumns.Xml) AndAlso Not IsDBNull(Row(DBFieldsColumns.ImportCFDXMLColumns.Xml)) Then
                Return MyBase.ImportCFD(If(Row.Table.Columns.Contains("UUID"), Row("UUID").ToString(), ""), If(Row.Table.Columns.Contains("RfcEmisor"), Row("RfcEmisor").ToString(), ""), Row, Origen, IsInstalledNewHash, Owner)
            End If
            Dim folder As String = Path.Combine(ProcessedDirectory, CFDDirection.ToString())
            Directory.CreateDirectory(folder)
            File.Copy(FileName, Path.Combine(folder, Path.GetFileName(FileName)), True)
            Return True
        End Function

        ''' <summary>Anota en la fila que no hubo validación interna.</summary>
        Public Sub ValInternaNH(ByVal Row As DataRow)
            If Row.Table.Columns.Contains("Validaciones") Then Row("Validaciones") = String.Format("{0} Validación interna: NO", Row("Validaciones")).Trim()
        End Sub

    End Class

End Namespace
