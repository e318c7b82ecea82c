Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The users' series and branches (xFER130010) as the start opens it.</summary>
Public Class xFER130010Tests

    ''' <summary>F56: with the users' books of the installation (PER040, FER130) and the branches' book, the series checked for a user are saved as that user's series.</summary>
    <Fact>
    Public Sub CheckedSeriesAreSavedForTheSelectedUser()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFER130010"})
            For Each Name As String In {"PER040", "FER130", "eFact_Sucursales"}
                Dim Fields As New CLS_Template_Field_Collection From {New CLS_Template_Fields With {.SectionType = "E"c, .FieldType = "TEXTO", .FieldName = "Nombre", .Description = "Nombre", .TabIndex = 1}}
                Call New CLS_Book().VerifyBookStruct(New CLS_BookStructure("Facturak", New CLS_BookInfo With {.Name = Name, .Description = Name}, Name, New CLS_Template With {.Version = "1.0.0.0", .Description = Name, .Fields = Fields}), False)
            Next
            ' The series book and the users' series book, as the installation creates them, and a series of the test's own.
            Call New CLS_Book().VerifyBookStruct(New CLS_SerieBAL().GetSeriesBookStructure("Facturak"), False)
            xFED140010Tests.VerifyBook("eFact_UserSerie", "AsignadoAUsuario:TEXTO", "Serie:TEXTO")
            If New CLS_SerieBAL().GetSeriesBySerie("USRS") Is Nothing Then Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "USRS", .Active = True, .FirstFolio = 1, .LastFolio = 100, .NextFolio = 1}, False)
            Screen.Show()
            ' Each series name listed, once: series of other runs may share a name.
            Dim Series As List(Of String) = CType(xFoliosTests.Part(Screen, "CheckedListBoxControlSerie"), CheckedListBox).Items.Cast(Of Object)().Select(Function(i) i.ToString()).Distinct().OrderBy(Function(n) n).ToList()
            Assert.Contains("USRS", Series)
            xFoliosTests.Part(Screen, "ListBoxControl1").SelectedValue = "admin"
            xFoliosTests.Part(Screen, "CheckEdit_Series").Checked = True
            Try
                CType(xFoliosTests.Part(Screen, "btnSave"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.Contains("Los permisos fueron guardados con exito para el usuario admin", Answers.Texts)
                Dim Saved As List(Of String) = New CLS_UserSerieBAL().GetUserSerie("WHERE [Usuario]='admin'").Select(Function(u) u.Serie).Distinct().ToList()
                Assert.Contains("USRS", Saved)
                Assert.Empty(Saved.Except(Series))
            Finally
                ' The other screens' tests list every series for admin, as a user with no series of his own.
                Call New CLS_UserSerieBAL().DeleteByUser("WHERE [Usuario]='admin'")
            End Try
        End Using
    End Sub

End Class
