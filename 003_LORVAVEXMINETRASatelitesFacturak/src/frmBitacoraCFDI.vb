' Shows CFDI log records for a chosen date range in a grid and saves that grid to an Excel file.
' btnConsultar_Click copies the two date editors into fechaInicio and fechaFinal, checks their
' order and binds the rows returned by objBll to GridControl1. Export builds its suggested file
' name from those same fields rather than the editors, so the name matches the range of the last
' query. The two EditValueChanged handlers keep the editors in order by moving the other date
' along.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.Tools
Imports LORVAVEX.MINETRA.Core
Imports LORVAVEX.MINETRA.Core.Tools
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Clientes.ValroNor
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Public Class frmBitacoraCFDI
    ''' <summary>
    ''' Declared without a type, so calls on objBll are resolved at run time.
    ''' </summary>
    Private objBll = New CLS_Bitacora_CFDI_BAL
    Private base = New CLS_BookDataset("Bitácora CFDI", String.Empty)
    ''' <summary>
    ''' Set only by btnConsultar_Click. Export reaches them only once a query has filled the grid.
    ''' </summary>
    Private fechaInicio As Date
    Private fechaFinal As Date

    Private Sub frmBitacoraCFDI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.FormNameBarStaticItem.Caption = Me.Name
            ' Both editors start on today, giving a one-day range.
            dtInicio.DateTime = Now.Date
            dtFinal.DateTime = Now.Date
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar formulario {0}", ex.Message), "MINETRA", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub btnConsultar_Click(sender As Object, e As EventArgs) Handles btnConsultar.Click
        Try
            ' .Date drops the time of day, so the comparison and the query work on whole days.
            fechaInicio = dtInicio.DateTime.Date
            fechaFinal = dtFinal.DateTime.Date

            ' Equal dates pass and mean a single day.
            If fechaFinal < fechaInicio Then
                MessageBox.Show("El rango de fechas es incorrecto", "MINETRA", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            GridControl1.DataSource = objBll.ConsultarBitacora_CFDI(fechaInicio, fechaFinal)
            ' An empty result still leaves the grid bound and its columns fitted.
            If GridView1.RowCount <= 0 Then
                MessageBox.Show("No existen datos para la petción", "MINETRA", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            GridView1.BestFitColumns()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al consultar: {0}", ex.Message), "MINETRA", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub btnExportarEXCEL_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportarEXCEL.ItemClick
        Try
            ' Blocks export when no query has run or the last one returned no rows.
            If GridView1.RowCount > 0 Then
                Dim ofd As New SaveFileDialog
                ofd.Filter = "Archivos de Excel (xls)|*.xls"
                ' If both dates fall on the same day, the name holds one date; otherwise it holds
                ' start-end. Slashes from the short date are stripped, so the digits run together.
                If fechaInicio.ToString("dd/MM/yyyy") = fechaFinal.ToString("dd/MM/yyyy") Then
                    ofd.FileName = String.Format("{0}_Bitácora_CFDI.xls", fechaInicio.ToShortDateString.Replace("/", String.Empty))
                Else
                    ofd.FileName = String.Format("{0}-{1}_Bitácora_CFDI.xls",
                                                 fechaInicio.ToShortDateString.Replace("/", String.Empty),
                                                 fechaFinal.ToShortDateString.Replace("/", String.Empty))
                End If
                If ofd.ShowDialog = DialogResult.OK Then
                    Dim options As XlsExportOptions = New XlsExportOptions()
                    ' Cells are written as their displayed text rather than as typed values.
                    options.TextExportMode = TextExportMode.Text
                    Me.GridControl1.ExportToXls(ofd.FileName, options)
                End If
            Else
                MessageBox.Show("No existe información para la petición", "MINETRA", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al exportar: {0}", ex.Message), "MINETRA", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub dtInicio_EditValueChanged(sender As Object, e As EventArgs) Handles dtInicio.EditValueChanged
        Dim edit As DevExpress.XtraEditors.DateEdit = TryCast(sender, DevExpress.XtraEditors.DateEdit)
        ' A start later than the end drags the end forward. Setting dtFinal raises its own
        ' handler, which then finds nothing to change.
        If edit IsNot Nothing AndAlso edit.DateTime > dtFinal.DateTime Then
            dtFinal.DateTime = edit.DateTime
        End If
    End Sub

    Private Sub dtFinal_EditValueChanged(sender As Object, e As EventArgs) Handles dtFinal.EditValueChanged
        Dim edit As DevExpress.XtraEditors.DateEdit = TryCast(sender, DevExpress.XtraEditors.DateEdit)
        ' An end earlier than the start pulls the start back, mirroring the handler above.
        If edit IsNot Nothing AndAlso edit.DateTime < dtInicio.DateTime Then
            dtInicio.DateTime = edit.DateTime
        End If
    End Sub
End Class
