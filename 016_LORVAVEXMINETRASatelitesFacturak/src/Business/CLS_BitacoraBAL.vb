Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace Entity

    ''' <summary>Un evento de la bitácora de Guardata (libro gBitacora): qué pasó, con qué archivo o registro y desde dónde.</summary>
    Public Class CLS_BitacoraInfo
        Public Property Id As Integer
        Public Property Evento As String
        Public Property Message As String
        Public Property FileName As String
        Public Property IdgMaestra As Integer
        Public Property Modulo As String
        Public Property Origen As String
        Public Property XML As String
        Public Property Usuario As String
        Public Property FechaDeEvento As Date
        Public Property FechaImportacion As Date
    End Class

End Namespace

Namespace Business

    ''' <summary>La bitácora de Guardata (libro gBitacora), en la base del proyecto de Guardata.</summary>
    Public Class CLS_BitacoraBAL

        Public Const BookName As String = "gBitacora"

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>Registra el evento (crea el libro la primera vez); devuelve su Id.</summary>
        Public Function Save(ByVal Info As Entity.CLS_BitacoraInfo) As Integer
            Dim entity As New CLS_EntityBook(Of Entity.CLS_BitacoraInfo)(BookName) With {.ConnectionString = ConnectionString}
            If String.IsNullOrEmpty(entity.TableName()) Then
                Dim existed As Boolean
                Call New CoreFoundation.eBook.BusinessLayer.CLS_Book With {.ConnectionString = ConnectionString}.VerifyBookStruct(entity.GetStructure(My.Application.Info.AssemblyName, "Bitácora de Guardata"), existed)
            End If
            If String.IsNullOrEmpty(Info.Usuario) Then Info.Usuario = LORVAVEX.PROCNASA.[GLOBAL].gUsuario.Login
            If Info.FechaDeEvento = Date.MinValue Then Info.FechaDeEvento = Now
            Info.Id = entity.Save(Info, Info.Id)
            Return Info.Id
        End Function

        ''' <summary>Registra en la bitácora, en la base del sistema en uso, el evento dado del módulo dado.</summary>
        Public Shared Function PushBitacora(ByVal Evento As String, ByVal Message As String, ByVal FileName As String, ByVal IdgMaestra As Integer,
                                            ByVal Modulo As String, ByVal Origen As String, ByVal XML As String) As Integer
            Return New CLS_BitacoraBAL().Save(New Entity.CLS_BitacoraInfo With {
                .Evento = Evento, .Message = Message, .FileName = FileName, .IdgMaestra = IdgMaestra, .Modulo = Modulo, .Origen = Origen, .XML = XML})
        End Function

    End Class

End Namespace
