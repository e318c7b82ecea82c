Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Una opción de configuración de una pantalla: su método de búsqueda actual (Tipo "MetodoBusqueda") o uno de los
    ''' componentes que incluye (Tipo "ControlInstancia", con su grupo), con su descripción y si está activo.
    ''' </summary>
    Public Class CLS_Configurar_Formulario_Info
        Public Property Id As Integer
        Public Property Formulario As String
        Public Property Tipo As String
        Public Property GrupoClave As Integer
        Public Property Componente As String
        Public Property Descripcion As String
        Public Property Estatus As Boolean
    End Class

    ''' <summary>La configuración de las pantallas (libro eFact_ConfigurarFormulario).</summary>
    Public Class CLS_Configurar_Formulario_BAL

        Public Const BookName As String = "eFact_ConfigurarFormulario"
        Public Const MetodoBusqueda As String = "MetodoBusqueda"

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        Private Function Book() As CLS_EntityBook(Of CLS_Configurar_Formulario_Info)
            Dim entity As New CLS_EntityBook(Of CLS_Configurar_Formulario_Info)(BookName) With {.ConnectionString = ConnectionString}
            If String.IsNullOrEmpty(entity.TableName()) Then
                Dim existed As Boolean
                Call New CoreFoundation.eBook.BusinessLayer.CLS_Book With {.ConnectionString = ConnectionString}.VerifyBookStruct(entity.GetStructure(My.Application.Info.AssemblyName, "Configuración de pantallas"), existed)
            End If
            Return entity
        End Function

        ''' <summary>El método de búsqueda guardado de la pantalla; uno nuevo, el 0, cuando aún no tiene.</summary>
        Public Function MetodoBusquedaActualInfo(ByVal Formulario As String) As CLS_Configurar_Formulario_Info
            Return If(Book().GetAll("Formulario = @p0 and Tipo = @p1", Formulario, MetodoBusqueda).FirstOrDefault(),
                      New CLS_Configurar_Formulario_Info With {.Formulario = Formulario, .Tipo = MetodoBusqueda, .Componente = "0", .Estatus = True})
        End Function

        Public Function MetodoBusquedaActual(ByVal Formulario As String) As Integer
            Return CInt(Val(MetodoBusquedaActualInfo(Formulario).Componente))
        End Function

        ''' <summary>Graba la opción dada (la inserta la primera vez).</summary>
        Public Function Update(ByVal Info As CLS_Configurar_Formulario_Info) As Integer
            Info.Id = Book().Save(Info, Info.Id)
            Return Info.Id
        End Function

        ''' <summary>Activa (1) o desactiva (0) el componente dado, del grupo dado, de la pantalla dada.</summary>
        Public Function Update(ByVal GrupoClave As Integer, ByVal Componente As String, ByVal Estatus As Integer, ByVal Formulario As String) As Integer
            Dim entity = Book()
            Dim info As CLS_Configurar_Formulario_Info = entity.GetAll("Formulario = @p0 and Componente = @p1 and GrupoClave = @p2 and Tipo <> @p3", Formulario, Componente, GrupoClave, MetodoBusqueda).FirstOrDefault()
            If info Is Nothing Then Return 0
            info.Estatus = Estatus <> 0
            Return entity.Save(info, info.Id)
        End Function

        ''' <summary>Los componentes de la pantalla dada del tipo dado: Componente, Descripcion, Estatus y GrupoClave.</summary>
        Public Function GetComponente(ByVal Formulario As String, ByVal Tipo As String) As DataTable
            Return Book().GetTable("Formulario = @p0 and Tipo = @p1", Formulario, Tipo)
        End Function

    End Class

End Namespace
