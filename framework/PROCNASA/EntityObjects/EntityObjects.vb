Namespace LORVAVEX.PROCNASA.EntityObjects

    ''' <summary>
    ''' An entry of the Estuder menu (dbdbfile01).
    ''' </summary>
    Public Class CLS_MenuInfo
        Public Property Id As Integer
        Public Property ParentId As Integer
        Public Property OptionName As String
    End Class

    ''' <summary>
    ''' An element of the Estuder ribbon (dbRibbonConfiguration): a page (ItemType 0), a group (1) or a menu option (2).
    ''' </summary>
    Public Class CLS_RibbonConfigurationInfo
        Public Property Id As Integer
        Public Property ParentId As Integer
        Public Property Descripcion As String
        Public Property ItemType As Integer
        Public Property Order As Integer
        Public Property ProgramCode As String
        Public Property MenuOptionId As Integer
    End Class

    ''' <summary>
    ''' The SMTP account that a program sends its mail through.
    ''' </summary>
    Public Class CLS_EmailSenderInfo
        Public Property SmtpServer As String
        ''' <summary>
        ''' EmailSettingsForm clamps this to 0 through 65535 before showing it. A port outside that
        ''' range opens the dialog at the nearest bound, and that bound is saved back on OK.
        ''' </summary>
        Public Property SmtpPort As Integer
        Public Property EnableSSL As Boolean
        Public Property SmtpLogin As String
        ''' <summary>
        ''' On OK this is kept exactly as typed, without the trimming that the server and login get.
        ''' </summary>
        Public Property SmtpPassword As String
    End Class

    ''' <summary>
    ''' Edits an SMTP account (EmailSenderInfo); on OK the values entered are in EmailSenderInfo.
    ''' </summary>
    Public Class EmailSettingsForm
        Inherits Form

        ''' <summary>
        ''' This may be left Nothing, and OnLoad then puts in an empty account. On OK, OnFormClosing
        ''' writes into this same instance, so an object passed in by the caller is changed in
        ''' place.
        ''' </summary>
        Public Property EmailSenderInfo As CLS_EmailSenderInfo

        Private ReadOnly ServerTextBox As New TextBox()
        ''' <summary>
        ''' NumericUpDown throws when Value falls outside Minimum (0 by default) and this Maximum,
        ''' which is why OnLoad clamps the stored port.
        ''' </summary>
        Private ReadOnly PortNumeric As New NumericUpDown() With {.Maximum = 65535}
        Private ReadOnly SslCheckBox As New CheckBox() With {.Text = "SSL"}
        Private ReadOnly LoginTextBox As New TextBox()
        Private ReadOnly PasswordTextBox As New TextBox() With {.UseSystemPasswordChar = True}

        Public Sub New()
            Text = "Configuración de correo"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Drawing.Size(340, 190)
            ' Each field row sits 28 pixels under the last, with its label 3 pixels lower to line
            ' up with the 22-pixel control. After the five rows Top is 152, so the buttons land at
            ' 158.
            Dim Top As Integer = 12
            ' The SSL row has an empty caption because the check box shows its own text.
            For Each Field As KeyValuePair(Of String, Control) In {New KeyValuePair(Of String, Control)("Servidor SMTP:", ServerTextBox),
                                                                  New KeyValuePair(Of String, Control)("Puerto:", PortNumeric),
                                                                  New KeyValuePair(Of String, Control)("", SslCheckBox),
                                                                  New KeyValuePair(Of String, Control)("Usuario:", LoginTextBox),
                                                                  New KeyValuePair(Of String, Control)("Contraseña:", PasswordTextBox)}
                Controls.Add(New Label() With {.Text = Field.Key, .Left = 12, .Top = Top + 3, .AutoSize = True})
                Field.Value.SetBounds(110, Top, 215, 22)
                Controls.Add(Field.Value)
                Top += 28
            Next
            ' Setting DialogResult on the buttons closes the modal dialog with that result, and
            ' AcceptButton and CancelButton bind them to Enter and Esc.
            Dim Aceptar As New Button() With {.Text = "Aceptar", .Left = 160, .Top = Top + 6, .DialogResult = DialogResult.OK}
            Dim Cancelar As New Button() With {.Text = "Cancelar", .Left = 250, .Top = Top + 6, .DialogResult = DialogResult.Cancel}
            Controls.AddRange({Aceptar, Cancelar})
            AcceptButton = Aceptar
            CancelButton = Cancelar
        End Sub

        ''' <summary>
        ''' This runs when the dialog is first shown, so EmailSenderInfo must be set before
        ''' ShowDialog. The base call comes last so that Load handlers see the fields already
        ''' filled.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            If EmailSenderInfo Is Nothing Then EmailSenderInfo = New CLS_EmailSenderInfo()
            ServerTextBox.Text = EmailSenderInfo.SmtpServer
            PortNumeric.Value = Math.Max(0, Math.Min(65535, EmailSenderInfo.SmtpPort))
            SslCheckBox.Checked = EmailSenderInfo.EnableSSL
            LoginTextBox.Text = EmailSenderInfo.SmtpLogin
            PasswordTextBox.Text = EmailSenderInfo.SmtpPassword
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' Only an OK close copies the fields back; Cancel, Esc or the close box leave
        ''' EmailSenderInfo as it was.
        ''' </summary>
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            If DialogResult = DialogResult.OK Then
                EmailSenderInfo.SmtpServer = ServerTextBox.Text.Trim()
                ' The value is a whole number in range because the control has no decimal places
                ' and is capped at 65535.
                EmailSenderInfo.SmtpPort = CInt(PortNumeric.Value)
                EmailSenderInfo.EnableSSL = SslCheckBox.Checked
                EmailSenderInfo.SmtpLogin = LoginTextBox.Text.Trim()
                EmailSenderInfo.SmtpPassword = PasswordTextBox.Text
            End If
            MyBase.OnFormClosing(e)
        End Sub

    End Class

End Namespace
