' Part of a ribbon form whose constructor builds its designer controls and configuration pages,
' and which can instead show a DataTable in a grid that replaces the WizardExpedir wizard.
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

Partial Public Class xFEC790010
    Inherits eBookGeneralRibbonForm

    Private eBOOKTipoComprobante As CLS_TipoComprobanteBAL
    Private eBOOKGeneralConfig As CLS_GeneralConfigInfo
    Private eBOOKGeneralConfigBAL As CLS_GeneralConfigBAL
    Dim oDT As DataTable

#Region " Variables "

    Dim flgTimbrado As Boolean = False
    Dim flgTipoComprobanteCargado As Boolean = False

    Dim xCLS_Serie As CLS_SerieInfo
    Dim flgNuevaSerie As Boolean

#End Region

    Public Sub New()
        InitializeComponent()
        InitializeConfigurationPages()
    End Sub

    ''' <summary>
    ''' Shows a table (ValidaNET's parameters in use) in a grid in place of the assistant's pages.
    ''' </summary>
    Public Sub SetDataSource(ByVal dt As DataTable)
        ' Fill docking makes the grid take the whole of ClientPanel, and binding the table
        ' directly gives the grid the table's columns.
        Dim Grid As New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill, .DataSource = dt}
        ' The wizard is hidden rather than removed, so it stays on the form.
        Me.WizardExpedir.Visible = False
        Me.ClientPanel.Controls.Add(Grid)
    End Sub

End Class
