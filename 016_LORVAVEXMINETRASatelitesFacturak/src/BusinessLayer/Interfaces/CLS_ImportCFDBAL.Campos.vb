Namespace BusinessLayer.Interfaces

    ''' <summary>Las columnas de la tabla de importación de CFD (ImportCFDXMLTable) por el nombre con que las lee la consola de importación.</summary>
    Public NotInheritable Class Campos
        Public Const IsChecked As String = TableColumns.ImportCFDXMLColumns.bSelect
        Public Const ComprobantePath As String = TableColumns.ImportCFDXMLColumns.sPath
        Public Const NombreArchivoCFDI As String = TableColumns.ImportCFDXMLColumns.sXMLFile
        Public Const Xmlstr As String = DBFieldsColumns.ImportCFDXMLColumns.Xml
        Public Const cRFC As String = ImportCFDXMLBAL.FieldsNames.RfcEmisor
        Public Const VRFC As String = ImportCFDXMLBAL.FieldsNames.RfcEmisor
        Public Const cRFCCliente As String = "RfcReceptor"
        Public Const cUUID As String = ImportCFDXMLBAL.FieldsNames.UUID
        Public Const VEmisorNombre As String = ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR
        Public Const VReceptorNombre As String = "NombreReceptor"
        Public Const IDBox64 As String = "ComprobanteId"
        Public Const IDComprobante As String = "ComprobanteId"
        Public Const Idseriefolio As String = "IdSerieFolio"
        Public Const vSerie As String = "Serie"
        Public Const vFolio As String = "Folio"
        Public Const VTotal As String = "Total"
        Public Const TotalimpuestosTrasladados As String = "TotalImpuestosTrasladados"
        Public Const TotalImpuestosRetenidos As String = "TotalImpuestosRetenidos"
        Public Const pFechaTimbrado As String = "FechaTimbrado"
        Public Const VFechaEmision As String = "FechaEmision"
        Public Const VFormaPago As String = "FormaPago"
        Public Const VMetodoPago As String = "MetodoPago"
        Public Const VTipoCambio As String = "TipoCambio"
        Public Const VMoneda As String = "Moneda"
        Public Const NumRegidTrib As String = "NumRegIdTrib"
        Public Const VClvUsoCFDI As String = "UsoCFDI"
        ''' <summary>El estado del comprobante ante el SAT (Vigente, Cancelado), al que se suma el resultado de Guardata.</summary>
        Public Const VCancelada As String = "Estado"
        Public Const VResultadoSAT As String = "Validaciones"
        Public Const VMessageSat As String = "reasonError"
    End Class

End Namespace

Namespace BusinessLayer.Enumeradores

    ''' <summary>El proceso con que se crea un comprobante importado (el origen que queda en su estatus).</summary>
    Public Enum TipoProcesoCreacion
        cSENDACUSE = 1
    End Enum

End Namespace

Namespace Business

    ''' <summary>Los eventos de la bitácora de Guardata que registran las pantallas.</summary>
    Public NotInheritable Class TipoBitacora
        Public Const cHistorialEBOOK As String = "Historial eBook"
    End Class

End Namespace

Namespace eFacturas.Validacion

    ''' <summary>Los estatus de validación que la importación deja en un CFD (los de SetVerificationStatus).</summary>
    Public Enum EstatusValidacion
        Importado = 5
    End Enum

End Namespace

Namespace BusinessLayer.Procesos

    ''' <summary>El origen con que se contabiliza un comprobante importado, por el tipo de su póliza.</summary>
    Public NotInheritable Class IdTipoPoliza
        Public Const Ingreso As String = "FC"
        Public Const NotaCredito As String = "NC"
    End Class

End Namespace
