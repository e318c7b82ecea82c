Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

''' <summary>The template requests to the web service (xFEC530130) as the start opens it.</summary>
Public Class xFEC530130Tests

    ''' <summary>
    ''' "Actualizar" on two ticked requests that the service has ready attaches each one's layout to the print template it was
    ''' made for, named and typed CR; with a request still pending among the ticked ones it says so and attaches nothing.
    ''' </summary>
    <Fact>
    Public Sub ReadyLayoutsAreAttachedToTheirTemplates()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Templates As New CLS_PrintTemplateBAL
        ' Each template starts as type "Factura" with its name as report name. Save returns the
        ' template's id.
        Dim Template = Function(Name As String) Templates.Save(New CLS_PrintTemplateInfo With {.Descripcion = Name, .ReportName = Name, .ReportType = "Factura"})
        ' Each request row stores the target template's id as a decimal in Date_DSC, along with
        ' TRec 1 and Regimen 2. The id of the new row is returned.
        Dim Request = Function(TemplateId As Integer) Functions.InsertinBook(CLS_RequestTemplateBAL.BookName, New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("TRec", 1D, ModEnums.FieldType.decimal_data), New CLS_FieldValues("Regimen", 2D, ModEnums.FieldType.decimal_data),
            New CLS_FieldValues("Date_DSC", CDec(TemplateId), ModEnums.FieldType.decimal_data)}, Nothing)
        Dim Nacional As Integer = Template("Nacional"), Exportacion As Integer = Template("Exportacion")
        ' The pending request also targets Nacional, so a refused update would show as a change to
        ' Nacional.
        Dim Ready = {Request(Nacional), Request(Exportacion)}, Pending As Integer = Request(Nacional)
        For i As Integer = 0 To 1
            ' Only the two ready requests get an attached layout, named LayoutN.rpt after the
            ' request id N. The pending one has no attachment.
            Call New CLS_FileAttach().Save(New CLS_FileAttachInfo With {.ProgramSec = CLS_RequestTemplateBAL.BookName, .IdSec = Ready(i), .FileName = String.Format("Layout{0}.rpt", Ready(i)), .FileData = {1, 2, CByte(i)}})
        Next

        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC530130")
            Screen.Show()
            ' OnActivated is protected, so it is invoked by reflection to raise Activated before
            ' the grid is read.
            GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
            Dim Listed = CType(CType(xFoliosTests.Part(Screen, "GridRequest"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Dim Checks = CType(GetType(xFEC530130).GetField("RequestCheckMarks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            ' Tick turns a request id into its row index in the listed table, then checks or
            ' unchecks that row.
            Dim Tick = Sub(Id As Integer, Ticked As Boolean) Checks.SelectRow(Listed.Rows.IndexOf(Listed.Select("Id_RequestTemplate = " & Id).Single()), Ticked)
            Dim Update = Sub() CType(xFoliosTests.Part(Screen, "ActualizaGrid"), DevExpress.XtraBars.BarItem).PerformClick()
            Tick(Ready(0), True)
            Tick(Pending, True)
            Update()
            ' The refusal must be the only message, and Nacional must still be a "Factura"
            ' template.
            Assert.Equal({"No puede Actualizar Información."}, Answers.Texts)
            Assert.Equal("Factura", Templates.GetPrintTemplate(Nacional).ReportType)
            ' Ready(0) stays ticked, so the second update acts on both ready requests.
            Tick(Pending, False)
            Tick(Ready(1), True)
            Update()
        End Using

        For Each Pair In {Tuple.Create(Nacional, Ready(0)), Tuple.Create(Exportacion, Ready(1))}
            Dim Saved As CLS_PrintTemplateInfo = Templates.GetPrintTemplate(Pair.Item1)
            Assert.Equal("CR", Saved.ReportType)
            Assert.Equal(String.Format("Layout{0}.rpt", Pair.Item2), Saved.ReportName)
            ' The published report found for the template must be the attached layout's name.
            Assert.Equal(Saved.ReportName, Templates.LookForRPTPublished(Saved))
        Next
    End Sub

End Class
