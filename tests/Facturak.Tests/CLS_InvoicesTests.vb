Imports LORVAVEX.PROCNASA

''' <summary>The invoice actions (CLS_Invoices) that the invoice lists call.</summary>
Public Class CLS_InvoicesTests

    ''' <summary>The connection moves to the databases of a project of the system; the licence server refuses any other, so the connection stays.</summary>
    <Fact>
    Public Sub ConnectionMovesToAProjectOfTheSystemOnly()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Invoices As New CLS_Invoices()
        Assert.False(Invoices.ChangeConfig99Connection(987654))
        Assert.True(Invoices.ChangeConfig99Connection(1))
        Assert.Equal("Facturak", [GLOBAL].CONFIG.ProjectName)
        Assert.Equal(1, CInt([GLOBAL].CONFIG.ProjectCode))
        Assert.Contains("efact_ebook", [GLOBAL].CONFIG.SystemConnectionString)
        Assert.Equal([GLOBAL].CONFIG.SystemConnectionString, [GLOBAL].CONFIG.CONN_STRING_BOOK)
    End Sub

End Class
