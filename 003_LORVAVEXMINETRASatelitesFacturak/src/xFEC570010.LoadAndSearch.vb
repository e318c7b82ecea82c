' Runs the invoice search form: on first load it builds its helpers, restores the saved grid
' layout and runs a search for the client RFC in the text box. The search hands the RFC and
' general configuration to a worker thread. The thread reports back through a background callback
' whose steps show or hide a loading splash, set status text, rebind the grid or re-enable events.
' The menu commands pass the check-mark selection to the invoice object for print preview, e-mail
' resend or PDF copy. The shared bEnableEvents flag keeps handlers from overlapping: each one runs
' only while it is True and sets it False while working.
Imports System.Threading
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.Satelites.BO.SAT.Diverza.Entities
Imports LORVAVEX.MINETRA.Data.SAT.DiverzaCore
Imports LORVAVEX.MINETRA.Satelites.BO.SAT.Diverza
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.Controls

Partial Public Class xFEC570010
    Inherits eBookGeneralRibbonForm

    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Private WithEvents Grl_SplashScreen As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Check-mark selection built over GridView1 in Load; every invoice command passes it to
    ''' workingInvoices and then clears it.
    ''' </summary>
    Private workingGrid As GridCheckMarksSelection
    ''' <summary>
    ''' Created in Load and still Nothing if Load fails before that point, which is why FormClosing
    ''' tests it before saving the layout.
    ''' </summary>
    Private workingInvoices As CLS_Invoices
    ''' <summary>
    ''' Runs the search thread; its responses arrive in obgThreadConfig_CallBack.
    ''' </summary>
    Private obgThreadConfig As CLS_BackgroundCallBack
    ''' <summary>
    ''' In Load its GralCallBack is attached to obgThreadConfig_CallBack, the same handler as
    ''' obgThreadConfig.
    ''' </summary>
    Private obgThreadLoadData As CLS_BackgroundCallBack
    ''' <summary>
    ''' Loading splash shown and hidden by the ProgressControl and EndingProgressControl callback
    ''' steps.
    ''' </summary>
    Private bcSenderSplash As CTRL_LoadingSplash

    Public WriteOnly Property RFCClient As String
        Set(value As String)
            ' The value is trimmed on the way in, and passing Nothing throws a
            ' NullReferenceException from Trim. Setting it only fills the box, and the search
            ' itself runs from btnSearch's click.
            txtRFCClient.Text = value.Trim()
        End Set
    End Property

    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If workingInvoices IsNot Nothing Then workingInvoices.SaveDevexpressLayout(Me, Grl_DxLayout)
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' bStart limits setup to the first time Load fires, and clearing bEnableEvents keeps other
        ' handlers from reacting while controls are filled.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                FormNameBarStaticItem.Caption = Name

                Try
                    Me.Show()
                    If Not Grl_SplashScreen.IsSplashFormVisible Then Grl_SplashScreen.ShowWaitForm()

                    InitControls()
                    LoadControls()
                    workingGrid = New GridCheckMarksSelection(GridView1)
                    workingInvoices = New CLS_Invoices
                    ' Restoring the layout needs workingInvoices, so it must follow that object's
                    ' creation; FormClosing saves through the same object.
                    workingInvoices.RestoreDevexpressLayout(Me, Grl_DxLayout)


                    obgThreadConfig = New CLS_BackgroundCallBack
                    AddHandler obgThreadConfig.GralCallBack, AddressOf obgThreadConfig_CallBack


                    obgThreadLoadData = New CLS_BackgroundCallBack
                    AddHandler obgThreadLoadData.GralCallBack, AddressOf obgThreadConfig_CallBack

                    bcSenderSplash = New CTRL_LoadingSplash(Me)
                    ShareLoadedObjects()

                    ' Se activa el evento
                    bEnableEvents = True


                    ' Raises the search button's click so the first search runs as the form opens.
                    ' The handler needs bEnableEvents True, hence the line before, and it only
                    ' asks for an RFC if the box is blank.
                    btnSearch.PerformClick()

                Catch ex As Exception
                    MessageBox.Show(String.Format("Ocurrió un error {0}", ex.Message))
                Finally
                    ' Whether setup failed or the search thread was started, the wait form is
                    ' closed, the status text cleared and events re-enabled.
                    If Grl_SplashScreen.IsSplashFormVisible Then Grl_SplashScreen.CloseWaitForm()
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    Private Sub obgThreadConfig_CallBack(sender As Object, e As CLS_BackgroundResponse)
        Try
            ' Dispatches one response step from the background task, and steps not listed are
            ' ignored. For example, a LockControls step with BoolValue True sets bEnableEvents
            ' back to True after a search has left it False.
            Select Case e.Response.StepCustom
                Case eResponseStep.ExecuteFinish
                    MessageBox.Show(e.Response.MssgGral, "Mensaje del Sistema", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case eResponseStep.ProgressControl
                    bcSenderSplash.Show(e.Response.MssgGral, e.Response.MssgDet)
                Case eResponseStep.EndingProgressControl
                    bcSenderSplash.Hide()
                Case eResponseStep.LockControls
                    bEnableEvents = e.Response.BoolValue
                Case eResponseStep.SetDatasource
                    ' Rebinding replaces any earlier result with the table the worker produced.
                    gridInvoices.DataSource = e.Response.TableValue
                Case eResponseStep.ProgressMessage
                    SetProgramMessage(e.Response.MssgGral)
            End Select

        Catch ex As Exception
            ' A failing step is reported here instead of propagating into the background task that
            ' raised the event.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub obgThreadLoadData_CallBack(sender As Object, e As CLS_BackgroundResponse)
        Try
            ' Same step dispatch as obgThreadConfig_CallBack.
            Select Case e.Response.StepCustom
                Case eResponseStep.ExecuteFinish
                    MessageBox.Show(e.Response.MssgGral, "Mensaje del Sistema", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case eResponseStep.ProgressControl
                    bcSenderSplash.Show(e.Response.MssgGral, e.Response.MssgDet)
                Case eResponseStep.EndingProgressControl
                    bcSenderSplash.Hide()
                Case eResponseStep.LockControls
                    bEnableEvents = e.Response.BoolValue
                Case eResponseStep.SetDatasource
                    gridInvoices.DataSource = e.Response.TableValue
                Case eResponseStep.ProgressMessage
                    SetProgramMessage(e.Response.MssgGral)
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs)
        If bEnableEvents Then
            bEnableEvents = False

            Try
                ' A blank RFC has to restore the flag itself before returning, because nothing
                ' else would reset it on this path.
                If String.IsNullOrEmpty(txtRFCClient.Text.Trim()) Then
                    bEnableEvents = True
                    MessageBox.Show("Capture el RFC del cliente.")
                    Return
                End If

                ' RFC and config are read here on the UI thread and captured as plain values, so
                ' the worker thread never reads the text box.
                Dim objData = New With {.Config = gGeneralConfig,
                    .RFCClient = txtRFCClient.Text.Trim()}

                ' After a successful start bEnableEvents stays False; the callback's LockControls
                ' step, or Load's Finally on the first run, sets it back.
                obgThreadConfig.RunMethod(New Thread(Sub() LoadGridDataAsync(objData.Config, objData.RFCClient)))

            Catch ex As Exception
                ' If starting the thread throws, the flag is restored so the form stays usable.
                bEnableEvents = True
                MessageBox.Show(String.Format("ocurrió un error al obtener el listado de facturas {0}", ex.Message))
            End Try
        End If
    End Sub


    Private Sub miPrintPreviewClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Obteniendo archivos pdf para la impresión.")
                ' Selection is cleared only when the preview succeeds, so after an error the
                ' checked rows remain for another attempt.
                workingInvoices.PrintPreview(workingGrid)
                workingGrid.ClearSelection()

            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default

            End Try
        End If
    End Sub

    Private Sub miReSendEmail_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then

            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Reenviando facturas por correo electrónico.")

                ' Moves focus forward so the editor being typed in posts its pending text before it
                ' is read.
                Me.ProcessTabKey(True)

                ' Unlike print and copy, the selection is cleared in Finally here, so it is lost
                ' even when the resend fails.
                workingInvoices.ReSendByEmail(workingGrid, XtraProgressControl1, False)

            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error: {0}", ex.Message))
            Finally
                workingGrid.ClearSelection()

                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub miCopyOperation(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Es posible hacer copias en pdf para un cliente especifico.")
                ' Same pattern as print preview: CopyOperation gets the selection and progress
                ' control, and the selection is cleared only on success.
                workingInvoices.CopyOperation(workingGrid, XtraProgressControl1)
                workingGrid.ClearSelection()

            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

End Class
