' Partial form code that lets the user pick a project, open a single-document book form, download
' or migrate SAT catalogs for the selected CFDI version, look up payment accounts and reload PAC
' credentials. Most handlers share the bEnableEvents flag as a re-entry guard: they run only while
' it is True, set it False while working, and restore it in Finally together with the default
' cursor and an empty program message. Errors are caught in each handler and shown in a message
' box, so the form is not closed by them.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.iBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eFacturas.Facturak.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.ReportWrappers
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms
Imports LORVAVEX.MINETRA.WinForms.eBook

Partial Public Class xFEC670011
	Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

	''' <summary>
	''' Numeric editor that holds the selected project id; it is filled from the project dialog's
	''' ProjectInfo.Id.
	''' </summary>
	Friend WithEvents r_ProjectId As DevExpress.XtraEditors.SpinEdit

#Region "[CFDI 4.0]"

	Private Sub GetProjects(sender As Object, e As EventArgs)

		' Checking the predetermined-seller option clears the related-project option; nothing here
		' clears it in the opposite direction.
		If r_PredeterminedSeller40.Checked Then

			r_UseRelatedProject40.Checked = False

		End If

	End Sub

	Private Sub r_ProjectId_ButtonClick(sender As Object, e As ButtonPressedEventArgs)

		' The guard is cleared before the dialog runs, so any handler that checks bEnableEvents
		' skips its work while EditValue is being set.
		If bEnableEvents = True Then
			bEnableEvents = False

			Try

				Cursor = Cursors.WaitCursor

				Using winForm As New xCNC120011

					If winForm.ShowDialog() = DialogResult.OK Then
						' Cancelling the dialog, or an OK result without ProjectInfo, leaves the
						' current project id unchanged.
						If winForm.ProjectInfo IsNot Nothing Then

							r_ProjectId.EditValue = winForm.ProjectInfo.Id

						End If

					End If

				End Using

			Catch ex As Exception

				MessageBox.Show(String.Format("Error al pintar la forma de proyectos: {0}", ex.Message))

			Finally

				' Runs on success and on error, so the cursor and the guard are always restored.
				SetProgramMessage(String.Empty)
				Cursor = Cursors.Default

				bEnableEvents = True

			End Try

		End If

	End Sub

	Private Sub r_ProjectSearch_ButtonClick(sender As Object, e As ButtonPressedEventArgs)

		' Reuses the id button's logic, including its guard, so both buttons open the same dialog.
		r_ProjectId_ButtonClick(sender, e)

	End Sub


	Private Sub CloseOrOpenRelatedProject(sender As Object, e As EventArgs)

		If bEnableEvents = True Then
			bEnableEvents = False

			Cursor = Cursors.WaitCursor


			Try

				' Only the second option (index 1) opens the book form; every other index does
				' nothing.
				If r_RelatedProjectOption.SelectedIndex = 1 Then
					ShowFecaBook()

				End If

			Catch ex As Exception

				MessageBox.Show(String.Format("Se genero un error al recuperar los proyectos del emisor: {0}", ex.Message))

			Finally

				SetProgramMessage(String.Empty)
				bEnableEvents = True

				Cursor = Cursors.Default

			End Try

		End If

	End Sub

#End Region

	Private Sub ShowFecaBook()
		Try

			Dim fecaBO As New CLS_InterfazMsDynamicsGPBAL
			Dim booBO As New CLS_Book
			Dim isActiveBook As Boolean

			' The book structure from resources is verified before the form is built, so the book
			' id looked up next refers to a checked structure.
			booBO.VerifyBookStruct(CLS_InterfazMsDynamicsGPBAL.GetBookStructure(My.Resources.FEC_BOOK_STRUCTURE), isActiveBook)

			' Using disposes the form once the modal dialog closes.
			Using factForm As New xEBC110014

				factForm.BookId = booBO.GetId(My.Resources.FEC_BOOK_ID)

				factForm.DocumentNumber = fecaBO.GetDocumentId

				factForm.OnlyOneDocument = True

				factForm.WindowState = FormWindowState.Normal

				factForm.ShowDialog()

			End Using


		Catch ex As Exception
			MessageBox.Show(String.Format(My.Resources.FEC177603_OPEN_FECA_FORM_ERROR, ex.Message))
		End Try
	End Sub

	Private Sub r_MngCatalogos_ItemClick(sender As Object, e As ItemClickEventArgs)

		Dim cfdiVersion As CLS_GeneralConfigInfo.eCFDVersion

		Try

			' SelectedIndex is -1 when nothing is chosen, which leads to the warning below and
			' focus back on the combo.
			If r_cmbCFDVersion.SelectedIndex >= 0 Then

				cfdiVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI33

				' The version is matched by enum name, so combo text "CFDI33" equals
				' eCFDVersion.CFDI33.ToString. Because the two checks are independent, at most one
				' of them can match a given text.
				If r_cmbCFDVersion.Text = cfdiVersion.ToString Then
					If (MessageBox.Show(My.Resources.IF_CONFIRM_TO_DOWNLOAD, My.Resources.IF_CONFIRM_TO_DOWNLOAD_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then

						SetProgramMessage(My.Resources.DOWNLOADING_CATALOGS_SAT)
						Dim objCFDIVersionMaster = New CLS_CFDIMaster
						objCFDIVersionMaster.DescargarCatalogosCfdi33(Me)

						MessageBox.Show($"Catalogos de SAT descargados de manera satisfactoria", My.Resources.INFO, MessageBoxButtons.OK, MessageBoxIcon.Information)
					End If
				End If

				cfdiVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI40

				If r_cmbCFDVersion.Text = cfdiVersion.ToString Then

					If (MessageBox.Show(My.Resources.IF_CONFIRM_TO_MIGRATEcfdi4, My.Resources.IF_CONFIRM_TO_DOWNLOAD_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then

						SetProgramMessage(My.Resources.DOWNLOADING_CATALOGS_SAT)
						Dim objCFDIVersionMaster = New CLS_CFDIMaster40
						' CFDI 4.0 runs a migration instead of the 3.3 catalog download, but asks
						' its own confirmation and shows the same success message.
						objCFDIVersionMaster.MigrateToCFDI40(Me)

						MessageBox.Show($"Catalogos de SAT descargados de manera satisfactoria", My.Resources.INFO, MessageBoxButtons.OK, MessageBoxIcon.Information)

					End If
				End If

			Else

				MessageBox.Show($"No se ha seleccionado ninguna version de CFDI", "Guardar configuracion de version CFDI", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				r_cmbCFDVersion.Focus()
				Exit Sub

			End If

		Catch ex As Exception
			MessageBox.Show($"Se generó un error al guardar la versión de CFDI: {ex.Message}", My.Resources.INFO, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try

	End Sub

	' COMISIONES PAGOS
	Private Sub BuscarEnGridCuentasdePago(sender As Object, e As ButtonPressedEventArgs)
		' Three overloads of this name differ only in event-args type so they can be wired to
		' button, generic and key events; the first two always run the payment-account lookup on
		' the sender.
		If bEnableEvents = True Then
			bEnableEvents = False

			Cursor = Cursors.WaitCursor
			Try
				Dim IfaceUtilidades As New CLS_RecepcionPagos
				IfaceUtilidades.AyudaCuentasPago(sender)
			Catch ex As Exception
				MessageBox.Show(ex.Message)
			Finally
				SetProgramMessage(String.Empty)
				Cursor = Cursors.Default
				bEnableEvents = True
			End Try
		End If
	End Sub

	Private Sub BuscarEnGridCuentasdePago(sender As Object, e As EventArgs)
		If bEnableEvents = True Then
			bEnableEvents = False

			Cursor = Cursors.WaitCursor
			Try
				Dim IfaceUtilidades As New CLS_RecepcionPagos
				IfaceUtilidades.AyudaCuentasPago(sender)
			Catch ex As Exception
				MessageBox.Show(ex.Message)
			Finally
				SetProgramMessage(String.Empty)
				Cursor = Cursors.Default
				bEnableEvents = True
			End Try
		End If
	End Sub

	Private Sub GotCuentasPago(sender As Object, e As EventArgs)
		' Focus hint for the key handler below, which searches only on F4; LostCuentasPago clears
		' it.
		SetProgramMessage("Presione la tecla F4 para buscar el texto en la BD.")
	End Sub

	Private Sub LostCuentasPago(sender As Object, e As EventArgs)
		SetProgramMessage(String.Empty)
	End Sub

	Private Sub BuscarEnGridCuentasdePago(sender As Object, e As KeyEventArgs)
		If bEnableEvents = True Then
			bEnableEvents = False

			Cursor = Cursors.WaitCursor
			Try
				' Every key press still toggles the guard and cursor, but only F4 runs the lookup.
				If e.KeyCode = Keys.F4 Then
					Dim IfaceUtilidades As New CLS_RecepcionPagos
					IfaceUtilidades.AyudaCuentasPago(sender)
				End If
			Catch ex As Exception
				MessageBox.Show(ex.Message)
			Finally
				SetProgramMessage(String.Empty)
				Cursor = Cursors.Default
				bEnableEvents = True
			End Try
		End If
	End Sub

	Private Sub r_ConfigurarPAC_ItemClick(sender As Object, e As EventArgs)

		If bEnableEvents = True Then
			bEnableEvents = False
			Cursor = Cursors.WaitCursor

			Try

				' A freshly loaded configuration replaces the global gGeneralConfig before
				' credentials are requested for its PSECFDI value, so later code sees the reloaded
				' settings.
				Dim Cfg As CLS_GeneralConfigInfo = (New CLS_GeneralConfigBAL).LoadGeneralConfiguracion

				gGeneralConfig = Cfg

				CLS_PAC_BAL.GetPacCredentials(gGeneralConfig.PSECFDI)

				MessageBox.Show($"Credenciales recuperadas de manera satisfactoria.", My.Resources.INFO, MessageBoxButtons.OK, MessageBoxIcon.Information)

			Catch ex As Exception
				MessageBox.Show($"{ex.Message}")
			Finally
				SetProgramMessage(String.Empty)
				bEnableEvents = True

				Cursor = Cursors.Default
			End Try
		End If
	End Sub

End Class
