<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValidationResultsXtraReport
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Required by the DevExpress Windows Form Designer. 
    'It can be modified using the DevExpress Report Designer.  
    'Do not modify it in the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand
        Me.XrLabel30 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrCheckBox84 = New DevExpress.XtraReports.UI.XRCheckBox
        Me.XrCheckBox85 = New DevExpress.XtraReports.UI.XRCheckBox
        Me.XrCheckBox89 = New DevExpress.XtraReports.UI.XRCheckBox
        Me.XrCheckBox90 = New DevExpress.XtraReports.UI.XRCheckBox
        Me.XrCheckBox91 = New DevExpress.XtraReports.UI.XRCheckBox
        Me.XrCheckBox92 = New DevExpress.XtraReports.UI.XRCheckBox
        Me.XrLabel31 = New DevExpress.XtraReports.UI.XRLabel
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand
        Me.PageFooter = New DevExpress.XtraReports.UI.PageFooterBand
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.XrLabel14 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel50 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel49 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel48 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel47 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel12 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel13 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel51 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel52 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel53 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrLabel54 = New DevExpress.XtraReports.UI.XRLabel
        Me.XrCheckBox2 = New DevExpress.XtraReports.UI.XRCheckBox
        Me.XrCheckBox1 = New DevExpress.XtraReports.UI.XRCheckBox
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel30, Me.XrCheckBox84, Me.XrCheckBox85, Me.XrCheckBox89, Me.XrCheckBox90, Me.XrCheckBox91, Me.XrCheckBox92, Me.XrLabel31, Me.XrCheckBox2, Me.XrCheckBox1})
        Me.Detail.Height = 25
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'XrLabel30
        '
        Me.XrLabel30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrLabel30.Location = New System.Drawing.Point(8, 0)
        Me.XrLabel30.Name = "XrLabel30"
        Me.XrLabel30.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel30.Size = New System.Drawing.Size(225, 25)
        Me.XrLabel30.StylePriority.UseFont = False
        Me.XrLabel30.Text = "XrLabel30"
        Me.XrLabel30.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ValidateCFDs.FileName", "")})
        '
        'XrCheckBox84
        '
        Me.XrCheckBox84.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrCheckBox84.Location = New System.Drawing.Point(257, 0)
        Me.XrCheckBox84.Name = "XrCheckBox84"
        Me.XrCheckBox84.Size = New System.Drawing.Size(25, 25)
        Me.XrCheckBox84.StylePriority.UseFont = False
        Me.XrCheckBox84.StylePriority.UseTextAlignment = False
        Me.XrCheckBox84.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrCheckBox84.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Checked", Nothing, "ValidateCFDs.ApellidoPaterno", "")})
        '
        'XrCheckBox85
        '
        Me.XrCheckBox85.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrCheckBox85.Location = New System.Drawing.Point(316, 0)
        Me.XrCheckBox85.Name = "XrCheckBox85"
        Me.XrCheckBox85.Size = New System.Drawing.Size(25, 25)
        Me.XrCheckBox85.StylePriority.UseFont = False
        Me.XrCheckBox85.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Checked", Nothing, "ValidateCFDs.ApellidoPaternoSIsManual", "")})
        '
        'XrCheckBox89
        '
        Me.XrCheckBox89.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrCheckBox89.Location = New System.Drawing.Point(374, 0)
        Me.XrCheckBox89.Name = "XrCheckBox89"
        Me.XrCheckBox89.Size = New System.Drawing.Size(25, 25)
        Me.XrCheckBox89.StylePriority.UseFont = False
        Me.XrCheckBox89.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Checked", Nothing, "ValidateCFDs.ApellidoMaterno", "")})
        '
        'XrCheckBox90
        '
        Me.XrCheckBox90.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrCheckBox90.Location = New System.Drawing.Point(434, 0)
        Me.XrCheckBox90.Name = "XrCheckBox90"
        Me.XrCheckBox90.Size = New System.Drawing.Size(33, 25)
        Me.XrCheckBox90.StylePriority.UseFont = False
        Me.XrCheckBox90.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Checked", Nothing, "ValidateCFDs.Calle", "")})
        '
        'XrCheckBox91
        '
        Me.XrCheckBox91.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrCheckBox91.Location = New System.Drawing.Point(492, 0)
        Me.XrCheckBox91.Name = "XrCheckBox91"
        Me.XrCheckBox91.Size = New System.Drawing.Size(25, 25)
        Me.XrCheckBox91.StylePriority.UseFont = False
        Me.XrCheckBox91.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Checked", Nothing, "ValidateCFDs.NoExterior", "")})
        '
        'XrCheckBox92
        '
        Me.XrCheckBox92.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrCheckBox92.Location = New System.Drawing.Point(553, 0)
        Me.XrCheckBox92.Name = "XrCheckBox92"
        Me.XrCheckBox92.Size = New System.Drawing.Size(25, 25)
        Me.XrCheckBox92.StylePriority.UseFont = False
        Me.XrCheckBox92.StylePriority.UseTextAlignment = False
        Me.XrCheckBox92.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.XrCheckBox92.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Checked", Nothing, "ValidateCFDs.NoInterior", "")})
        '
        'XrLabel31
        '
        Me.XrLabel31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrLabel31.Location = New System.Drawing.Point(646, 0)
        Me.XrLabel31.Name = "XrLabel31"
        Me.XrLabel31.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel31.Size = New System.Drawing.Size(288, 25)
        Me.XrLabel31.StylePriority.UseFont = False
        Me.XrLabel31.Text = "XrLabel31"
        Me.XrLabel31.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "ValidateCFDs.Direccion", "")})
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel14, Me.XrLabel50, Me.XrLabel49, Me.XrLabel48, Me.XrLabel47, Me.XrLabel12, Me.XrLabel13, Me.XrLabel51, Me.XrLabel52, Me.XrLabel53, Me.XrLabel54})
        Me.PageHeader.Height = 93
        Me.PageHeader.Name = "PageHeader"
        Me.PageHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.PageHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'PageFooter
        '
        Me.PageFooter.Height = 30
        Me.PageFooter.Name = "PageFooter"
        Me.PageFooter.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.PageFooter.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(dsPredefinedTables.ValidateCFDsDataTable)
        '
        'XrLabel14
        '
        Me.XrLabel14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrLabel14.ForeColor = System.Drawing.Color.Navy
        Me.XrLabel14.Location = New System.Drawing.Point(100, 17)
        Me.XrLabel14.Name = "XrLabel14"
        Me.XrLabel14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel14.Size = New System.Drawing.Size(800, 25)
        Me.XrLabel14.StylePriority.UseFont = False
        Me.XrLabel14.StylePriority.UseForeColor = False
        Me.XrLabel14.StylePriority.UseTextAlignment = False
        Me.XrLabel14.Text = "Resultados de las validaciones con análisis forense automatizado"
        Me.XrLabel14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel50
        '
        Me.XrLabel50.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XrLabel50.Location = New System.Drawing.Point(8, 75)
        Me.XrLabel50.Name = "XrLabel50"
        Me.XrLabel50.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel50.Size = New System.Drawing.Size(225, 17)
        Me.XrLabel50.StylePriority.UseFont = False
        Me.XrLabel50.Text = "Nombre de archivo Validado"
        '
        'XrLabel49
        '
        Me.XrLabel49.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.XrLabel49.Location = New System.Drawing.Point(234, 75)
        Me.XrLabel49.Name = "XrLabel49"
        Me.XrLabel49.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel49.Size = New System.Drawing.Size(58, 17)
        Me.XrLabel49.StylePriority.UseFont = False
        Me.XrLabel49.StylePriority.UseTextAlignment = False
        Me.XrLabel49.Text = "Nombre"
        Me.XrLabel49.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel48
        '
        Me.XrLabel48.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.XrLabel48.Location = New System.Drawing.Point(293, 75)
        Me.XrLabel48.Name = "XrLabel48"
        Me.XrLabel48.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel48.Size = New System.Drawing.Size(58, 17)
        Me.XrLabel48.StylePriority.UseFont = False
        Me.XrLabel48.StylePriority.UseTextAlignment = False
        Me.XrLabel48.Text = "APaterno"
        Me.XrLabel48.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel47
        '
        Me.XrLabel47.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.XrLabel47.Location = New System.Drawing.Point(352, 75)
        Me.XrLabel47.Name = "XrLabel47"
        Me.XrLabel47.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel47.Size = New System.Drawing.Size(58, 17)
        Me.XrLabel47.StylePriority.UseFont = False
        Me.XrLabel47.StylePriority.UseTextAlignment = False
        Me.XrLabel47.Text = "AMaterno"
        Me.XrLabel47.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel12
        '
        Me.XrLabel12.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.XrLabel12.Location = New System.Drawing.Point(411, 75)
        Me.XrLabel12.Name = "XrLabel12"
        Me.XrLabel12.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel12.Size = New System.Drawing.Size(58, 17)
        Me.XrLabel12.StylePriority.UseFont = False
        Me.XrLabel12.StylePriority.UseTextAlignment = False
        Me.XrLabel12.Text = "Calle"
        Me.XrLabel12.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel13
        '
        Me.XrLabel13.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.XrLabel13.Location = New System.Drawing.Point(470, 75)
        Me.XrLabel13.Name = "XrLabel13"
        Me.XrLabel13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel13.Size = New System.Drawing.Size(58, 17)
        Me.XrLabel13.StylePriority.UseFont = False
        Me.XrLabel13.StylePriority.UseTextAlignment = False
        Me.XrLabel13.Text = "NoExterior"
        Me.XrLabel13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel51
        '
        Me.XrLabel51.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.XrLabel51.Location = New System.Drawing.Point(529, 75)
        Me.XrLabel51.Name = "XrLabel51"
        Me.XrLabel51.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel51.Size = New System.Drawing.Size(58, 17)
        Me.XrLabel51.StylePriority.UseFont = False
        Me.XrLabel51.StylePriority.UseTextAlignment = False
        Me.XrLabel51.Text = "NoInterior"
        Me.XrLabel51.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel52
        '
        Me.XrLabel52.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.XrLabel52.Location = New System.Drawing.Point(588, 75)
        Me.XrLabel52.Name = "XrLabel52"
        Me.XrLabel52.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel52.Size = New System.Drawing.Size(58, 17)
        Me.XrLabel52.StylePriority.UseFont = False
        Me.XrLabel52.StylePriority.UseTextAlignment = False
        Me.XrLabel52.Text = "Calle"
        Me.XrLabel52.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel53
        '
        Me.XrLabel53.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.XrLabel53.Location = New System.Drawing.Point(941, 75)
        Me.XrLabel53.Name = "XrLabel53"
        Me.XrLabel53.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel53.Size = New System.Drawing.Size(58, 17)
        Me.XrLabel53.StylePriority.UseFont = False
        Me.XrLabel53.StylePriority.UseTextAlignment = False
        Me.XrLabel53.Text = "EFirma"
        Me.XrLabel53.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel54
        '
        Me.XrLabel54.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.XrLabel54.Location = New System.Drawing.Point(647, 75)
        Me.XrLabel54.Name = "XrLabel54"
        Me.XrLabel54.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 96.0!)
        Me.XrLabel54.Size = New System.Drawing.Size(286, 17)
        Me.XrLabel54.StylePriority.UseFont = False
        Me.XrLabel54.Text = "Dirección"
        '
        'XrCheckBox2
        '
        Me.XrCheckBox2.Location = New System.Drawing.Point(612, 0)
        Me.XrCheckBox2.Name = "XrCheckBox2"
        Me.XrCheckBox2.Size = New System.Drawing.Size(29, 25)
        Me.XrCheckBox2.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Checked", Nothing, "ValidateCFDs.Noexterior", "")})
        '
        'XrCheckBox1
        '
        Me.XrCheckBox1.Location = New System.Drawing.Point(964, 0)
        Me.XrCheckBox1.Name = "XrCheckBox1"
        Me.XrCheckBox1.Size = New System.Drawing.Size(25, 25)
        Me.XrCheckBox1.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Checked", Nothing, "ValidateCFDs.EFirma", "")})
        '
        'ValidationResultsXtraReport
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.PageHeader, Me.PageFooter})
        Me.DataSource = Me.BindingSource1
        Me.Landscape = True
        Me.Margins = New System.Drawing.Printing.Margins(50, 50, 50, 50)
        Me.PageHeight = 850
        Me.PageWidth = 1100
        Me.Version = "10.1"
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents PageFooter As DevExpress.XtraReports.UI.PageFooterBand
    Friend WithEvents XrLabel30 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrCheckBox84 As DevExpress.XtraReports.UI.XRCheckBox
    Friend WithEvents XrCheckBox85 As DevExpress.XtraReports.UI.XRCheckBox
    Friend WithEvents XrCheckBox89 As DevExpress.XtraReports.UI.XRCheckBox
    Friend WithEvents XrCheckBox90 As DevExpress.XtraReports.UI.XRCheckBox
    Friend WithEvents XrCheckBox91 As DevExpress.XtraReports.UI.XRCheckBox
    Friend WithEvents XrCheckBox92 As DevExpress.XtraReports.UI.XRCheckBox
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents XrCheckBox1 As DevExpress.XtraReports.UI.XRCheckBox
    Friend WithEvents XrCheckBox2 As DevExpress.XtraReports.UI.XRCheckBox
    Friend WithEvents XrLabel31 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel14 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel50 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel49 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel48 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel47 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel12 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel13 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel51 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel52 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel53 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel54 As DevExpress.XtraReports.UI.XRLabel
End Class
