Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace EntityObjects

    ''' <summary>Una agrupación de buzones (carpeta de entrada): su número y su nombre.</summary>
    Public Class CLS_Agrupaciones_Info
        Public Property Id As Integer
        Public Property Descripcion As String
    End Class

    ''' <summary>La asignación de una agrupación a un usuario.</summary>
    Public Class CLS_UsuarioAgrupacion_Info
        Public Property Id As Integer
        Public Property IdUsuario As String
        Public Property IdAgrupacion As Integer
        Public Property NombreAgrupacion As String
    End Class

End Namespace

Namespace Business

    ''' <summary>Las agrupaciones de buzones que se muestran en los tableros.</summary>
    Public Class CLS_AgrupacionesBAL
    End Class

End Namespace

Namespace BusinessLayer

    ''' <summary>Las agrupaciones asignadas a cada usuario (libro eFact_UsuarioAgrupacion).</summary>
    Public Class CLS_UsuarioAgrupacion_BAL

        Public Const BookName As String = "eFact_UsuarioAgrupacion"

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>El libro de las asignaciones; lo crea si aún no existe.</summary>
        Private Function Book() As CLS_EntityBook(Of EntityObjects.CLS_UsuarioAgrupacion_Info)
            Dim entity As New CLS_EntityBook(Of EntityObjects.CLS_UsuarioAgrupacion_Info)(BookName) With {.ConnectionString = ConnectionString}
            If String.IsNullOrEmpty(entity.TableName()) Then
                Dim existed As Boolean
                Call New CoreFoundation.eBook.BusinessLayer.CLS_Book With {.ConnectionString = ConnectionString}.VerifyBookStruct(entity.GetStructure(My.Application.Info.AssemblyName, "Agrupaciones por usuario"), existed)
            End If
            Return entity
        End Function

        ''' <summary>Todas las asignaciones.</summary>
        Public Function getEntityObject() As List(Of EntityObjects.CLS_UsuarioAgrupacion_Info)
            Return Book().GetAll(String.Empty)
        End Function

        ''' <summary>Graba la asignación; devuelve su Id.</summary>
        Public Function Save(ByVal Info As EntityObjects.CLS_UsuarioAgrupacion_Info) As Integer
            Info.Id = Book().Save(Info, Info.Id)
            Return Info.Id
        End Function

        ''' <summary>Borra todas las asignaciones del usuario de la dada.</summary>
        Public Function Delete(ByVal Info As EntityObjects.CLS_UsuarioAgrupacion_Info) As Integer
            Dim entity = Book()
            Return entity.GetAll("IdUsuario = @p0", Info.IdUsuario).Sum(Function(a) entity.Delete(a.Id))
        End Function

    End Class

End Namespace
