Namespace Business

    ''' <summary>
    ''' The CFDI 3.3 setup of the books: the customer and product books take the fields of their entities
    ''' (use of the CFDI, fiscal regime, SAT product and unit keys); the SAT's catalogues come from the SAT's catalogue service.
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

        ''' <summary>The SAT's catalogues that the CFDI screens read, by book: the file of each at the SAT's catalogue service, and the book's description.</summary>
        Private Shared ReadOnly Catalogos As String()() = {
            New String() {"CFDIFormaPago", "c_FormaPago", "Formas de pago del SAT"}, New String() {"CFDIMetodoPago", "c_MetodoPago", "Métodos de pago del SAT"},
            New String() {"CFDIUsoCfdi", "c_UsoCFDI", "Usos del CFDI del SAT"}, New String() {"CFDIRegimenFiscal", "c_RegimenFiscal", "Regímenes fiscales del SAT"},
            New String() {"CFDIPeriodicidad", "c_Periodicidad", "Periodicidades del SAT"}, New String() {"CFDIExportacion", "c_Exportacion", "Claves de exportación del SAT"},
            New String() {"CFDIClaveUnidad", "c_ClaveUnidad", "Claves de unidad del SAT"}, New String() {CLS_CatalogosDAO.m_BookNamePrefixFormaPago, "c_FormaPago", "Formas de pago del SAT"},
            New String() {CLS_CatalogosDAO.m_BookNamePrefixMetodoPago, "c_MetodoPago", "Métodos de pago del SAT"}}

        ''' <summary>
        ''' Downloads the SAT's catalogues from the SAT's catalogue service (the setting SatCatalogosUrl: one file per
        ''' catalogue, a header line and one Clave|Descripcion line per key) into their books, created when missing; the
        ''' keys a book already holds are kept.
        ''' </summary>
        Public Sub DescargarCatalogosCfdi33(ByVal Owner As Windows.Forms.IWin32Window)
            Dim Servicio As String = PROCNASA.BusinessLayer.CLS_Config99.AppSetting("SatCatalogosUrl")
            If String.IsNullOrEmpty(Servicio) Then Throw New InvalidOperationException("No hay un servicio de catálogos del SAT configurado (SatCatalogosUrl) para descargar los catálogos.")
            Using Cliente As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
                For Each Catalogo As String() In Catalogos
                    Dim Texto As String = Cliente.DownloadString(New Uri(New Uri(Servicio), Catalogo(1) & ".txt"))
                    Dim Renglones = Texto.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Skip(1).Select(Function(r) r.Split("|"c)).ToList()
                    Call New CatalogoDescargado(Catalogo(0), Catalogo(2), Renglones).FillHelpBook()
                Next
            End Using
        End Sub

        ''' <summary>A SAT catalogue book (Clave, Descripcion) with the keys downloaded for it.</summary>
        Private Class CatalogoDescargado
            Inherits BusinessLayer.Complementos.cceCatalogo

            Private ReadOnly Libro As String, Nombre As String, Claves As List(Of String())

            Public Sub New(ByVal Libro As String, ByVal Nombre As String, ByVal Claves As List(Of String()))
                Me.Libro = Libro : Me.Nombre = Nombre : Me.Claves = Claves
            End Sub

            Public Overrides ReadOnly Property BookName As String
                Get
                    Return Libro
                End Get
            End Property

            Protected Overrides ReadOnly Property Description As String
                Get
                    Return Nombre
                End Get
            End Property

            Protected Overrides Function Rows() As IEnumerable(Of String())
                Return Claves
            End Function
        End Class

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
