Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' Control de folios de una serie, en el libro de series de la instalación (la base de la opción SystemConnectionString).
''' </summary>
Public Class SerieTests

    Private ReadOnly m_Connection As String = Settings.Value("SystemConnectionString")

    <Fact>
    Public Sub CadaComprobanteConsumeElSiguienteFolioHastaElUltimoDeLaSerie()
        Dim bal As New CLS_SerieBAL With {.ConnectionString = m_Connection}
        Dim nombre As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 6)
        bal.Save(New CLS_SerieInfo With {.Serie = nombre, .Active = True, .ApprovalNumber = 1234, .ApprovalYear = 2026, .FirstFolio = 1, .LastFolio = 2, .SerialKey = "ABCD"}, False)

        Dim serie As CLS_SerieInfo = bal.GetSeriesBySerie(nombre)
        Assert.Equal(1L, serie.NextFolio)
        Assert.Equal(2L, bal.SetNextFolio(serie))
        Assert.Equal(3L, bal.SetNextFolio(bal.GetSeriesBySerie(nombre)))
        Assert.Equal(3L, bal.GetSeriesBySerie(nombre).NextFolio)

        Dim agotada = Assert.Throws(Of Exception)(Sub() bal.SetNextFolio(serie))
        Assert.Contains("ya no tiene folios", agotada.Message)
    End Sub

End Class
