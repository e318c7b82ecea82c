Partial Public Class xFEC114010

    ' The editors of the data of the change request, the company and licence, and the wait panels of the steps.
    Friend WithEvents TextEdit2 As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit3 As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit5 As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit6 As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRFC As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRazonSocial As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtContacto As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtTelefonoContacto As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEmail As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDistribuidor As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLicencia As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtProyecto As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents WizardPage3 As New DevExpress.XtraWizard.WizardPage
    Friend WithEvents chkTodas As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblAniioF As New DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAnioYPM As New DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInicioF As New DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAnioD As New DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMesCopiarD As New DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlWaitCargaCtas As New DevExpress.XtraWaitForm.ProgressPanel With {.Visible = False}
    Friend WithEvents pnlWaitCuentasCliente As New DevExpress.XtraWaitForm.ProgressPanel With {.Visible = False}
    Friend WithEvents pnlWaitCuentasSAT As New DevExpress.XtraWaitForm.ProgressPanel With {.Visible = False}
    Friend WithEvents SendPicture As New DevExpress.XtraWaitForm.ProgressPanel With {.Visible = False}
    Friend WithEvents tbeCuentaCliente As New DevExpress.XtraGrid.GridControl
    Friend WithEvents tbeCuentaSAT As New DevExpress.XtraGrid.GridControl

    ''' <summary>The caption of the messages and of the wizard.</summary>
    Private Const APP_AUTHOR As String = "Facturak"
    Private Const SystemTitle As String = "Facturak"

    ''' <summary>The projects whose setup ends with the payment series check.</summary>
    Private NotInheritable Class ProjectCodes
        Public Const FACT_PAGOS As String = "FACT_PAGOS"
    End Class

    ''' <summary>
    ''' A ledger account for the client's account row under the SAT account CveCtaSAT: the next free key beneath it.
    ''' </summary>
    Private Sub CreaRelacionCuentas(ByVal CveCtaSAT As String, ByVal CuentaCliente As String)
        Dim CuentaBAL As New CLS_CuentaContableBAL() With {.ConnectionString = CxCConnectionString}
        Dim Padre As CLS_CuentaContableInfo = CuentaBAL.GetCuentaInfo(CveCtaSAT)
        If Padre Is Nothing Then Exit Sub
        Dim Cuenta As New CLS_CuentaContableInfo With {.CveCtaContable = GetNewAccount(Padre), .NivelSum = 8, .Descripcion = CuentaCliente,
                                                       .CveCtaEquivalencia = String.Empty, .CategoriaCuenta = String.Empty}
        Cuenta.TipoCuenta = CShort(Cuenta.CveCtaContable.Substring(0, 1))
        CuentaBAL.Save(Cuenta, Padre)
    End Sub

    ''' <summary>The move to CFDI 4.0; an error is shown and gives False.</summary>
    Private Function MigrarCatalogoV40() As Boolean
        Try
            Call New Business.CLS_CFDIMaster40().MigrateToCFDI40(Me)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>The program's configuration read again from the database, now on the new version; an error gives False.</summary>
    Private Function UpdateConfiguracionEmisor() As Boolean
        Try
            gGeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

End Class
