Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The addenda editor of an operation (CLS_Addenda.PerformAddendaEditForm).</summary>
Public Class CLS_AddendaTests

    ''' <summary>F60: an operation that isn't saved yet opens no addenda editor; the routine says so and returns no answer.</summary>
    <Fact>
    Public Sub UnsavedOperationOpensNoEditor()
        Using Answers As New xFoliosTests.Answers
            Assert.Equal(DialogResult.None, CLS_Addenda.PerformAddendaEditForm(New CLS_OperacionInfo(), Nothing))
            Application.DoEvents()
            Assert.Single(Answers.Texts)
            Assert.Empty(Application.OpenForms.OfType(Of LORVAVEX.MINETRA.WinForms.eBook.xEBC110014)())
        End Using
    End Sub

End Class
