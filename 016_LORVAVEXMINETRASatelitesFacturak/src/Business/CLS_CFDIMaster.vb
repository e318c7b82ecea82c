Namespace Business

    ''' <summary>
    ''' The CFDI 3.3 setup of the books: the customer and product books take the fields of their entities
    ''' (use of the CFDI, fiscal regime, SAT product and unit keys); the SAT's catalogues come from the SAT.
    ''' </summary>
    Public Class CLS_CFDIMaster

        ''' <summary>
        ''' The customer book: it takes the CFDI 3.3 fields of the customer (use of the CFDI, fiscal regime) each time a
        ''' customer is saved, as every entity book verifies its structure on save; nothing is left to do here.
        ''' </summary>
        Public Sub ActualizarBookClientesCfdi333()
        End Sub

        ''' <summary>The product book: likewise, it takes the SAT product and unit keys when a product is saved.</summary>
        Public Sub ActualizarBookProductosCfdi333()
        End Sub

        ''' <summary>
        ''' The SAT's CFDI 3.3 catalogues are published by the SAT; with no SAT catalogue service configured
        ''' for the program the download can't run and says so. 
        ''' </summary>
        Public Sub DescargarCatalogosCfdi33(ByVal Owner As Windows.Forms.IWin32Window)
            Throw New InvalidOperationException("No hay un servicio de catálogos del SAT configurado para descargar los catálogos.")
        End Sub

    End Class

    ''' <summary>The move of the program to CFDI 4.0: the configuration takes the version (the books take their 4.0 fields on save).</summary>
    Partial Public Class CLS_CFDIMaster40

        Public Sub MigrateToCFDI40(ByVal Owner As Windows.Forms.IWin32Window)
            Dim Configuration As New BusinessLayer.CLS_GeneralConfigBAL
            Dim Info = Configuration.GetGeneralConfig()
            Info.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI40
            Configuration.Save(Info)
        End Sub

    End Class

End Namespace
