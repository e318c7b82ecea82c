' Refreshes print-template report layouts from the Facturak web service for request rows picked in
' a grid. On first activation, LoadEvent loads the request table and writes into each row a status
' fetched from the service. It also binds two small lookup tables to grid editors, and only then
' is the check-mark selection built over GridViewRequest. The update button checks that no checked
' row has status 0. It then fetches each checked row's layout from the service and passes it to
' SaveFile, which stores it as a file attachment and points the matching template at the new file
' name.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraVerticalGrid.Rows
Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Wizards
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Grids
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Runtime.CompilerServices
Imports LORVAVEX.MINETRA.Satelites.Facturak.FacturakService
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Public Class xFEC530130
    Inherits eBookGeneralRibbonForm
    ''' <summary>
    ''' Set in the Activated handler after the first load; ActualizaGrid_ItemClick and
    ''' isValidSelection both assume it is already set.
    ''' </summary>
    Private RequestCheckMarks As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection


    Public Sub New()
        MyBase.New()
        ' Esta llamada es exigida por el Diseñador
        InitializeComponent()

        ' Inicializar aquí cualquier dato al agregarlo después de la llamada InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs the initial load once: bStart is cleared first so later activations skip it, and
    ''' bEnableEvents is held False during the load and restored in Finally.
    ''' </summary>
    Private Sub xFEC530130_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If Me.bStart Then
            Me.bStart = False
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Me.FormNameBarStaticItem.Caption = MyBase.Name
                Try
                    ' LoadEvent catches its own errors, so this Catch mostly sees failures from
                    ' building the check-mark selection.
                    Me.LoadEvent()
                    ' Built after the grid is bound, so it attaches to the loaded view.
                    Me.RequestCheckMarks = New LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection(Me.GridViewRequest)
                Catch ex As Exception
                    MessageBox.Show(String.Format("Error al cargar el formulario: {0}", ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid and statuses from the service; the existing check-mark selection object is
    ''' reused, not rebuilt.
    ''' </summary>
    Private Sub btnPayComplement_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnCrTpType.ItemClick
        Try
            Me.LoadEvent()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar el Popup de Búsqueda: {0}", ex.Message))
        Finally
            Me.SetProgramMessage(String.Empty)
        End Try
    End Sub

    Private Sub ActualizaGrid_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ActualizaGrid.ItemClick
        Try
            ' isValidSelection shows its own message and returns False when any checked row has
            ' status 0, so nothing is sent in that case.
            If isValidSelection() Then
                Dim svc As New CLS_FacturakServiceProxy()
                svc.ActiveService = svc.FacturakServiceActive()
                Dim Layout As New CLS_ReportInfo
                Dim oBookFactory As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
                ' Checked rows are processed in selection order, and one service proxy serves all
                ' of them.
                For x As Integer = 0 To Me.RequestCheckMarks.SelectedCount - 1
                    Dim ID_RequestTemplate = Me.RequestCheckMarks.GetSelectedRow(x)("Id_RequestTemplate")
                    Layout = svc.GetReportInfo(ID_RequestTemplate)

                    ' The Date_DSC value is passed as the attachment id; SaveFile takes an
                    ' Integer, so the value is converted implicitly.
                    Dim idAttachment = Me.RequestCheckMarks.GetSelectedRow(x)("Date_DSC")
                    ' Regimen 1 maps to template type "CFDI" and 2 to "FE05"; any other value
                    ' skips the row without a message. Example: a row with Regimen 2 and Date_DSC
                    ' 15 calls SaveFile(Layout, "FE05", 15).
                    If Me.RequestCheckMarks.GetSelectedRow(x)("Regimen") = 1 Then
                        SaveFile(Layout, "CFDI", idAttachment)
                    ElseIf Me.RequestCheckMarks.GetSelectedRow(x)("Regimen") = 2 Then
                        SaveFile(Layout, "FE05", idAttachment)
                    End If

                Next
                ' Shown after the loop, whatever SaveFile reported for each row.
                MessageBox.Show("Se Actualizaron los datos con éxito favor de volver abrirlo", "Lorvavex")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al enviar las solicitudes al webservices: {0}", ex.Message))
        End Try
    End Sub

    Private Sub LoadEvent()
        Try
            Dim msg As String = "Cargando solicitudes del webServices."
            Me.SetProgramMessage(msg)

            ' The table needs Id_RequestTemplate and estatus columns, which are read and filled
            ' below.
            Dim RequestT As DataTable = New CLS_RequestTemplateBAL().GetRequestTable()
            ' Columns added without a type are String columns, so these IDs are stored as the text
            ' "0" and "1".
            Dim dt_TipoPago As New DataTable()
            With dt_TipoPago
                .Columns.Add("ID")
                .Columns.Add("TipoPago")

                Dim dr As DataRow
                dr = .NewRow
                dr("ID") = 0
                dr("TipoPago") = "Factura"
                .Rows.Add(dr)

                dr = .NewRow
                dr("ID") = 1
                dr("TipoPago") = "Recibo electrónico de Pago"
                .Rows.Add(dr)

            End With
            ' Lets the grid column that uses this editor show text instead of the stored 0 or 1.
            With Me.RepositoryItemLookUpEdit1
                .DataSource = dt_TipoPago
                .ValueMember = "ID"
                .DisplayMember = "TipoPago"
            End With

            Dim dt_TipoTemplate As New DataTable
            With dt_TipoTemplate
                .Columns.Add("ID")
                .Columns.Add("TipoTemplate")
                Dim dr As DataRow
                dr = .NewRow
                dr("ID") = 1
                dr("TipoTemplate") = "Uso"
                .Rows.Add(dr)
                dr = .NewRow
                dr("ID") = 2
                dr("TipoTemplate") = "Receptor"
                .Rows.Add(dr)
            End With
            With Me.RepositoryItemCheckEdit1
                .DataSource = dt_TipoTemplate
                .ValueMember = "ID"
                .DisplayMember = "TipoTemplate"
            End With

            ' The service is called once per request row, so load time grows with the row count.
            Dim svc As New CLS_FacturakServiceProxy()
            svc.ActiveService = svc.FacturakServiceActive()
            For Each row As DataRow In RequestT.Rows
                Dim estado As Integer = svc.GetStatusForRequest(row("Id_RequestTemplate"))
                ' A status of 0 later blocks updating this row in isValidSelection.
                row("estatus") = estado
            Next
            ' Bound last, so the grid shows the statuses already filled in.
            Me.GridRequest.DataSource = RequestT
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar la información inicial del formulario: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' The result stays False unless every checked row passes, and an exception also leaves it
    ''' False. With no rows checked the loop does not run and the result is True.
    ''' </summary>
    Private Function isValidSelection() As Boolean
        Try
            For i As Integer = 0 To Me.RequestCheckMarks.SelectedCount - 1
                If Me.RequestCheckMarks.GetSelectedRow(i)("estatus") = 0 Then
                    MessageBox.Show("No puede Actualizar Información.")
                    Exit Function
                End If
            Next
            isValidSelection = True
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar los cambios en las solicitudes del webService,: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Attaches the layout to the template type and id: a new attachment, or in place of the file the record already
    ''' holds once the user confirms.
    ''' </summary>
    Private Function SaveFile(ByVal Layout As CLS_ReportInfo, ByVal templateType As String, ByVal id As Integer) As Integer
        Try
            Dim fileAtttachListBAL As New CLS_FileAttach()
            ' When no record comes back, the method does nothing at all; on every path it returns
            ' the default Integer, 0.
            Dim attachInfo As CLS_FileAttachInfo = fileAtttachListBAL.GetFileAttach(templateType, id, False)
            If Not attachInfo Is Nothing Then
                attachInfo.FileName = Layout.fileName
                attachInfo.FileData = Layout.fileData
                attachInfo.ContentType = "application/octet-stream"
                ' 3145728 bytes is 3 × 1024 × 1024, the 3 MB named in the message; an oversized
                ' layout leaves the record unsaved.
                If attachInfo.FileData.Length > 3145728 Then
                    MessageBox.Show("El archivo excede los 3 MB, favor de ajustar el tamaño del archivo.", "Lorvavex", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                Else
                    ' An Id above 0 marks an existing attachment; an Id of 0 or less is saved
                    ' without asking.
                    If attachInfo.Id > 0 Then
                        Dim oRes As DialogResult = MessageBox.Show("Ya existe un archivo adjunto. ¿Desea reemplazarlo?", "Lorvavex", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If oRes = DialogResult.No Then
                            Exit Function
                        End If
                    End If
                    Try
                        ' Captured before Save, so the template lookup below uses the IdSec from
                        ' the fetched record.
                        Dim IDSec As Integer = attachInfo.IdSec
                        fileAtttachListBAL.Save(attachInfo)
                        ' CFDI attachments belong to a TipoComprobante entry and FE05 attachments
                        ' to a print template. Both are marked with report type "CR" and named
                        ' after the new file, and their current Report content is passed back to
                        ' SaveReportLayout.
                        If templateType = "CFDI" Then
                            Dim templateBAL As New CLS_TipoComprobanteBAL
                            Dim templateInfo As New CLS_TipoComprobanteInfo
                            templateInfo = templateBAL.GetTipoComprobante(IDSec)
                            templateInfo.ReportType = "CR"
                            templateInfo.ReportName = attachInfo.FileName
                            templateBAL.SaveReportLayout(templateInfo, templateInfo.Report)
                        ElseIf templateType = "FE05" Then
                            Dim templateBAL As New CLS_PrintTemplateBAL
                            Dim templateInfo As New CLS_PrintTemplateInfo
                            templateInfo = templateBAL.GetPrintTemplate(IDSec)
                            templateInfo.ReportType = "CR"
                            templateInfo.ReportName = attachInfo.FileName
                            templateBAL.SaveReportLayout(templateInfo, templateInfo.Report)
                        End If
                        MessageBox.Show("Archivo adjuntado con éxito", "Lorvavex", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Sets the form's result to OK and closes the form after each successful
                        ' save.
                        DialogResult = DialogResult.OK
                        Me.Close()
                    Catch ex As Exception
                        ' Errors here are shown without the outer prefix; if the template update
                        ' fails, the attachment has already been saved.
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al guardar la información: {0}", ex.Message))
        End Try
    End Function
End Class
