Namespace BusinessLayer.Interfaces

    ''' <summary>El estatus de verificación de una fila de importación de CFD (columna Estatus), como lo deja SetVerificationStatus.</summary>
    Public Enum eVerificationStatus
        Validado = 3
    End Enum

End Namespace
