' Saves and validates the form's general invoicing configuration, and opens the document view that
' matches the chosen CFD version. The save button first copies selections and pending bound edits
' into oConfiguracionGeneral through Save, then checks them with Validations. Only after both
' succeed does it pass the object to CLS_GeneralConfigBAL and close the form. The version handler
' opens one of three Show methods, each of which verifies a book structure and shows xEBC110014
' modally for one document. The shared bEnableEvents flag makes these handlers skip their work
' while another one is running.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports System.Diagnostics.Process

Partial Public Class xFEC670010
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    Private ucToolbar As DevExpress.XtraBars.BarDockControl
    Private btnSave As DevExpress.XtraBars.BarEditItem

    Private oGeneralConfig As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo

    Private Sub btnSave_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' bEnableEvents is cleared for the whole handler and restored in Finally, so a click
        ' during a save does nothing; Finally also runs on the early Return after a failed
        ' validation.
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Save copies the combo selections into oConfiguracionGeneral and commits pending binding
                ' edits before Validations reads the controls. Save's errors reach the Catch
                ' below, so this handler shows them and stops after a failure there.
                Me.Save()
                ' A failed check returns before anything is persisted, but Save has already
                ' written the selections into oConfiguracionGeneral, so the in-memory object can
                ' hold unvalidated values while the form stays open.
                If (Not Validations()) Then Return

                Dim GeneralConfigBAL As New CLS_GeneralConfigBAL
                ' If this business-layer save throws, the success message and Close are skipped
                ' and the Catch shows the error.
                GeneralConfigBAL.Save(oConfiguracionGeneral)

                MessageBox.Show(My.Resources.GeneralMessageSaveSucessfull, My.Resources.GeneralConfigCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Me.Close()
                Me.DialogResult = DialogResult.OK
            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.GeneralMessageSaveError, ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ucCFDVersion_SelectedIndexChanged(sender As Object, e As EventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try

                ' Each index from 1 to 3 opens a different source's document; 0, 4 and -1 (nothing
                ' selected) do nothing.
                Select Case cboCFDVersion.SelectedIndex
                    Case 0
                    Case 1
                        ShowCbbexFEC110014()
                    Case 2
                        ShowHOQBFEC110014()
                    Case 3
                        ShowNavisionFEC110014()
                    Case 4
                End Select
            Catch ex As Exception
                ' The Show methods catch and report their own errors, so this message appears only
                ' for failures outside them.
                MessageBox.Show(String.Format(My.Resources.GeneralMsgError, ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ucConfigurarFacturarElectronica_ButtonClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        System.Diagnostics.Process.Start(String.Empty)
    End Sub

    Private Sub Save()
        Try
            With oConfiguracionGeneral
                ' The version is stored as the value of the name chosen; the other stored values are combo indices.
                .CFDVersion = If(cboCFDVersion.SelectedIndex < 0, cboCFDVersion.SelectedIndex, [Enum].Parse(GetType(CLS_GeneralConfigInfo.eCFDVersion), cboCFDVersion.Text))
                .ImportProcessPrefacturas = cboImportProcessPrefacturas.SelectedIndex

                ' EndCurrentEdit pushes each bound control's current text into its data source, so
                ' an edit still in the focused control reaches the entity before it is saved.
                ucRFC.DataBindings(GetEntitySimpleFieldName(Function(x As CLS_EnterprisesInfo) x.RFC)).BindingManagerBase.EndCurrentEdit()

                .PSECFDI = cboPSECFDI.SelectedIndex

                ucPrefix.DataBindings(GetEntitySimpleFieldName(Function(x As CLS_ItemInfo) x.Prefix)).BindingManagerBase.EndCurrentEdit()
                ucCurrentFolio.DataBindings(GetEntitySimpleFieldName(Function(x As CLS_ItemInfo) x.CurrentFolio)).BindingManagerBase.EndCurrentEdit()

                ucPrefixPayment.DataBindings(GetEntitySimpleFieldName(Function(x As CLS_ItemInfo) x.Prefix)).BindingManagerBase.EndCurrentEdit()
                ucCurrentFolioPayment.DataBindings(GetEntitySimpleFieldName(Function(x As CLS_ItemInfo) x.CurrentFolio)).BindingManagerBase.EndCurrentEdit()

                ucNoCertificado.DataBindings(GetEntitySimpleFieldName(Function(x As CLS_CertificateInfo) x.NoCertificado)).BindingManagerBase.EndCurrentEdit()

                ucCertificado.DataBindings(GetEntitySimpleFieldName(Function(x As CLS_CertificateInfo) x.RFC)).BindingManagerBase.EndCurrentEdit()

                Dim CurrentDate As Date = Now
                If CurrentDate.Year >= 2012 Then
                    ucNoCertificado.DataBindings(GetEntitySimpleFieldName(Function(x As CLS_ItemInfo) x.CurrentFolio)).BindingManagerBase.EndCurrentEdit()
                End If

            End With
        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its stack trace, leaving the
            ' message to btnSave_ItemClick.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stops at the first failed rule after warning and focusing that control, so one message shows
    ''' per click; an unexpected error is reported here and also yields False.
    ''' </summary>
    Private Function Validations() As Boolean
        Try
            If cboCFDVersion.SelectedIndex < 0 Then
                MessageBox.Show(My.Resources.MsgMustIndicateVersion, My.Resources.EasyInvoicingCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboCFDVersion.Focus()
                Return False
            End If

            ' Index 3 matches both this rule and the next, so version 3 needs a PSE and a
            ' prefactura process, while 1 needs only the PSE and 2 only the process.
            If cboCFDVersion.SelectedIndex = 1 OrElse cboCFDVersion.SelectedIndex = 3 Then
                If cboPSECFDI.SelectedIndex < 0 Then
                    MessageBox.Show(My.Resources.MsGMustChoosePSE, My.Resources.EasyInvoicingCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cboPSECFDI.Focus()
                    Return False
                End If
            End If

            If cboCFDVersion.SelectedIndex = 2 OrElse cboCFDVersion.SelectedIndex = 3 Then
                ' The trimmed text is tested rather than the index, so whitespace-only text fails
                ' just as empty text does.
                If cboImportProcessPrefacturas.Text.Trim = String.Empty Then
                    MessageBox.Show(My.Resources.MsgMustSelectProcessPrefacturas, My.Resources.EasyInvoicingCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cboImportProcessPrefacturas.Focus()
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.GeneralMsgError, ex.Message))
            Return False
        End Try
    End Function

    Private Sub ShowCbbexFEC110014()
        Try
            Dim oEBook As New CLS_Book
            Dim bModifiedNotFound As Boolean
            ' The book is checked against the XML CFD structure before GetId looks up its Id for
            ' the dialog.
            oEBook.VerifyBookStruct(CLS_XMLCfdBAL.GetBookStructure(), bModifiedNotFound)

            ' Using disposes the dialog once ShowDialog returns; the dialog is given the single
            ' document number from CLS_XMLCfdBAL.
            Using oForm As New xEBC110014
                With oForm
                    .BookId = oEBook.GetId(My.Resources.TitleEBCXML110014)
                    .DocumentNumber = CLS_XMLCfdBAL.GetDocumentId()
                    .OnlyOneDocument = True
                    .WindowState = FormWindowState.Normal
                    .ShowDialog()
                End With
            End Using

        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.MsgErrorShowingDocument, ex.Message))
        End Try
    End Sub

    Private Sub ShowHOQBFEC110014()
        Try
            Dim oGalbedexOnQBAL As New CLS_GalbedexOnQBAL
            Dim oEBook As New CLS_Book
            Dim bModifiedNotFound As Boolean
            ' Unlike the CFD path, the structure here is built from the context returned by
            ' GlobalFunctions.GetBookContext, and the document number comes from a
            ' CLS_GalbedexOnQBAL instance.
            oEBook.VerifyBookStruct(CLS_GalbedexOnQBAL.GetBookStructure(GlobalFunctions.GetBookContext()), bModifiedNotFound)

            Using oForm As New xEBC110014
                With oForm
                    .BookId = oEBook.GetId(My.Resources.TitleEBCXML110014)
                    .DocumentNumber = oGalbedexOnQBAL.GetDocumentId()
                    .OnlyOneDocument = True
                    .WindowState = FormWindowState.Normal
                    .ShowDialog()
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.MsgErrorShowingDocumentQBO, ex.Message))
        End Try
    End Sub

    Private Sub ShowNavisionFEC110014()
        Try
            Dim oXMLNavisionBAL As New CLS_XMLNavisionBAL
            Dim oEBook As New CLS_Book
            Dim bModifiedNotFound As Boolean
            oEBook.VerifyBookStruct(CLS_XMLNavisionBAL.GetBookStructure(GlobalFunctions.GetBookContext()), bModifiedNotFound)

            Using oForm As New xEBC110014
                With oForm
                    ' The Navision path looks up its book Id by its own title resource, while the
                    ' other two Show methods share TitleEBCXML110014.
                    .BookId = oEBook.GetId(My.Resources.TitleEBCNAV110014)
                    .DocumentNumber = oXMLNavisionBAL.GetDocumentId()
                    .OnlyOneDocument = True
                    .WindowState = FormWindowState.Normal
                    .ShowDialog()
                End With
            End Using

        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.MsgErrorShowingNavisionDocument, ex.Message))
        End Try
    End Sub

    Private Sub SpinEdit1_EditValueChanged(sender As Object, e As EventArgs)
        ' Clamps spGrado into the range 2 to 6: for example 9 becomes 6 and 1 becomes 2, while 4
        ' is left unchanged.
        If spGrado.Value > 6 Then spGrado.Value = 6

        If spGrado.Value < 2 Then spGrado.Value = 2
    End Sub

End Class
