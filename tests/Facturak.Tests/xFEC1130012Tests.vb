Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

''' <summary>The payment complement (xFEC1130012), as the program opens it.</summary>
Public Class xFEC1130012Tests

    ''' <summary>
    ''' The RFC editor left empty looks up nothing, with no message; an RFC that no client has, typed letter by letter, is
    ''' looked up once its editor is left: one message, none at each key.
    ''' </summary>
    <Fact>
    Public Sub WrongRfcTypedShowsItsMessageOnceTheEditorIsLeft()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Using Screen As Form = FacturakStart.OpenScreen("xFEC1130012"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            TypeRfc(Screen, "")
            Assert.Empty(Answers.Texts)
            TypeRfc(Screen, "XYZ" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper())
            Assert.StartsWith("No se encontro Razón Social", Answers.Texts.Single())
            Assert.Null(CType(xFoliosTests.Part(Screen, "lkpRazonSocial"), DevExpress.XtraEditors.BaseEdit).EditValue)
        End Using
    End Sub

    ''' <summary>
    ''' One client's RFC entered fills its receiver; changed to another client's and Generar clicked at once (the ribbon
    ''' leaves the editor as it is), Generar stops at the name that no longer holds the first client's, and the RFC entered
    ''' fills the receiver of its own client.
    ''' </summary>
    <Fact>
    Public Sub ChangedRfcKeepsNoneOfThePreviousClientsReceiver()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Clients = {New CLS_ClientInfo With {.RFC = "RFA" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper(), .RazonSocial = "CLIENTE A", .RegimenFiscalReceptor = "601", .UsoCFDI = "CP01", .CodigoPostal = "64000"},
                       New CLS_ClientInfo With {.RFC = "RFB" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper(), .RazonSocial = "CLIENTE B", .RegimenFiscalReceptor = "612", .UsoCFDI = "CP01", .CodigoPostal = "06600"}}
        For Each c In Clients
            Call New Client().Save(c)
        Next
        Dim Receptor = Function(Screen As Form) {"lkpRazonSocial", "TEDomicilio", "txtRegimenFiscalReceptor"}.Select(Function(n) CStr(CType(xFoliosTests.Part(Screen, n), DevExpress.XtraEditors.BaseEdit).EditValue)).ToArray()
        Using Screen As Form = FacturakStart.OpenScreen("xFEC1130012"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            xFoliosTests.Part(Screen, "TEProyecto").Text = "1"
            TypeRfc(Screen, Clients(0).RFC)
            Assert.Equal({"CLIENTE A", "64000", "601"}, Receptor(Screen))
            Dim Editor = CType(xFoliosTests.Part(Screen, "LUEReceptor"), DevExpress.XtraEditors.BaseEdit)
            Editor.Focus()
            Editor.Controls(0).Text = Clients(1).RFC
            CType(xFoliosTests.Part(Screen, "bCrearComplemento_Electronico"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal({"El campo razón social es obligatorio"}, Answers.Texts)
            Assert.Equal(New String(2) {}, Receptor(Screen))
            CType(xFoliosTests.Part(Screen, "TEDomicilio"), DevExpress.XtraEditors.BaseEdit).Focus()
            Application.DoEvents()
            Assert.Equal({"CLIENTE B", "06600", "612"}, Receptor(Screen))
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
