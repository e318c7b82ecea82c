Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.PROCNASA.DataAccess

Namespace LORVAVEX.PROCNASA

    ''' <summary>
    ''' General functions of the suite: the sign-in, and text and path helpers.
    ''' </summary>
    Public Module Funciones

        ''' <summary>
        ''' Signs the user in against the users table (dbUSUARIOS) of the password database (CONFIG.PassConnectionString)
        ''' and fills Usuario and GLOBAL.gUsuario. A user that comes with its login (from the command line) is
        ''' checked as it comes; one without asks for login and password until they are right or the dialog is
        ''' cancelled.
        ''' </summary>
        Public Function login_(ByRef Usuario As CLS_USUARIO) As Boolean
            If Usuario Is Nothing Then Usuario = New CLS_USUARIO()
            Dim Interactive As Boolean = String.IsNullOrEmpty(Usuario.Login)
            Do
                If Interactive AndAlso Not LoginForm.Ask(Usuario) Then Return False
                If SignIn(Usuario) Then
                    [GLOBAL].gUsuario = Usuario
                    Return True
                End If
                If Not Interactive Then Return False
                MessageBox.Show("Usuario o contraseña incorrectos.", "Acceso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Loop
        End Function

        Private Function SignIn(ByVal Usuario As CLS_USUARIO) As Boolean
            Dim Parameters As New Hashtable From {{"@Login", Usuario.Login}}
            Dim Users As DataTable = SqlHelper.Execute("SELECT Id, Login, Password, Nombre, Iniciales, Permisos FROM dbUSUARIOS WHERE Login = @Login",
                                                       [GLOBAL].CONFIG.PassConnectionString, 30, CommandType.Text, Parameters, Nothing,
                                                       Function(Command)
                                                           Dim Table As New DataTable()
                                                           Using Reader As Common.DbDataReader = Command.ExecuteReader()
                                                               Table.Load(Reader)
                                                           End Using
                                                           Return Table
                                                       End Function)
            For Each Row As DataRow In Users.Rows
                If String.Equals(CStr(Row("Password")), If(Usuario.Password, String.Empty), StringComparison.Ordinal) Then
                    Usuario.ID = CInt(Row("Id"))
                    Usuario.Login = CStr(Row("Login"))
                    Usuario.Nombre = If(IsDBNull(Row("Nombre")), String.Empty, CStr(Row("Nombre")))
                    Usuario.Iniciales = If(IsDBNull(Row("Iniciales")), String.Empty, CStr(Row("Iniciales")))
                    Usuario.PermisosOtorgados = If(IsDBNull(Row("Permisos")), String.Empty, CStr(Row("Permisos")))
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' The text as a SQL string literal's content: each quote doubled.
        ''' </summary>
        Public Function sqlEscape(ByVal Value As String) As String
            Return If(Value, String.Empty).Replace("'", "''")
        End Function

        ''' <summary>
        ''' The folder path ending in its separator, so that a file name can follow it.
        ''' </summary>
        Public Function mod_path_(ByVal Path As String) As String
            Path = If(Path, String.Empty).Trim()
            If Path.EndsWith(IO.Path.DirectorySeparatorChar) OrElse Path.EndsWith("\") OrElse Path.EndsWith("/") Then Return Path
            Return Path & IO.Path.DirectorySeparatorChar
        End Function

        ''' <summary>
        ''' The text with its accents taken off and every character other than a letter, digit, underscore or space
        ''' left out ("ACEPTACIÓN" gives "ACEPTACION").
        ''' </summary>
        Public Function RemoveSpecialCharacters(ByVal Value As String) As String
            Dim Result As New System.Text.StringBuilder()
            For Each Character As Char In If(Value, String.Empty).Normalize(System.Text.NormalizationForm.FormD)
                If Char.IsLetterOrDigit(Character) OrElse Character = "_"c OrElse Character = " "c Then Result.Append(Character)
            Next
            Return Result.ToString()
        End Function

        ''' <summary>
        ''' The dialog that asks for login and password.
        ''' </summary>
        Private Class LoginForm
            Inherits Form

            Private ReadOnly LoginTextBox As New TextBox() With {.Left = 100, .Top = 15, .Width = 180}
            Private ReadOnly PasswordTextBox As New TextBox() With {.Left = 100, .Top = 45, .Width = 180, .UseSystemPasswordChar = True}

            Public Shared Function Ask(ByVal Usuario As CLS_USUARIO) As Boolean
                Using Form As New LoginForm()
                    Form.LoginTextBox.Text = Usuario.Login
                    If Form.ShowDialog() <> DialogResult.OK Then Return False
                    Usuario.Login = Form.LoginTextBox.Text.Trim()
                    Usuario.Password = Form.PasswordTextBox.Text
                    Return True
                End Using
            End Function

            Public Sub New()
                Text = "Acceso"
                FormBorderStyle = FormBorderStyle.FixedDialog
                StartPosition = FormStartPosition.CenterScreen
                MaximizeBox = False
                MinimizeBox = False
                ClientSize = New Drawing.Size(300, 115)
                Dim Aceptar As New Button() With {.Text = "Aceptar", .Left = 120, .Top = 80, .DialogResult = DialogResult.OK}
                Dim Cancelar As New Button() With {.Text = "Cancelar", .Left = 205, .Top = 80, .DialogResult = DialogResult.Cancel}
                Controls.AddRange({New Label() With {.Text = "Usuario:", .Left = 15, .Top = 18, .AutoSize = True}, LoginTextBox,
                                   New Label() With {.Text = "Contraseña:", .Left = 15, .Top = 48, .AutoSize = True}, PasswordTextBox, Aceptar, Cancelar})
                AcceptButton = Aceptar
                CancelButton = Cancelar
            End Sub

        End Class

    End Module

End Namespace
