Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>
''' The start of Facturak: Facturak -l:&lt;user&gt; -p:&lt;password&gt; -opcion:&lt;code&gt; (as the program restarts itself,
''' xFEC540011) or Facturak &lt;user&gt; &lt;password&gt; &lt;code&gt; (a menu row). Option 0, or none, is "Más módulos de
''' Facturación", the list of the program's screens; any other code is the class name of a screen (xFEC540011,
''' Forms.xFCP100010), followed by the screen's properties as Name=Value (Facturak admin admin xFED140010 SerieName=CAPF
''' OperationID=4).
''' </summary>
Public Module FacturakStart

    ''' <summary>
    ''' The user, password and option of the command line, in either form, empty where not given; then the arguments
    ''' that follow the option (the screen's properties, Name=Value).
    ''' </summary>
    Public Function ReadArguments(ByVal CommandLine As IList(Of String)) As String()
        Dim Names As String() = {"-l:", "-p:", "-opcion:"}
        Dim Values As New List(Of String) From {String.Empty, String.Empty, String.Empty}
        Dim Position As Integer = 0
        For Each Argument As String In CommandLine
            Dim Named As Integer = Array.FindIndex(Names, Function(Name) Argument.StartsWith(Name, StringComparison.OrdinalIgnoreCase))
            If Named >= 0 Then
                Values(Named) = Argument.Substring(Names(Named).Length).Trim()
            ElseIf Values(2).Length > 0 Then
                Values.Add(Argument.Trim())
            ElseIf Position < Names.Length Then
                Values(Position) = Argument.Trim()
                Position += 1
            End If
        Next
        Return Values.ToArray()
    End Function

    ''' <summary>
    ''' Loads the configuration from the program's .config (before any web-service client is made), signs in the user
    ''' of the command line (asking for one when none is given), loads the general configuration of the project and
    ''' returns the screen of the option, which closes once it sets its DialogResult; Nothing when the sign-in is
    ''' cancelled. A user of the command line that can't sign in throws.
    ''' </summary>
    Public Function Start(ByVal CommandLine As IList(Of String)) As Form
        Dim Arguments As String() = ReadArguments(CommandLine)
        [GLOBAL].CONFIG.Read()
        LoadSystemConfig()
        [GLOBAL].gUsuario = New CLS_USUARIO With {.Login = Arguments(0), .Password = Arguments(1)}
        If Not login_([GLOBAL].gUsuario) Then
            If String.IsNullOrEmpty(Arguments(0)) Then Return Nothing
            Throw New Exception("Usuario o contraseña incorrectos.")
        End If
        gGeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Return CloseOnDialogResult(OpenScreen(Arguments(2), Arguments.Skip(3).ToArray()))
    End Function

    ''' <summary>
    ''' The screen, closed once it sets its DialogResult, as a dialog closes (xFEC130110's Aceptar sets it once saved; so
    ''' does a button whose DialogResult is set): as the start's main window, or shown from the list of screens, nothing
    ''' else closes it; the start's main window ends the program. Checked each time the program is idle; a screen that
    ''' sets none, or cancels its closing, stays open.
    ''' </summary>
    Friend Function CloseOnDialogResult(ByVal Screen As Form) As Form
        Dim Check As EventHandler = Sub() If Screen.DialogResult <> DialogResult.None Then Screen.Close()
        AddHandler Application.Idle, Check
        AddHandler Screen.Disposed, Sub() RemoveHandler Application.Idle, Check
        Return Screen
    End Function

    ''' <summary>
    ''' The system configuration: the program's folder and the folder Temp under the working folder, as the screens
    ''' set them; then each property that the program's .config names (an appSettings key of the same name).
    ''' </summary>
    Public Sub LoadSystemConfig()
        gSystemConfig.ApplicationDirectory = Application.StartupPath
        gSystemConfig.TempDirectory = IO.Path.Combine(Environment.CurrentDirectory, "Temp") & IO.Path.DirectorySeparatorChar
        For Each Setting As Reflection.PropertyInfo In GetType(CLS_SystemConfigInfo).GetProperties()
            Dim Value As String = Global.System.Configuration.ConfigurationManager.AppSettings(Setting.Name)
            If Value IsNot Nothing Then Setting.SetValue(gSystemConfig, CTypeDynamic(Value, Setting.PropertyType))
        Next
        IO.Directory.CreateDirectory(gSystemConfig.TempDirectory)
    End Sub

    ''' <summary>
    ''' The screen of the option: the list of screens for 0 or none, and for a code that names no screen (the list
    ''' then says so); else the screen of that class name, with the properties given (Name=Value).
    ''' </summary>
    Public Function OpenScreen(ByVal Code As String, ByVal ParamArray Properties As String()) As Form
        If String.IsNullOrEmpty(Code) OrElse Code = "0" Then Return New FacturakScreensForm()
        Dim Screen As Type = ScreenType(Code)
        If Screen Is Nothing Then Return New FacturakScreensForm(String.Format("La opción {0} no existe en Facturak.", Code))
        Return CreateScreen(Screen, Properties)
    End Function

    ''' <summary>
    ''' The screens of Facturak: the forms and user controls of the program that open without parameters, by name.
    ''' </summary>
    Public Function ScreenTypes() As List(Of Type)
        Dim Types As Type()
        Try
            Types = GetType(FacturakStart).Assembly.GetTypes()
        Catch ex As Reflection.ReflectionTypeLoadException
            Types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
        End Try
        Return Types.Where(Function(t) (GetType(Form).IsAssignableFrom(t) OrElse GetType(UserControl).IsAssignableFrom(t)) AndAlso
                               Not t.IsAbstract AndAlso Not t.ContainsGenericParameters AndAlso t IsNot GetType(FacturakScreensForm) AndAlso
                               t.GetConstructor(Type.EmptyTypes) IsNot Nothing).OrderBy(Function(t) ScreenName(t)).ToList()
    End Function

    ''' <summary>
    ''' The screen's class name under the program's namespace (xFEC540011, Forms.xFCP100010).
    ''' </summary>
    Public Function ScreenName(ByVal Screen As Type) As String
        Dim Root As String = GetType(FacturakStart).Namespace & "."
        Return If(Screen.FullName.StartsWith(Root), Screen.FullName.Substring(Root.Length), Screen.FullName)
    End Function

    ''' <summary>
    ''' The screen of the class name, in any namespace of the program; of two classes of one name, the one nearest the
    ''' program's namespace. Nothing when no screen has that name.
    ''' </summary>
    Public Function ScreenType(ByVal Code As String) As Type
        Return ScreenTypes().Where(Function(t) String.Equals(t.FullName, Code, StringComparison.OrdinalIgnoreCase) OrElse
                                       t.FullName.EndsWith("." & Code, StringComparison.OrdinalIgnoreCase)).
                             OrderBy(Function(t) t.FullName.Length).FirstOrDefault()
    End Function

    ''' <summary>
    ''' A new screen of the type, each property given as Name=Value set to its value (text converted to the property's
    ''' type): the form itself, or a form holding the user control. A property the screen doesn't have throws.
    ''' </summary>
    Public Function CreateScreen(ByVal Screen As Type, ByVal ParamArray Properties As String()) As Form
        Dim Instance As Object
        Try
            Instance = Activator.CreateInstance(Screen)
        Catch ex As Reflection.TargetInvocationException When ex.InnerException IsNot Nothing
            Throw ex.InnerException
        End Try
        For Each Setting As String In Properties
            Dim Pair As String() = Setting.Split({"="c}, 2)
            Dim [Property] As Reflection.PropertyInfo = Screen.GetProperty(Pair(0).Trim(), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase)
            If [Property] Is Nothing OrElse Pair.Length < 2 Then Throw New ArgumentException(String.Format("La pantalla {0} no tiene la propiedad {1}.", ScreenName(Screen), Setting))
            [Property].SetValue(Instance, CTypeDynamic(Pair(1).Trim(), [Property].PropertyType))
        Next
        If TypeOf Instance Is Form Then Return CType(Instance, Form)
        Dim Content As Control = CType(Instance, Control)
        Dim Host As New Form With {.Text = If(Caption(Screen), ScreenName(Screen)), .ClientSize = Content.Size, .StartPosition = FormStartPosition.CenterScreen}
        Content.Dock = DockStyle.Fill
        Host.Controls.Add(Content)
        Return Host
    End Function

    ''' <summary>
    ''' The caption that the screen's designer gives it (Me.Text = "…" in InitializeComponent), read without creating
    ''' the screen; Nothing when the designer sets none.
    ''' </summary>
    Public Function Caption(ByVal Screen As Type) As String
        Try
            Dim Designer As Reflection.MethodInfo = Screen.GetMethod("InitializeComponent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.DeclaredOnly)
            If Designer Is Nothing OrElse Designer.GetMethodBody() Is Nothing Then Return Nothing
            Dim IL As Byte() = Designer.GetMethodBody().GetILAsByteArray()
            ' ldarg.0, ldstr <text>, call or callvirt <set_Text>
            For i As Integer = 1 To IL.Length - 10
                If IL(i - 1) = &H2 AndAlso IL(i) = &H72 AndAlso (IL(i + 5) = &H28 OrElse IL(i + 5) = &H6F) AndAlso
                   Screen.Module.ResolveMethod(BitConverter.ToInt32(IL, i + 6)).Name = "set_Text" Then
                    Return Screen.Module.ResolveString(BitConverter.ToInt32(IL, i + 1))
                End If
            Next
        Catch ex As Exception
            ' a designer that can't be read gives no caption
        End Try
        Return Nothing
    End Function

End Module
