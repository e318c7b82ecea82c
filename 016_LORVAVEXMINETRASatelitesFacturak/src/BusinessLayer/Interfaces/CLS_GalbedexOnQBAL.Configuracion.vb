Namespace BusinessLayer.Interfaces

    Partial Public Class CLS_GalbedexOnQBAL

        ''' <summary>The interface's configuration file: where it is, the lodging tax (ISH) of its configuration applies.</summary>
        Public Const c_NombreArchivoConfiguracionXML As String = "GalbedexOnQCfg.xml"

    End Class

End Namespace
