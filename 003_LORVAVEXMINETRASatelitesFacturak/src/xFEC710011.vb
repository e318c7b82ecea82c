' Lists stored print templates in a grid, where the user can add rows, open a template in a report
' designer, or run it. LoadPrintTemplates fills the grid from CLS_PrintTemplateBAL. The grid's
' cell button looks up the focused row's template by name, then sends the "Empleado" type to a
' modal dialog and every other type to a non-modal designer. Saving in that designer writes the
' layout back as a "Factura" template and reloads the grid. The fields _Report, query and RepName
' are shared by every opened designer, so each save handler first resets them to the values
' captured when its designer opened.
Imports System.ComponentModel
Imports LORVAVEX.MINETRA.Core.DataAccess.Logic
Imports LORVAVEX.MINETRA.Satelites.Facturak.Logic
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports System.IO
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.Core.DataAccess.General
Imports LORVAVEX.MINETRA.Satelites.Facturak.General
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entities
Imports DevExpress.XtraEditors.Controls
Public Class xFEC710011

#Region "Declaraciones"

    Private _Report As xFERV00010
    ''' <summary>
    ''' Id of the template being opened or saved; the grid button, LoadReportFromDB and
    ''' SaveFromDesigner write it, and the save uses it as the record Id.
    ''' </summary>
    Private query As Integer
    Private RepName As String
    ''' <summary>
    ''' Holds the report type text, not a stream; the grid button branches on it.
    ''' </summary>
    Private RepoStream As String

#End Region

    Private Sub xFEC710011_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadPrintTemplates()
        ' The user name resource and the version string are joined with no separator.
        BarStaticItemUser.Caption = My.Resources.UserName & My.Application.Info.Version.ToString
        FormNameBarStaticItem.Caption = Me.Name
    End Sub

    Private Sub BarLargeButtonItemNewFact_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemNewFact.ItemClick, BarButtonItem1.ItemClick
        Try
            ' Starts the new-item row, the only row where ShowingEditor lets ReportName be edited.
            GridView1.AddNewRow()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error: {0}", ex.Message))
        End Try
    End Sub

    Private Sub BarLargeButtonItemReports_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemReports.ItemClick, BarLargeButtonItemRepVisor.ItemClick
        ' Both buttons dispose the form itself, closing it.
        Me.Dispose(True)
    End Sub

#Region "Methods"

    Private Sub _Report_SaveReportClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' _Report is the designer that raised the event, because SaveFromDesigner set it just
            ' before calling here.
            Dim Report As DevExpress.XtraReports.UI.XtraReport = _Report.XrDesignPanel1.Report
            Dim oStream As IO.MemoryStream
            oStream = New MemoryStream
            Report.SaveLayout(oStream)
            ' Rewinds after SaveLayout; without it ReadToEnd starts at the end and returns an
            ' empty layout.
            oStream.Position = 0
            Dim _streamReader As StreamReader
            _streamReader = New StreamReader(oStream)
            Try
                Dim _Stream As String = (_streamReader.ReadToEnd())
                ' New String(5) has upper bound 5, giving six timestamp parts for the
                ' PrintTemplateName format; they are not padded, so minute 5 yields "5", not "05".
                Dim arg As String() = New String(5) {}
                arg(0) = Now.Year.ToString
                arg(1) = Now.Month.ToString
                arg(2) = Now.Day.ToString
                arg(3) = Now.Hour.ToString
                arg(4) = Now.Minute.ToString
                arg(5) = Now.Second.ToString
                Dim PrintTemplateBAL As New CLS_PrintTemplateBAL
                Dim TemplateInfo As New CLS_PrintTemplateInfo
                With TemplateInfo
                    .Id = query
                    .Descripcion = RepName
                    .ReportName = String.Format(My.Resources.PrintTemplateName, arg)
                    ' Every save stores the type "Factura", whatever type was loaded.
                    .ReportType = "Factura"
                    .Report = _Stream
                End With
                PrintTemplateBAL.Save(TemplateInfo)
                ' Reloads the grid so the saved row appears.
                LoadPrintTemplates()
            Finally
                ' Disposing the reader also disposes the memory stream under it.
                _streamReader.Dispose()
            End Try
            ' Reached only when the save succeeds; on an exception the message is shown and the
            ' designer stays open.
            _Report.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub LoadPrintTemplates()
        Try
            Dim reportsTable As DataTable = New CLS_PrintTemplateBAL().GetPrintTemplatesTable()
            Dim reportsView As DataView = New DataView(reportsTable)
            GridControl1.DataSource = reportsView
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.ErrorFindingPrintTemplates, ex.Message))
        End Try
    End Sub

    Private Sub GridView1_ShowingEditor(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        If GridView1.FocusedColumn.FieldName = "ReportName" Then
            ' On an existing row, e.g. row handle 3, Cancel becomes True; on the new-item row it
            ' is False, so only new rows get a ReportName typed in.
            e.Cancel = (Not (GridView1.FocusedRowHandle = DevExpress.XtraGrid.GridControl.NewItemRowHandle))
        End If
    End Sub

    Private Sub RepositoryItemITemStatus_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemITemStatus.ButtonClick
        Try
            ' IIf evaluates both branches, so the cell is read twice; a DBNull Id becomes 0.
            query = CType(IIf(Not IsDBNull(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "Id")), GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "Id"), 0), Integer)
            RepName = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "ReportName").ToString
            RepoStream = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "ReportType").ToString
            Dim searchTemplate As New CLS_PrintTemplateInfo
            searchTemplate.Descripcion = RepName
            ' Searches by Descripcion set to the row's ReportName and uses the first match; with
            ' no match or a Nothing result, the search object itself is passed on, carrying only
            ' the name.
            Dim PrintTemplates As List(Of CLS_PrintTemplateInfo) = New CLS_PrintTemplateBAL().FindBy(searchTemplate)
            If Not PrintTemplates Is Nothing Then
                If PrintTemplates.Count > 0 Then
                    If RepoStream IsNot Nothing Then
                        ' Trim lets a padded "Empleado" value still take the run path.
                        If RepoStream.Trim = "Empleado" Then
                            RunReport(PrintTemplates(0))
                        Else
                            LoadReportFromDB(PrintTemplates(0))
                        End If
                    Else
                        LoadReportFromDB(PrintTemplates(0))
                    End If
                Else
                    If RepoStream IsNot Nothing Then
                        If RepoStream.Trim = "Empleado" Then
                            RunReport(searchTemplate)
                        Else
                            LoadReportFromDB(searchTemplate)
                        End If
                    Else
                        LoadReportFromDB(searchTemplate)
                    End If
                End If
            Else
                If RepoStream IsNot Nothing Then
                    If RepoStream.Trim = "Empleado" Then
                        RunReport(searchTemplate)
                    Else
                        LoadReportFromDB(searchTemplate)
                    End If
                Else
                    LoadReportFromDB(searchTemplate)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub LoadReportFromDB(ByVal pTemplate As CLS_PrintTemplateInfo)
        Try
            With Me.GridView1
                query = pTemplate.Id
                RepoStream = pTemplate.ReportType
                ' A DBNull Report cell becomes an empty string, which selects a fresh
                ' XtraReportFactura below instead of a stored layout.
                Dim _stream As String = CStr(IIf(Not IsDBNull(.GetRowCellValue(.FocusedRowHandle, "Report")), .GetRowCellValue(.FocusedRowHandle, "Report"), String.Empty))
                Dim xR As DevExpress.XtraReports.UI.XtraReport
                Dim vpath As String
                Dim TempFile As String
                ' The application's xFEC710010.repx is copied to the temp directory only if it
                ' exists and no temp copy exists yet, so an older temp copy is never refreshed;
                ' TempFile is used as the data path either way.
                vpath = IO.Path.Combine(gSystemConfig.ApplicationDirectory, "xFEC710010.repx")
                TempFile = IO.Path.Combine(gSystemConfig.TempDirectory, "xFEC710010.repx")
                If File.Exists(vpath) = True Then

                    If Not Directory.Exists(gSystemConfig.TempDirectory) Then
                        Directory.CreateDirectory(gSystemConfig.TempDirectory)
                        File.Copy(vpath, TempFile)
                    Else
                        If Not File.Exists(TempFile) Then
                            File.Copy(vpath, TempFile)
                        End If
                    End If
                End If
                ' A new designer is made for each opening; the three locals freeze this designer,
                ' Id and name for its save handler.
                _Report = New xFERV00010
                Dim designer As xFERV00010 = _Report
                Dim designerId As Integer = query
                Dim designerName As String = RepName

                If _stream IsNot Nothing AndAlso _stream <> String.Empty Then
                    ' The layout text comes from the focused row's ReportStream column; it is
                    ' written into memory, flushed and rewound so FromStream reads it from the
                    ' start.
                    Dim _string As String = (.GetRowCellValue(.FocusedRowHandle, "ReportStream").ToString)
                    Using _stringWriter As StreamWriter = New StreamWriter(New MemoryStream)
                        _stringWriter.Write(_string)
                        _stringWriter.Flush()
                        _stringWriter.BaseStream.Position = 0
                        xR = DevExpress.XtraReports.UI.XtraReport.FromStream(_stringWriter.BaseStream, True)
                    End Using
                    ' Points the report's XML data at the temp copy.
                    xR.XmlDataPath = TempFile
                    _Report.XrDesignPanel1.OpenReport(xR)
                    _Report.Show()
                    ' A handler is added per opening. It points the shared fields back at this
                    ' designer and its template before the save handler reads them.
                    AddHandler _Report.SaveReportClick, Sub(s, ev) SaveFromDesigner(designer, designerId, designerName, s, ev)
                Else
                    ' With no stored layout, a new XtraReportFactura is opened for design.
                    xR = New XtraReportFactura
                    xR.XmlDataPath = TempFile
                    _Report.XrDesignPanel1.OpenReport(xR)
                    _Report.Show()
                    AddHandler _Report.SaveReportClick, Sub(s, ev) SaveFromDesigner(designer, designerId, designerName, s, ev)
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    Private Sub SaveFromDesigner(ByVal designer As xFERV00010, ByVal id As Integer, ByVal name As String, ByVal sender As Object, ByVal e As EventArgs)
        ' Another designer opened later may have overwritten these shared fields, so they are
        ' restored before the save reads them.
        _Report = designer
        query = id
        RepName = name
        _Report_SaveReportClick(sender, e)
    End Sub

    Private Sub RunReport(ByVal pTemplate As CLS_PrintTemplateInfo)
        ' This local shadows the designer field, so an open designer is left untouched.
        Dim _Report As xFEC710111 = Nothing
        Try
            _Report = New xFEC710111(pTemplate)
            ' The grid reloads only when the dialog returns OK; the dialog is disposed in Finally
            ' on every path.
            If _Report.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                LoadPrintTemplates()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If _Report IsNot Nothing Then
                _Report.Dispose()
            End If
        End Try
    End Sub

#End Region

End Class
