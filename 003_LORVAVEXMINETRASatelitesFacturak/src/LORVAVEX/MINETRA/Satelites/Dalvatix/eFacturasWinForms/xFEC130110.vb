' Lets the user pick a text file and preview it, then turns its lines into invoice items plus a
' negative VAT withholding line, saves the operation and closes with OK when the save returns a
' positive id. Both button handlers use bEnableEvents to block re-entry, show a wait cursor, and
' restore both in Finally. Serie must be set before Accept is pressed, because it selects the
' series and voucher type, and OperationId returns the saved id. Each line is read as a
' description in characters 1–49 and an amount in characters 50–64.
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports System.IO

Namespace Global.LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Public Class xFEC130110

    Public Sub New()
        InitializeComponent()
        AddHandler Load, AddressOf xFEC130110_Load
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Set by btnAccept_Click to the value returned by Save; callers read it after an OK result.
    ''' </summary>
    Public Property OperationId As Integer

    ''' <summary>
    ''' Read by btnAccept_Click to look up the series, so it must be assigned before the user
    ''' accepts.
    ''' </summary>
    Public Property Serie As String
#End Region

    Private Sub btnsel_ArchivoTexto_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnsel_ArchivoTexto.ButtonClick
        ' While the flag is cleared, a second press is ignored; Finally sets it back even when an
        ' error occurs.
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                Dim sNombreArchivo As String = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_FileAccess.PerformOpenFileDialog(
                    "", "", "", False).ToString
                ' An empty result is treated as a cancelled dialog, so the box and the preview
                ' stay unchanged.
                If Not String.IsNullOrEmpty(sNombreArchivo) Then
                    btnsel_ArchivoTexto.Text = sNombreArchivo
                    ' The path is shown before it is checked, so a missing file keeps its name in
                    ' the box; Accept checks it again.
                    If File.Exists(sNombreArchivo) Then
                        med_Detalle.Text = LORVAVEX.PROCNASA.BusinessLayer.CLS_FileAccess.ReadTextFile(sNombreArchivo)
                    Else
                        MessageBox.Show("El archivo texto no existe.")
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("El archivo texto no se abrio correctamente. Favor de verificar su información." &
                                              vbCrLf & vbCrLf & "{0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                Dim sNombreArchivo As String = btnsel_ArchivoTexto.Text.Trim
                ' Exit Sub inside Try still runs Finally, so the flag and the cursor are restored.
                If se_Retencion.EditValue <= 0 Then
                    MessageBox.Show("Falta Información de Retención de IVA")
                    Exit Sub
                End If
                ' An empty or missing path saves nothing and leaves the form open with no message.
                If Not String.IsNullOrEmpty(sNombreArchivo) AndAlso File.Exists(sNombreArchivo) Then
                    Using fileReader As New StreamReader(sNombreArchivo)
                        Dim CFDInfo As New CLS_OperacionInfo
                        Dim conceptoDetalle As CLS_OperacionDetalleInfo
                        Dim sImporte As String
                        Dim deTotal As Decimal = 0
                        Dim siLineasSalto As Int16 = 0
                        Dim bFinalizar As Boolean = False
                        While (bFinalizar = False AndAlso Not (fileReader.EndOfStream))

                            Dim sTexto As String = fileReader.ReadLine
                            ' Mid counts from 1 and accepts short lines, so a line shorter than 50
                            ' characters gives an empty amount and adds no item.
                            Dim sTituloConcepto As String = Mid(sTexto, 1, 49).Replace(vbTab, String.Empty).Trim
                            sImporte = Mid(sTexto, 50, 15).Replace(vbTab, String.Empty).Trim
                            If Not String.IsNullOrEmpty(sImporte) Then
                                ' Only an amount of exactly six dashes counts as a separator, in
                                ' any letter case. The second one ends the loop once this line is
                                ' done.
                                If String.Compare(sImporte, "------", True) = 0 Then
                                    siLineasSalto += 1
                                End If
                            End If
                            If siLineasSalto >= 2 Then
                                bFinalizar = True
                            End If
                            ' Amounts that are not numeric or are zero are skipped. Each kept
                            ' amount becomes one unit at that price: 250.00 gives Cantidad 1,
                            ' Importe 250 and ValorUnitario 250.
                            If Not String.IsNullOrEmpty(sImporte) AndAlso IsNumeric(sImporte) AndAlso sImporte <> 0 Then
                                conceptoDetalle = New CLS_OperacionDetalleInfo
                                conceptoDetalle.Cantidad = 1
                                conceptoDetalle.Descripcion = sTituloConcepto
                                conceptoDetalle.Importe = CDec(sImporte)
                                conceptoDetalle.Unidades = "PZA"
                                conceptoDetalle.ValorUnitario = CDec(sImporte)
                                CFDInfo.Detalle.Add(conceptoDetalle)
                                ' The total adds up the kept amounts, for example 250 + 750 =
                                ' 1,000, which the withholding line uses.
                                deTotal += sImporte
                            End If
                        End While

                        ' The withholding line is added even when no amounts were read; its amount
                        ' is then zero.
                        conceptoDetalle = New CLS_OperacionDetalleInfo
                        conceptoDetalle.Cantidad = 1
                        conceptoDetalle.Descripcion = "Retencion IVA"
                        ' The rate is multiplied as stored. The "p2" format shows 0.04 as 4.00%,
                        ' so a total of 1,000.00 at 0.04 gives 40.00, added as a negative line.
                        conceptoDetalle.Importe = -(deTotal * se_Retencion.EditValue)
                        conceptoDetalle.Unidades = "PZA"
                        conceptoDetalle.ValorUnitario = conceptoDetalle.Importe
                        CFDInfo.Detalle.Add(conceptoDetalle)

                        Dim oSerieInfo As CLS_SerieInfo = New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(Serie)
                        CFDInfo.Serie = oSerieInfo
                        ' The voucher type comes from the series' OperationType, not from the
                        ' file.
                        Dim oTipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(oSerieInfo.OperationType)
                        CFDInfo.TipoComprobante = oTipoComprobanteInfo

                        Dim oOperacionBAL As New CLS_OperacionBAL
                        ' Save receives the series and the assembled operation; a result of zero
                        ' or less is treated as failure and keeps the form open.
                        OperationId = oOperacionBAL.Save(oSerieInfo, CFDInfo)

                        If OperationId > 0 Then
                            DialogResult = Windows.Forms.DialogResult.OK
                        Else
                            MessageBox.Show("Ocurrio un problema al guardar los datos de la Factura. Favor de verificar sus datos contacte al Area de Soporte Satelites TI")
                        End If
                    End Using
                End If
            Catch ex As Exception
                ' Any failure, including parsing, lookup or saving, shows the same file-opening
                ' message with the exception text.
                MessageBox.Show(String.Format("El archivo texto no se abrio correctamente. Favor de verificar su información." &
                                              vbCrLf & vbCrLf & "{0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

End Class
End Namespace
