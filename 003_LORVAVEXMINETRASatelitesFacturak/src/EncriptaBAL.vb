''' <summary>
''' The encrypted values of the program's .config, as the screens decrypt them with CLS_Encryption: valor, the address of
''' the blob storage that keeps the comprobantes' XMLs (appSetting EncriptaBAL.valor).
''' </summary>
Public NotInheritable Class EncriptaBAL

    Public Shared ReadOnly Property valor As String
        Get
            Return LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.AppSetting("EncriptaBAL.valor")
        End Get
    End Property

End Class
