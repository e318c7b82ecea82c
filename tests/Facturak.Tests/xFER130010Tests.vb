Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The users' series and branches (xFER130010) as the start opens it.</summary>
Public Class xFER130010Tests

    ''' <summary>On the installation's books (PER040, FER130, branches, users' series), two of the series listed, checked for a user, are saved as that user's series.</summary>
    <Fact>
    Public Sub CheckedSeriesAreSavedForTheSelectedUser()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        For Each Serie As String In {"USRS", "USRT"}
            If New CLS_SerieBAL().GetSeriesBySerie(Serie) Is Nothing Then Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = Serie, .Active = True, .FirstFolio = 1, .LastFolio = 100, .NextFolio = 1}, False)
        Next
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFER130010")
            Screen.Show()
            Assert.Empty(Answers.Texts)
            Dim List = CType(xFoliosTests.Part(Screen, "CheckedListBoxControlSerie"), DevExpress.XtraEditors.CheckedListBoxControl)
            xFoliosTests.Part(Screen, "ListBoxControl1").SelectedValue = "admin"
            For Each Serie As String In {"USRS", "USRT"}
                List.SetItemChecked(List.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = Serie), True)
            Next
            Try
                CType(xFoliosTests.Part(Screen, "btnSave"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.Contains("Los permisos fueron guardados con exito para el usuario admin", Answers.Texts)
                Assert.Equal({"USRS", "USRT"}, New CLS_UserSerieBAL().GetUserSerie("WHERE [Usuario]='admin'").Select(Function(u) u.Serie).Distinct().OrderBy(Function(n) n))
            Finally
                ' The other screens' tests list every series for admin, as a user with no series of his own.
                Call New CLS_UserSerieBAL().DeleteByUser("WHERE [Usuario]='admin'")
            End Try
        End Using
    End Sub

    ''' <summary>A user's series assigned after the book's assignments were all deleted in the book's editor (which keeps them under numbers of zero or less) is kept and listed.</summary>
    <Fact>
    Public Sub SeriesAssignedAfterTheBooksDocumentsWereDeletedIsKept()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Book = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book().GetBook(CLS_UserSerieBAL.BookName)
        For Each Assignment In New CLS_UserSerieBAL().GetUserSerie("")
            Dim Document As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(Book)
            Document.SetNumDocto(Assignment.Id)
            Document.Delete()
        Next
        Try
            Call New CLS_UserSerieBAL().Save(New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_UserSerieInfo With {.Usuario = "admin", .Serie = "USRS"})
            Assert.Equal({"USRS"}, New CLS_UserSerieBAL().GetUserSerie("WHERE [Usuario]='admin'").Select(Function(u) u.Serie))
        Finally
            Call New CLS_UserSerieBAL().DeleteByUser("WHERE [Usuario]='admin'")
        End Try
    End Sub

End Class
