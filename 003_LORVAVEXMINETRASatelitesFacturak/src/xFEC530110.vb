Imports System.IO
Imports DevExpress.XtraReports.UI

''' <summary>
''' Design of a document type's own print format (print formats xFEC530011 "Diseñar personalizados"): the type's
''' stored layout, or a new one, opens in the designer and is saved back to the type as its custom format.
''' </summary>
Public Class xFEC530110
    Inherits xFERV00010

    Private ReadOnly TipoComprobante As CLS_TipoComprobanteInfo

    Public Sub New(ByVal TipoComprobante As CLS_TipoComprobanteInfo)
        MyBase.New()
        Me.TipoComprobante = TipoComprobante
        Dim Report As XtraReport
        If TipoComprobante IsNot Nothing AndAlso TipoComprobante.Report IsNot Nothing AndAlso TipoComprobante.Report.Length > 0 Then
            Report = XtraReport.FromStream(New MemoryStream(System.Text.Encoding.UTF8.GetBytes(TipoComprobante.Report)), True)
        Else
            Report = New XtraReport()
        End If
        XrDesignPanel1.OpenReport(Report)
        If TipoComprobante IsNot Nothing Then Text = String.Format("Formato personalizado: {0}", TipoComprobante.Descripcion)
    End Sub

    Private Sub xFEC530110_SaveReportClick(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SaveReportClick
        Try
            Using Stream As New MemoryStream()
                XrDesignPanel1.Report.SaveLayout(Stream)
                Dim Info As New CLS_TipoComprobanteInfo With {.Id = TipoComprobante.Id, .ReportName = TipoComprobante.Descripcion, .ReportType = "Personalizado"}
                Call New CLS_TipoComprobanteBAL().SaveReportLayout(Info, System.Text.Encoding.UTF8.GetString(Stream.ToArray()))
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = DialogResult.None
        End Try
    End Sub

End Class
