Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>Versions of the CFDI whose printed form the screens can renew.</summary>
    Public Class ConstCFDIVersiones
        ''' <summary>
        ''' Versions are text, not numbers: a value matches only the identical string, so "3.30" is
        ''' not "3.3".
        ''' </summary>
        Public Const V1_1 As String = "1.1"
        Public Const V3_3 As String = "3.3"
    End Class

    ''' <summary>Window titles and month names of the invoice screens (month names in lower case, as compared).</summary>
    Public Class ConstFormularios
        ''' <summary>
        ''' Public Const values are copied into each assembly that uses them when it is compiled, so
        ''' a changed text reaches other projects only after they are rebuilt.
        ''' </summary>
        Public Const INFORMACION_FORMULARIOS As String = "Información"
        Public Const TIMBRADO_FACTURA_DIGITAL As String = "Timbrado de Factura Digital"
        ''' <summary>
        ''' Twelve names, January first; they are separate constants, not an array, so no month
        ''' number indexes them.
        ''' </summary>
        Public Const LABEL_MES_ENERO As String = "enero"
        Public Const LABEL_MES_FEBRERO As String = "febrero"
        Public Const LABEL_MES_MARZO As String = "marzo"
        Public Const LABEL_MES_ABRIL As String = "abril"
        Public Const LABEL_MES_MAYO As String = "mayo"
        Public Const LABEL_MES_JUNIO As String = "junio"
        Public Const LABEL_MES_JULIO As String = "julio"
        Public Const LABEL_MES_AGOSTO As String = "agosto"
        Public Const LABEL_MES_SEPTIEMBRE As String = "septiembre"
        Public Const LABEL_MES_OCTUBRE As String = "octubre"
        Public Const LABEL_MES_NOVIEMBRE As String = "noviembre"
        Public Const LABEL_MES_DICIEMBRE As String = "diciembre"
    End Class

    ''' <summary>
    ''' This text is the same as MSG_NO_RECORDS_TO_SEND_TITLE, but they are separate constants:
    ''' changing one leaves the other as it is.
    ''' </summary>
    Public Class ConstFormulariosCFD
        Public Const CTR_MESSAGE_BAR_PATH As String = "Comprobantes Fiscales Digitales"
    End Class

    Public Class ConstMensajes
        ''' <summary>
        ''' {0} is a String.Format placeholder; formatting with no argument throws FormatException,
        ''' and a literal brace in this text would have to be doubled.
        ''' </summary>
        Public Const MSG_GENERIC_ERROR As String = "Se produjo el siguiente error: {0}"
    End Class

    ''' <summary>Messages of the invoice screens; {0} takes the number of rows ticked or the error text.</summary>
    Public Class ConstMensajesCFD
        Public Const MSG_EXPORTING_TO_EXCEL As String = "Exportando a Excel ..."
        Public Const MSG_NO_RECORDS_SELECTED As String = "No hay comprobantes seleccionados."
        Public Const MSG_NO_RECORDS_TO_SEND As String = "No hay comprobantes seleccionados para timbrar."
        Public Const MSG_NO_RECORDS_TO_SEND_TITLE As String = "Comprobantes Fiscales Digitales"
        Public Const MSG_NO_RECORDS_TO_UPDATE As String = "No hay comprobantes seleccionados para actualizar."
        Public Const MSG_REPRINT_UNSUPPORTED_VERSION As String = "La versión del comprobante no permite actualizar su representación impresa."
        ''' <summary>
        ''' The cancel texts take the error text in {0}, while the plain error and success texts
        ''' have no placeholder, so formatting them leaves them unchanged.
        ''' </summary>
        Public Const MSG_RESIGN_CANCEL_ERROR As String = "Se canceló el timbrado por el siguiente error: {0}"
        Public Const MSG_RESIGN_ERROR As String = "Algunos comprobantes no se pudieron timbrar."
        Public Const MSG_RESIGN_SUCCESS As String = "Los comprobantes se timbraron correctamente."
        ''' <summary>
        ''' The confirmation texts take the count of ticked rows, e.g. 3 gives "¿Desea timbrar los 3
        ''' comprobantes seleccionados?".
        ''' </summary>
        Public Const MSG_STAMP_CONFIRM As String = "¿Desea timbrar los {0} comprobantes seleccionados?"
        Public Const MSG_UPDATEQR_CANCEL_ERROR As String = "Se canceló la actualización por el siguiente error: {0}"
        Public Const MSG_UPDATEQR_CONFIRM As String = "¿Desea actualizar el código QR de los {0} comprobantes seleccionados?"
        Public Const MSG_UPDATEQR_ERROR As String = "Algunos comprobantes no se pudieron actualizar."
        Public Const MSG_UPDATEQR_SUCCESS As String = "Los comprobantes se actualizaron correctamente."
        Public Const MSG_XML_PREVIZUALIZACION_ERROR As String = "No se pudo mostrar la vista previa del comprobante: {0}"
    End Class

    ''' <summary>Print templates: the standard invoice takes the template of its print rule.</summary>
    Public Class ConstPlantillas
        ''' <summary>
        ''' Zero is also an Integer's default, so a template number never assigned equals
        ''' FACTURA_ESTANDAR.
        ''' </summary>
        Public Const FACTURA_ESTANDAR As Integer = 0
    End Class

End Namespace
