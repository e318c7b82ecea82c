Namespace EntityObjects

    ''' <summary>Respuesta de la consulta de estado de un CFDI ante el SAT.</summary>
    Public Class CLS_CfdiStatusInfo

        Public Const CANCELABLE As String = "Cancelable"

        Public Property Estado As String = String.Empty
        Public Property EsCancelable As String = String.Empty
        Public Property EstatusCancelacion As String = String.Empty

    End Class

    ''' <summary>Error del núcleo; sus rutinas compartidas apartan el archivo que falló y avisan del error.</summary>
    Public Class CoreException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal detail As String)
            MyBase.New(message)
            Me.Detail = detail
        End Sub

        Public ReadOnly Property Detail As String

        ''' <summary>Mueve el archivo que no se pudo importar a la carpeta Error de la carpeta donde está.</summary>
        Public Shared Sub CoreException_MoverArchivosImportacion_AError(ByVal FileName As String, ByVal Folder As String)
            MoveToFolder(FileName, Folder, "Error")
        End Sub

        ''' <summary>Mueve el archivo de pago que no se pudo importar a la carpeta ErrorPago.</summary>
        Public Shared Sub CoreException_MoverArchivosImportacion_AErrorPago(ByVal FileName As String, ByVal Folder As String)
            MoveToFolder(FileName, Folder, "ErrorPago")
        End Sub

        ''' <summary>Deja constancia del error de importación en el registro de eventos del programa.</summary>
        Public Shared Sub CoreException_EnviarCorreoError(ByVal Subject As String, ByVal Body As String)
            Trace.TraceError("{0} {1}", Subject, Body)
        End Sub

        Private Shared Sub MoveToFolder(ByVal FileName As String, ByVal Folder As String, ByVal Target As String)
            If String.IsNullOrEmpty(Folder) OrElse String.IsNullOrEmpty(FileName) Then Return
            Dim source As String = IO.Path.Combine(Folder, IO.Path.GetFileName(FileName))
            If Not IO.File.Exists(source) Then Return
            Dim targetFolder As String = IO.Path.Combine(Folder, Target)
            IO.Directory.CreateDirectory(targetFolder)
            Dim destination As String = IO.Path.Combine(targetFolder, IO.Path.GetFileName(FileName))
            If IO.File.Exists(destination) Then IO.File.Delete(destination)
            IO.File.Move(source, destination)
        End Sub

    End Class

    Public Class CLS_UserSerieInfo
        Public Property Id As Integer
        Public Property Usuario As String
        Public Property Serie As String
    End Class

    Public Class CLS_UserSucursalInfo
        Public Property Id As Integer
        Public Property Usuario As String
        Public Property Sucursal As String
    End Class

    ''' <summary>Bloque de folios aprobado de una serie.</summary>
    Public Class CLS_FoliosInfo
        Public Const I_KEY_LIBERADOS_PROPERTY_NAME As String = "TipoComprobante"
        Public Property ApprovalNumber As Integer
        Public Property ApprovalYear As Integer
        Public Property FirstFolio As Long
        Public Property LastFolio As Long
        Public Property SerialKey As String
        Public Property XmlFolios As String
    End Class

    ''' <summary>Plantilla de correo por tipo de operación (libro eFact_MailTemplate).</summary>
    Public Class CLS_MailTemplateInfo
        Public Property Id As Integer
        Public Property OperationType As Integer
        Public Property Email As String
        Public Property DisplayName As String
        Public Property Subject As String
        Public Property Body As String
        Public Property SendPdfFile As Boolean
        Public Property SendXmlFile As Boolean
        Public Property SendByOutlook As Boolean
        Public Property SendByWebService As Boolean
        Public Property SendIdReport As Integer

        ''' <summary>El cuerpo de correo con que se daban de alta las plantillas.</summary>
        Public ReadOnly Property GetDefaultEmailBody As String
            Get
                Return "Estimado cliente: adjunto encontrará su comprobante fiscal digital."
            End Get
        End Property

        ''' <summary>El cuerpo de correo vigente, con el folio, la fecha y el total del comprobante.</summary>
        Public ReadOnly Property GetDefaultEmailBody2012 As String
            Get
                Return "<p>Estimado cliente:</p><p>Adjunto encontrará su comprobante fiscal digital [FolioSeries]-[FolioNumber] del [InvoiceDate] por [Total].</p><p>Gracias por su preferencia.</p>"
            End Get
        End Property

        Public Function FindBy(ByVal Info As CLS_MailTemplateInfo) As Boolean
            Return Info IsNot Nothing AndAlso Info.OperationType = OperationType
        End Function
    End Class

    Public Class CLS_AddendaTypeInfo
        Public Property Id As Integer
        Public Property Code As String
        Public Property Description As String
    End Class

    ''' <summary>Credenciales del proveedor de timbrado (PAC).</summary>
    Public Class CLS_Credentials_Info
        Public Property Username As String
        Public Property Password As String
        Public Property PacCode As String
    End Class

    Public Class CLS_FoliosConsumidos_Info
        Public Property Id As Integer
    End Class

End Namespace
