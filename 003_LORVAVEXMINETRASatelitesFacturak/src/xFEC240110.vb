' A wizard form for requesting a folio range for an invoice series. On load it fills the company
' RFC and series combos and locks the RFC text box to the first company's RFC. The wizard routes
' from the certificate page to either the folio-selection page or the manual-assignment page,
' depending on cmbxSeries.SelectedIndex. On the summary page the chosen fields are copied into the
' shared objSerieInfo. Moving forward from the confirmation page validates that object and sends
' it through objSerieBAL. Bln_ForceClose decides whether closing asks for confirmation.
Option Explicit On
Option Strict On
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks

Public Class xFEC240110

#Region "Members"
    Private objSerieBAL As CLS_SerieBAL

    Private cls_compania_bal As CLS_CompaniaBAL
    ''' <summary>
    ''' The summary page fills this object and the confirmation page reads it, so the user must pass
    ''' the summary page before a request is sent.
    ''' </summary>
    Private objSerieInfo As CLS_SerieInfo

    ''' <summary>
    ''' Only FinishClick sets this to True; every other close path (Cancel, the window's close box)
    ''' goes through the confirmation prompt.
    ''' </summary>
    Private Bln_ForceClose As Boolean = False

#End Region

#Region "Constructor"

    Public Sub New()
        Me.InitializeComponent()
    End Sub


#End Region

#Region "Events"

    ''' <summary>
    ''' Answering No cancels the close; answering Yes lets it proceed.
    ''' </summary>
    Private Sub frmP8APref_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not Bln_ForceClose Then
            If DevExpress.XtraEditors.XtraMessageBox.Show("¿Desea cancelar el proceso y salir?", "Cancelar proceso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Bln_ForceClose = False
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub xFEC240110_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call CargaInterfaz()
    End Sub

    ''' <summary>
    ''' Goes through Close so the FormClosing prompt still applies.
    ''' </summary>
    Private Sub xtrwzrdrqst_CancelClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles xtrwzrdrqst.CancelClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' The flag is set before Close so the prompt is skipped after finishing.
    ''' </summary>
    Private Sub xtrwzrdrqst_FinishClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles xtrwzrdrqst.FinishClick
        Bln_ForceClose = True
        Me.Close()
    End Sub

    Private Sub xtrwzrdrqst_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageChangedEventArgs) Handles xtrwzrdrqst.SelectedPageChanged
        ' Toma los datos capturados y muestra el resumen de la solicitud
        If e.Page Is wzrdbr1 Then
            ' Index 0 matches the routing in SelectedPageChanging: it reads the folio-selection
            ' page's fields, and any other index reads the manual-assignment fields.
            If cmbxSeries.SelectedIndex = 0 Then
                objSerieInfo.Rfc = CType(cmbxSeries.SelectedValue, String)
                objSerieInfo.Serie = cmbxSeries.Text
                ' Val reads only the leading digits and CInt/CLng convert the result, so "12ab"
                ' becomes 12 and empty text becomes 0.
                objSerieInfo.ApprovalNumber = CInt(Val(txtLastFolio.Text))
                objSerieInfo.ApprovalYear = CInt(Val(txtFolioFinal.Text))
                objSerieInfo.FirstFolio = CLng(Val(txtFirstFolio.Text))
                objSerieInfo.LastFolio = CLng(Val(txtApprovalYear.Text))
            Else
                objSerieInfo.Rfc = txtSerie.Text
                objSerieInfo.Serie = CType(cmbxSeriesEdit.SelectedValue, String)
                objSerieInfo.ApprovalNumber = CInt(Val(txtNumeroAprobacion.Text))
                objSerieInfo.ApprovalYear = CInt(Val(txtFinalFolios.Text))
                objSerieInfo.FirstFolio = CLng(Val(txtAnoAprobacion.Text))
                objSerieInfo.LastFolio = CLng(Val(txtRfc.Text))
            End If

            ' The summary is rebuilt every time the page is shown, so it reflects the latest
            ' edits.
            LblFoliosDisp.Text = "Vas a solicitar:"
            LblFoliosDisp.Text = LblFoliosDisp.Text & vbNewLine & "RFC del emisor: " & objSerieInfo.Rfc & vbNewLine
            LblFoliosDisp.Text = LblFoliosDisp.Text & "Serie: " & objSerieInfo.Serie & vbNewLine
            LblFoliosDisp.Text = LblFoliosDisp.Text & "Número de Aprobación: " & objSerieInfo.ApprovalNumber.ToString & vbNewLine
            LblFoliosDisp.Text = LblFoliosDisp.Text & "Año de Aprobación: " & objSerieInfo.ApprovalYear.ToString & vbNewLine
            LblFoliosDisp.Text = LblFoliosDisp.Text & "Folio Inicial: " & objSerieInfo.FirstFolio.ToString & vbNewLine
            LblFoliosDisp.Text = LblFoliosDisp.Text & "Folio Final: " & objSerieInfo.LastFolio.ToString & vbNewLine
        End If

        ' Navigation is locked while the request runs and re-enabled afterwards; this only happens
        ' when arriving going forward.
        If e.Page Is cmplctnwzrdPideInfoPrev AndAlso e.Direction = DevExpress.XtraWizard.Direction.Forward Then
            cmplctnwzrdPideInfoPrev.AllowNext = False
            cmplctnwzrdPideInfoPrev.AllowBack = False
            ' Requires a nonzero approval number and year and LastFolio strictly above FirstFolio;
            ' for example, first 1 and last 100 passes, but first 100 and last 100 sends the user
            ' back.
            If (objSerieInfo.ApprovalNumber <> 0 _
           And objSerieInfo.ApprovalYear <> 0 _
           And objSerieInfo.FirstFolio.ToString IsNot Nothing _
           And objSerieInfo.LastFolio.ToString IsNot Nothing _
           And objSerieInfo.LastFolio > objSerieInfo.FirstFolio) Then
                Dim blnxResul As Integer = ValidarRequerimientoFoliosConOperacionDelsuperior(objSerieInfo)

                cmplctnwzrdPideInfoPrev.AllowNext = True
                cmplctnwzrdPideInfoPrev.AllowBack = True
                ' A positive result jumps to the result page with Back and Cancel disabled. Zero
                ' or below leaves the user here with navigation enabled again.
                If blnxResul > 0 Then
                    cmplctnwzrdIntroResulta.AllowBack = False
                    cmplctnwzrdIntroResulta.AllowCancel = False
                    xtrwzrdrqst.SelectedPage = cmplctnwzrdIntroResulta
                End If
            Else
                MessageBox.Show("Hay datos faltantes, no se solicitarán folios nuevamente.", "exclamación", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ' Sends the user back to the certificate page to re-enter the data.
                xtrwzrdrqst.SelectedPage = wzrdpgPideCertificado
            End If
        End If

    End Sub

    Private Sub xtrwzrdrqst_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageChangingEventArgs) Handles xtrwzrdrqst.SelectedPageChanging
        ' Skips one of the two entry pages depending on the selected company index.
        If e.PrevPage Is wzrdpgPideCertificado AndAlso e.Direction = DevExpress.XtraWizard.Direction.Forward Then
            If cmbxSeries.SelectedIndex = 0 Then
                e.Page = wzrdpgEleccionFoliosSolicitados
            Else
                e.Page = wzrdpgAsignacionManualFolios
            End If
        End If

        If e.PrevPage Is wzrdpgEleccionFoliosSolicitados AndAlso e.Direction = DevExpress.XtraWizard.Direction.Forward Then
            e.Page = wzrdbr1
        End If
        ' Backward routes mirror the forward ones, so going back never lands on the page that was
        ' skipped.
        If e.PrevPage Is wzrdpgAsignacionManualFolios AndAlso e.Direction = DevExpress.XtraWizard.Direction.Backward Then
            e.Page = wzrdpgPideCertificado
        End If
        ' From the summary going back, index 0 returns to the selection page; otherwise the
        ' wizard's default previous page is used.
        If e.PrevPage Is wzrdbr1 AndAlso e.Direction = DevExpress.XtraWizard.Direction.Backward AndAlso cmbxSeries.SelectedIndex = 0 Then
            e.Page = wzrdpgEleccionFoliosSolicitados
        End If

    End Sub

    Private Sub Vlida_Solo_Numeros(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtApprovalYear.KeyPress, txtFirstFolio.KeyPress _
                                                                                                                      , txtLastFolio.KeyPress, txtFolioFinal.KeyPress, txtRfc.KeyPress _
                                                                                                                      , txtAnoAprobacion.KeyPress, txtNumeroAprobacion.KeyPress, txtFinalFolios.KeyPress
        ' Accepts digits and control keys such as Backspace and rejects other typed characters;
        ' this handler checks keystrokes only.
        If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub


#End Region
#Region "Methods"

#Region "Helper Methods"

    Private Sub CargaInterfaz()
        Try
            ' This is created first, so the page handlers that use it have it even if loading throws.
            objSerieInfo = New CLS_SerieInfo
            objSerieBAL = New CLS_SerieBAL
            ' Serie is both the display and the value member, so SelectedValue is the series
            ' string read on the summary page.
            Dim datTableSeries As DataTable = objSerieBAL.GetSeriesTable()

            cmbxSeriesEdit.DataSource = datTableSeries
            cmbxSeriesEdit.DisplayMember = "Serie"
            cmbxSeriesEdit.ValueMember = "Serie"
            cls_compania_bal = New CLS_CompaniaBAL
            Dim dtComp As DataTable = cls_compania_bal.GetCompaniaInfoAsTable()
            ' RFC is both display and value, so on the index-0 path SelectedValue becomes
            ' objSerieInfo.Rfc.
            cmbxSeries.DataSource = dtComp
            cmbxSeries.DisplayMember = "RFC"
            cmbxSeries.ValueMember = "RFC"
            ' A Nothing or empty company table leaves txtSerie editable and empty.
            If Not dtComp Is Nothing Then
                If dtComp.Rows.Count > 0 Then
                    txtSerie.Text = CStr(dtComp.Rows(0).Item("RFC"))
                    txtSerie.Enabled = False
                    txtSerie.TabStop = False
                End If
            End If
        Catch ex As Exception
            ' Any load error only shows its message; the form stays open with whatever was bound
            ' before the failure.
            MessageBox.Show(If(ex.Message, String.Empty))
        End Try
    End Sub


    ''' <summary>
    ''' Returns SendFoliosRequest's result. It returns 0, the Integer default, when neither editor
    ''' group has values or when the request throws, because the exception is caught here.
    ''' </summary>
    Private Function ValidarRequerimientoFoliosConOperacionDelsuperior(serieInfo As CLS_SerieInfo) As Integer

        Try
            ' The first group is the folio-selection page's editors and the second is the manual
            ' page's editors; either one being complete triggers the same request.
            If txtLastFolio.EditValue IsNot Nothing And txtFolioFinal.EditValue IsNot Nothing And txtFirstFolio.EditValue IsNot Nothing And txtApprovalYear.EditValue IsNot Nothing Then
                ValidarRequerimientoFoliosConOperacionDelsuperior = objSerieBAL.SendFoliosRequest(serieInfo)
            ElseIf txtNumeroAprobacion.EditValue IsNot Nothing And txtFinalFolios.EditValue IsNot Nothing And txtAnoAprobacion.EditValue IsNot Nothing And txtRfc.EditValue IsNot Nothing Then
                ValidarRequerimientoFoliosConOperacionDelsuperior = objSerieBAL.SendFoliosRequest(serieInfo)
            End If

        Catch ex As Exception

        End Try
    End Function
#End Region


#End Region

    Private Sub xtrwzrdrqst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles xtrwzrdrqst.Click

    End Sub
End Class
