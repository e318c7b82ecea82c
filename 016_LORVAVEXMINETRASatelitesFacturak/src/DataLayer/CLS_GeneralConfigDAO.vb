Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Namespace DataLayer

    ''' <summary>Lectura de la configuración general de Facturak (libro eFact_GralConfig) desde la capa de datos.</summary>
    Public Class CLS_GeneralConfigDAO

        Public Function GetGeneralConfiguracion() As CLS_GeneralConfigInfo
            Return New CLS_GeneralConfigBAL().GetGeneralConfig()
        End Function

    End Class

End Namespace
