' Loads cancellation requests for the invoice UUIDs in UUIDs into a grid, lets the user stamp one
' internal email, supplier email and reason onto every row, and passes the table to the business
' layer to answer the requests. Background threads never touch controls directly; they raise
' CLS_BackgroundResponseInfo objects through Callback, and Callback_GralCallBack switches on
' StepCustom to drive the cursor, the splash, the bEnableEvents flag and the grid. UUIDs and
' AceptarSolicitudes must be set before the form loads, because Load builds dtSolicitudes and then
' starts the worker that fills it.
Imports System.Threading
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.EVRERA.Controls
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Public Class CancellationResponseForm

#Region " Variables "

    ''' <summary>
    ''' Shared channel between worker threads and the form; its GralCallBack event is routed to
    ''' Callback_GralCallBack in Load, so every worker step ends up in that handler.
    ''' </summary>
    Private Callback As CLS_BackgroundCallBack
    Private LoadingSplash As CTRL_LoadingSplash
    Private Solicitudes As List(Of CLS_FacturasCancelacion_Info)
    Private CancelacionBAL As CLS_Cancelacion_BAL
    ''' <summary>
    ''' Passed unchanged to ReponderSolicitudesCancelacion when Aceptar is clicked.
    ''' </summary>
    Public Property AceptarSolicitudes As Boolean
    Public Property dtSolicitudes As DataTable
    ''' <summary>
    ''' Iterated by ObtenerSolicitudes; if it is Nothing the loop throws, and the exception is
    ''' reported as an ERROR step instead of crashing the form.
    ''' </summary>
    Public Property UUIDs As List(Of String)

#End Region

#Region " Eventos "

    Private Sub CancellationResponseForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                FormNameBarStaticItem.Caption = Me.Name
                LoadingSplash = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType._Both, DevExpress.Utils.HorzAlignment.Default)
                Callback = New CLS_BackgroundCallBack()
                AddHandler Callback.GralCallBack, AddressOf Callback_GralCallBack

                CancelacionBAL = New CLS_Cancelacion_BAL
                ' The table is created before the thread starts because ObtenerSolicitudes adds
                ' rows to it and SETMESSAGE selects from it; its schema must contain every column
                ' name written later, including Mensaje and CorreoInterno.
                dtSolicitudes = CancelacionBAL.ConfiguracionTablaComprobantes()
                Callback.RunMethod(New Threading.Thread(Sub() ObtenerSolicitudes()))

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("xCNP140010_Load:{0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub AplicarSimpleButton_Click(sender As Object, e As EventArgs) Handles AplicarSimpleButton.Click
        Try
            ' A blank reason aborts before any row is changed, and the message is shown as
            ' information.
            If String.IsNullOrWhiteSpace(MotivoTextBox.Text) Then Throw New Exception("Debe Ingresar un motivo de cancelación")
            ' The same values go to every row, overwriting the per-supplier EmailEmisor found
            ' during loading; the inputs are then cleared, so a second Apply needs them typed
            ' again.
            For Each dRow As DataRow In dtSolicitudes.Rows
                dRow("CorreoInterno") = EmailTextEdit.Text
                dRow("EmailEmisor") = CorreosProveedoresTextEdit.Text
                dRow("MotivoCancelacion") = MotivoTextBox.Text
            Next
            MotivoTextBox.Text = String.Empty
            EmailTextEdit.Text = String.Empty
            CorreosProveedoresTextEdit.Text = String.Empty
            SolicitudesComprobantesGridView.BestFitColumns()
        Catch ex As Exception
            MessageBox.Show(String.Format(ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub CancelarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CancelarBarButtonItem.ItemClick
        Me.Close()
    End Sub

    Private Sub AceptarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AceptarBarButtonItem.ItemClick
        Try
            Dim email = EmailTextEdit.Text
            Dim motivo = MotivoTextBox.Text
            ' While a background step is running, SHOWLOADING has set this flag to False, so the
            ' click is ignored without a message.
            If bEnableEvents Then
                ' The business layer receives the same Callback instance, so it can raise the
                ' steps handled in Callback_GralCallBack.
                Callback.RunMethod(New Threading.Thread(Sub() CancelacionBAL.ReponderSolicitudesCancelacion(Callback, dtSolicitudes, AceptarSolicitudes)))
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("AceptarBarButtonItem_ItemClick:{0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub ObtenerSolicitudes()
        Try
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {
                    .StepCustom = "SHOWLOADING",
                    .MssgGral = "Por favor, espere un momento",
                    .MssgDet = "Obteniendo Solicitudes"})
            ' Obtiene lista de solicitudes
            Dim bal As New CLS_FacturasCancelacion_BAL
            Dim proveedorBAL As New CLS_SupplierBAL
            Dim proveedor As CLS_SupplierInfo
            ' Caches supplier email by RFC so each supplier is looked up once per load; for
            ' example, three UUIDs from the same RFC with an email cause a single
            ' GetEntityObjectByRfc call.
            Dim correoComercial As New Dictionary(Of String, String)
            Dim info As CLS_FacturasCancelacion_Info
            For Each uuid As String In UUIDs
                info = New CLS_FacturasCancelacion_Info
                info = bal.GetCancelacionInfo(uuid)
                If correoComercial.ContainsKey(info.RFCEmisor) Then
                    info.EmailEmisor = correoComercial.Item(info.RFCEmisor)
                Else
                    proveedor = proveedorBAL.GetEntityObjectByRfc(info.RFCEmisor)
                    ' When the supplier is missing or has no email, nothing is cached, so later
                    ' UUIDs with that RFC query again and EmailEmisor keeps the value from
                    ' GetCancelacionInfo.
                    If proveedor IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(proveedor.Email) Then
                        correoComercial.Add(info.RFCEmisor, proveedor.Email)
                        info.EmailEmisor = correoComercial.Item(info.RFCEmisor)
                    End If
                End If

                Dim dRow As DataRow
                ' A column name missing from the schema throws here; rows already added stay in
                ' the table and the failure surfaces as an ERROR step.
                dRow = dtSolicitudes.NewRow
                dRow("NUM_DOC") = info.Id
                dRow("RFCEmisor") = info.RFCEmisor
                dRow("RFCReceptor") = info.RFCReceptor
                dRow("UUID") = info.UUID
                dRow("FechaSolicitud") = info.FechaSolicitud
                dRow("EmisorRazonSocial") = info.EmisorRazonSocial
                dRow("ReceptorRazonSocial") = info.ReceptorRazonSocial
                dRow("FechaEmision") = info.FechaEmision
                dRow("Total") = info.Total
                dRow("EstatusCancelacion") = info.EstatusCancelacion
                dRow("EmailEmisor") = info.EmailEmisor
                dRow("MotivoCancelacion") = info.MotivoCancelacion
                dtSolicitudes.Rows.Add(dRow)
            Next


            ' Binds the same dtSolicitudes instance the form edits, so changes from Apply and
            ' SETMESSAGE appear in the grid. FINISHED carries no MssgGral, so the splash closes
            ' without a message box.
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SETDATASOURCE", .Obj = dtSolicitudes})
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})

        Catch ex As Exception
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("LoadSolicitudes: {0}", ex.Message)})
        End Try
    End Sub

    ''' <summary>
    ''' Loads the requests as a list from CLS_Cancelacion_BAL.GetSolicitudes and binds that list,
    ''' not dtSolicitudes, so SETMESSAGE updates would not reach the rows it displays.
    ''' </summary>
    Private Sub LoadSolicitudes()
        Try
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {
                .StepCustom = "SHOWLOADING",
                .MssgGral = "Por favor, espere un momento",
                .MssgDet = "Obteniendo Solicitudes"})
            ' Obtiene lista de solicitudes
            Dim bal As New CLS_Cancelacion_BAL
            Solicitudes = bal.GetSolicitudes(UUIDs)
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SETDATASOURCE", .Obj = Solicitudes})
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})

        Catch ex As Exception
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("LoadSolicitudes: {0}", ex.Message)})
        End Try
    End Sub

    ''' <summary>
    ''' ERROR and FINISHED both restore the cursor, set bEnableEvents to True and hide the splash;
    ''' SHOWLOADING does the reverse; the rest only update the grid or close the form.
    ''' </summary>
    Private Sub Callback_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "ERROR"
                    'COMMON SCENARIO START
                    Me.Cursor = Cursors.Default
                    bEnableEvents = True
                    If LoadingSplash.Visible Then LoadingSplash.Hide()
                    If Not String.IsNullOrWhiteSpace(e.Response.MssgError) Then MessageBox.Show(e.Response.MssgError, "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    'COMMON SCENARIO END
                Case "SHOWLOADING"
                    'COMMON SCENARIO START
                    bEnableEvents = False
                    Me.Cursor = Cursors.WaitCursor
                    LoadingSplash.Show(e.Response.MssgGral, e.Response.MssgDet)
                    'COMMON SCENARIO END
                Case "REFRESHDATASOURCE"
                    'COMMON SCENARIO START
                    SolicitudesGridControl.RefreshDataSource()
                    'COMMON SCENARIO END
                Case "SETDATASOURCE"
                    'COMMON SCENARIO START
                    SolicitudesGridControl.DataSource = e.Response.Obj
                    SolicitudesGridControl.RefreshDataSource()
                    SolicitudesComprobantesGridView.ExpandAllGroups()
                    SolicitudesComprobantesGridView.BestFitColumns()
                    'COMMON SCENARIO END
                Case "SETMESSAGE"
                    Dim dRows As DataRow()
                    ' The UUID arrives in MssgDet, and single quotes are doubled to escape them
                    ' inside the DataTable.Select expression; for example, ab'c becomes UUID =
                    ' 'ab''c'.
                    dRows = dtSolicitudes.Select($"{"UUID"} = '{e.Response.MssgDet?.Replace("'", "''")}' ")
                    ' Only the first matching row is updated, with the text from MssgGral and the
                    ' status from StrValue; an unknown UUID changes nothing.
                    If dRows IsNot Nothing AndAlso dRows.Length > 0 Then
                        dRows(0)("Mensaje") = e.Response.MssgGral
                        dRows(0)("EstatusCancelacion") = e.Response.StrValue
                        SolicitudesGridControl.RefreshDataSource()
                    End If
                Case "FINISHED"
                    'COMMON SCENARIO START
                    Me.Cursor = Cursors.Default
                    bEnableEvents = True
                    If LoadingSplash.Visible Then LoadingSplash.Hide()
                    SolicitudesGridControl.RefreshDataSource()
                    ' A completion message is shown only when the worker supplied one.
                    If Not String.IsNullOrWhiteSpace(e.Response.MssgGral) Then MessageBox.Show(e.Response.MssgGral, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    'COMMON SCENARIO END
                Case "CLOSE"
                    ' Lets the background task close the form once it has finished.
                    Me.Close()
            End Select
        Catch ex As Exception
            MessageBox.Show(String.Format("callback_GralCallBack: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region " Métodos "


#End Region

End Class
