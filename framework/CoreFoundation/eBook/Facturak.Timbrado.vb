Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

    ''' <summary>
    ''' The settings of the general configuration screen's stamping, folders, print formats and codes pages, and the ledger accounts
    ''' of the accounting wizard.
    ''' </summary>
    Partial Public Class CLS_GeneralConfigInfo
        Public Property AutorizacionSAT As Integer
        Public Property LlavePriv As String = String.Empty
        Public Property DirectorioLayers As String = String.Empty
        Public Property DirectorioImprimibles As String = String.Empty
        Public Property DirectorioAsignadas As String = String.Empty
        Public Property DirectorioRechazadas As String = String.Empty
        Public Property DirectorioTimbradas As Boolean
        Public Property FiscalPrintTemplate As String = String.Empty
        Public Property FormatoImpresion As String = String.Empty
        Public Property FormatoTimbrado As String = String.Empty
        Public Property PathLogo1 As Boolean
        Public Property PathDir3 As String = String.Empty
        Public Property LicenciasAct As String = String.Empty
        Public Property CodRetAClientes As String = String.Empty
        Public Property CodPagAClientes As String = String.Empty
        Public Property CodRetAProveedores As String = String.Empty
        Public Property Contrasena As String = String.Empty
        Public Property GLNEmisor As String = String.Empty
        Public Property IdUsuario As String = String.Empty
        Public Property MigrateFilenames As String = String.Empty
        Public Property MigrateSourcePath As String = String.Empty
        Public Property ModoTimbrado As String = String.Empty
        Public Property NumProveedor As String = String.Empty
        Public Property PaCUrl As String = String.Empty
        Public Property RelationMassive As String = String.Empty
        Public Property RutaAddenda As String = String.Empty
        Public Property RutaCancelados As String = String.Empty
        Public Property UseFolioCancelados As String = String.Empty
        Public Property pTimbrado As String = String.Empty
        ''' <summary>The ledger accounts under which the accounting wizard places the customers' and the products' accounts.</summary>
        Public Property CveCtaMayorClientes As String = String.Empty
        Public Property CveCtaMayorProdcts As String = String.Empty
        ''' <summary>The import of received CFDI run by the service (ValidaNET's assistant): whether, which process and every how many minutes.</summary>
        Public Property RunInService As Boolean
        Public Property InServiceProcess As Boolean
        Public Property InServiceProcessInterval As Integer
    End Class

End Namespace
