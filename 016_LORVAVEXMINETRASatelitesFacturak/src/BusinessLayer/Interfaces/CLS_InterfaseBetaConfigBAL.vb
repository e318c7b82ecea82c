Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace EntityObjects.Interfaces

    ''' <summary>
    ''' La configuración del proceso de importación de CFD recibidos: carpetas de entrada y de procesados, orden de los
    ''' procesados, arranque y cierre automáticos y envío de resultados.
    ''' </summary>
    Public Class CLS_InterfaseBetaConfigInfo
        Public Property Id As Integer
        Public Property ImportPath As String = String.Empty
        Public Property ProcessedPath As String = String.Empty
        Public Property OrdenarProcesadosPor As Integer
        Public Property AutoStart As Boolean
        Public Property CloseWhenFinish As Boolean
        Public Property SendResultEmail As Boolean
        Public Property EmailForResults As String = String.Empty
        Public Property AttachResultFile As Boolean
        Public Property SendResultsToSuppliers As Boolean
    End Class

End Namespace

Namespace BusinessLayer.Interfaces

    ''' <summary>La configuración del proceso de importación de CFD: un renglón del libro eFact_InterfaseBeta.</summary>
    Public Class CLS_InterfaseBetaConfigBAL

        Public Const BookName As String = "eFact_InterfaseBeta"

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        Private Function Book() As CLS_EntityBook(Of EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo)
            Return New CLS_EntityBook(Of EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo)(BookName) With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>La configuración guardada; Nothing cuando aún no se guarda.</summary>
        Public Function LoadConfiguration() As EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo
            Return Book().GetAll(String.Empty).FirstOrDefault()
        End Function

        ''' <summary>Guarda la configuración (crea su libro la primera vez); devuelve su Id.</summary>
        Public Function Save(ByVal Info As EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo) As Integer
            Dim entity = Book()
            If String.IsNullOrEmpty(entity.TableName()) Then
                Dim existed As Boolean
                Call New CoreFoundation.eBook.BusinessLayer.CLS_Book With {.ConnectionString = ConnectionString}.VerifyBookStruct(entity.GetStructure(My.Application.Info.AssemblyName, "Configuración de la importación de CFD"), existed)
            End If
            Info.Id = entity.Save(Info, Info.Id)
            Return Info.Id
        End Function

    End Class

End Namespace
