Namespace EntityObjects

    ''' <summary>Los mensajes del proceso de las interfaces, en orden; quien muestra el avance los lee.</summary>
    Public Module MOD_Interfase

        Public ReadOnly Mensajes As New List(Of String)

        Public Event NuevoMensaje(ByVal Mensaje As String)

        Public Sub SetNewMensaje(ByVal Mensaje As String)
            Dim line As String = String.Format("{0:HH:mm:ss} {1}", Now, Mensaje)
            SyncLock Mensajes
                Mensajes.Add(line)
            End SyncLock
            Trace.WriteLine(line)
            RaiseEvent NuevoMensaje(line)
        End Sub

        ''' <summary>El paso (Step) del proceso de un archivo de la interfaz, y si terminó (Done).</summary>
        Public Sub SetNewMensaje(ByVal FileInfo As DataAccessLayer.Interfase.CLS_FileInfo, ByVal [Step] As Integer, ByVal Done As Boolean, ByVal Mensaje As String)
            SetNewMensaje(String.Format("[{0}] ({1}{2}) {3}", If(FileInfo?.FileName, ""), [Step], If(Done, ", listo", ""), Mensaje))
        End Sub

    End Module

End Namespace
