''' <summary>
''' Runs a print template of the "Reporte de facturas" list (xFEC710011, templates typed "Empleado"): the template's
''' stored layout is shown in the report preview, and the dialog closes with OK when the preview is closed.
''' </summary>
Public Class xFEC710111
    Inherits System.Windows.Forms.Form

    Private ReadOnly Template As CLS_PrintTemplateInfo

    Public Sub New(ByVal pTemplate As CLS_PrintTemplateInfo)
        Template = pTemplate
        Me.Name = "xFEC710111"
        Me.Text = pTemplate.Descripcion
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Using Report As New DevExpress.XtraReports.UI.XtraReport With {.DisplayName = Template.Descripcion}
            If Template.Report IsNot Nothing Then Report.LoadLayout(New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(Template.Report)))
            DevExpress.XtraReports.UI.XtraReportPreviewExtensions.ShowPreviewDialog(Report)
        End Using
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
