Namespace Business

    ''' <summary>El catálogo de claves de unidad del SAT (libro CFDIClaveUnidad: Clave, Descripcion).</summary>
    Public Class CLS_CFDIClaveUnidadBAL

        Public Const BookName As String = "CFDIClaveUnidad"

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>El nombre de la unidad de clave dada; la clave misma si no está en el catálogo.</summary>
        Public Function GetNombre(ByVal ClaveUnidad As String) As String
            Dim table As String = DataLayer.HeaderTableName(ConnectionString, BookName)
            If String.IsNullOrEmpty(table) OrElse String.IsNullOrEmpty(ClaveUnidad) Then Return ClaveUnidad
            Dim nombre As Object = DataLayer.Scalar(ConnectionString, String.Format("select max(Descripcion) from {0} where NUM_DOC > 0 and Clave = @p0", table), ClaveUnidad.Trim())
            Return If(nombre Is Nothing OrElse IsDBNull(nombre), ClaveUnidad, nombre.ToString().Trim())
        End Function

    End Class

End Namespace
