Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

''' <summary>
''' The books of the cancellation module that only its install routine declares: each one is a header of text,
''' number, date or yes/no fields, in one column at X = 5, 21 units apart.
''' </summary>
Friend Module CancelacionBooks

    Friend Function BookStructure(ByVal AssemblyName As String, ByVal BookName As String, ByVal Description As String, ByVal ParamArray Fields()() As String) As CLS_BookStructure
        Dim Collection As New CLS_Template_Field_Collection
        For i As Integer = 0 To Fields.Length - 1
            Collection.Add(New CLS_Template_Fields With {.SectionType = "E"c, .FieldName = Fields(i)(0), .FieldType = Fields(i)(1), .Description = Fields(i)(2),
                                                         .Coord_X = 5, .Coord_Y = 5 + i * 21, .Width = 112, .TabIndex = i * 4, .Length = If(Fields(i)(1) = "TEXTO", 250, 0)})
        Next
        Dim Info As New CLS_BookInfo With {.Name = BookName, .Description = Description, .Status = 0}
        Dim Template As New CLS_Template With {.Version = "1.0.0.0", .Description = BookName, .Fields = Collection}
        Return New CLS_BookStructure(AssemblyName, Info, Description, Template)
    End Function

End Module

''' <summary>
''' The users of the cancellations by their classification (who requests, who authorizes, who is told).
''' </summary>
Public Class CLS_ClasificacionUsuario_BAL
    Public Const BookName As String = "eFactCancelClasificacionUsuario"

    Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
        Return CancelacionBooks.BookStructure(AssemblyName, BookName, "Clasificación de usuarios de cancelación",
                                              {"Usuario", "TEXTO", "Usuario"}, {"Clasificacion", "TEXTO", "Clasificación"}, {"Email", "TEXTO", "Correo electrónico"})
    End Function
End Class

''' <summary>
''' The web service through which the cancellations are requested.
''' </summary>
Public Class CLS_WebServiceConfig_BAL
    Public Const BookName As String = "eFactCancelWebService"

    Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
        Return CancelacionBooks.BookStructure(AssemblyName, BookName, "Configuración del servicio de cancelación",
                                              {"Url", "TEXTO", "Dirección"}, {"Usuario", "TEXTO", "Usuario"}, {"Password", "TEXTO", "Contraseña"}, {"Activo", "SINO", "Activo"})
    End Function
End Class

''' <summary>
''' The CFDIs waiting to be cancelled.
''' </summary>
Public Class CLS_ComprobantesACancelar_BAL
    Public Const BookName As String = "eFactComprobantesACancelar"

    Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
        Return CancelacionBooks.BookStructure(AssemblyName, BookName, "Comprobantes a cancelar",
                                              {"UUID", "TEXTO", "UUID"}, {"RFCEmisor", "TEXTO", "RFC Emisor"}, {"RFCReceptor", "TEXTO", "RFC Receptor"},
                                              {"Total", "NUMERO", "Total"}, {"Motivo", "TEXTO", "Motivo"}, {"FolioSustitucion", "TEXTO", "Folio de sustitución"},
                                              {"FechaSolicitud", "FECHA", "Fecha de solicitud"})
    End Function
End Class
