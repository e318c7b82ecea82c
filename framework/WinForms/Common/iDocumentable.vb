Namespace LORVAVEX.MINETRA.WinForms.Common

    ''' <summary>A screen that tells who wrote it, when, what it is for and where its documentation is.</summary>
    Public Interface iDocumentable
        Property UrlDocumentation As String
        Property ProgramadorAutor As String
        Property FechaCreacionFormulario As Date
        Property DescripcionFormulario As String
        Property FechaModificacionFormulario As Date
        Property ProgramadorUltimaModificacion As String
    End Interface

End Namespace
