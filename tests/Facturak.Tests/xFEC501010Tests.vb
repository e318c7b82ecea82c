Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The CFDI pending list (xFEC501010) over the pending operations of the series, on the stand-in.</summary>
Public Class xFEC501010Tests

    ''' <summary>A pending operation (IsGenerated 0) of series Serie (an invoice series, saved with its book), with the header values given.</summary>
    Friend Shared Function PendingOperation(ByVal Serie As String, ByVal ParamArray Values() As CLS_FieldValues) As Integer
        ' The series and general configuration books, as the installation creates them.
        For Each Installed As CLS_BookStructure In {New CLS_SerieBAL().GetSeriesBookStructure("Facturak"), New CLS_GeneralConfigBAL().GetBookStructure("Facturak")}
            Call New CLS_Book().VerifyBookStruct(Installed, False)
        Next
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        If New CLS_SerieBAL().GetSeriesBySerie(Serie) Is Nothing Then Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = Serie, .OperationType = Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id, .Active = True, .FirstFolio = 1, .LastFolio = 50, .NextFolio = 1}, True)
        Dim Header As New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "Público en general"), New CLS_FieldValues("IsGenerated", "0")}
        Header.AddRange(Values)
        Return Functions.InsertinBook(New CLS_SerieBAL().GetSeriesBySerie(Serie).BookId, Header, Nothing)
    End Function

    ''' <summary>Runs Action with Serie the only series assigned to the user (book eFact_UserSerie): the pending lists read its operations alone.</summary>
    Friend Shared Sub WithSerieOfUser(ByVal Serie As String, ByVal Action As Action)
        Dim Id As Integer = Functions.InsertinBook("eFact_UserSerie", New List(Of CLS_FieldValues) From {New CLS_FieldValues("AsignadoAUsuario", "admin"), New CLS_FieldValues("Serie", Serie)}, Nothing)
        Dim GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Dim Fields As String = GeneralConfig.FieldsOperation
        Try
            Action()
        Finally
            Dim Assignment As New CLS_Book_Document(New CLS_Book().GetBook("eFact_UserSerie"))
            Assignment.SetNumDocto(Id)
            Assignment.Delete()
            GeneralConfig.FieldsOperation = Fields
            Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
        End Try
    End Sub

    ''' <summary>The rows of the screen's list (a DataView over its grid) of series Serie and number NumDoc.</summary>
    Friend Shared Function Listed(ByVal Grid As DevExpress.XtraGrid.GridControl, ByVal Serie As String, ByVal NumDoc As Integer) As List(Of DataRowView)
        Return CType(Grid.DataSource, DataView).Cast(Of DataRowView)().Where(Function(r) CStr(r("Serie")) = Serie AndAlso CInt(r("NUM_DOC")) = NumDoc).ToList()
    End Function

    ''' <summary>On an installation with no FieldsOperation, the list shows the pending operations that aren't hidden (Mostrar 1), and its delete button takes the checked one out.</summary>
    <Fact>
    Public Sub PendingListShowsAndDeletesOperations()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Shown As Integer = PendingOperation("PEN")
        Dim Hidden As Integer = PendingOperation("PEN", New CLS_FieldValues("Mostrar", 1D, LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
        WithSerieOfUser("PEN",
            Sub()
                Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC501010")
                    Screen.Show()
                    Application.DoEvents()
                    Dim Grid = CType(xFoliosTests.Part(Screen, "GridControl"), DevExpress.XtraGrid.GridControl)
                    Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                    Assert.Empty(Listed(Grid, "PEN", Hidden))
                    Assert.Equal("Público en general", Listed(Grid, "PEN", Shown).Single()("Proveedor"))
                    Dim Selection = CType(Screen.GetType().GetField("checkMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    Selection.SelectRow(CType(Grid.DataSource, DataView).Cast(Of DataRowView)().ToList().IndexOf(Listed(Grid, "PEN", Shown).Single()), True)
                    CType(xFoliosTests.Part(Screen, "BarButtonItem2"), DevExpress.XtraBars.BarItem).PerformClick()
                    Application.DoEvents()
                    Assert.Equal({"Deseas borrar el comprobante(s) seleccionado(s)?"}, Answers.Texts)
                    Assert.Empty(Listed(Grid, "PEN", Shown))
                End Using
            End Sub)
    End Sub

    ''' <summary>With the operations' total shown as Monto (FieldsOperation), the list's Monto footer is the sum of the amounts listed.</summary>
    <Fact>
    Public Sub MontoFooterSumsTheAmountsListed()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        PendingOperation("MON", New CLS_FieldValues("TotalaPagar", 116D, LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
        WithSerieOfUser("MON",
            Sub()
                Dim GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
                GeneralConfig.FieldsOperation = "TotalaPagar&Monto"
                Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
                Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC501010")
                    Screen.Show()
                    Application.DoEvents()
                    Dim View = CType(CType(xFoliosTests.Part(Screen, "GridControl"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                    Dim Listed As Decimal = Enumerable.Range(0, View.RowCount).Sum(Function(h) If(IsNumeric(View.GetRowCellValue(h, "Monto")), CDec(View.GetRowCellValue(h, "Monto")), 0D))
                    Assert.True(Listed > 0, String.Join("|", Answers.Texts))
                    Assert.Equal(Listed, CDec(CType(xFoliosTests.Part(Screen, "MontoColumn1"), DevExpress.XtraGrid.Columns.GridColumn).Summary(0).SummaryValue))
                End Using
            End Sub)
    End Sub

    ''' <summary>Answers the cancellation dialog (Forms.xFEC830010) as its user does, with reason Motivo (the key its help leaves in the folio editor's Tag) and its button; and each message.</summary>
    Friend Shared Function CancelDialogAnswers(ByVal Motivo As String) As xFEC840011Tests.ScreenAnswers
        Dim Answers As xFEC840011Tests.ScreenAnswers = Nothing
        Answers = New xFEC840011Tests.ScreenAnswers(Sub(Dialog)
                                                         Answers.Known.Add(Dialog)
                                                         CType(xFoliosTests.Part(Dialog, "TextEdit2"), Control).Tag = Motivo
                                                         Dialog.BeginInvoke(Sub() CType(xFoliosTests.Part(Dialog, "CMDSustitucion"), DevExpress.XtraBars.BarItem).PerformClick())
                                                     End Sub)
        Return Answers
    End Function

    ''' <summary>The general public, and a receiver whose cancellations above 1,000 wait for its acceptance, as an operation names them.</summary>
    Friend Shared ReadOnly Publico As CLS_FieldValues() = {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "Público en general")}
    Friend Shared ReadOnly Receptor As CLS_FieldValues() = {New CLS_FieldValues("RFC", "URE180429TM6"), New CLS_FieldValues("RazonSocial", "UNIVERSIDAD ROBOTICA ESPAÑOLA"), New CLS_FieldValues("CodigoPostal", "86991"),
                                                            New CLS_FieldValues("RegimenFiscalReceptor", "601"), New CLS_FieldValues("UsoCFDI", "G03")}

    ''' <summary>A pending operation of the series, of one service of Valor plus IVA, paid at once, to the receiver Fields name.</summary>
    Friend Shared Function Operation(ByVal Serie As CLS_SerieInfo, ByVal Valor As Decimal, ByVal ParamArray Fields As CLS_FieldValues()) As Integer
        Return Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues)(Fields) From {New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("numIVA", 16), New CLS_FieldValues("FormadePago", "01"), New CLS_FieldValues("MetododePago", "PUE")},
                                      New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Cantidad", 1), New CLS_FieldValues("ValorUnitario", Valor), New CLS_FieldValues("Descripcion", "Servicio"), New CLS_FieldValues("IVA", 16)}})
    End Function

    ''' <summary>
    ''' The cancellation of an operation's CFDI (xFED100010, from the start) cancels the stamped operation's CFDI in its book and at the PAC; back on the list as the
    ''' monitor leaves it, xFEC501010's "Cancelar CFDI" on its checked row answers that the CFDI is already cancelled and sends nothing; stamped again, its new CFDI is the one
    ''' cancelled; the CFDI of a receiver who must accept stays in process, and the message says so.
    ''' </summary>
    <Fact>
    Public Sub CancelTakesTheOperationsLiveCfdi()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("CFC", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Dim Folio As Integer = Operation(Serie, 100, Publico)
        Dim Aceptante As Integer = Operation(Serie, 2000, Receptor)
        Dim Operaciones As New CLS_OperacionBAL
        Dim Cancel = Function(Numero As Integer) As List(Of String)
                         Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFED100010", "SerieName=CFC", "OperationID=" & Numero)
                             Screen.Show()
                             CType(xFoliosTests.Part(Screen, "TextEdit2"), Control).Tag = "02"
                             CType(xFoliosTests.Part(Screen, "CMDSustitucion"), DevExpress.XtraBars.BarItem).PerformClick()
                             Screen.Close()
                             Return Answers.Texts
                         End Using
                     End Function
        xFEC500010Tests.WithStamping(
            Sub()
                Dim First As CLS_ComprobanteInfo = Operaciones.CreateCfdWithLorvavexLibrary2(Operaciones.GetOperacion(Serie, Folio))
                Assert.Equal({String.Format("Se canceló el CFDI {0}.", First.UUID)}, Cancel(Folio))
                Dim Cancelled As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(First.UUID)
                Assert.True(Cancelled.IsCancelled)
                Assert.Equal("Cancelado", CLS_ComprobanteBAL.GetCfdiStatus(First.EmisorRFC, First.ReceptorRfc, First.Total, First.UUID).Estado)
                ' Back on the pending lists, with its cancelled CFDI, as the monitor leaves it.
                Call New CLS_OperacionDAO().UpdateStatusCanceladoCFDI(Operaciones.GetOperacion(Serie, Folio))
                WithSerieOfUser("CFC",
                    Sub()
                        Using Answers = CancelDialogAnswers("02"), Screen As Form = FacturakStart.OpenScreen("xFEC501010")
                            Screen.Show()
                            Application.DoEvents()
                            Dim Grid = CType(xFoliosTests.Part(Screen, "GridControl"), DevExpress.XtraGrid.GridControl)
                            Dim Selection = CType(Screen.GetType().GetField("checkMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                            Selection.SelectRow(CType(Grid.DataSource, DataView).Cast(Of DataRowView)().ToList().IndexOf(Listed(Grid, "CFC", Folio).Single()), True)
                            Dim Cancelado As String = String.Format("El CFDI {0} ya está cancelado.", First.UUID)
                            xFEC840011Tests.Ribbon(Screen, "Cancelar CFDI").PerformClick()
                            Assert.Equal({Cancelado}, Answers.Texts)
                            xFEC840011Tests.Ribbon(Screen, "Sustitución").PerformClick()
                            Assert.Equal({Cancelado, Cancelado}, Answers.Texts)
                        End Using
                    End Sub)
                Assert.Equal(Cancelled.AcuseCancelado, New CLS_ComprobanteBAL().GetComprobante(First.UUID).AcuseCancelado)
                Dim Again As CLS_ComprobanteInfo = Operaciones.CreateCfdWithLorvavexLibrary2(Operaciones.GetOperacion(Serie, Folio))
                Assert.Equal({String.Format("Se canceló el CFDI {0}.", Again.UUID)}, Cancel(Folio))
                Assert.True(New CLS_ComprobanteBAL().GetComprobante(Again.UUID).IsCancelled)
                Dim Waiting As CLS_ComprobanteInfo = Operaciones.CreateCfdWithLorvavexLibrary2(Operaciones.GetOperacion(Serie, Aceptante))
                Assert.Equal({String.Format("Se solicitó la cancelación del CFDI {0}; queda en proceso hasta que el receptor la acepte.", Waiting.UUID)}, Cancel(Aceptante))
                Assert.False(New CLS_ComprobanteBAL().GetComprobante(Waiting.UUID).IsCancelled)
                Assert.Equal("En proceso", CLS_ComprobanteBAL.GetCfdiStatus(Waiting.EmisorRFC, Waiting.ReceptorRfc, Waiting.Total, Waiting.UUID).EstatusCancelacion)
            End Sub)
    End Sub

    ''' <summary>The catalogue update creates the comercio-exterior books and fills the SAT's fixed catalogues, each read through its help.</summary>
    <Fact>
    Public Sub CatalogueUpdateFillsTheComercioExteriorCatalogues()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC501010")
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "BarActualizarCatalogo"), DevExpress.XtraBars.BarItem).PerformClick()
        End Using
        For Each Book As String In {"ComercioExterior", "ComercioExteriorMercancias", "ComercioExteriorDescripciones", "cceCodigoPostal", "cceMunicipio"}
            Assert.NotNull(New CLS_Book().GetBook(Book))
        Next
        Dim Helps As New CLS_HELP
        Dim Claves = Function(Catalogo As Complementos.cceCatalogo) Helps.GetHelpTable(Helps.GetHelp(Catalogo.GetorCreateHelp()), Nothing).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Clave"))).ToList()
        Assert.Contains("MEX", Claves(New Complementos.ccePais))
        Assert.Contains("USD", Claves(New Complementos.cceMoneda))
        Assert.Contains("FOB", Claves(New Complementos.cceIncoterm))
        Assert.Equal(32, Claves(New Complementos.cceEstado).Count)
    End Sub

    ''' <summary>Actualizar loads the list again, and the comprobante types' list still names each type once.</summary>
    <Fact>
    Public Sub RefreshListsEachComprobanteTypeOnce()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC501010")
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "XtraToolBar"), DevExpress.XtraBars.BarItem).PerformClick()
            Application.DoEvents()
            Assert.Equal(Tipos.GetTiposComprobante().Count, CType(xFoliosTests.Part(Screen, "ComboBoxEdit1"), DevExpress.XtraEditors.ComboBoxEdit).Properties.Items.Count)
        End Using
    End Sub

End Class
