''' <summary>Configuración del sistema (directorios, impresión y envío de comprobantes) del programa que usa el núcleo.</summary>
Public Class CLS_SystemConfigInfo
    Public Property ModuleName As String = String.Empty
    Public Property ApplicationDirectory As String = AppDomain.CurrentDomain.BaseDirectory
    Public Property TempDirectory As String = IO.Path.GetTempPath()
    Public Property InputDirectory As String = String.Empty
    Public Property OutputDirectory As String = String.Empty
    Public Property DefaultMail As String = String.Empty
    Public Property MessageToClient As String = String.Empty
    Public Property SucursalPrefix As String = String.Empty
    Public Property FeedBackProcess As Integer
    Public Property Encoding As Integer
    Public Property AutoSaveClients As Boolean
    Public Property AutoSaveProducts As Boolean
    Public Property AutomaticSendToMailFactura As Boolean
    Public Property AutomaticSendToMailNota As Boolean
    Public Property AutomaticSendToMailPagos As Boolean
    Public Property AutomaticSendToPrinterFactura As Boolean
    Public Property AutomaticSendToPrinterNota As Boolean
    Public Property AutomaticSendToPrinterPagos As Boolean
    Public Property NumberOfCopiesFactura As Integer = 1
    Public Property NumberOfCopiesNotas As Integer = 1
    Public Property PrinterNameFacturas As String = String.Empty
    Public Property PrinterNameFacturasAux As String = String.Empty
    Public Property PrinterNameNotas As String = String.Empty
End Class

''' <summary>La configuración en uso del programa; el arranque del programa la carga.</summary>
Partial Public Module MOD_General

    Public gSystemConfig As New CLS_SystemConfigInfo

    ''' <summary>La carpeta de archivos temporales del programa.</summary>
    Public ReadOnly Property TempPath As String
        Get
            Return gSystemConfig.TempDirectory.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
        End Get
    End Property

    ''' <summary>La clave del libro de nombre dado en la base de la conexión dada (la de un concentrador), o 0.</summary>
    Public Function GetBookIdConcentrador(ByVal BookName As String, ByVal ConnectionString As String) As Integer
        Return DataLayer.BookId(ConnectionString, BookName)
    End Function

    ''' <summary>
    ''' La cadena de conexión a la base del sistema del proyecto dado (registro de proyectos); vacía si no existe. El
    ''' proyecto 0 es la base del sistema misma, como lo lee Facturak (xFEC670011.GetProjectConnectionString).
    ''' </summary>
    Public Function GetProjectConnectionString(ByVal ProjectId As Integer) As String
        If ProjectId = 0 Then Return LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        Dim projects As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
        Dim project = projects.GetProjectFromSys(ProjectId)
        Return If(project Is Nothing, String.Empty, projects.GetConnectionStringsObject(project).SystemConnectionString)
    End Function

    ''' <summary>
    ''' El aviso que impide operar con el satélite dado en la base dada: que no haya conexión a su proyecto. Nothing cuando
    ''' se puede operar.
    ''' </summary>
    Public Function GetSatelliteAlert(ByVal ConnectionString As String, ByVal Satellite As String) As String
        If String.IsNullOrEmpty(ConnectionString) Then Return String.Format("El proyecto de {0} no está configurado.", Satellite)
        If Not LORVAVEX.PROCNASA.DataAccess.SqlHelper.VerifyDatabaseConnection(ConnectionString) Then Return String.Format("No hay conexión con la base del proyecto de {0}.", Satellite)
        Return Nothing
    End Function

    ''' <summary>Bloquea, dentro de la transacción en curso, el documento dado del libro dado hasta que ésta termine.</summary>
    Public Sub LockBookByUpdate(ByVal BookName As String, ByVal DocumentId As Integer)
        Dim connection As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        Dim table As String = DataLayer.HeaderTableName(connection, BookName)
        If String.IsNullOrEmpty(table) Then Return
        DataLayer.Execute(connection, String.Format("update {0} set NUM_DOC = NUM_DOC where NUM_DOC = @p0", table), DocumentId)
    End Sub

End Module
