' Handles keyboard, focus and button events on the form for payment-account lookup and for
' checking the InvoiceOne credentials. Both handlers that do real work share the bEnableEvents
' flag: it is cleared on entry and restored in Finally, so a handler that is already running
' blocks any nested handling. It is re-enabled even when the work throws. Failures are shown to
' the user in a message box and are not rethrown.
Imports System.Deployment
Imports System.Math
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports Microsoft.VisualBasic

Imports LORVAVEX.MINETRA.BAR.BusinessLayer
Imports LORVAVEX.MINETRA.BAR.PresentationLayer
Imports LORVAVEX.MINETRA.CORE.BusinessClasses.cls_clase
Imports LORVAVEX.MINETRA.CORE.PresentationLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.DATA
Imports LORVAVEX.MINETRA.LTE.BlobStorage
Imports LORVAVEX.MINETRA.Properties
Imports LORVAVEX.MINETRA.REP.WinForms
Imports LORVAVEX.MINETRA.REP.BusinessLayer
Imports LORVAVEX.MINETRA.CAL.WinForms
Imports LORVAVEX.MINETRA.MANAGER

Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports System.Windows.Forms
Imports DevExpress.XtraCharts
Imports System.Resources
Imports LORVAVEX.MINETRA.CORE.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.AccountLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.PresentationLayer
Imports DevExpress.DXperience.Demos
Imports DevExpress.XtraPivotGrid
Imports LORVAVEX.MINETRA.CORE.PresentationLayer.Gateway.clsFiles
Imports LORVAVEX.MINETRA.Satelites.Facturak.AccountLayer.clsKeys.ConfiguracionPAC
Imports LORVAVEX.MINETRA.Satelites.Facturak.AccountLayer.clsKeys.Configuracion
Imports LORVAVEX.MINETRA.Satelites.Facturak.AccountLayer.clsKeys.InvoiceOne
Imports LORVAVEX.MINETRA.Satelites.Facturak.WSInvoiceOne
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.DataProcessing
Imports DevExpress.XtraSpreadsheet.Commands
Imports System.Data.Common
Imports DevExpress.Export
Imports DevExpress.XtraExport.PdfExportOptions
Imports LORVAVEX.MINETRA.Satelites.Facturak.Utilities
Imports DevExpress.Utils.Extensions
Imports LORVAVEX.MINETRA.CFD.ManagerLayer
Imports System.Collections.Concurrent
Imports LORVAVEX.MINETRA.EFACTURASCANCELACION5.BusinessLayer
Imports LORVAVEX.MINETRA.Procnasa.Security.SafeData
Imports System.Security.AccessControl
Imports LORVAVEX.MINETRA.Satelites.Facturak.AccountLayer.clsKeys

Partial Public Class xFEC670011
    Inherits eBookGeneralRibbonForm
#Region "UI Event Handlers Search Keys"
    ''' <summary>
    ''' Resets the program message whenever focus leaves the payment-account editor, whatever key
    ''' was pressed.
    ''' </summary>
    Private Sub CuentaPagoButtonEdit_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetProgramMessage("")
    End Sub
    Private Sub CuentaPagoButtonEdit_KeyDown(sender As Object, e As KeyEventArgs)
        ' When bEnableEvents is already False, for example during another handler's work, the key
        ' press is ignored entirely.
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                ' Only F4 opens the account lookup. Any other key still passes through Finally,
                ' which clears the message and restores the cursor.
                If e.KeyCode = Keys.F4 Then
                    Dim Ayuda As New CLS_RecepcionPagos
                    ' Passes the editor that raised the event, so the lookup receives the control
                    ' itself rather than a value.
                    Ayuda.AyudaCuentasPago(sender)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                SetProgramMessage("")
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Uses the same bEnableEvents guard as the key handler, so a repeated click while verification
    ''' runs does nothing.
    ''' </summary>
    Private Sub VerifyInvoiceOneSimpleButton_Click(sender As Object, e As EventArgs) Handles VerifyInvoiceOneSimpleButton.Click
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                Dim oManager = New CLS_ConfiguracionPacBAL()
                oManager.UpdateCredentialsInvoiceOne()
                ' The confirmation appears only when UpdateCredentialsInvoiceOne returns without
                ' throwing; any exception jumps straight to Catch.
                MessageBox.Show("Información verificada correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                ' Prefixes the handler name so the error message shows where it came from.
                MessageBox.Show($"VerifyInvoiceOneSimpleButton_Click: {ex.Message}")
            Finally
                SetProgramMessage("")
                ' Re-enabling events here in Finally means a failed verification does not leave
                ' the form's event handlers permanently blocked.
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

End Class
