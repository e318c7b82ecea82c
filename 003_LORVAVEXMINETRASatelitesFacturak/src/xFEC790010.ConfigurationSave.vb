' Loads, shows and saves the general invoicing configuration: the CFDI version, the production
' flag and the fiscal regime. It also picks which wizard pages show, stores the certificate and
' book header data when the wizard finishes, and shows folio counts. InitConfiguration fills
' oGeneralConfig and oGeneralConfigBAL, which SaveCFDIGeneral later uses, so it must run first.
' ValidarDatosDeEjecucion sets bValidaPagina4, which decides whether SaveSymbolicalCertificates
' writes anything. The page-changed handler runs the catalog download or the CFDI 4.0 migration,
' and then refreshes the folio view through LoadFolioData.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.BusinessLayer.Common
Imports DevExpress.Utils
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Controls
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Common
Imports LORVAVEX.PROCNASA.[GLOBAL]

Partial Public Class xFEC790010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Holds the configuration that InitConfiguration loads and SaveCFDIGeneral writes back. It
    ''' stays Nothing until InitConfiguration runs, so an earlier SaveCFDIGeneral fails inside its
    ''' Try and only shows the message.
    ''' </summary>
    Private oGeneralConfig As CLS_GeneralConfigInfo
    Private oGeneralConfigBAL As CLS_GeneralConfigBAL

    Private Sub InitConfiguration()
        Try
            ' If LoadGeneralConfiguracion throws, the assignment below never happens, and this
            ' fresh object with its PSECFDI value stays in the field.
            oGeneralConfig = New CLS_GeneralConfigInfo
            oGeneralConfig.PSECFDI = CLS_GeneralConfigInfo.ePSECFDI.MinetraServiciosTimbrado

            oGeneralConfigBAL = New CLS_GeneralConfigBAL

            ' The items are the enum member names, so SaveCFDIGeneral can turn the selected text
            ' back into an eCFDVersion with Enum.Parse.
            Me.CmbCFDIVersion.Properties.Items.Add(CLS_GeneralConfigInfo.eCFDVersion.CFDI33.ToString)
            Me.CmbCFDIVersion.Properties.Items.Add(CLS_GeneralConfigInfo.eCFDVersion.CFDI40.ToString)
            oGeneralConfig = oGeneralConfigBAL.LoadGeneralConfiguracion()
            ' The items are added before this line, so the loaded version's name matches an
            ' existing entry.
            Me.CmbCFDIVersion.SelectedItem = oGeneralConfig.CFDVersion.ToString
            Me.CFDIAmbiente.Checked = oGeneralConfig.CFDIEnProduccion
            Me.CmbRegimenFiscal.Text = oGeneralConfig.RegimenFiscal
        Catch ex As Exception
            MessageBox.Show(ex.Message, Global.p.a(-2138059437), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub ValidarDatosDeEjecucion()
        ' The certificates' and series' controls load their tables when their pages show; the checks read them at the load.
        xCtlAddCertificados1.LoadCertificates() : xFolios1.InitData()
        ' Primera ejecucion
        If xCtlAddCertificados1.dt.Rows.Count <= 0 Then
            ' On first run the certificate page is shown.
            Me.xWizardPage_06_Importar.Visible = False
            Me.WpSymbolics.Visible = True
            Pa = True
        End If

        ' Primera ejecuciòn
        If xFolios1.ds.Tables(Global.p.a(-2138075487)).Rows.Count <= 0 AndAlso xFolios1.ds.Tables(Global.p.a(-2138075894)).Rows.Count = 1 Then
            ' This branch runs only when the first named table has no rows and the second has
            ' exactly one row. For example, zero and two rows skips it.
            Me.xWizardPage_04_Serie.Visible = False
            Me.xWizardPage_05_Paginas.Visible = True
            ' This flag is what lets SaveSymbolicalCertificates store the certificate typed on the
            ' finish page.
            bValidaPagina4 = True
        End If

    End Sub

    Private Sub Complete()
        ' The captions and page visibility change only for ReciboNET. Otherwise the method does
        ' nothing. Because it sets WpSymbolics.Visible, whichever of this method and
        ' ValidarDatosDeEjecucion runs last decides whether that page shows.
        If Me.IsReciboNET Then
            Me.Text = Global.p.a(-2138249453)
            Me.WizardExpedir.Text = Global.p.a(-2138249271)
            Me.xWizardPage1.IntroductionText = Global.p.a(-2138249339)
            Me.WizardExpedir.FinishText = Global.p.a(-2138251233)
            Me.WpGeneralConfig.Text = Global.p.a(-2138250971)
            Me.WpGeneralConfig.DescriptionText = Global.p.a(-2138250995)
            Me.xWizardPage_03_Certificado.Text = Global.p.a(-2138250829)
            Me.xWizardPage_03_Certificado.DescriptionText = Global.p.a(-2138250866)
            Me.xWizardPage_06_Importar.Visible = False
            Me.WpSymbolics.Visible = False

        End If
    End Sub

    Private Sub btnAddSerie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim df As New xFEC270010 With {.IsDownload = True}
        ' ShowDialog blocks until the dialog closes, so the counters below are reloaded only after
        ' any download in it has finished.
        df.ShowDialog()
        LoadFolioData()
    End Sub

    Private Sub btnLoadFacturak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The license serial is put into the format string, and Process.Start opens the result
        ' through the shell.
        System.Diagnostics.Process.Start(String.Format(Global.p.a(-2138151255), CONFIG.LicenseSerial))
    End Sub

    Private Sub Finish()
        ' The header control saves first, so its BookDataset holds the values copied below.
        BookHeaderXtraUserControl_01.Save()
        Dim sucAddMaster As New CLS_SucursalBAL
        Dim bookId As Integer = New CLS_Book().GetId(Global.p.a(-2138126577))
        Dim documentNumber As Integer = sucAddMaster.GetDocumentNumber()
        ' The dataset is keyed by the book id and by a name formatted from the branch's document
        ' number.
        Dim dataSet As New CLS_BookDataset(bookId, String.Format(Global.p.a(-2138058389), documentNumber))
        Dim row As DataRow
        ' A header row is added only when none exists yet. If one exists, nothing is written and
        ' only the program message is cleared. The copy reads row 0 of the control's header table,
        ' which throws if that table is empty.
        If dataSet.HeaderTable.Rows.Count <= 0 Then
            row = dataSet.HeaderTable.NewRow()
            row.BeginEdit()
            row(Global.p.a(-2138186576)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138186576))
            row(Global.p.a(-2138095061)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138095061))
            row(Global.p.a(-2138161376)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138161376))
            ' This column is set empty instead of copied from the control.
            row(Global.p.a(-2138161362)) = String.Empty
            row(Global.p.a(-2138089268)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138089268))
            row(Global.p.a(-2138186181)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138186181))
            row(Global.p.a(-2138186230)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138186230))
            row(Global.p.a(-2138089290)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138089290))
            row(Global.p.a(-2138161321)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138161321))
            ' This column gets a fixed value instead of the control's value.
            row(Global.p.a(-2138076443)) = Global.p.a(-2138256378)
            row(Global.p.a(-2138071132)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138071132))
            row(Global.p.a(-2138187519)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138187519))
            row(Global.p.a(-2138162366)) = BookHeaderXtraUserControl_01.BookDataset.HeaderTable.Rows(0)(Global.p.a(-2138162366))
            row.EndEdit()
            dataSet.HeaderTable.Rows.Add(row)
            ' The row is added to the table before Update, so Update persists it.
            dataSet.Update()
        End If

        SetProgramMessage(String.Empty)
    End Sub

    ' Comentarios: Carga o guarda los datos de la Configuración Hacienda
    Private Sub SaveCFDIGeneral()
        Try
            With oGeneralConfig
                ' Enum.Parse throws if no version is selected or the text is not an eCFDVersion
                ' name. The Catch below then runs, so oGeneralConfigBAL.Save is skipped and nothing is stored.
                .CFDVersion = [Enum].Parse(GetType(CLS_GeneralConfigInfo.eCFDVersion), Me.CmbCFDIVersion.SelectedItem.ToString())
                .CFDIEnProduccion = Me.CFDIAmbiente.Checked
                .RegimenFiscal = Me.CmbRegimenFiscal.Text
            End With

            ' This is True for either CFDI33 or CFDI40. With only those two names offered by the
            ' combo, every parsed choice leads to the same page visibility below.
            Dim isOlderVersion As Boolean = oGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI33 OrElse oGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI40

            Me.xWizardPage_04_Serie.Visible = Not isOlderVersion
            Me.xWizardPage_05_Paginas.Visible = Not isOlderVersion
            Me.WpCFDI40.Visible = isOlderVersion
            Me.WpPAC.Visible = isOlderVersion

            ' The download page shows with the version pages, under the captions set below.
            Me.WpDownload.Visible = isOlderVersion

            ' Each version gets its own captions for the CFDI and download pages.
            If oGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI40 Then
                WpCFDI40.Text = Global.p.a(-2138250749)
                WpDownload.Text = Global.p.a(-2138250519)
            End If

            If oGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI33 Then
                WpCFDI40.Text = Global.p.a(-2138248208)
                WpDownload.Text = Global.p.a(-2138250143)
            End If

            ' The save runs after the pages are toggled. If it throws, the new visibility remains
            ' but the configuration is not stored.
            oGeneralConfigBAL.Save(oGeneralConfig)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Global.p.a(-2138059437), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub SaveSymbolicalCertificates()
        ' The save happens only when ValidarDatosDeEjecucion found the first-run folio state.
        If Me.bValidaPagina4 Then
            Dim cer As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_CertificadoInfo
            cer.KeyFile = Me.eBookWizardPageFinishControl1.bteKeyFile.Text
            cer.CetificateFile = Me.eBookWizardPageFinishControl1.bteCertFile.Text
            cer.Password = Me.eBookWizardPageFinishControl1.txtLlaveCertificado.Text
            ' The control's messages are switched off before the save.
            xCtlAddCertificados1.AllowMessages = False
            xCtlAddCertificados1.SaveCertificates(cer)
        End If
    End Sub

    Private Sub ActivarFolioSerie()
        Dim serieActivada As Boolean
        ' The serie built in xAgregarFolios1 is handed to xFolios1 for activation.
        serieActivada = xFolios1.ActivateFolioSerie(xAgregarFolios1.SerieInfo)
    End Sub

    Private Sub LoadFolioData()
        Dim folioBAL As New CLS_FoliosControlBAL
        Dim folioInfo As New CLS_FoliosControlInfo
        folioInfo = folioBAL.GetEntityObject()

        Me.txtTotal.Text = folioInfo.FoliosComprados.ToString(Global.p.a(-2138151425))
        Me.txtUsed.Text = folioInfo.FolioConsumidos.ToString(Global.p.a(-2138151425))
        ' Available is bought minus consumed. For example, 100 bought and 35 consumed shows 65.
        ' All three boxes use the same format string.
        Me.txtAvailable.Text = (folioInfo.FoliosComprados - folioInfo.FolioConsumidos).ToString(Global.p.a(-2138151425))
        ' The grid binds directly to the Folios list that the business layer returned.
        Me.GridControl2.DataSource = folioInfo.Folios
        Me.colFecMovimiento.DisplayFormat.FormatType = FormatType.DateTime
        Me.colFecMovimiento.DisplayFormat.FormatString = Global.p.a(-2138113412)
    End Sub

    Private Sub WzConfiguration_SelectedPageChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pageName As String
        Try
            pageName = Me.WizardExpedir.SelectedPage.Name

            ' On the named page the user is asked per version. The catalog download or the
            ' migration runs only on Yes, but LoadFolioData runs either way. EditValue is compared
            ' with the enum name, so an empty combo matches no branch.
            If pageName = Global.p.a(-2138255232) AndAlso Me.CmbCFDIVersion.EditValue = CLS_GeneralConfigInfo.eCFDVersion.CFDI33.ToString Then
                If MessageBox.Show(Global.p.a(-2138250546), Global.p.a(-2138253626), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim master As New CLS_CFDIMaster()
                    master.DescargarCatalogosCfdi33(Me)
                End If
                LoadFolioData()

            ElseIf pageName = Global.p.a(-2138255232) AndAlso Me.CmbCFDIVersion.EditValue = CLS_GeneralConfigInfo.eCFDVersion.CFDI40.ToString Then
                If MessageBox.Show(Global.p.a(-2138250393), Global.p.a(-2138253626), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim master40 As New CLS_CFDIMaster40()
                    master40.MigrateToCFDI40(Me)
                End If
                LoadFolioData()

            ElseIf Me.CmbCFDIVersion.EditValue = CLS_GeneralConfigInfo.eCFDVersion.CFDI33.ToString Then
                Dim bal = New CLS_CFDIRegimenFiscalBAL
                bal.GetData()
            End If
        Catch ex As Exception
            ' Any failure from the download, migration or data load ends up here as a formatted
            ' message, and the wizard stays on the page.
            MessageBox.Show(String.Format(Global.p.a(-2138250436), ex.Message), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
