Namespace BusinessLayer.Interfaces

    ''' <summary>
    ''' La pantalla que sigue un proceso de importación de CFD: dice la dirección y el estatus de los CFD que importa, si el
    ''' proceso es automático y la carpeta de origen, y muestra u oculta su aviso de espera y su indicador de avance.
    ''' </summary>
    Public Interface IShowOrHideSplashScreenManager
        Property CFDDirection As BusinessLayer.CLS_ComprobanteInfo.eCFDDirection
        Property CFDImportStatus As FacturakService.eImportStatusCFD
        Property AutoProcess As Boolean
        Property Path As String
        Sub ChangeShowOrHideSplashScreenManagerForImportProcess(ByVal Show As Boolean)
        Sub RelocateProgressControl()
    End Interface

End Namespace
