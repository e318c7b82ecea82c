''' <summary>The payment complement (xFEC1130012), as the program opens it.</summary>
Public Class xFEC1130012Tests

    ''' <summary>F21: an RFC that no client has, typed letter by letter, is looked up once its editor is left: one message, none at each key.</summary>
    <Fact>
    Public Sub WrongRfcTypedShowsItsMessageOnceTheEditorIsLeft()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Using Screen As Form = FacturakStart.OpenScreen("xFEC1130012"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            TypeRfc(Screen, "XYZ" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper())
            Assert.StartsWith("No se encontro Razón Social", Answers.Texts.Single())
            Assert.Null(CType(xFoliosTests.Part(Screen, "lkpRazonSocial"), DevExpress.XtraEditors.BaseEdit).EditValue)
        End Using
    End Sub

    ''' <summary>Types Rfc letter by letter in the complement Screen's RFC editor, then leaves it for the postal code's.</summary>
    Friend Shared Sub TypeRfc(ByVal Screen As Form, ByVal Rfc As String)
        Dim Editor = CType(xFoliosTests.Part(Screen, "LUEReceptor"), DevExpress.XtraEditors.BaseEdit)
        Editor.Focus()
        For Each Letter As Char In Rfc
            Editor.Controls(0).Text &= Letter
            Application.DoEvents()
        Next
        CType(xFoliosTests.Part(Screen, "TEDomicilio"), DevExpress.XtraEditors.BaseEdit).Focus()
        Application.DoEvents()
    End Sub

End Class
