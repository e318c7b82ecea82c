Partial Public Class xFEC540111

    Private Const MSG_ACTION_OPEN As String = "Abriendo documentos..."
    Private Const MSG_ACTION_CHECKING_PAY As String = "Revisando los pagos seleccionados..."
    Private Const MSG_ACTION_UPDATE_DATA As String = "Actualizando información..."

    ''' <summary>The columns of the comprobante books that the yearly load reads and adds.</summary>
    Private NotInheritable Class ColumnasConsulta
        Public Const Serie As String = "FolioSeries"
        Public Const UUID As String = "UUID"
        Public Const CancelacionEstatus As String = "EstatusCancelacion"
        Public Const EstatusCancelacion As String = "TextoEstatusCancelacion"
        Public Const EmisorNombre As String = "EmisorName"
        Public Const OperacionCancelacion As String = "OperacionCancelacion"
        Public Const Estatus As String = "Estatus"
    End Class

    ''' <summary>The years that can be chosen with the spin buttons (the designer's editor is read-only): from 2009,
    ''' the first year of electronic invoices, to this one.</summary>
    Private Sub LoadEjercicios()
        spnNumero.Properties.ReadOnly = False
        spnNumero.Properties.MinValue = 2009
        spnNumero.Properties.MaxValue = Today.Year
    End Sub

    ''' <summary>The periods (months) to list, "number - month", in the period list.</summary>
    Private Sub LoadPeriods()
        cboAnos.Properties.Items.Clear()
        For mes As Integer = 1 To 12
            cboAnos.Properties.Items.Add(String.Format("{0} - {1}", mes, Globalization.CultureInfo.GetCultureInfo("es-MX").DateTimeFormat.GetMonthName(mes)))
        Next
    End Sub

    ''' <summary>The months of the year (0: the whole year) in the month list.</summary>
    Private Sub LoadTipoCfdi()
        cboMes.Properties.Items.Clear()
        cboMes.Properties.Items.Add("Todo el año")
        cboMes.Properties.Items.AddRange(Globalization.CultureInfo.GetCultureInfo("es-MX").DateTimeFormat.MonthNames.Where(Function(m) m <> String.Empty).ToArray())
        cboMes.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The grid shows the comprobantes' columns, the most recent first: its designer's columns are those of a products
    ''' screen, so they give way to the list's (the check marks stay).
    ''' </summary>
    Private Sub LoadEstatusCfdi()
        For Each Columna In gvwProductosExistencias.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().Where(Function(c) c.FieldName <> "CheckMarkSelection").ToList()
            gvwProductosExistencias.Columns.Remove(Columna)
        Next
        For Each Campo As String() In {({"InvoiceDate", "Fecha"}), ({"FolioSeries", "Serie"}), ({"FolioNumber", "Folio"}), ({"UUID", "Folio fiscal"}), ({"ReceptorRFC", "RFC"}),
                                       ({"ReceptorName", "Cliente"}), ({"Total", "Total"}), ({ColumnasConsulta.EstatusCancelacion, "Estatus de cancelación"})}
            gvwProductosExistencias.Columns.AddVisible(Campo(0), Campo(1))
        Next
        gvwProductosExistencias.Columns("InvoiceDate").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        AgregarAcciones()
    End Sub

    ''' <summary>
    ''' The parts' names for the checked rows and the invoice routines point at the screen's own, and the actions its
    ''' designer gives no item (the payments' posting among them) get one in an actions group.
    ''' </summary>
    Private Sub AgregarAcciones()
        mGCFirmadas = _mGridCheckMarksSelections
        checksel = _mGridCheckMarksSelections
        mOperationDAL = New CLS_Invoices()
        Dim Grupo As New DevExpress.XtraBars.Ribbon.RibbonPageGroup("Acciones")
        RibbonPage1.Groups.Add(Grupo)
        For Each Accion In New Dictionary(Of String, DevExpress.XtraBars.ItemClickEventHandler) From {
            {"Ver XML", AddressOf barbtmExportarDeEtsXML_ItemClick}, {"Ver PDF", AddressOf barbtmExportarDeEtsPDF_ItemClick},
            {"Imprimir PDF", AddressOf ExportarPDF_ItemClick}, {"Exportar Word", AddressOf ExportarWord_ItemClick},
            {"Generar complementos de pago", AddressOf GenerarComplementosPago_ItemClick}, {"Contabilizar pagos", AddressOf btnGeneraPoliza_Click}}
            Dim Item As New DevExpress.XtraBars.BarButtonItem With {.Caption = Accion.Key}
            AddHandler Item.ItemClick, Accion.Value
            RibbonControl.Items.Add(Item)
            Grupo.ItemLinks.Add(Item)
        Next
    End Sub

    ''' <summary>The leading key of an item of the period list ("number - month").</summary>
    Private Function ShortString_(ByVal Text As String) As String
        If String.IsNullOrEmpty(Text) Then Return String.Empty
        Return Text.Split({" - "}, StringSplitOptions.None)(0).Trim()
    End Function

    ''' <summary>The licence counts as expired unless the licence service confirms it.</summary>
    Private Function LicenseExpirated() As Boolean
        Return Not New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy().LicenseServiceActive()
    End Function

    Private Sub ShowMessageBoxLicenseExpirated()
        MessageBox.Show("La licencia del programa no está vigente o no pudo verificarse con el servicio de licencias.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>The operations of the comprobantes checked in the grid, in the order they were checked.</summary>
    Private Function GetPagosSeleccionados() As List(Of CLS_OperacionInfo)
        Dim pagos As New List(Of CLS_OperacionInfo)
        Dim comprobantes As New CLS_ComprobanteBAL
        For fila As Integer = 0 To _mGridCheckMarksSelections.SelectedCount - 1
            Dim row As DataRowView = TryCast(_mGridCheckMarksSelections.GetSelectedRow(fila), DataRowView)
            Dim comprobante As CLS_ComprobanteInfo = comprobantes.GetComprobante(New CLS_ComprobanteInfo With {.Id = CInt(row("NUM_DOC")), .ComprobanteBookId = CInt(row("CVE_BLOQ"))})
            pagos.Add(New CLS_OperacionBAL().GetOperacionByComprobante(New CLS_SerieBAL().GetSeriesBySerie(comprobante.FolioSeries), comprobante.OperationBookId, comprobante.OperationId))
        Next
        Return pagos
    End Function

End Class
