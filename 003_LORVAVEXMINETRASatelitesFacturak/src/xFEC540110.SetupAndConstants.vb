Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

Partial Public Class xFEC540110

    ''' <summary>The kinds of project whose connection FindProjectSinfGuardata returns, and the texts of the screen's settings.</summary>
    Private NotInheritable Class Constans
        Public Const SINF As String = "SINF"
        Public Const GUARDATA As String = "GUARDATA"
        Public Const BitacoraOperaciones As String = "Operaciones"
        Public NotInheritable Class DialogMessage
            Public Const AccessFail As String = "No fue posible aplicar la configuración de la pantalla: {0}"
        End Class
    End Class

    ''' <summary>The product key of a payment complement, and the operation id GetOperacionByFolioNumber gives when the folio has no operation.</summary>
    Private NotInheritable Class Constantes
        Public Const ClaveProdServ_ComplPago As String = "84111506"
        Public Const EntRelAnula As String = "0"
    End Class

    ''' <summary>The origin under which a cancelled invoice is posted (its charges and credits reversed).</summary>
    Private NotInheritable Class CResCommon
        Public Const MsgFormsOutput As String = "C"
    End Class

    ''' <summary>The message of an action the user may not run.</summary>
    Private NotInheritable Class MOD_Seguridad
        Public Const StrNoAllow As String = "No tiene permiso para esta acción. "
    End Class

    ''' <summary>The columns of a ticked row that the addenda lookup reads.</summary>
    Private Const colId As String = "idComprobante"
    Private Const colComprobanteBookId As String = "idLibro"
    Private Const colSerie As String = "ingresos_Serie"
    Private Const colUUID As String = "lectfiscal_UUID"
    Private Const colFolio As String = "ingresos_Folio"
    Private Const colFolioFinal As String = "ingresos_FolioFinal"

    ''' <summary>Set for a screen that lists the receipts received by the current client.</summary>
    Private bWorkForCurrentClient As Boolean

    ''' <summary>Every action of the screen reads the rows ticked on the designer's grid, the period filter starts empty and each action has its item.</summary>
    Private Sub ctl_Init_AfterLoad()
        _CheckMarks = oCheckMarksSelection
        gdvComprobante = oCheckMarksSelection
        oGridCheckMarks = oCheckMarksSelection
        _Invoices = New CLS_Invoices()
        cls = _Invoices
        _DateFilterBegin = String.Empty
        _DateFilterEnd = String.Empty
        AgregarAcciones()
    End Sub

    ''' <summary>The screen's actions that its designer gives no item, added to its actions group.</summary>
    Private Sub AgregarAcciones()
        Dim Acciones As New Dictionary(Of String, ItemClickEventHandler) From {
            {"Buscar", AddressOf bbiFindPanel_ItemClick}, {"Copiar operación", AddressOf bbiCopiarOperacion_ItemClick},
            {"Crear addenda", AddressOf bbiCrearAddenda_ItemClick}, {"Exportar XML", AddressOf bbiExportarXML_ItemClick},
            {"Exportar PDF", AddressOf bbiExportarPDF_ItemClick}, {"Exportar Word", AddressOf bbiExportarWord_ItemClick},
            {"Cancelar serie", AddressOf bbiCancelar_ItemClick}, {"Ver acuse", AddressOf bbiVerAcuse_ItemClick},
            {"Exportar acuse cancelado", AddressOf bbiExportarAcuseCancelado_ItemClick}, {"Cancelación masiva (SAT)", AddressOf bbiCancelarMasivo_Click},
            {"Generar recepción de pagos", AddressOf bbiGenerarRecepcionPagos_ItemClick}}
        For Each Accion In Acciones
            Dim Item As New BarButtonItem With {.Caption = Accion.Key}
            AddHandler Item.ItemClick, Accion.Value
            RibbonControl.Items.Add(Item)
            BarraAcciones.ItemLinks.Add(Item)
        Next
    End Sub

    ''' <summary>The year and month editors start on today's period.</summary>
    Private Sub ctl_Load_PeriodoRefFecha()
        Minetra_SpinEditAnno.Value = Now.Year
        Lista_Meses.SelectedIndex = Now.Month - 1
    End Sub

    ''' <summary>The list starts empty until its period is consulted.</summary>
    Private Sub ctl_Populate_ListRemision()
        BardeSinTEspacios1.DataSource = Nothing
    End Sub

    ''' <summary>The month's number from the month list ("1 ENERO") or from a month's name.</summary>
    Private Function GetMonthNumber(ByVal Mes As String) As Integer
        If Val(Mes) > 0 Then Return CInt(Val(Mes))
        For iMes As Integer = 1 To 12
            If String.Equals(MonthName(iMes), Mes.Trim, StringComparison.CurrentCultureIgnoreCase) Then Return iMes
        Next
        Return 0
    End Function

    ''' <summary>The comprobantes' series, folio, UUID, number and book also under the names the screen's actions and CLS_Invoices read; each one's operation folio and whether it holds a cancellation acuse.</summary>
    Private Shared Sub ConNombresDeLaPantalla(ByVal Comprobantes As DataTable)
        For Each Nombre As String() In {New String() {"ingresos_Serie", "FolioSeries"}, New String() {"ingresos_Folio", "FolioNumber"}, New String() {"lectfiscal_UUID", "UUID"},
                                         New String() {"idComprobante", "NUM_DOC"}, New String() {"idLibro", "CVE_BLOQ"}, New String() {"ComprobanteId", "NUM_DOC"}}
            If Not Comprobantes.Columns.Contains(Nombre(0)) AndAlso Comprobantes.Columns.Contains(Nombre(1)) Then Comprobantes.Columns.Add(Nombre(0), Comprobantes.Columns(Nombre(1)).DataType, Nombre(1))
        Next
        ' The cancel button posts the cancellation by the folio of the comprobante's operation and mails its acuse when it holds one.
        If Comprobantes.Columns.Contains("No_OperationNumber") OrElse Not Comprobantes.Columns.Contains("OperationBookId") Then Return
        Comprobantes.Columns.Add("No_OperationNumber", GetType(String))
        Comprobantes.Columns.Add("acuse_cancelado", GetType(Boolean))
        For Each Fila As DataRow In Comprobantes.Rows
            Fila("acuse_cancelado") = Not String.IsNullOrEmpty(New CLS_ComprobanteBAL().GetComprobante(New CLS_ComprobanteInfo With {.Id = CInt(Fila("NUM_DOC")), .ComprobanteBookId = CInt(Fila("CVE_BLOQ"))})?.AcuseCancelado)
            If Val(Fila("OperationBookId").ToString()) <= 0 Then Continue For
            Dim Operacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacionByComprobante(Nothing, CInt(Fila("OperationBookId")), CInt(Val(Fila("OperationId").ToString())))
            If Operacion?.FolioNumber IsNot Nothing Then Fila("No_OperationNumber") = Operacion.FolioNumber
        Next
    End Sub

    Private Function TienePermisoDescargarCxC() As Boolean
        Return False
    End Function

    Private Sub MostrarAvisoNoPermiso()
        MessageBox.Show(MOD_Seguridad.StrNoAllow, "Facturak", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
