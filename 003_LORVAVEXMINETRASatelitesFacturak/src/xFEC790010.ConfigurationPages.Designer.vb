Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Controls

''' <summary>
''' The pages and editors that the assistant's code reads (CFDI version and environment, the CSD files,
''' the folio totals) and that its designer doesn't create, placed among the designer's pages, with
''' the page, button and wizard events joined to the code's handlers.
''' </summary>
Partial Class xFEC790010

    Friend WithEvents WpGeneralConfig As WizardPage
    Friend WithEvents CmbCFDIVersion As ComboBoxEdit
    Friend WithEvents CFDIAmbiente As CheckEdit
    Friend WithEvents CmbRegimenFiscal As TextEdit
    Friend WithEvents WpSymbolics As WizardPage
    Friend WithEvents eBookWizardPageFinishControl1 As eBookWizardPageFinishControl
    Friend WithEvents WpCFDI40 As WizardPage
    Friend WithEvents WpPAC As WizardPage
    Friend WithEvents WpDownload As WizardPage
    Friend WithEvents txtTotal As TextEdit
    Friend WithEvents txtUsed As TextEdit
    Friend WithEvents txtAvailable As TextEdit
    Friend WithEvents colFecMovimiento As DevExpress.XtraGrid.Columns.GridColumn

    Private Sub InitializeConfigurationPages()
        Me.WpGeneralConfig = New WizardPage With {.Name = "WpGeneralConfig", .Text = "Configuración general", .DescriptionText = "Versión del CFDI, ambiente y régimen fiscal del emisor."}
        Me.CmbCFDIVersion = New ComboBoxEdit With {.Name = "CmbCFDIVersion", .Location = New Point(160, 20), .Width = 200}
        Me.CFDIAmbiente = New CheckEdit With {.Name = "CFDIAmbiente", .Location = New Point(160, 50), .Width = 200}
        Me.CFDIAmbiente.Properties.Caption = "CFDI en producción"
        Me.CmbRegimenFiscal = New TextEdit With {.Name = "CmbRegimenFiscal", .Location = New Point(160, 80), .Width = 200}
        Me.WpGeneralConfig.Controls.AddRange(New Control() {Me.CmbCFDIVersion, Me.CFDIAmbiente, Me.CmbRegimenFiscal,
            New LabelControl With {.Text = "Versión del CFDI", .Location = New Point(20, 23)},
            New LabelControl With {.Text = "Régimen fiscal", .Location = New Point(20, 83)}})

        Me.WpSymbolics = New WizardPage With {.Name = "WpSymbolics", .Text = "Certificado de sello digital", .DescriptionText = "Archivos KEY y CER del CSD del emisor."}
        Me.eBookWizardPageFinishControl1 = New eBookWizardPageFinishControl With {.Name = "eBookWizardPageFinishControl1", .Dock = DockStyle.Fill}
        Me.WpSymbolics.Controls.Add(Me.eBookWizardPageFinishControl1)

        Me.WpCFDI40 = New WizardPage With {.Name = "WpCFDI40", .Text = "CFDI"}
        Me.WpPAC = New WizardPage With {.Name = "WpPAC", .Text = "Proveedor de timbrado"}

        Me.WpDownload = New WizardPage With {.Name = "WpDownload", .Text = "Folios", .DescriptionText = "Folios comprados, consumidos y disponibles."}
        Me.txtTotal = New TextEdit With {.Name = "txtTotal", .Location = New Point(20, 20), .Width = 120}
        Me.txtUsed = New TextEdit With {.Name = "txtUsed", .Location = New Point(160, 20), .Width = 120}
        Me.txtAvailable = New TextEdit With {.Name = "txtAvailable", .Location = New Point(300, 20), .Width = 120}
        Me.GridControl2 = New DevExpress.XtraGrid.GridControl With {.Name = "GridControl2", .Location = New Point(20, 60), .Size = New Size(600, 300)}
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView(Me.GridControl2)
        Me.colFecMovimiento = New DevExpress.XtraGrid.Columns.GridColumn With {.Name = "colFecMovimiento", .FieldName = "FecMovimiento", .Caption = "Fecha", .Visible = True}
        Me.GridView1.Columns.Add(Me.colFecMovimiento)
        Me.GridControl2.MainView = Me.GridView1
        Me.WpDownload.Controls.AddRange(New Control() {Me.txtTotal, Me.txtUsed, Me.txtAvailable, Me.GridControl2})

        Dim Order As BaseWizardPage() = {Me.xWizardPage1, Me.WizardPage1, Me.xWizardPage_02_Descripción, Me.WpGeneralConfig, Me.xWizardPage_03_Certificado, Me.WpSymbolics,
            Me.xWizardPage_06_Importar, Me.xWizardPage_05_Paginas, Me.xWizardPage_04_Serie, Me.WpCFDI40, Me.WpPAC, Me.WpDownload,
            Me.xWizardPage_08_Series, Me.xWizardPage_09_Empresas_Alternas, Me.xWizardPage_10_NuevaEmpresa, Me.xWizardPage_07_Final}
        For Each Page As BaseWizardPage In Order
            If Me.WizardExpedir.Pages.Contains(Page) Then Me.WizardExpedir.Pages.Remove(Page)
        Next
        Me.WizardExpedir.Pages.AddRange(Order)

        AddHandler Me.WizardPage1.PageValidating, AddressOf EmisorPage_PageValidating
        AddHandler Me.WpGeneralConfig.PageValidating, AddressOf CFDVersionPage_PageValidating
        AddHandler Me.WpGeneralConfig.PageValidating, AddressOf WizardPage2_PageValidating
        AddHandler Me.WpSymbolics.PageValidating, AddressOf WizardPage4_PageValidating
        AddHandler Me.xWizardPage_04_Serie.PageCommit, AddressOf ExecuteStep
        AddHandler Me.WizardExpedir.SelectedPageChanged, AddressOf WzConfiguration_SelectedPageChanged
        ' The certificates page shown after the CSD page lists the certificate just saved.
        AddHandler Me.WizardExpedir.SelectedPageChanged, Sub() If Me.WizardExpedir.SelectedPage Is Me.xWizardPage_06_Importar Then Me.xAgregarCertificados1.LoadCertificates()
        AddHandler Me.WizardExpedir.FinishClick, AddressOf ProcessEmisorData
        AddHandler Me.bxBtnAceptarCertificadoDigital.Click, AddressOf Page4Next_Click
        AddHandler Me.xBtnBuscarCSD.Click, AddressOf DeleteCertificate_Click
        AddHandler Me.xBtnEliminarFolio.Click, AddressOf btnAddSerie_Click
        AddHandler Me.SimpleButton1.Click, AddressOf eBookInfo_Click
        AddHandler Me.LinkLabel1.LinkClicked, AddressOf VideoTraining_LinkClicked
    End Sub

End Class
