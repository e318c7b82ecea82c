Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The pending-to-send comprobantes screen (xFEC510010) over the comprobante books.</summary>
Public Class xFEC510010Tests

    ''' <summary>A payroll receipt not yet sent is listed with its e-mail and series, ready to be sent; a sent one is not.</summary>
    <Fact>
    Public Sub PendingPayrollReceiptsAreListedWithTheirMailAndSentOnesAreNot()
        ' Starting with -opcion:0 and disposing the returned form logs in as admin, so the saves
        ' and the screen below run in a started session.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Comprobantes As New CLS_ComprobanteBAL
        ' Ticks Mod 1000000 gives a folio from 0 to 999999, and the sent receipt takes the next
        ' one. For example, ticks ending in 123456 give folios 123456 (unsent) and 123457 (sent).
        ' Reruns are therefore unlikely to meet rows from earlier runs.
        Dim Folio As Integer = CInt(Now.Ticks Mod 1000000)
        For Each Enviado As Boolean In {False, True}
            ' Both receipts share series "N", type, e-mail and date. They differ only in IsSent
            ' and in folio, so the listing can only tell them apart by the sent flag.
            Comprobantes.Save(New CLS_ComprobanteInfo With {.FolioSeries = "N", .FolioNumber = (Folio + If(Enviado, 1, 0)).ToString(), .IsSent = Enviado,
                              .OperationType = CLS_ComprobanteInfo.eTipoComprobante.ReciboNomina, .Email = "empleado@example.com", .InvoiceDate = Today,
                              .UUID = Guid.NewGuid().ToString(), .ReceptorName = "EMPLEADO", .Total = 1500})
        Next
        Using Screen As xFEC510010 = CType(FacturakStart.OpenScreen("xFEC510010"), xFEC510010)
            ' Set before Show, because the grid's source is read only after the screen has been
            ' shown.
            Screen.IsRecibonet = True
            Screen.Show()
            ' Find searches nested controls. Single fails if the grid is missing or the name
            ' appears twice.
            Dim Grid = CType(Screen.Controls.Find("gcDatos", True).Single(), DevExpress.XtraGrid.GridControl)
            ' Only series "N" rows are kept, so comprobantes from other tests in the list cannot
            ' match the folios.
            Dim Rows = CType(Grid.DataSource, DataView).Cast(Of DataRowView)().Where(Function(r) r("Serie").ToString() = "N").ToList()
            ' Single requires exactly one listed row with the unsent folio.
            Dim Pendiente = Rows.Single(Function(r) CInt(r("Folio")) = Folio)
            ' In this list the Nombre_Impreso column carries the receipt's e-mail.
            Assert.Equal("empleado@example.com", Pendiente("Nombre_Impreso"))
            Assert.DoesNotContain(Rows, Function(r) CInt(r("Folio")) = Folio + 1)
        End Using
    End Sub

    ''' <summary>
    ''' Two unsent invoices of the month, stamped from their operations, are listed; Enviar mails both to their clients,
    ''' once their type has its report (xFEC530120), and marks them received, and Envíos varios marks checked ones sent.
    ''' </summary>
    <Fact>
    Public Sub CheckedInvoicesAreMailedAndMarkedReceived()
        ' IssueTwo saves two comprobantes of today, and FromOperations gives each one an operation
        ' in its series' book.
        Dim Issued = FromOperations(xFEC540011Tests.IssueTwo())
        Dim Serie = New CLS_SerieBAL().GetSeriesBySerie(Issued(0).FolioSeries)
        Dim Tipos As New CLS_TipoComprobanteBAL
        Dim Tipo = Tipos.GetTipoComprobante(Serie.OperationType)
        Dim Report = Tipo.ReportType
        ' The type's own report is kept in Report and replaced by "Por Omisión" while sending. The
        ' Finally block restores it even when an assertion fails.
        Tipo.ReportType = "Por Omisión"
        Tipos.SaveReportLayout(Tipo, Nothing)
        Try
            Using Answers As New xFEC840011Tests.ScreenAnswers(), Screen As Form = FacturakStart.OpenScreen("xFEC510010")
                Screen.Show()
                Dim Listed = CType(CType(Screen.Controls.Find("gcDatos", True).Single(), DevExpress.XtraGrid.GridControl).DataSource, DataView).Cast(Of DataRowView)().ToList()
                Dim Rows = Issued.Select(Function(c) Listed.Single(Function(r) r("UUID").ToString() = c.UUID)).ToList()
                ' The checks live in the private MySelections field, so it is read by reflection.
                Dim Selection = CType(Screen.GetType().GetField("MySelections", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                ' Row indexes are positions in the DataView, the same order used by Listed.
                Rows.ForEach(Sub(r) Selection.SelectRow(Listed.IndexOf(r), True))
                CType(xFoliosTests.Part(Screen, "bbiEnviarComprobante"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.Equal("El comprobante ha sido enviado!", Answers.Texts.Last())
                ' The same DataRowView objects are checked, so the screen must update the listed
                ' rows in place.
                Assert.All(Rows, Sub(r) Assert.Equal(1, CInt(r("Cliente_Recibio"))))
                Assert.All(Issued, Sub(c) Assert.NotEmpty(xFEP150010Tests.MailTo(c.Email)))
                ' Both rows are checked again, whatever the send left checked, before Envíos
                ' varios.
                Rows.ForEach(Sub(r) Selection.SelectRow(Listed.IndexOf(r), True))
                CType(xFoliosTests.Part(Screen, "bbiEnviosVarios"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.Equal("Los comprobantes han sido marcados como enviados!", Answers.Texts.Last())
            End Using
            ' Read again through a new business object after the screen closes, so the stored
            ' IsSent flag is checked, not the rows.
            Assert.All(Issued, Sub(c) Assert.True(New CLS_ComprobanteBAL().GetComprobante(c.UUID).IsSent))
        Finally
            Tipo.ReportType = Report
            Tipos.SaveReportLayout(Tipo, Nothing)
        End Try
    End Sub

    ''' <summary>The comprobantes, each stamped from an operation of its series (generated), as the stamping leaves them.</summary>
    Friend Shared Function FromOperations(ByVal Issued As List(Of CLS_ComprobanteInfo)) As List(Of CLS_ComprobanteInfo)
        ' The series comes from the first comprobante, so every comprobante is assumed to be in
        ' that series. An empty list fails here.
        Dim Serie = New CLS_SerieBAL().GetSeriesBySerie(Issued(0).FolioSeries)
        For Each Comprobante In Issued
            Comprobante.OperationBookId = Serie.BookId
            ' The operation row carries the receptor's RFC and IsGenerated 1. The id returned by
            ' the book becomes the comprobante's OperationId.
            Comprobante.OperationId = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", Comprobante.ReceptorRfc), New CLS_FieldValues("IsGenerated", 1)}, Nothing)
            ' Saved again so the stored comprobante keeps its link to the operation.
            Call New CLS_ComprobanteBAL().Save(Comprobante)
        Next
        Return Issued
    End Function

    ''' <summary>A field that the general configuration adds to the list (code&amp;field) is shown as its column.</summary>
    <Fact>
    Public Sub ConfiguredFieldIsShownAsItsColumn()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Dim Fields As String = GeneralConfig.FieldsOperation
        ' The value has the form code&field: here code "A" and field "Bono", so the list should
        ' show a "Bono" column.
        GeneralConfig.FieldsOperation = "A&Bono"
        Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
        Try
            Using Answers As New xFEC840011Tests.ScreenAnswers(), Screen As Form = FacturakStart.OpenScreen("xFEC510010")
                Screen.Show()
                Dim View = CType(CType(Screen.Controls.Find("gcDatos", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                Assert.True(View.Columns("Bono").Visible)
                ' No message box may appear while the configured column is being built. The texts
                ' are joined into the failure message.
                Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            End Using
        Finally
            ' The earlier field list is restored and saved even if the screen fails.
            GeneralConfig.FieldsOperation = Fields
            Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
        End Try
    End Sub

End Class
