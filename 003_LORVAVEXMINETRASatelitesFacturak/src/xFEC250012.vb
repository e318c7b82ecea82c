' Lists the column names of an invoice report data set so they can be copied. On load, the series
' are read; if any exist, a report data set is built from a new CLS_ComprobanteInfo and the first
' series. Each column of its DataTable1 and Totales tables is then added to DBList as
' Table.Column. Double-clicking DBList copies the selected value to the clipboard.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports DevExpress.XtraEditors

Public Class xFEC250012
    Inherits LORVAVEX.MINETRA.WinForms.MinetraBaseXtraForm1

    ''' <summary>
    ''' Gets / Sets el nombre del formulario utilizado en la barra de herramientas
    ''' </summary>
    ''' <value>Cadena de texto</value>
    ''' <returns>Cadena de texto</returns>
    Public Property FormName() As String
        Get
            ' The form name lives only in the toolbar caption, so reading and writing it both go
            ' through FormNameBarStaticItem.
            Return FormNameBarStaticItem.Caption
        End Get
        Set(ByVal Value As String)
            FormNameBarStaticItem.Caption = Value
        End Set
    End Property

    Private Sub FillSeriesCombo(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim Series As List(Of CLS_SerieInfo) = (New CLS_SerieBAL()).GetSeries()
            ' With no series the data set is not built, so DBList stays empty and the user is
            ' warned instead.
            If Not Series Is Nothing AndAlso Series.Count > 0 Then
                Dim ComprobanteBAL As New CLS_ComprobanteBAL()
                Dim ComprobanteInfo As New CLS_ComprobanteInfo
                ' Only the columns of the result are read, not its rows.
                Dim DsFactura As DataSet = ComprobanteBAL.GetReportDataSource(ComprobanteInfo, Series(0))
                If Not DsFactura Is Nothing Then
                    If DsFactura.Tables.Count > 0 Then
                        Dim DtFactura As DataTable = DsFactura.Tables("DataTable1")
                        Dim strName As String

                        For Each Col As DataColumn In DtFactura.Columns
                            strName = String.Format("{0}.{1}", DtFactura.TableName, Col.ColumnName)
                            DBList.Items.Add(strName)
                        Next Col

                        DtFactura = DsFactura.Tables("Totales")

                        For Each Col As DataColumn In DtFactura.Columns
                            ' Here the prefix is written literally, so a column Total becomes
                            ' Totales.Total.
                            strName = String.Format("{0}.{1}", "Totales", Col.ColumnName)
                            DBList.Items.Add(strName)
                        Next Col
                    End If
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("No se tienen Series definidas, se requiere tener las Series definidas para utilizar esta Forma", "Consignar eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' The error is caught, so the form still opens, keeping any items already added.
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub SetCopy(sender As Object, e As EventArgs) Handles DBList.DoubleClick
        ' With nothing selected the clipboard is left unchanged.
        If DBList.SelectedValue IsNot Nothing Then
            Clipboard.SetText(DBList.SelectedValue.ToString())
        End If
    End Sub
End Class
