Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The receptions/pre-invoices of issuer companies (002's xFEC500213).</summary>
Public Class xFEC500213Tests

    ''' <summary>A pending pre-invoice of the OnQ tickets series is listed, and cancelling it once checked takes it out of its series' book and of the list.</summary>
    <Fact>
    Public Sub CheckedPreInvoiceOfTheTicketsSeriesIsCancelled()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Connection As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        If OnQConfig().SerieBoletos.Trim() = "" Then
            Functions.UpdateinBook(Interfaces.CLS_GalbedexOnQBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("SerieBoletos", "PFB")}, Nothing, New Interfaces.CLS_GalbedexOnQBAL().GetDocumentId(), Connection)
        End If
        Dim Boletos As String = New Interfaces.CLS_GalbedexOnQBAL().LoadGeneralConfiguracion().SerieBoletos.Trim()
        Dim Folio As Integer = xFEC501010Tests.PendingOperation(Boletos)
        Dim Serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(Boletos)
        Call New CLS_OperacionDAO().CheckFields(New CLS_Book().GetBook(Serie.BookId).Name)
        Call New CLS_ProductoBAL().SaveToFillCatalog({New With {.Clave = "HOSPEDAJE", .Descripcion = "Hospedaje"}})
        xFEC501010Tests.WithSerieOfUser(Boletos,
            Sub()
                WithOnQ(Sub()
                    Using Screen As New xFEC500213, Answers As New xFEC840011Tests.ScreenAnswers()
                        Screen.Show()
                        Application.DoEvents()
                        Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                        xFEC500210Tests.DeleteChecked(Screen, Answers, Function(r) CInt(r("NUM_DOC")) = Folio)
                    End Using
                End Sub)
            End Sub)
        Assert.Equal(0, New CLS_BookDataset(Serie.BookId, "NUM_DOC = " & Folio).HeaderTable.Rows.Count)
    End Sub

    ''' <summary>The OnQ configuration; its book, and its document when the database has none, created first.</summary>
    Friend Shared Function OnQConfig() As EntityObjects.Interfaces.CLS_GalbedexOnQInfo
        Call New CLS_Book().VerifyBookStruct(Interfaces.CLS_GalbedexOnQBAL.GetBookStructure("Facturak"), False)
        If New Interfaces.CLS_GalbedexOnQBAL().GetDocumentId() <= 0 Then
            Functions.InsertinBook(Interfaces.CLS_GalbedexOnQBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("IVAPorcentaje", 16D, FieldType.decimal_data),
                                   New CLS_FieldValues("ISHPorcentaje", 3D, FieldType.decimal_data), New CLS_FieldValues("EditarDetalle", 1D, FieldType.decimal_data)}, Nothing, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
        End If
        Return New Interfaces.CLS_GalbedexOnQBAL().LoadGeneralConfiguracion()
    End Function

    ''' <summary>Runs Action in the OnQ import mode of the pre-invoices (ImportProcessPrefacturas = 2, or Mode), the OnQ configuration book holding its document and, when given, Boletos as its tickets series (the one xFEC500213 lists); the mode and series loaded are given back afterwards.</summary>
    Friend Shared Sub WithOnQ(ByVal Action As Action, Optional ByVal Boletos As String = Nothing, Optional ByVal Mode As Integer = 2)
        Dim Tickets As String = OnQConfig().SerieBoletos
        Dim GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Dim Process As Integer = GeneralConfig.ImportProcessPrefacturas
        GeneralConfig.ImportProcessPrefacturas = Mode
        Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
        Try
            If Boletos IsNot Nothing Then Functions.UpdateinBook(Interfaces.CLS_GalbedexOnQBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("SerieBoletos", Boletos)}, Nothing, New Interfaces.CLS_GalbedexOnQBAL().GetDocumentId(), LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
            Action()
        Finally
            GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
            GeneralConfig.ImportProcessPrefacturas = Process
            Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
            If Boletos IsNot Nothing Then Functions.UpdateinBook(Interfaces.CLS_GalbedexOnQBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("SerieBoletos", Tickets)}, Nothing, New Interfaces.CLS_GalbedexOnQBAL().GetDocumentId(), LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
        End Try
    End Sub

End Class
