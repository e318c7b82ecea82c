' A user control lists certificate records from CLS_CertificadoBAL in a DevExpress grid and lets
' the host save, toggle, delete and export them. The data table is kept in the public dt field and
' bound to GridControl1. LoadCertificates rebuilds that binding and runs again after every
' successful change, so the grid reflects the store. Actions on an existing row read the grid's
' focused row, so the user must select a row before calling them.
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.Satelites.Facturak.CFDLib
Imports LORVAVEX.MINETRA.WinForms.Common.Methods
Imports LORVAVEX.PROCNASA.[GLOBAL]
Imports LORVAVEX.MINETRA.WinForms.Common.Classes


Namespace Controls
Public Class xCertificados
    ''' <summary>
    ''' When False, SaveCertificates shows no success message and does not dispose the control, so a
    ''' host can save silently and keep using it.
    ''' </summary>
    Public AllowMessages As Boolean = True


    Private Sub xCertificados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The grid is filled only when CONFIG exists and has a non-empty connection string.
            ' Otherwise it stays unbound, and any error is shown as a message instead of being
            ' rethrown.
            If Not CONFIG Is Nothing Then
                If Not String.IsNullOrEmpty(CONFIG.SystemConnectionString) Then
                    Call LoadCertificates()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' The return value is Save's result, where a value above zero counts as success. If
    ''' ProcessCertificatePrivateFile returns Nothing, nothing is saved and 0 is returned.
    ''' Exceptions reach the caller, and the Finally block restores the cursor in either case.
    ''' </summary>
    Public Function SaveCertificates(CertificadoInfo As CLS_CertificadoInfo) As Integer
        Dim result As Integer
        Dim ObjBal As New CLS_CertificadoBAL

        Try
            Cursor = Cursors.WaitCursor
            CertificadoInfo = ObjBal.ProcessCertificatePrivateFile(CertificadoInfo)
            If Not CertificadoInfo Is Nothing Then
                Dim CompaniaInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()
                result = ObjBal.Save(CertificadoInfo)
                If result > 0 Then
                    If AllowMessages Then
                        MessageBox.Show("Certificado guardado correctamente.", "Resultado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' After this the control is disposed, so a caller must not touch it once a
                        ' save succeeds with messages enabled.
                        Me.Dispose()
                    End If
                End If
            End If
            Return result
        Catch ex As Exception
            Throw ex
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    Public Sub ActivarDesactivar()
        Dim FiltroBal As CLS_CertificadoBAL
        Try
            FiltroBal = New CLS_CertificadoBAL
            Dim CertificadoInfo As New CLS_CertificadoInfo
            Dim row As Object = Me.GridView1.GetFocusedRow

            If Not row Is Nothing Then
                Dim result As DialogResult = MessageBox.Show("¿Desea Activar el certificado?", "Resultado", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = System.Windows.Forms.DialogResult.Yes Then
                    Dim id As Integer = CInt(Me.GridView1.GetFocusedRowCellValue("CertificadoId"))
                    Dim estado As String = Me.GridView1.GetFocusedRowCellDisplayText("Estado")
                    CertificadoInfo = FiltroBal.GetCertificado(id)
                    ' Active becomes the opposite of the displayed state. A row showing "Activo"
                    ' is saved as inactive, and a row showing any other text, such as "Inactivo",
                    ' is saved as active.
                    CertificadoInfo.Active = estado <> "Activo"
                    FiltroBal.Save(CertificadoInfo)
                    Call LoadCertificates()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Public Sub DeleteCertificate()
        Dim CertificadoBal As New CLS_CertificadoBAL
        Dim CertificadoInfo As New CLS_CertificadoInfo
        Try
            Dim row As Object = Me.GridView1.GetFocusedRow
            If Not row Is Nothing Then
                Dim id As Integer = CInt(Me.GridView1.GetFocusedRowCellValue("CertificadoId"))
                Dim result As DialogResult = MessageBox.Show(String.Format("¿Esta seguro de querer eliminar el certificado No. {0}?", id), "Confirmar eliminación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = Windows.Forms.DialogResult.Yes Then
                    CertificadoInfo = CertificadoBal.GetCertificado(id)
                    ' The grid is reloaded only when Delete reports at least one affected row. A
                    ' result of zero leaves the old list on screen.
                    If CertificadoBal.Delete(CertificadoInfo) >= 1 Then
                        Call LoadCertificates()
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub ListadoSAT()
        Try
            Dim FormasPago As New xFEC230210
            FormasPago.ShowDialog(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public dt As DataTable

    Public Sub Export2Excel()
        Dim result As String = CLS_Excel.ExportAndOpenExcelFile(Me.GridControl1)
    End Sub

    ''' <summary>
    ''' This method has no error handling of its own. Its callers here (Load, ActivarDesactivar,
    ''' DeleteCertificate) catch and display any failure.
    ''' </summary>
    Public Sub LoadCertificates()
        Dim BAL As New CLS_CertificadoBAL
        Me.dt = BAL.GetCertificadosTable()
        Me.GridControl1.DataSource = Me.dt
    End Sub

    ''' <summary>
    ''' The grid is bound the same way as LoadCertificates. When the SAT certificate table is
    ''' absent, the user is offered CertificadosSat. Answering No keeps the grid as bound, and
    ''' errors are only shown.
    ''' </summary>
    Public Sub InitData()
        Dim ObjBal As CLS_CertificadoBAL
        Try
            ObjBal = New CLS_CertificadoBAL()
            Me.dt = ObjBal.GetCertificadosTable()
            Me.GridControl1.DataSource = Me.dt

            If Not ObjBal.SatCertificateTableExists() Then
                Dim result As DialogResult = MessageBox.Show("SAT Certificados Genericos no ha sido obtenido. ¿Desea obtenerlos ahora?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = Windows.Forms.DialogResult.Yes Then
                    Call CertificadosSat()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
End Namespace
