Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>Facturak's screens as the program builds them: their designers read the resources the program embeds.</summary>
Public Class ScreensTests

    ''' <summary>The cancellation monitor and its settings open: their designers find their images and icons.</summary>
    <Fact>
    Public Sub CancellationMonitorScreensAreBuiltWithTheirResources()
        Using Monitor As New Forms.xFCP100010, Settings As New Forms.xFCC100010
            Assert.NotNull(Monitor.Icon)
            Assert.False(Settings.IsDisposed)
        End Using
    End Sub

End Class
