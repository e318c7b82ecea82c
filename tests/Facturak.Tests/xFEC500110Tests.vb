Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The pending operations generation screen (xFEC500110), on the stand-in.</summary>
Public Class xFEC500110Tests

    ''' <summary>F09: its update shows the list of the operations being sent to the fixed invoices, and its delete button takes the checked one out of its book.</summary>
    <Fact>
    Public Sub ListShowsOperationsSentToFixedInvoicesAndDeletesThem()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Sent As Integer = xFEC501010Tests.PendingOperation("GFI", "Estatus", New CLS_FieldValues("Estatus", "Enviando a Facturas Fijas"))
        Dim Other As Integer = xFEC501010Tests.PendingOperation("GFI", "Estatus", New CLS_FieldValues("Estatus", "Pendiente"))
        xFEC501010Tests.WithSerieOfUser("GFI",
            Sub()
                Dim GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
                GeneralConfig.FieldsOperation = "Estatus&Estatus"
                Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
                Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC500110")
                    Screen.Show()
                    Application.DoEvents()
                    Dim Grid = CType(xFoliosTests.Part(Screen, "xtraGridComprasGenerarFiscales"), DevExpress.XtraGrid.GridControl)
                    CType(xFoliosTests.Part(Screen, "bbtnActualizar"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.True(Grid.Visible)
                    Assert.Empty(Answers.Texts)
                    Assert.Empty(xFEC501010Tests.Listed(Grid, "GFI", Other))
                    Dim Selection = CType(Screen.GetType().GetField("Marcador", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    Selection.SelectRow(CType(Grid.DataSource, DataView).Cast(Of DataRowView)().ToList().IndexOf(xFEC501010Tests.Listed(Grid, "GFI", Sent).Single()), True)
                    CType(xFoliosTests.Part(Screen, "bbtnEliminarEvento"), DevExpress.XtraBars.BarItem).PerformClick()
                    Application.DoEvents()
                    Assert.Single(Answers.Texts)
                    Assert.Empty(xFEC501010Tests.Listed(Grid, "GFI", Sent))
                End Using
            End Sub)
    End Sub

End Class
