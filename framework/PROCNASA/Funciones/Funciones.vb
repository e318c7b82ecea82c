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
        ''' checked as it comes; one without is the user already signed in to this program (a main window that signs in
        ''' on opening after its start did) or, before any, asks for login and password until they are right or the
        ''' dialog is cancelled.
        ''' </summary>
        Public Function login_(ByRef Usuario As CLS_USUARIO) As Boolean
            If Usuario Is Nothing Then Usuario = New CLS_USUARIO()
            If String.IsNullOrEmpty(Usuario.Login) AndAlso SignedIn IsNot Nothing Then Usuario.Login = SignedIn.Login : Usuario.Password = SignedIn.Password
            Dim Interactive As Boolean = String.IsNullOrEmpty(Usuario.Login)
            Do
                If Interactive AndAlso Not LoginForm.Ask(Usuario) Then Return False
                If SignIn(Usuario) Then
                    [GLOBAL].gUsuario = Usuario
                    SignedIn = New CLS_USUARIO With {.Login = Usuario.Login, .Password = Usuario.Password}
                    Return True
                End If
                If Not Interactive Then Return False
                MessageBox.Show("Usuario o contraseña incorrectos.", "Acceso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Loop
        End Function

        ''' <summary>The login and password of the last user signed in to this program.</summary>
        Private SignedIn As CLS_USUARIO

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
        ''' The F4 help: shows the rows of the table (those holding Filter, when given) under the title given and
        ''' returns the row chosen, or Nothing when cancelled. The texts after the title name columns and their
        ''' captions: a text that names a column takes the next one as its caption.
        ''' </summary>
        Public Function ayudaF4x_(ByVal Table As DataTable, Optional ByVal Filter As String = "", Optional ByVal Title As String = "",
                                  Optional ByVal Caption1 As String = "", Optional ByVal Caption2 As String = "", Optional ByVal Caption3 As String = "", Optional ByVal Caption4 As String = "",
                                  Optional ByVal Caption5 As String = "", Optional ByVal Caption6 As String = "", Optional ByVal Caption7 As String = "", Optional ByVal Caption8 As String = "") As DataRow
            Return LookupForm.Choose(Table, Filter, Title, {Caption1, Caption2, Caption3, Caption4, Caption5, Caption6, Caption7, Caption8})
        End Function

        ''' <summary>
        ''' The F4 help of the receivables screens: as ayudaF4x_, with (column, caption) pairs after MultiSelect,
        ''' which these screens leave off.
        ''' </summary>
        Public Function ayudaF4x__CxC(ByVal Table As DataTable, ByVal Filter As String, ByVal Title As String, ByVal MultiSelect As Boolean, ParamArray Captions() As String) As DataRow
            Return LookupForm.Choose(Table, Filter, Title, Captions)
        End Function

        Private Class LookupForm
            Inherits Form

            Private ReadOnly FilterTextBox As New TextBox() With {.Dock = DockStyle.Top}
            Private ReadOnly Grid As New DataGridView() With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
            Private ReadOnly Rows As DataView

            Public Shared Function Choose(ByVal Table As DataTable, ByVal Filter As String, ByVal Title As String, ByVal Captions() As String) As DataRow
                If Table Is Nothing Then Return Nothing
                Using Form As New LookupForm(Table, Title)
                    For Position As Integer = 0 To Captions.Length - 2
                        If Not String.IsNullOrEmpty(Captions(Position)) AndAlso Form.Grid.Columns.Contains(Captions(Position)) AndAlso Not String.IsNullOrEmpty(Captions(Position + 1)) Then
                            Form.Grid.Columns(Captions(Position)).HeaderText = Captions(Position + 1)
                        End If
                    Next
                    Form.FilterTextBox.Text = If(Filter, String.Empty)
                    If Form.ShowDialog() <> DialogResult.OK OrElse Form.Grid.CurrentRow Is Nothing Then Return Nothing
                    Return CType(Form.Grid.CurrentRow.DataBoundItem, DataRowView).Row
                End Using
            End Function

            Private Sub New(ByVal Table As DataTable, ByVal Title As String)
                Text = If(String.IsNullOrEmpty(Title), "Ayuda", Title)
                StartPosition = FormStartPosition.CenterParent
                ClientSize = New Drawing.Size(640, 420)
                Rows = New DataView(Table)
                Grid.DataSource = Rows
                Dim Buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
                Dim Cancelar As New Button() With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}
                Dim Aceptar As New Button() With {.Text = "Aceptar", .DialogResult = DialogResult.OK}
                Buttons.Controls.AddRange({Cancelar, Aceptar})
                Controls.AddRange({Grid, FilterTextBox, Buttons})
                AcceptButton = Aceptar
                CancelButton = Cancelar
                AddHandler FilterTextBox.TextChanged, Sub() ApplyFilter()
                AddHandler Grid.CellDoubleClick, Sub(sender, e)
                                                     If e.RowIndex >= 0 Then DialogResult = DialogResult.OK
                                                 End Sub
            End Sub

            ''' <summary>
            ''' Keeps the rows that hold the text in any of their columns.
            ''' </summary>
            Private Sub ApplyFilter()
                Dim Value As String = FilterTextBox.Text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]")
                Rows.RowFilter = If(Value = String.Empty, String.Empty,
                    String.Join(" OR ", Rows.Table.Columns.Cast(Of DataColumn).Select(Function(Column) String.Format("CONVERT([{0}], 'System.String') LIKE '%{1}%'", Column.ColumnName.Replace("]", "\]"), Value))))
            End Sub

        End Class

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
