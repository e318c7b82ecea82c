Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The pre-invoice read from a text file with IVA retention (xFEC130110).</summary>
Public Class xFEC130110Tests

    ''' <summary>xFEC130110, opened as the start opens it with its series and run by the program's loop: the amounts of the file up to its second separator are saved as an operation of the series, with the retention of their total as its last line, and the window closes at Aceptar, which ends the loop.</summary>
    <Fact>
    Public Sub FileAmountsAreSavedAsAnOperationWithTheRetention()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Tipo As CLS_TipoComprobanteInfo = Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS")
        FC210010Tests.OperationsSerie("TXT", Tipo.Id)
        Dim Archivo As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(Archivo, {"CONCEPTO".PadRight(49) & "IMPORTE", "Honorarios".PadRight(49) & "1000.00", "Viaticos".PadRight(49) & "500.00",
                                        "".PadRight(49) & "------", "".PadRight(49) & "------", "Nota".PadRight(49) & "99.00"})
        Using Screen = CType(FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC130110", "Serie=TXT"}), Dalvatix.eFacturasWinForms.xFEC130110), Answers As New xFEC840011Tests.ScreenAnswers(),
              Bound As New Timer With {.Interval = 20000, .Enabled = True}
            AddHandler Screen.Shown, Sub()
                                         CType(xFoliosTests.Part(Screen, "btnsel_ArchivoTexto"), Control).Text = Archivo
                                         CType(xFoliosTests.Part(Screen, "se_Retencion"), DevExpress.XtraEditors.BaseEdit).EditValue = 0.04D
                                         CType(xFoliosTests.Part(Screen, "btnAccept"), Button).PerformClick()
                                     End Sub
            ' A window still open at the bound is closed by it, which stops.
            AddHandler Bound.Tick, Sub()
                                       Bound.Enabled = False
                                       Screen.Close()
                                   End Sub
            Application.Run(Screen)
            Assert.True(Bound.Enabled, "the window stayed open after Aceptar")
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            Assert.True(Screen.OperationId > 0)
            Dim Saved As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(New CLS_SerieBAL().GetSeriesBySerie("TXT"), Screen.OperationId)
            Assert.Equal({1000D, 500D, -60D}, Saved.Detalle.Select(Function(d) CDec(d.Importe)).ToArray())
        End Using
    End Sub

    ''' <summary>xFEC130110 opened as the start opens it: a click on the button of "Archivo Texto" on the display opens the file dialog, whose file typed and taken with Return is shown in the box and in Detalle.</summary>
    <Fact>
    Public Sub FileButtonIsShownAndOpensTheFileDialog()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Archivo As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(Archivo, {"Honorarios".PadRight(49) & "1000.00"})
        Using Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC130110", "Serie=TXT"}), Answers As New xFoliosTests.Answers,
              Bound As New Timer With {.Interval = 30000}
            Screen.Show()
            Dim Editor = CType(xFoliosTests.Part(Screen, "btnsel_ArchivoTexto"), Control)
            Dim Shown = Now.AddSeconds(2)
            Do While Now < Shown : Application.DoEvents() : Threading.Thread.Sleep(20) : Loop
            ' The button's place once the window manager has placed the window.
            Dim Face As Control = Editor.Controls.OfType(Of Button)().Single()
            Dim Middle As Drawing.Point = Face.PointToScreen(New Drawing.Point(Face.Width \ 2, Face.Height \ 2))
            ' Bounded waits: with no dialog the keys end, and a dialog still open at the bound is closed.
            AddHandler Bound.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
            Bound.Start()
            Dim Keys = Process.Start("sh", String.Format("-c ""xdotool mousemove {0} {1} click 1; timeout 15 xdotool search --sync --onlyvisible --name ^Open$ && sleep 1 && xdotool type '{2}' && xdotool key Return""", Middle.X, Middle.Y, Archivo))
            Dim Ends = Now.AddSeconds(40)
            Do Until (Keys.HasExited AndAlso Editor.Text = Archivo) OrElse Now > Ends : Application.DoEvents() : Threading.Thread.Sleep(20) : Loop
            Assert.Equal(Archivo, Editor.Text)
            Assert.Contains("Honorarios", xFoliosTests.Part(Screen, "med_Detalle").Text)
            Assert.Empty(Answers.Texts)
        End Using
    End Sub

End Class
