Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity

Namespace Business

    ''' <summary>
    ''' El índice maestro de Guardata (libro gMaestra del proyecto de Guardata). El acceso que dan los llamadores es la
    ''' cadena de conexión del proyecto o la unidad de trabajo abierta sobre él (se usa su base); sin él, ConnectionString.
    ''' </summary>
    Public Class CLS_gMaestraBAL

        Public Const BookName As String = "gMaestra"

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        Private Function Book(ByVal Access As Object) As CLS_EntityBook(Of CLS_gMaestraInfo)
            Dim connection As String = ConnectionString
            If TypeOf Access Is String AndAlso Not String.IsNullOrEmpty(CStr(Access)) Then connection = CStr(Access)
            If TypeOf Access Is LORVAVEX.PROCNASA.DataAccess.CLS_SqlCommandWithTransaction Then connection = CType(Access, LORVAVEX.PROCNASA.DataAccess.CLS_SqlCommandWithTransaction).ConnectionString
            Return New CLS_EntityBook(Of CLS_gMaestraInfo)(BookName) With {.ConnectionString = connection}
        End Function

        ''' <summary>El registro del comprobante con ese UUID; Nothing si no está.</summary>
        Public Function GetEntityObjectsByUUID(ByVal UUID As String, Optional ByVal Access As Object = Nothing) As CLS_gMaestraInfo
            Return Book(Access).GetAll("UUID = @p0", If(UUID, String.Empty).Trim()).FirstOrDefault()
        End Function

        ''' <summary>Graba el registro (lo actualiza si su Id existe) y devuelve su Id.</summary>
        Public Function Save(ByVal Info As CLS_gMaestraInfo, Optional ByVal Detalle As Object = Nothing, Optional ByVal Access As Object = Nothing, Optional ByVal ConnectionString As String = Nothing) As Integer
            Return Book(If(ConnectionString, Access)).SaveCreatingBook(Info, Info.Id, "Índice maestro de Guardata", "XML", "AcuseCancelado", "Informacion")
        End Function

        ''' <summary>Graba sólo la fecha de cambio de estatus del registro.</summary>
        Public Function ActualizarFechaCambioEstatus(ByVal Info As CLS_gMaestraInfo) As Integer
            Dim table As String = Book(Nothing).TableName()
            If String.IsNullOrEmpty(table) Then Return 0
            Return Execute(ConnectionString, String.Format("update {0} set FechaCambioEstatus = @p0 where NUM_DOC = @p1", table), Info.FechaCambioEstatus, Info.Id)
        End Function

    End Class

End Namespace
