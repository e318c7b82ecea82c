Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks

Namespace Controls
    ''' <summary>
    ''' The configuration assistant's (xFEC790010) page of the issuer's seal certificate (CSD): its KEY and CER
    ''' files and the key's password, with the issuer of the eBOOK (InitData) above them.
    ''' </summary>
    Public Class eBookWizardPageFinishControl
        Inherits XtraUserControl

        Friend WithEvents lblEmisor As New LabelControl With {.Location = New Point(20, 10), .AutoSize = True}
        Friend WithEvents bteKeyFile As New ButtonEdit With {.Name = "bteKeyFile", .Location = New Point(160, 40), .Width = 320}
        Friend WithEvents bteCertFile As New ButtonEdit With {.Name = "bteCertFile", .Location = New Point(160, 70), .Width = 320}
        Friend WithEvents txtLlaveCertificado As New TextEdit With {.Name = "txtLlaveCertificado", .Location = New Point(160, 100), .Width = 200}

        Public Sub New()
            Me.txtLlaveCertificado.Properties.PasswordChar = "*"c
            Me.Controls.AddRange(New Control() {Me.lblEmisor, Me.bteKeyFile, Me.bteCertFile, Me.txtLlaveCertificado,
                New LabelControl With {.Text = "Archivo KEY", .Location = New Point(20, 43)},
                New LabelControl With {.Text = "Archivo CER", .Location = New Point(20, 73)},
                New LabelControl With {.Text = "Contraseña", .Location = New Point(20, 103)}})
        End Sub

        ''' <summary>Both files of the CSD are chosen and exist.</summary>
        Public ReadOnly Property isValid As Boolean
            Get
                Return IO.File.Exists(CStr(Me.bteKeyFile.EditValue)) AndAlso IO.File.Exists(CStr(Me.bteCertFile.EditValue))
            End Get
        End Property

        ''' <summary>Shows the issuer of the eBOOK as its company data stands.</summary>
        Public Sub InitData()
            Dim Company = New CLS_CompaniaBAL().GetCompaniaInfo()
            Me.lblEmisor.Text = If(Company Is Nothing, String.Empty, String.Format("{0} ({1})", Company.RazonSocial, Company.Rfc))
        End Sub

        Private Sub File_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles bteKeyFile.ButtonClick, bteCertFile.ButtonClick
            Using Dialog As New OpenFileDialog With {.Filter = If(sender Is Me.bteKeyFile, "Llave privada (*.key)|*.key", "Certificado (*.cer)|*.cer")}
                If Dialog.ShowDialog() = DialogResult.OK Then CType(sender, ButtonEdit).EditValue = Dialog.FileName
            End Using
        End Sub

    End Class
End Namespace
