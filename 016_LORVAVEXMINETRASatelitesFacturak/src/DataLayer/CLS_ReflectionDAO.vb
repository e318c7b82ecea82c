Namespace DataLayer

    ''' <summary>Los archivos incrustados en el ensamblado del núcleo.</summary>
    Public Class CLS_ReflectionDAO

        ''' <summary>El contenido del recurso incrustado cuyo nombre termina en el del archivo dado.</summary>
        Public Shared Function LoadEmbeddedFileResource(ByVal FileName As String) As Byte()
            Dim ensamblado = GetType(CLS_ReflectionDAO).Assembly
            Dim nombre = ensamblado.GetManifestResourceNames().FirstOrDefault(Function(n) n.EndsWith("." & FileName, StringComparison.OrdinalIgnoreCase) OrElse n = FileName)
            If nombre Is Nothing Then Throw New Exception(String.Format("No existe el recurso {0}.", FileName))
            Using flujo = ensamblado.GetManifestResourceStream(nombre), memoria As New IO.MemoryStream
                flujo.CopyTo(memoria)
                Return memoria.ToArray()
            End Using
        End Function

    End Class

End Namespace
