' Code-behind for a form that edits the detail lines of a fiscal receipt and keeps its totals in
' step. The detail lines live in the DataTable bound to GridControlDetalles. Each handler that
' changes those lines recomputes Importe, the subtotal, the exempt subtotal, IVA, ISH, Total and
' GranTotal from the rows and writes them into the text editors. Those totals use shared form
' state: configInfo_pctjeIVA, configInfo_pctjeISH, descuentogral and the reloaded GeneralConfig.
' Saving, previewing, deleting a line and collapsing all lines into one go through Recalcula,
' grabaValores and bookDocument.Save, and bEnableEvents blocks a second save while one is running.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Facturak

Partial Public Class xFEC500211
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

#Region "Miembros de Datos a usar"
#End Region

#Region "Funciades"


    '*************************************************************************************
    'Descripción: Funcion para estandarizar todas las fechas iniciales 
    '**************************************************************************************
    Function comprobarFechaInicial(ByVal FechaInicialArray As System.Array) As Date
        Dim FechaNuevoInicial As Date

        ' Builds a "dd/dd/yyyy" string from a split date and parses it. A one-digit part gets a
        ' leading zero, and only the first four characters of element 2 are kept. Input of one
        ' element or none skips parsing and returns the default Date.
        If FechaInicialArray.Length > 1 Then
            Dim tmpFechaInicial As String = ""
            ' If element 2 is longer than four characters (a year followed by more text), elements
            ' 0 and 1 keep their order. For example, {"3","7","2024 10:00"} gives "03/07/2024".
            If FechaInicialArray(2).ToString.Length > 4 Then
                If FechaInicialArray(0).ToString.Length < 2 Then
                    tmpFechaInicial = tmpFechaInicial & "0" & FechaInicialArray(0).ToString & "/"
                Else
                    tmpFechaInicial = tmpFechaInicial & FechaInicialArray(0).ToString & "/"
                End If

                If FechaInicialArray(1).ToString.Length < 2 Then
                    tmpFechaInicial = tmpFechaInicial & "0" & FechaInicialArray(1).ToString & "/"
                Else
                    tmpFechaInicial = tmpFechaInicial & FechaInicialArray(1).ToString & "/"
                End If

                tmpFechaInicial = tmpFechaInicial & Mid(FechaInicialArray(2).ToString, 1, 4)

            Else

                ' With a bare four-character year, elements 0 and 1 swap places. For example,
                ' {"3","7","2024"} gives "07/03/2024".
                If FechaInicialArray(1).ToString.Length < 2 Then
                    tmpFechaInicial = tmpFechaInicial & "0" & FechaInicialArray(1).ToString & "/"
                Else
                    tmpFechaInicial = tmpFechaInicial & FechaInicialArray(1).ToString & "/"
                End If

                If FechaInicialArray(0).ToString.Length < 2 Then
                    tmpFechaInicial = tmpFechaInicial & "0" & FechaInicialArray(0).ToString & "/"
                Else
                    tmpFechaInicial = tmpFechaInicial & FechaInicialArray(0).ToString & "/"
                End If

                tmpFechaInicial = tmpFechaInicial & Mid(FechaInicialArray(2).ToString, 1, 4)
            End If

            ' CDate reads the string with the current culture's day/month order.
            FechaNuevoInicial = CDate(tmpFechaInicial)
        Else
        End If
        Return FechaNuevoInicial
    End Function

    '*************************************************************************************
    'Descripción: Funcion para estandarizar todas las fechas finales 
    '**************************************************************************************
    Function comprobarFechaFinal(ByVal FechaFinalArray As System.Array) As Date
        Dim FechaNuevoFinal As Date
        ' Same steps and results as comprobarFechaInicial, applied to the final date.
        If FechaFinalArray.Length > 1 Then
            Dim tmpFechaFinal As String = ""
            If FechaFinalArray(2).ToString.Length > 4 Then
                If FechaFinalArray(0).ToString.Length < 2 Then
                    tmpFechaFinal = tmpFechaFinal & "0" & FechaFinalArray(0).ToString & "/"
                Else
                    tmpFechaFinal = tmpFechaFinal & FechaFinalArray(0).ToString & "/"
                End If

                If FechaFinalArray(1).ToString.Length < 2 Then
                    tmpFechaFinal = tmpFechaFinal & "0" & FechaFinalArray(1).ToString & "/"
                Else
                    tmpFechaFinal = tmpFechaFinal & FechaFinalArray(1).ToString & "/"
                End If

                tmpFechaFinal = tmpFechaFinal & Mid(FechaFinalArray(2).ToString, 1, 4)

            Else

                If FechaFinalArray(1).ToString.Length < 2 Then
                    tmpFechaFinal = tmpFechaFinal & "0" & FechaFinalArray(1).ToString & "/"
                Else
                    tmpFechaFinal = tmpFechaFinal & FechaFinalArray(1).ToString & "/"
                End If

                If FechaFinalArray(0).ToString.Length < 2 Then
                    tmpFechaFinal = tmpFechaFinal & "0" & FechaFinalArray(0).ToString & "/"
                Else
                    tmpFechaFinal = tmpFechaFinal & FechaFinalArray(0).ToString & "/"
                End If

                tmpFechaFinal = tmpFechaFinal & Mid(FechaFinalArray(2).ToString, 1, 4)
            End If

            FechaNuevoFinal = CDate(tmpFechaFinal)
        Else
        End If

        Return FechaNuevoFinal
    End Function

#End Region

#Region "Programador"

#End Region




    Private Sub SaveBarLargeButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarLargeButtonItem.ItemClick
        ' Returns at once while a save is already in progress, so a double click cannot save
        ' twice.
        If Me.bEnableEvents = False Then
            Return
        End If
        Me.bEnableEvents = False
        Cursor = Cursors.WaitCursor

        Try
            TextEditRFC.Focus()
            ' Totals are recomputed before grabaValores so that the saved values match the current
            ' rows.
            Recalcula()
            grabaValores()
            MessageBox.Show("Información grabada correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Closing happens only after a successful save. On an exception the message is shown
            ' and the form stays open with its edits.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show($"SaveBarLargeButtonItem_ItemClick: {ex.Message}")
        Finally
            ' Runs on success and on failure, so events and the cursor are always restored.
            SetProgramMessage("")
            Me.bEnableEvents = True
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub PreviewBarLargeButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarLargeButtonItem.ItemClick
        Try
            If (MessageBox.Show("Se grabará la información para que se vea reflejada", "", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK) Then
                ' Saves first, because the preview reloads the receipt from storage rather than
                ' reading the form.
                grabaValores()
                'Obtener información del Comprobante fiscal
                Dim OperacionBAL As New CLS_OperacionBAL

                Dim serieBAL As New CLS_SerieBAL
                Dim TipoComprobanteBAL As New CLS_TipoComprobanteBAL
                Dim strComprobanteId As String = Me.OperationInfo.Id
                Dim seriename As String = Me.OperationInfo.FolioSerie

                Dim serieInfo As CLS_SerieInfo
                Dim tipoComprobanteInfo As CLS_TipoComprobanteInfo
                Dim comprobanteInfoObtenido As CLS_OperacionInfo
                ' The series is looked up by name, its OperationType selects the receipt type, and
                ' the series with the numeric Id selects the operation. A non-numeric Id makes
                ' CInt throw into the Catch.
                serieInfo = serieBAL.GetSeriesBySerie(seriename)

                tipoComprobanteInfo = TipoComprobanteBAL.GetTipoComprobante(serieInfo.OperationType)
                comprobanteInfoObtenido = OperacionBAL.GetOperacion(serieInfo, CInt(strComprobanteId))

                ' The current time and the receipt type are set only on the reloaded object passed
                ' to the preview. Nothing here saves them back.
                comprobanteInfoObtenido.InvoiceDate = Now
                comprobanteInfoObtenido.TipoComprobante = tipoComprobanteInfo

                CLS_FacturaPreview.ShowPreviewSelector(comprobanteInfoObtenido, serieInfo, tipoComprobanteInfo)
            Else
                MessageBox.Show("Visualización cancelada.")
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PreviewBarLargeButtonItem_ItemClick: {0}", ex.Message))
        End Try

    End Sub


    'Modulo de Eliminar renglones del DataGRid
    Private Sub EditarButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click

        Try
            If GridControlDetalles.DataSource IsNot Nothing Then
                If GridView1.DataRowCount > 0 Then
                    ' Delete marks the focused row, and the change is saved right away, before the
                    ' totals are recalculated.
                    GridView1.GetFocusedDataRow.Delete()
                    GridControlDetalles.RefreshDataSource()
                    bookDocument.Save()

                    Dim subt As Double = 0.0
                    Dim vxitem As Double = 0.0
                    Dim dtDet = CType(GridControlDetalles.DataSource, DataTable)

                    For Each FilaD As DataRow In dtDet.Rows
                        ' Rows marked deleted are skipped, because reading their fields throws,
                        ' and so are rows with no Importe.
                        If FilaD.RowState = DataRowState.Deleted OrElse IsDBNull(FilaD("Importe")) Then Continue For
                        vxitem = FilaD("Importe")
                        subt += vxitem
                    Next
                    Dim isExento As Integer
                    Dim impdet As Double
                    Dim subtExento As Double = 0.0
                    For Each fila As DataRow In dtDet.Rows
                        If fila.RowState = DataRowState.Deleted OrElse IsDBNull(fila("Importe")) Then Continue For
                        ' A line counts as exempt only when ExtraNumericoDET1 equals 1. A null
                        ' value is treated as 0.
                        isExento = IIf(Not IsDBNull(fila("ExtraNumericoDET1")), fila("ExtraNumericoDET1"), 0)
                        If isExento = 1 Then 'Es exento
                            impdet = fila("Importe")
                            subtExento = subtExento + impdet
                        End If
                    Next

                    TextEditSubTotal.Text = subt
                    GeneralConfig = GeneralConfigBAL.LoadGeneralConfiguracion()

                    If GeneralConfig IsNot Nothing Then


                        ' Mode 2 rounds IVA on the whole subtotal to cents. Any mode other than 2
                        ' or 3 leaves TextEditIVA as it was.
                        If GeneralConfig.ImportProcessPrefacturas = 2 Then
                            TextEditIVA.Text = Math.Round(subt * (configInfo_pctjeIVA / 100), 2)
                        End If

                        If GeneralConfig.ImportProcessPrefacturas = 3 Then

                            ' Mode 3 rounds IVA up to the next cent, since adding 0.99 before
                            ' Truncate moves any fraction of a cent upward. For example, a
                            ' subtotal of 1000.03 at 16% gives 160.0048, then 16001.47 after
                            ' scaling and adding, and finally 160.01.
                            Dim ivaCalculado As Double = subt * (configInfo_pctjeIVA / 100)
                            Dim ivaEscalado As Double = ivaCalculado * 10000
                            Dim ivaAjustado As Double = ivaEscalado / 10000
                            Dim ivaCentavos As Double = ivaAjustado * 100
                            Dim factor As Double = ivaCentavos + 0.99
                            Dim Resultado As Double
                            Resultado = Math.Truncate(factor)
                            TextEditIVA.Text = Resultado / 100
                        End If

                    End If


                    ' ISH applies only to the exempt subtotal and is not rounded.
                    TextEditISH.Text = subtExento * (configInfo_pctjeISH / 100)


                    ' Total is subtotal plus IVA plus ISH minus the general discount. GranTotal
                    ' adds the tip, taken as 0 when that box is empty, and rounds to cents.
                    TextEditTotal.Text = CDbl(TextEditSubTotal.Text) + CDbl(TextEditIVA.Text) + CDbl(TextEditISH.Text) - descuentogral
                    TextEditGranTotal.Text = Math.Round((CDbl(TextEditTotal.Text) + CDbl(IIf(String.IsNullOrEmpty(TextEditPropina.Text), 0, TextEditPropina.Text))), 2)


                End If

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("EditarButtonItem_ItemClick: {0}", ex.Message))
        End Try
    End Sub


    Private Sub SimpleButton_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonCatalogoClientes.Click

        Using newEBK001 As New xEBC110014
            With newEBK001
                ' The client catalog opens modally for the "eClient" book.
                .BookId = (New CLS_Book).GetId("eClient")
                .ShowDialog()
                ' The client list is reloaded after the dialog closes, so edits made there are
                ' available to this form.
                dtClientes = m_ClienteBAL.GetCatalogoDeClientes
            End With
        End Using

    End Sub

    Private Sub DateEditFhaEntrada_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles DateEditFhaEntrada.EditValueChanged

    End Sub
    Private Sub DateEditFhaSalida_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles DateEditFhaSalida.EditValueChanged

    End Sub
    Private Sub GridView1_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles GridView1.CellValueChanged
        ' Recomputes Importe as Cantidad times ValorUnitario for every row, not just the edited
        ' one, and then rebuilds every total.
        Dim subt As Double = 0.0
        Dim dtDet = CType(GridControlDetalles.DataSource, DataTable)

        Dim suma As Double = 0
        Dim totaliva As Double = 0.0


        For Each Fila2 As DataRow In dtDet.Rows
            ' Deleted rows, and rows still without Cantidad or ValorUnitario, are skipped, because
            ' CDbl on DBNull throws. There is no Try in this handler.
            If Fila2.RowState = DataRowState.Deleted OrElse IsDBNull(Fila2("Cantidad")) OrElse IsDBNull(Fila2("ValorUnitario")) Then Continue For
            Fila2("Importe") = (CDbl(Fila2("Cantidad"))) * (CDbl(Fila2("ValorUnitario")))
            suma = Fila2("Importe")

            subt += suma
            ' Here IVA is rounded per line before summing, so it can differ from the
            ' subtotal-based IVA used after a delete. For example, two lines of 0.03 at 16% give
            ' 0.00 here, while 0.06 × 16% rounds to 0.01.
            totaliva += Math.Round(suma * (configInfo_pctjeIVA / 100), 2)

        Next
        Dim isExento As Integer
        Dim impdet As Double
        Dim subtExento As Double = 0.0
        ' The exempt sum reads the stored Importe. A row skipped above for a missing Cantidad or
        ' ValorUnitario still counts here if it keeps an earlier Importe.
        For Each fila As DataRow In dtDet.Rows
            If fila.RowState = DataRowState.Deleted OrElse IsDBNull(fila("Importe")) Then Continue For
            isExento = IIf(Not IsDBNull(fila("ExtraNumericoDET1")), fila("ExtraNumericoDET1"), 0)
            If isExento = 1 Then 'Es exento
                impdet = fila("Importe")
                subtExento = subtExento + impdet
            End If
        Next

        TextEditSubTotal.Text = subt
        GeneralConfig = GeneralConfigBAL.LoadGeneralConfiguracion()

        If GeneralConfig IsNot Nothing Then


            ' Modes 2 and 3 give the same per-line rounded IVA in this handler.
            If GeneralConfig.ImportProcessPrefacturas = 2 Then
                TextEditIVA.Text = Math.Round(totaliva, 2)
            End If

            If GeneralConfig.ImportProcessPrefacturas = 3 Then
                TextEditIVA.Text = Math.Round(totaliva, 2)
            End If
        End If

        TextEditISH.Text = subtExento * (configInfo_pctjeISH / 100)


        TextEditTotal.Text = CDbl(TextEditSubTotal.Text) + CDbl(TextEditIVA.Text) + CDbl(TextEditISH.Text) - descuentogral
        TextEditGranTotal.Text = Math.Round((CDbl(TextEditTotal.Text) + CDbl(IIf(String.IsNullOrEmpty(TextEditPropina.Text), 0, TextEditPropina.Text))), 2)
    End Sub
    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click
        Dim avanceSobreCaja As New xFEC500212
        ' The other form receives the same DataTable instance, so line changes made there show up
        ' in this grid.
        avanceSobreCaja.datatable = CType(GridControlDetalles.DataSource, DataTable)
        If Not Me.MdiParent Is Nothing Then
            avanceSobreCaja.MdiParent = Me.MdiParent
            ' Show returns at once, so on this path Recalcula runs again when the other form
            ' closes.
            AddHandler avanceSobreCaja.FormClosed, Sub(s As Object, ev As FormClosedEventArgs) If Not Me.IsDisposed Then Recalcula()
            avanceSobreCaja.Show()
        Else
            ' On the modal path the form is disposed after it closes, so the Recalcula below sees
            ' its changes.
            avanceSobreCaja.ShowDialog()
            avanceSobreCaja.Dispose()
        End If
        Recalcula()
    End Sub

    Private Sub TextEditISH_TextChanged(sender As Object, e As EventArgs) Handles TextEditISH.TextChanged
        ' Recomputes Total and GranTotal whenever the ISH text changes. This GranTotal is not
        ' rounded, and the tip comes from EditValue.
        TextEditTotal.Text = CDbl(TextEditSubTotal.Text) + CDbl(TextEditIVA.Text) + CDbl(TextEditISH.Text) - descuentogral
        TextEditGranTotal.Text = CDbl(TextEditTotal.Text) + CDbl(TextEditPropina.EditValue)
    End Sub

    Private Sub TextEditPropina_TextChanged(sender As Object, e As EventArgs) Handles TextEditPropina.TextChanged

        ' Only GranTotal changes when the tip changes; Total stays as computed elsewhere.
        TextEditGranTotal.Text = CDbl(TextEditTotal.Text) + CDbl(TextEditPropina.EditValue)
    End Sub

    Private Sub SimpleButtonGlobal_Click(sender As Object, e As EventArgs) Handles SimpleButtonGlobal.Click
        If MessageBox.Show("Con esta opción la factura obtendrá el consumo global en un solo detalle, así mismo los detalles se perderán y no habrá manera de recuperarlos. Desea continuar con el proceso?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim dtDet = CType(GridControlDetalles.DataSource, DataTable)


            Dim renglonNuevo As DataRow
            Dim vxitem As Double = 0.0
            Dim subt As Double = 0.0
            ' The new single line's amount is the sum of Importe over the remaining live rows.
            For Each Fila2 As DataRow In dtDet.Rows
                If Fila2.RowState = DataRowState.Deleted OrElse IsDBNull(Fila2("Importe")) Then Continue For
                vxitem = Fila2("Importe")
                subt += vxitem
            Next
            ' Select() returns a separate array. Deleting an added row removes it from Rows, which
            ' would break enumeration of Rows itself.
            For Each fila As DataRow In dtDet.Select()
                fila.Delete()
            Next
            bookDocument.Save()
            ' The replacement line has quantity 1 and unit value equal to the old subtotal. For
            ' example, lines of 300 and 200 become one "Consumo" line of 500.
            renglonNuevo = dtDet.NewRow
            renglonNuevo("Cantidad") = 1
            renglonNuevo("ValorUnitario") = subt
            renglonNuevo("Descripcion") = "Consumo"
            ' The merged line is marked non-exempt, so any exempt share of the old lines no longer
            ' counts toward ISH at the next recalculation.
            renglonNuevo("ExtraNumericoDET1") = 0
            renglonNuevo("ObservacionesDET") = ""
            renglonNuevo("Importe") = subt

            dtDet.Rows.Add(renglonNuevo)

            bookDocument.Save()
        End If

    End Sub
End Class
