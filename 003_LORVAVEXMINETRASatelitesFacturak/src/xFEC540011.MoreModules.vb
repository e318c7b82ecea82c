Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Presentation
Imports LORVAVEX.MINETRA.Logic

Partial Public Class xFEC540011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Starts another instance of this application for the extra billing modules. bEnableEvents
    ''' blocks re-entry until Finally sets it back, whether the start succeeds or throws.
    ''' </summary>
    Private Sub OpenMoreModules_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            ' The wait form shows only briefly, because it is closed again before the process
            ' starts.
            Dim mySplashScreenManager1 As New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, False)

            Try
                mySplashScreenManager1.ShowWaitForm()
                mySplashScreenManager1.SetWaitFormCaption("Más módulos de Facturación")
                mySplashScreenManager1.SetWaitFormDescription("Buscando actualizaciones...")
                Me.SetProgramMessage("Abriendo módulos adicionales de Facturación...")

                If mySplashScreenManager1.IsSplashFormVisible Then
                    mySplashScreenManager1.CloseWaitForm()
                End If

                ' The process is started by the assembly name, with the current user's login,
                ' password and option 0 as arguments. Any exception from the start is shown in the
                ' message below.
                System.Diagnostics.Process.Start(My.Application.Info.AssemblyName, String.Format("-l:{0} -p:{1} -opcion:{2}", [GLOBAL].gUsuario.Login, [GLOBAL].gUsuario.Password, 0))

            Catch ex As Exception
                MessageBox.Show(String.Format("No fue posible iniciar otras aplicaciones:" & vbNewLine & "{0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                ' Closes the wait form when an exception came before the earlier close ran.
                If mySplashScreenManager1.IsSplashFormVisible Then
                    mySplashScreenManager1.CloseWaitForm()
                End If

                Me.SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                Me.bEnableEvents = True
            End Try
        End If

    End Sub

End Class
