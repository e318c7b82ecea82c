Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The retentions and CFD reports screen (xFEC540110): the comprobantes issued in a month.</summary>
Public Class xFEC540110Tests

    ''' <summary>A control of the screen's designer, which gives it no public name.</summary>
    Private Shared Function Member(ByVal Screen As Form, ByVal Name As String) As Object
        Return Screen.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Screen)
    End Function

    ''' <summary>F26: the consult button lists the month's comprobantes of the user's series in the designer's grid, under the names its actions read.</summary>
    <Fact>
    Public Sub TheConsultButtonListsTheComprobantesIssuedThatMonth()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "RT", .FolioNumber = "9", .UUID = Uuid, .InvoiceDate = Today,
                                           .ReceptorRfc = "XAXX010101000", .ReceptorName = "PUBLICO EN GENERAL", .Total = 116, .Email = "cliente@example.com"})
        xFED140010Tests.VerifyBook("eFact_UserSerie", "AsignadoAUsuario:TEXTO", "Serie:TEXTO")
        Dim Assignment As Integer = Functions.InsertinBook("eFact_UserSerie", New List(Of CLS_FieldValues) From {New CLS_FieldValues("AsignadoAUsuario", "admin"), New CLS_FieldValues("Serie", "RT")}, Nothing)
        Try
            Using Screen As Form = FacturakStart.OpenScreen("xFEC540110"), Answers As New xFEC840011Tests.ScreenAnswers()
                Screen.Show()
                CType(Member(Screen, "Lista_Meses"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Today.Month - 1
                CType(Member(Screen, "Minetra_ButtonConsultar"), Button).PerformClick()
                Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                Dim Comprobantes = CType(CType(Member(Screen, "BardeSinTEspacios1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                Assert.Contains(Comprobantes.Rows.Cast(Of DataRow)(), Function(r) r("lectfiscal_UUID").ToString() = Uuid AndAlso r("ingresos_Serie").ToString() = "RT")
                Assert.NotNull(Comprobantes.DataSet.Relations("RecepcionDePagos"))
            End Using
        Finally
            Dim Document As New CLS_Book_Document(New CLS_Book().GetBook("eFact_UserSerie"))
            Document.SetNumDocto(Assignment)
            Document.Delete()
        End Try
    End Sub

    ''' <summary>F26: the detail button shows the ticked comprobante of the list in the CFDI viewer.</summary>
    <Fact>
    Public Sub TheDetailButtonShowsTheTickedComprobante()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "RT", .FolioNumber = "10", .UUID = Uuid, .InvoiceDate = Today, .Total = 116,
                                           .ReceptorRfc = "XAXX010101000", .CFDXML = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0"" Serie=""RT"" Folio=""10"" />"})
        xFED140010Tests.VerifyBook("eFact_UserSerie", "AsignadoAUsuario:TEXTO", "Serie:TEXTO")
        Dim Assignment As Integer = Functions.InsertinBook("eFact_UserSerie", New List(Of CLS_FieldValues) From {New CLS_FieldValues("AsignadoAUsuario", "admin"), New CLS_FieldValues("Serie", "RT")}, Nothing)
        Dim Shown As New List(Of Form)
        Try
            Using Screen As Form = FacturakStart.OpenScreen("xFEC540110"), Answers As New xFEC840011Tests.ScreenAnswers(AddressOf Shown.Add)
                Screen.Show()
                CType(Member(Screen, "Lista_Meses"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Today.Month - 1
                CType(Member(Screen, "Minetra_ButtonConsultar"), Button).PerformClick()
                Dim Rows = CType(CType(Member(Screen, "BardeSinTEspacios1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable).DefaultView
                Dim Selection = CType(Screen.GetType().GetField("Va", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                Selection.SelectRow(Rows.Cast(Of DataRowView)().ToList().FindIndex(Function(r) r("lectfiscal_UUID").ToString() = Uuid), True)
                CType(Member(Screen, "ButtonDetalle"), DevExpress.XtraBars.BarItem).PerformClick()
                Dim Viewer = Shown.OfType(Of xFEC750010)().Single()
                Assert.Equal(Uuid, CType(GetType(xFEC750010).GetField("mComprobanteInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Viewer), CLS_ComprobanteInfo).UUID)
            End Using
        Finally
            Dim Document As New CLS_Book_Document(New CLS_Book().GetBook("eFact_UserSerie"))
            Document.SetNumDocto(Assignment)
            Document.Delete()
        End Try
    End Sub

End Class
