Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BusinessLayer

Public Class BusinessLayerTests

    <Fact>
    Public Sub RemoveSpecialCharactersTakesAccentsAndSignsOff()
        ' As CLS_CancelacionCFDI matches the SAT's answers.
        Assert.Equal("CANCELABLE_SIN_ACEPTACION", Funciones.RemoveSpecialCharacters("Cancelable sin aceptación".ToUpper().Replace(" ", "_")))
        Assert.Equal("NO_ENCONTRADO", Funciones.RemoveSpecialCharacters("No Encontrado.".ToUpper().Replace(" ", "_")))
    End Sub

    <Fact>
    Public Sub GetNextLetterCarriesLikeSpreadsheetColumns()
        Assert.Equal("B", CLS_AlphaNumericCodes.GetNextLetter("A"))
        Assert.Equal("AA", CLS_AlphaNumericCodes.GetNextLetter("Z"))
        Assert.Equal("BA", CLS_AlphaNumericCodes.GetNextLetter("AZ"))
    End Sub

    <Fact>
    Public Sub EncryptedPasswordsDecryptToTheirText()
        ' As CancelaNET stores the SMTP password of its settings.
        Dim Stored As String = CLS_Encryption.Encrypt("secreto ñ")
        Assert.NotEqual("secreto ñ", Stored)
        Assert.Equal("secreto ñ", CLS_Encryption.Decrypt(Stored))
    End Sub

    <Fact>
    Public Sub ParseExactReadsTheDatesOfInterfaceFiles()
        Assert.Equal(New Date(2024, 3, 5, 10, 20, 30), CLS_DateTime.ParseExact("2024-03-05T10:20:30"))
        Assert.Equal(New Date(2024, 3, 5), CLS_DateTime.ParseExact("05/03/2024"))
        Assert.ThrowsAny(Of FormatException)(Function() CLS_DateTime.ParseExact("5 de marzo"))
    End Sub

    <Fact>
    Public Sub SendEmailMessageDeliversToTheSmtpServerOfTheSettings()
        Dim Subject As String = "Prueba " & Guid.NewGuid().ToString("N")
        Dim Server As String = Configuration.ConfigurationManager.AppSettings("SmtpServer")
        Dim Port As Integer = CInt(Configuration.ConfigurationManager.AppSettings("SmtpPort"))
        Dim Attachment As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Attachment, "adjunto")
        Assert.False(CLS_Email.IsValidEmailAddress("sin arroba"))
        Assert.True(CLS_Email.IsValidEmailAddress("cliente@example.com"))
        Assert.True(CLS_Email.SendEmailMessage(Server, Port, "", "", "facturas@example.com", "Facturas", {"cliente@example.com"}, Subject, "<p>Hola</p>", False, True, {Attachment}, False))
        ' The SMTP stand-in files each message under stubs/Services/state/mail.
        Dim Folder As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until IO.Directory.Exists(IO.Path.Combine(Folder.FullName, "stubs", "Services"))
            Folder = Folder.Parent
        Loop
        Dim Mail As String = IO.Path.Combine(Folder.FullName, "stubs", "Services", "state", "mail")
        Assert.Contains(IO.Directory.GetFiles(Mail, "*.eml"), Function(File) IO.File.ReadAllText(File).Contains(Subject) AndAlso IO.File.ReadAllText(File).Contains("cliente@example.com"))
    End Sub

    <Fact>
    Public Sub BackgroundCallBackReportsTheWorkersSteps()
        Dim CallBack As New LORVAVEX.EVRERA.BackgroundTask.CLS_BackgroundCallBack()
        Dim Steps As New Concurrent.ConcurrentQueue(Of String)
        Dim Done As New Threading.ManualResetEventSlim()
        AddHandler CallBack.GralCallBack, Sub(sender As Object, e As LORVAVEX.EVRERA.BackgroundTask.CLS_BackgroundResponse)
                                              Steps.Enqueue(e.Response.StepCustom & e.Response.IntValue)
                                              If e.Response.StepCustom = "FIN" Then Done.Set()
                                          End Sub
        CallBack.RunMethod(New Threading.Thread(Sub()
                                                    CallBack.FireEvent(New BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "PASO", .IntValue = 1})
                                                    CallBack.FireEvent(New BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FIN"})
                                                End Sub))
        Assert.True(Done.Wait(5000))
        Assert.Equal({"PASO1", "FIN0"}, Steps.ToArray())
    End Sub

End Class
