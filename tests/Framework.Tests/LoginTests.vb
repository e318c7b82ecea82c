Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.Classes

''' <summary>
''' The sign-in of every start against the seed user admin/admin of the password database.
''' </summary>
Public Class LoginTests

    Public Sub New()
        ' Loads the connection strings, including the password database that login_ checks
        ' against.
        CONFIG.Read()
    End Sub

    <Fact>
    Public Sub LoginAcceptsAKnownUserAndFillsGUsuario()
        Dim Usuario As New CLS_USUARIO() With {.Login = "admin", .Password = "admin"}
        ' On success login_ stores the very object passed in as gUsuario (Assert.Same) and fills
        ' its ID and Iniciales.
        Assert.True(Funciones.login_(Usuario))
        Assert.Same(Usuario, gUsuario)
        Assert.True(gUsuario.ID > 0)
        Assert.Equal("ADM", gUsuario.Iniciales)
        Dim Permisos As New CLS_PERMISOS()
        ' A CLS_PERMISOS built after the admin login grants the cancel-operation permission.
        Assert.True(Permisos(CLS_PERMISOS.ePermisos.CancelarOperacionPermiso))
    End Sub

    <Fact>
    Public Sub LoginRefusesAWrongPasswordOrAnUnknownUser()
        ' Resets gUsuario so a login left by another test does not count. Failed logins must leave
        ' Login as Nothing.
        gUsuario = New CLS_USUARIO()
        Assert.False(Funciones.login_(New CLS_USUARIO() With {.Login = "admin", .Password = "ADMIN"}))
        Assert.False(Funciones.login_(New CLS_USUARIO() With {.Login = "nadie", .Password = "admin"}))
        Assert.Null(gUsuario.Login)
        Assert.False(New CLS_PERMISOS().GetEnableOperation(1))
    End Sub

End Class
