' Lists document types with their stored report layouts in a grid, and opens a layout editor for
' the focused row. LoadDriveList binds the grid to a DataView over the table from
' CLS_TipoComprobanteBAL, and it runs again after edits. The design button sends rows whose
' ReportType is "Personalizado" to a modal xFEC530110 dialog and all others to a non-modal
' xFERV00010 designer window. For the designer, DisenarXtraReports loads the saved layout or a new
' XtraReportFactura. Its SaveReportClick handler calls Save_Click, which relies on the
' xFERV00010Open and idTipoComprobante fields holding the matching window and row Id.
Imports System.IO
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Public Class xFEC530011
    ''' <summary>
    ''' Designer window and row Id read by Save_Click; each design request overwrites them, so the
    ''' save handlers put their own values back before calling it.
    ''' </summary>
    Private xFERV00010Open As xFERV00010
    Private idTipoComprobante As Integer
    Private TipoComprobante As String
    Private ReportType As String
    Public Sub New()
        MyBase.New()
        'Esta llamada es exigida por el diseñador de Windows Forms.
        InitializeComponent()
    End Sub
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Shows the form's Name in the bar item.
            CType(FormNameBarStaticItem, DevExpress.XtraBars.BarItem).Caption = Me.Name

            GridView1.ShowFindPanel()

            LoadDriveList()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar formulario: {0}", ex.Message))
        End Try
    End Sub
    Private Sub BarButtonItemNew_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Using xDialog As New xFEC530120
            xDialog.ShowDialog()
        End Using
    End Sub
    Private Sub BarButtonItemModify_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        Using xDialog As New xFEC530130
            If xDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                LoadDriveList()
            End If
            LoadDriveList()
        End Using
    End Sub
    Private Sub RepositoryItemButtonEditDesign_Click(sender As System.Object, e As System.EventArgs) Handles RepositoryItemButtonEditDesign.Click
        Try
            Dim gridView As GridView = Me.GridView1

            ' CInt throws on a DBNull or missing Id, and the Catch below shows that message
            ' instead of opening anything.
            idTipoComprobante = CInt(gridView.GetRowCellValue(gridView.FocusedRowHandle, "Id"))
            ReportType = gridView.GetRowCellValue(gridView.FocusedRowHandle, "ReportType").ToString
            Dim _CLS_TipoComprobanteInfo As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(idTipoComprobante)
            ' The grid's ReportType replaces the looked-up value before the info is passed on.
            _CLS_TipoComprobanteInfo.ReportType = ReportType
            ' The comparison is case-sensitive after trimming, so "Personalizado " goes to the
            ' custom dialog while "personalizado" falls to the XtraReports designer.
            If (ReportType IsNot Nothing AndAlso ReportType.Trim = "Personalizado") Then
                DisenarPersonalizados(_CLS_TipoComprobanteInfo)
            Else
                DisenarXtraReports(_CLS_TipoComprobanteInfo)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & String.Empty)
        End Try
    End Sub
    Private Sub BarButtonItem3_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        GridView1.ShowPrintPreview()
    End Sub
    Private Sub BarButtonItem4_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        Dim fileName As String = CLS_Excel.ExportAndOpenExcelFile(GridView1)
    End Sub
    Private Sub BarButtonItem5_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        GridView1.ShowFindPanel()
    End Sub
    Private Sub LoadDriveList()
        Try
            ' DisenarXtraReports casts DataSource back to DataView to reach the underlying table,
            ' so binding anything else here would make that cast fail.
            Dim _ListaReportes As DataTable = New CLS_TipoComprobanteBAL().GetTiposComprobanteWithReportTable()
            Dim vista As DataView = New DataView(_ListaReportes)
            GridControl1.DataSource = vista
        Catch ex As Exception
            MessageBox.Show(ex.Message & String.Empty)
        End Try
    End Sub
    Private Sub Save_Click(sender As Object, e As EventArgs)
        Try
            Dim report As XtraReport = xFERV00010Open.XrDesignPanel1.Report
            ' SaveLayout writes the layout into memory, and the stream is rewound so ReadToEnd
            ' starts from the first byte instead of returning nothing.
            Dim str As MemoryStream = New MemoryStream()
            report.SaveLayout(str)
            str.Position = 0
            Using streamReader As StreamReader = New StreamReader(str)
                Dim xml As String = streamReader.ReadToEnd
                ' Guardar archivo
                Dim xreportName As String() = {Now.Year.ToString, Now.Month.ToString, Now.Day.ToString, Now.Hour.ToString, Now.Minute.ToString, Now.Second.ToString}
                Dim _CLS_TipoComprobanteInfoNew As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteInfo()
                With _CLS_TipoComprobanteInfoNew
                    .Id = idTipoComprobante
                    ' The parts are not zero-padded, so a month of 3 followed by a day of 5 yields
                    ' "35" in the name.
                    .ReportName = String.Format("Reporte-{0}{1}{2}-{3}{4}{5}", xreportName)
                    .ReportType = "Por Omisión"
                End With
                ' Saves under the Id of the row this designer was opened for, not the row
                ' focused now.
                Call New CLS_TipoComprobanteBAL().SaveReportLayout(_CLS_TipoComprobanteInfoNew, xml)
                ' Rebinding after the save means the next design request reads fresh grid data.
                LoadDriveList()
            End Using
            ' Disposing the designer closes its window after a successful save; on an exception it
            ' stays open because the Catch skips this line.
            xFERV00010Open.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message & String.Empty)
        End Try
    End Sub
    Private Sub DisenarXtraReports(ByVal _CLS_TipoComprobanteInfo As CLS_TipoComprobanteInfo)
        Try

            Dim gridView As GridView = Me.GridView1

            idTipoComprobante = CInt(gridView.GetRowCellValue(gridView.FocusedRowHandle, "Id"))
            ReportType = (gridView.GetRowCellValue(gridView.FocusedRowHandle, "ReportType")).ToString

            ' A DBNull cell becomes an empty string, which makes the check below choose a new
            ' XtraReportFactura.
            Dim layoutString As String = CStr(IIf(IsDBNull(gridView.GetRowCellValue(gridView.FocusedRowHandle, "ReportFileBinary")) = False, gridView.GetRowCellValue(gridView.FocusedRowHandle, "ReportFileBinary"), String.Empty))

            Dim DirectorioReports As String = IO.Path.Combine(gSystemConfig.ApplicationDirectory, "FacturaXtra.xml")
            Dim DirectorioTemp As String = IO.Path.Combine(gSystemConfig.TempDirectory, "FacturaXtra.xml")

            'Si no existe el archivo se crea

            If IO.File.Exists(DirectorioReports) = False Then

                ' A missing FacturaXtra.xml in the application directory is written from
                ' MOD_Constantes.FacturaXtraXml before anything is copied.
                CLS_FileAccess.WriteTextFile(DirectorioReports, MOD_Constantes.FacturaXtraXml())

            End If
            If IO.File.Exists(DirectorioReports) Then

                ' The temp copy is made only when it is absent; an existing one is kept as is,
                ' even if the application-directory file has changed since.
                If IO.Directory.Exists(gSystemConfig.TempDirectory) = False Then
                    IO.Directory.CreateDirectory(gSystemConfig.TempDirectory)
                    IO.File.Copy(DirectorioReports, DirectorioTemp)
                Else
                    If IO.File.Exists(DirectorioTemp) = False Then
                        IO.File.Copy(DirectorioReports, DirectorioTemp)
                    End If
                End If
            End If

            ' Each call creates a new window; designer and designerId are locals captured by the
            ' handlers below, unlike the fields, which a later call overwrites.
            xFERV00010Open = New xFERV00010()
            Dim designer As xFERV00010 = xFERV00010Open
            Dim designerId As Integer = idTipoComprobante

            Dim xrSavedLayout As XtraReport
            Dim tbl As System.Data.DataView = CType(Me.GridView1.DataSource, System.Data.DataView)
            Dim tab As DataTable = tbl.Table

            Dim dc As DataColumn = tab.Columns.Item("ReportFileBinary")
            Dim xmlData As String = (gridView.GetRowCellValue(gridView.FocusedRowHandle, dc.ColumnName)).ToString

            ' Both checks read the same cell, so a layout is loaded only when that cell holds
            ' non-empty text.
            If layoutString IsNot Nothing AndAlso layoutString <> String.Empty AndAlso String.IsNullOrEmpty(xmlData) = False Then
                ' The text is written with the StreamWriter's default UTF-8 encoding and the
                ' stream is rewound so FromStream reads from the start; the report is built before
                ' the Using block closes the stream.
                Using sr As StreamWriter = New StreamWriter(New MemoryStream())
                    sr.Write(xmlData)
                    sr.Flush()
                    sr.BaseStream.Position = 0
                    xrSavedLayout = XtraReport.FromStream(sr.BaseStream, True)
                End Using

                ' The layout's XML data source points at the temp copy prepared above, not at the
                ' application-directory file.
                xrSavedLayout.XmlDataPath = DirectorioTemp
                xFERV00010Open.XrDesignPanel1.OpenReport(xrSavedLayout)
                xFERV00010Open.Show()
                ' Putting the captured window and Id back into the fields makes Save_Click save
                ' this designer's report under this row, even if another designer was opened
                ' afterwards.
                AddHandler designer.SaveReportClick, Sub()
                                                         xFERV00010Open = designer
                                                         idTipoComprobante = designerId
                                                         Save_Click(designer, EventArgs.Empty)
                                                     End Sub
            Else

                ' With no stored layout, a fresh XtraReportFactura gets the same data path and
                ' save handler as a loaded one.
                xrSavedLayout = New XtraReportFactura()
                xrSavedLayout.XmlDataPath = DirectorioTemp
                xFERV00010Open.XrDesignPanel1.OpenReport(xrSavedLayout)
                xFERV00010Open.Show()
                AddHandler designer.SaveReportClick, Sub()
                                                         xFERV00010Open = designer
                                                         idTipoComprobante = designerId
                                                         Save_Click(designer, EventArgs.Empty)
                                                     End Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & String.Empty)
        End Try
    End Sub
    Private Sub DisenarPersonalizados(ByVal _CLS_TipoComprobanteInfo As CLS_TipoComprobanteInfo)
        Dim xFEC530110Custom As xFEC530110 = Nothing
        Try
            xFEC530110Custom = New xFEC530110(_CLS_TipoComprobanteInfo)
            ' Passing Me as owner keeps the dialog over this form; the grid reloads only when the
            ' dialog returns OK.
            If xFEC530110Custom.ShowDialog(Me) = DialogResult.OK Then
                LoadDriveList()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & String.Empty)
        Finally
            ' The Finally disposes the dialog whether it closed normally or an exception was
            ' caught.
            If xFEC530110Custom IsNot Nothing Then
                xFEC530110Custom.Dispose()
            End If
        End Try
    End Sub
End Class
