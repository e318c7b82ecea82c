Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The choice of document type and series to issue (FC210010).</summary>
Public Class FC210010Tests

    ''' <summary>Series Serie of the given type, saved with its book of operations as a series added from its folio file is.</summary>
    Friend Shared Function OperationsSerie(ByVal Serie As String, ByVal Tipo As Integer) As CLS_SerieInfo
        Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = Serie, .OperationType = Tipo, .Active = True, .FirstFolio = 1, .LastFolio = 100, .NextFolio = 1}, True)
        Return New CLS_SerieBAL().GetSeriesBySerie(Serie)
    End Function

    ''' <summary>Choosing an issuing type and one of its series hands back the series' book of operations.</summary>
    <Fact>
    Public Sub ChosenSeriesHandsBackItsBook()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Tipo As CLS_TipoComprobanteInfo = Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS")
        Dim Serie As CLS_SerieInfo = OperationsSerie("EMIT", Tipo.Id)
        Using Screen As FC210010 = CType(FacturakStart.OpenScreen("FC210010"), FC210010), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
            CType(xFoliosTests.Part(Screen, "cboTiposComprobantes"), ListControl).SelectedValue = Tipo.Id
            CType(xFoliosTests.Part(Screen, "cboSerie"), ListControl).SelectedValue = Serie.Id
            CType(xFoliosTests.Part(Screen, "btnProcess"), Button).PerformClick()
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            Assert.Equal(DialogResult.OK, Screen.DialogResult)
            Assert.NotEqual(0, Screen.OperationBook)
            Assert.Equal(Serie.BookId, Screen.OperationBook)
        End Using
    End Sub

End Class
