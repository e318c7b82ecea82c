Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Partial Public Class xFEC540112

    ''' <summary>True when the screen is opened from the main menu to make the sales policy of the checked operations.</summary>
    Public Property SeLlamaDesdeMenuPrincipal As Boolean

    ''' <summary>Cancellation states of the comprobantes shown in the list.</summary>
    Private Enum eStatusConcepto
        Pendiente = CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso
    End Enum

#Region "Columnas y textos"
    Private Const TABLE_NAME_CONCEPTOS As String = "Comprobantes"
    Private Const FN_CLS_COMPROBANTES As String = "Pagos"
    Private Const TYPE_STRING As String = "System.String"
    Private Const FN_CANCELADO As String = "isCancelled"
    Private Const FN_CANCELADO1 As String = "isCancelled"
    Private Const FN_CLS_CONCEPTOS_FOLIOCFD As String = "UUID"
    Private Const FN_CLS_CONCEPTOS_TIPOCOMPROBANTE As String = "FolioSeries"
    Private Const FN_CLS_SERIES_TIPO_COMPROBANTE As String = "Serie"
    Private Const FN_CLS_CONCEPTOS_IMPORTE As String = "Total"
    Private Const FN_CLS_VALOR16 As String = "IVA"
    Private Const FN_CLS_VALOR0 As String = "SubTotal"
    Private Const FN_CLS_ESTATUS_CANCELACION As String = "EstatusCancelacion"
    Private Const FN_TEXT_ESTATUS_CANCELACION As String = "TextoEstatusCancelacion"
    Private Const NAME_COLUMNID As String = "NUM_DOC"
    Private Const FieldComproId As String = "Id"
    Private Const FieldComproBookId As String = "BookId"
    Private Const FieldComproTotal As String = "Total"
    Private Const FieldComproSaldo As String = "Saldo"
    Private Const FieldComproTipo_ As String = "Estatus"
    Private Const FieldUUID As String = "UUID"
    Private Const LibroShape As String = "Shape"
    Private Const QRYSTR146 As String = "{0}IIF([{1}] IS NULL, '', convert(varchar(max), [{1}])) as [{2}]"
    Private Const QRYSTR149 As String = "{0}IIF([{1}] IS NULL, '', convert(varchar(max), [{1}])) as [{1}]"
    Private Const OPERSTR001 As String = "{0}[{1}]"
    Private Const OPERSTR002 As String = "Cancelado"
    Private Const OPERSTR015 As String = "3.3"
    Private Const INVOICESTR019 As String = "{0:n0}"
    Private Const STRNAME_NEWINVOICE As String = "factura"
    Private Const MSGSTR112 As String = "Seleccione el comprobante que desea cancelar."
    Private Const MSGSTR113 As String = "Cancelación de comprobantes"
    Private Const MSGSTR114 As String = "Seleccione sólo una {0} para cancelar."
    Private Const MSGSTR162 As String = "Cancelación de pagos"
    Private Const MSGSTR290 As String = "Espere por favor"
    Private Const MSGSTR975 As String = "El comprobante {0}-{1} ya tiene una solicitud de cancelación en proceso."
    Private Const MSGSTR976 As String = "Cancelación de comprobantes"
    Private Const MSGSTR977 As String = "No se pudo cancelar el comprobante: {0}"
    Private Const MSGSTR1880 As String = "Actualizando la operación del comprobante cancelado..."
    Private Const MSGSTR1883 As String = "Cancelar"
    Private Const MSGSTR1884 As String = "Se actualiza información de {0}-{1}"
    Private Const MSGSTR1885 As String = "Los pagos de la {0} ya están cancelados o no tienen complemento."
    Private Const MSGSTR1886 As String = "Cancelando el comprobante..."
    Private Const MSGSTR1887 As String = "Contabilizando la cancelación..."
    Private Const MSGSTR1983 As String = "Cancelación revertida"
    Private Const MSGSTR2028 As String = "Cancelado"
    Private Const MSGSTR2029 As String = "Vigente"
    Private Const MSGSTR2033 As String = "Enviando la solicitud de cancelación al receptor..."
    Private Const MSGSTR2034 As String = "Se envió al receptor la solicitud de cancelación del comprobante {0}-{1}."
    Private Const MSGSTR2035 As String = "Solicitud de cancelación"
#End Region

    ''' <summary>The month list (names as LoadData_Click reads them back) and the years from 2009 on.</summary>
    Private Sub LoadLayout()
        Dim meses As Globalization.DateTimeFormatInfo = New Globalization.CultureInfo("", False).DateTimeFormat
        ComboBoxEdit1.Properties.Items.Clear()
        For mes As Integer = 1 To 12
            ComboBoxEdit1.Properties.Items.Add(Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(meses.GetMonthName(mes)))
        Next
        SpinEdit1.Properties.MinValue = 2009
        SpinEdit1.Properties.MaxValue = Today.Year
    End Sub

    ''' <summary>The month number (as text) of a month name of the month list; "0" for any other text.</summary>
    Private Function MonthNumber(ByVal MonthName As String) As String
        Dim meses As String() = New Globalization.CultureInfo("", False).DateTimeFormat.MonthNames
        Return (Array.FindIndex(meses, Function(m) String.Equals(m, MonthName, StringComparison.CurrentCultureIgnoreCase)) + 1).ToString()
    End Function

    ''' <summary>The series of operations whose comprobantes the list shows: those the view was opened for, else all.</summary>
    Private Sub LoadSeriesComprobantes()
        mOperationSeries = If(mViewSeries, String.Empty)
        mOperationField = If(mFieldOperation, String.Empty)
    End Sub

    ''' <summary>The rows of the comprobantes and of their payments are coloured by their cancellation state; the screen's actions are joined.</summary>
    Private Sub ConfigureGrids()
        AddHandler GridView1.RowStyle, AddressOf gvwComprobantes_RowStyle
        AddHandler GridView2.RowStyle, AddressOf gvwComprobantesPagos_RowStyle
        JoinActions()
    End Sub

    ''' <summary>The list filters as it is typed into its filter row.</summary>
    Private Sub ConfigureFilters()
        GridView1.OptionsView.ShowAutoFilterRow = True
    End Sub

    ''' <summary>The PAC key of the name shown on the PAC selector (the provider of the configuration when none is chosen).</summary>
    Private Function ObtenClavePAC(ByVal Nombre As String) As Integer
        Dim pac As CLS_GeneralConfigInfo.ePSECFDI
        If [Enum].TryParse(If(Nombre, String.Empty).Trim(), True, pac) Then Return CInt(pac)
        Return If(gGeneralConfig Is Nothing, 0, CInt(gGeneralConfig.PSECFDI))
    End Function

    ''' <summary>The operations of the comprobantes checked in the sales register, in the order they were checked.</summary>
    Private Function GetCDFIListAldevia() As List(Of CLS_OperacionInfo)
        Dim operaciones As New List(Of CLS_OperacionInfo)
        Dim comprobantes As New CLS_ComprobanteBAL
        For fila As Integer = 0 To _selectionManager.SelectedCount - 1
            Dim row As DataRowView = TryCast(_selectionManager.GetSelectedRow(fila), DataRowView)
            Dim comprobante As CLS_ComprobanteInfo = comprobantes.GetComprobante(New CLS_ComprobanteInfo With {.Id = CInt(row("NUM_DOC")), .ComprobanteBookId = CInt(row("CVE_BLOQ"))})
            operaciones.Add(New CLS_OperacionBAL().GetOperacionByComprobante(New CLS_SerieBAL().GetSeriesBySerie(comprobante.FolioSeries), comprobante.OperationBookId, comprobante.OperationId))
        Next
        Return operaciones
    End Function

    ''' <summary>From the main menu: the sales policy of the operations checked in the list, as its button makes it.</summary>
    Private Sub CreaPolizaVenta()
        SeLlamaDesdeMenuPrincipal = False
        Try
            BtnGeneraPolizaVenta(Me, Nothing)
        Finally
            SeLlamaDesdeMenuPrincipal = True
        End Try
    End Sub

End Class
