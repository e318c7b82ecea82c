Imports LORVAVEX.PROCNASA

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Facturak's start as the program runs it: the user of the command line signs in against the users of the database
''' stand-in, the configuration of the project is loaded and the option opens its screen.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub RestartSignsInAndOpensTheListOfScreensThatOpenOnClick()
        ' Clearing the general configuration first means the NotNull check below can only pass if
        ' this Start loaded it again.
        gGeneralConfig = Nothing
        Using Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"})
            Dim List = Assert.IsType(Of FacturakScreensForm)(Screen)
            Assert.Equal("admin", [GLOBAL].gUsuario.Login)
            Assert.True([GLOBAL].gUsuario.ID > 0)
            Assert.NotNull(gGeneralConfig)
            ' The search covers all child controls. Each screen's button is named after its
            ' option.
            Assert.Contains("Configuración de empresas", CType(List.Controls.Find("Forms.xFEC140010", True).Single(), Button).Text)
            ' Run by the program's loop: FC210010 opened from the list closes at Cerrar, which sets its DialogResult; the list stays.
            Dim Opened As FC210010 = Nothing
            ' Watch fires every 200 ms. On its first tick it clicks the FC210010 button, takes the
            ' single open FC210010 and clicks its Cerrar. On later ticks it closes the list once
            ' that form is disposed, or once Bound has fired after 20 s. Either way,
            ' Application.Run returns.
            Using Answers As New xFoliosTests.Answers, Bound As New Timer With {.Interval = 20000, .Enabled = True}, Watch As New Timer With {.Interval = 200, .Enabled = True}
                AddHandler Bound.Tick, Sub() Bound.Enabled = False
                AddHandler Watch.Tick, Sub()
                                           If Opened Is Nothing Then
                                               CType(List.Controls.Find("FC210010", True).Single(), Button).PerformClick()
                                               Opened = Application.OpenForms.OfType(Of FC210010)().Single()
                                               CType(xFoliosTests.Part(Opened, "btnClose"), Button).PerformClick()
                                           ElseIf Opened.IsDisposed OrElse Not Bound.Enabled Then
                                               Watch.Enabled = False
                                               List.Close()
                                           End If
                                       End Sub
                ' Both timers tick only inside this message loop. Run returns when List is closed.
                Application.Run(List)
            End Using
            ' If the loop ended because Bound fired rather than because the form was disposed,
            ' this check fails.
            Assert.True(Opened.IsDisposed, "FC210010 stayed open after Cerrar")
        End Using
    End Sub

    <Fact>
    Public Sub MenuRowOpensTheScreenOfTheClassNameAndAUserControlInAFormOfItsOwn()
        ' The arguments are positional here, without the "-l:", "-p:" and "-opcion:" prefixes. The
        ' third argument names the screen's class.
        Using Screen As Form = FacturakStart.Start({"admin", "admin", "xFCP100010"})
            Assert.IsType(Of Forms.xFCP100010)(Screen)
        End Using
        ' A user control is opened inside a Form whose only control is that control.
        Using Screen As Form = FacturakStart.OpenScreen("CTRL_FacFija")
            Assert.IsType(Of Forms.CTRL_FacFija)(Screen.Controls.Cast(Of Control)().Single())
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        ' Assert.Throws requires exactly Exception, not a derived type. After the refusal, no user
        ' is signed in, so the user ID stays 0.
        Assert.Throws(Of Exception)(Function() FacturakStart.Start({"-l:admin", "-p:wrong", "-opcion:0"}))
        Assert.Equal(0, [GLOBAL].gUsuario.ID)
    End Sub

    <Fact>
    Public Sub UnknownOptionOpensTheListSayingSoAndAPropertyTheScreenLacksIsRefused()
        ' An unknown option still opens the screens list. Its MessageLabel, found among the form's
        ' direct controls only, names the option.
        Using Screen As Form = FacturakStart.OpenScreen("xNOEXISTE")
            Assert.IsType(Of FacturakScreensForm)(Screen)
            Assert.Contains("xNOEXISTE", Screen.Controls.Find("MessageLabel", False).Single().Text)
        End Using
        ' The second argument is a property assignment. The ArgumentException's message names it.
        Assert.Contains("Seria=CAPF", Assert.Throws(Of ArgumentException)(Function() FacturakStart.OpenScreen("xFEC130110", "Seria=CAPF")).Message)
    End Sub

End Class
