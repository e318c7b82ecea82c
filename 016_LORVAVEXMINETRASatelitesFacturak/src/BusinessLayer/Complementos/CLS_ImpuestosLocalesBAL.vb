Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Namespace BusinessLayer.Complementos

    ''' <summary>Los complementos de impuestos locales de los comprobantes guardados en Guardata (libro gImpuestosLocales).</summary>
    Public Class CLS_ImpuestosLocalesBAL
        Public Enum TypeSystem
            WinForms
            Web
        End Enum
        Public Property TypeModule As TypeSystem

        ''' <summary>Graba el complemento en la base de Guardata dada (crea el libro la primera vez); devuelve su Id.</summary>
        Public Function Save(ByVal Info As CLS_ImpuestosLocalesInfo, ByVal ConnectionString As String) As Integer
            Info.Id = New CLS_EntityBook(Of CLS_ImpuestosLocalesInfo)("gImpuestosLocales") With {.ConnectionString = ConnectionString}.SaveCreatingBook(Info, Info.Id, "Impuestos locales de Guardata")
            Return Info.Id
        End Function
    End Class

    ''' <summary>Las retenciones locales de los complementos de impuestos locales en Guardata (libro gRetencionesLocales).</summary>
    Public Class CLS_RetencionesLocalesBAL
        Public Enum TypeSystem
            WinForms
            Web
        End Enum
        Public Property TypeModule As TypeSystem

        Public Function Save(ByVal Info As CLS_RetencionesLocalesInfo, ByVal ConnectionString As String) As Integer
            Info.Id = New CLS_EntityBook(Of CLS_RetencionesLocalesInfo)("gRetencionesLocales") With {.ConnectionString = ConnectionString}.SaveCreatingBook(Info, Info.Id, "Retenciones locales de Guardata")
            Return Info.Id
        End Function
    End Class

    ''' <summary>Los traslados locales de los complementos de impuestos locales en Guardata (libro gTrasladosLocales).</summary>
    Public Class CLS_TrasladosLocalesBAL
        Public Enum TypeSystem
            WinForms
            Web
        End Enum
        Public Property TypeModule As TypeSystem

        Public Function Save(ByVal Info As CLS_TrasladosLocalesInfo, ByVal ConnectionString As String) As Integer
            Info.Id = New CLS_EntityBook(Of CLS_TrasladosLocalesInfo)("gTrasladosLocales") With {.ConnectionString = ConnectionString}.SaveCreatingBook(Info, Info.Id, "Traslados locales de Guardata")
            Return Info.Id
        End Function
    End Class

End Namespace
