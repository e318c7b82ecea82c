Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

Partial Public Module MOD_General

    ''' <summary>La configuración general de Facturak del proyecto en uso.</summary>
    Public gGeneralConfig As CLS_GeneralConfigInfo

End Module
