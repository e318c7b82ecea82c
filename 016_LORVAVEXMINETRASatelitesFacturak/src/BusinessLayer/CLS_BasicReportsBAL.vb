' Registers the invoicing reports, their prompt questions, their layout attachments and five OLAP
' cubes in the report catalog, and builds per-cycle signature reports on demand.
' CreateFacturakReports runs the shared save routines in a fixed order, then passes the Id
' returned for the active-invoices report to SaveCube as the data source of every cube. Most save
' routines look a report up by name, reuse the found entity when its Id is positive, set its SQL
' from the data layer or a hard-coded EXEC command, and save it with a freshly built question
' list; when ActualizarPorChk is true they also attach the matching .rpt layout under the resolved
' Id. The four signature methods instead create a report only when none exists, inlining resolved
' table names and the cycle number into a resource script. No state is kept between calls apart
' from what the catalog stores.
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation

Namespace BusinessLayer
''' <summary>
''' Holds no instance data; every routine creates its own business-layer objects per call, so the
''' shared and instance methods can be called in any order except where CreateFacturakReports chains
''' an Id from one to another.
''' </summary>
Public Class CLS_BasicReportsBAL

    ''' <summary>
    ''' Catalog names of the signature-cycle reports; each is both the key passed to GetReport and
    ''' the Name written on creation, so renaming one makes the next call create a second report
    ''' instead of finding the first.
    ''' </summary>
    Public Const ReporteCicloFirmasRecibidas As String = "FirmasFacturasRecibidas"
    Public Const ReporteCicloFirmasGenerales As String = "FirmasFacturasGenerales"
    Public Const ReporteCicloFirmasFirmadas As String = "FirmasFacturasFirmadas"
    Public Const ReporteCicloFirmasPorFirmar As String = "FirmasFacturasPorFirmar"

    ''' <summary>
    ''' Used as the report Description and as the menu ShortDescription searched in
    ''' SaveInvoiceConsecutiveReport, so the two stay equal and the menu option that points at the
    ''' report can be found.
    ''' </summary>
    Public Shared ReadOnly REPORTNAME_INVOICE_CONSECUTIVE As String = "Consecutivo de facturas"

    ''' <summary>
    ''' Crea los reportes de Facturak*, Cubos OLAP, etc...
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub CreateFacturakReports()
        Try
            ' Runs first and has its own compare-and-recreate logic; its returned Id is not used
            ' by this method.
            SaveInvoiceConsecutiveReport()

            SaveBasicReport()
            SaveBasicReportByClient()
            SaveBasicReportByClienteMayor()
            SaveBasicReportProdByClient()
            SaveBasicReportGetResultFile()
            SaveBasicReportGetImportResult()

            'Se crea el reporte con estado activas...
            Dim IdReporteEstadoActivos = SaveBasicReportCFDsActvs()

            ' SaveBasicReportCFDsActvs must run before these calls because its return value
            ' becomes each new cube's source; the Integer goes into a String parameter and
            ' SaveCube turns it back with CInt. If that routine returned 0, each newly created
            ' cube would store 0 as its ReportSourceId.
            SaveCube(CubeName.InvoicesByClient, _
                     IdReporteEstadoActivos, _
                     CubeLayoutXmlFileName.InvoicesByClient)

            ' Each cube name and its layout file come from the nested CubeName and
            ' CubeLayoutXmlFileName classes, paired by member name; mixing members would attach
            ' one cube's layout to another.
            SaveCube(CubeName.InvoicesByClientDetail, _
                     IdReporteEstadoActivos, _
                     CubeLayoutXmlFileName.InvoicesByClientDetail)

            SaveCube(CubeName.InvoicesBySeriesClient, _
                     IdReporteEstadoActivos, _
                     CubeLayoutXmlFileName.InvoicesBySeriesClient)

            SaveCube(CubeName.InvoicesByClientMonth, _
                     IdReporteEstadoActivos, _
                     CubeLayoutXmlFileName.InvoicesByClientMonth)

            SaveCube(CubeName.InvoicesByYearMonth, _
                     IdReporteEstadoActivos, _
                     CubeLayoutXmlFileName.InvoicesByYearMonth)
        Catch ex As Exception
            ' Any failure stops the remaining saves; the original message is prefixed and rethrown
            ' as a new Exception, so only its text survives, not its type or stack.
            Dim msg = String.Format("CLS_BasicReportsBAL.CreateFacturakReports: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the Id of the consecutive-invoice report. Unlike the other routines, it compares the
    ''' stored SQL with the current script and deletes and recreates the report when they differ,
    ''' then repoints the matching menu option at the new Id.
    ''' </summary>
    Private Shared Function SaveInvoiceConsecutiveReport() As Integer

        Dim IdReporte = 0
        Dim BR As New eBook.BusinessLayer.CLS_ReportBAL
        ' The lookup key must stay equal to the Name assigned below, or every run would see no
        ' report and take the recreate path.
        Dim InvoiceConsecutiveReport = BR.GetReport("ConsecutivodeFacturas")
        Dim NeedsSaving As Boolean
        ' The script is read before the branch because it is needed both for the comparison and as
        ' the SQL of the entity that gets saved.
        Dim InvoiceConsecutiveScript = CLS_BasicReportsDAO.GetBasicReportInvoicesConsecutiveScript()
        If InvoiceConsecutiveReport Is Nothing Then
            NeedsSaving = True
        Else
            ' The report's SQLStatement text is compared with the current script using a
            ' case-sensitive compare. Any difference, even in whitespace, sends the report down
            ' the delete-and-recreate path below.
            NeedsSaving = String.Compare(InvoiceConsecutiveReport.SQLStatement, _
                                         InvoiceConsecutiveScript) <> 0
            ' IdReporte is only set when a report was found; it stays 0 otherwise and that 0 flows
            ' into the delete and the final result.
            IdReporte = InvoiceConsecutiveReport.Id
        End If

        ' The found entity is kept only when it has a positive Id and its SQL matches. Example:
        ' report 15 with the same script keeps entity 15; report 15 with a changed script gets a
        ' new entity, report 15 is deleted, and the new save supplies the Id.
        If IdReporte <= 0 OrElse NeedsSaving Then _
            InvoiceConsecutiveReport = New eBook.EntityObjects.CLS_ReportInfo

        With InvoiceConsecutiveReport
            .Name = "ConsecutivodeFacturas"
            .Description = REPORTNAME_INVOICE_CONSECUTIVE
            .ReportType = eBook.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
            ' Set on both the reused and the new entity, so the saved SQL is always the script
            ' just read from the data layer.
            .SQLStatement = InvoiceConsecutiveScript

            'Crea las previguntas y las guarda
            Dim ListQuestions As New List(Of eBook.EntityObjects.CLS_ReportQuestionInfo)
            ' Two date prompts bound to @FECHAINICIAL (>=) and @FECHAFINAL (<=) give the report an
            ' inclusive date range.
            Dim Question1 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question1
                .FilterName = "@FECHAINICIAL"
                .FilterPrompt = "Fecha Inicial"
                .FieldType = "FECHA"
                .CompareOperator = ">="
            End With
            ListQuestions.Add(Question1)
            Dim Question2 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question2
                .FilterName = "@FECHAFINAL"
                .FilterPrompt = "Fecha Final"
                .FieldType = "FECHA"
                .CompareOperator = "<="
            End With
            ListQuestions.Add(Question2)
            ' Recreate path: delete the previous report, look up its menu option, save the new
            ' entity and point the option at the new Id.
            If NeedsSaving Then
                ' Delete receives the previous Id, which is 0 when no report was found.
                BR.Delete(IdReporte) 'Borra para crearlo nuevamente...
                Dim MenuFile As New Estuder.BusinessLayer.CLS_MENU_FILE
                Dim MenuOption As New Estuder.EntityObjects.CLS_MenuOptionInfo
                MenuOption.ItemType = Estuder.Lib.eItemTpe.CONSULTA
                MenuOption.ShortDescription = REPORTNAME_INVOICE_CONSECUTIVE
                ' The menu option is searched by item type CONSULTA and the ShortDescription equal
                ' to REPORTNAME_INVOICE_CONSECUTIVE.
                Dim MenuItems = MenuFile.FindBy(MenuOption, False)
                ' Save runs only when ActualizarPorChk is true on the new entity; otherwise
                ' IdReporte still holds the Id that was just deleted.
                If .ActualizarPorChk Then IdReporte = BR.Save(InvoiceConsecutiveReport, ListQuestions)
                If MenuItems IsNot Nothing AndAlso MenuItems.Count > 0 Then
                    'Se actualiza
                    MenuOption = MenuItems.First()
                    ' Only the first matching menu option is updated; its Parameters holds the
                    ' report Id as text, e.g. Id 22 becomes "22".
                    MenuOption.Parameters = IdReporte.ToString
                    MenuFile.Save(MenuOption)
                End If
            Else
                ' When the script is unchanged, the existing entity is saved on every run
                ' regardless of ActualizarPorChk.
                IdReporte = BR.Save(InvoiceConsecutiveReport, ListQuestions)
            End If

            ' A positive Id on the entity overrides the value returned by Save or kept from the
            ' lookup.
            If .Id > 0 Then IdReporte = .Id
        End With

        ' The .rpt layout is attached only when ActualizarPorChk is true, and it uses whatever
        ' IdReporte was resolved above.
        If InvoiceConsecutiveReport.ActualizarPorChk Then
            'Guarda el reporte...
            Dim LayoutReport = My.Resources.Rpt_Fctrk_ConsecutivoFacturas05
            Dim FileAtachBR As New eBook.BusinessLayer.CLS_FileAttach
            ' The layout attachment is keyed by ProgramSec "dbCONF_REPORTES" and IdSec equal to
            ' the report Id, which is how it is tied to this report.
            Dim FileAtachInfo As New eBook.EntityObjects.CLS_FileAttachInfo With _
                    {.ProgramSec = "dbCONF_REPORTES",
                     .IdSec = IdReporte,
                     .AttachDate = Now,
                     .FileName = "Rpt_Fctrk_ConsecutivoFacturas05.rpt",
                     .FileData = LayoutReport}
            FileAtachBR.Save(FileAtachInfo)
        End If

        Return IdReporte
    End Function

    ''' <summary>
    ''' Saves the general invoice report under the name "GeneraTablaFactura" with a two-date prompt
    ''' and its list layout, returning its Id.
    ''' </summary>
    Private Shared Function SaveBasicReport() As Integer
        Dim IdReporte = 0
        Dim BasicReportScript = CLS_BasicReportsDAO.GetBasicReportScript()
        Dim BR As New eBook.BusinessLayer.CLS_ReportBAL
        Dim BasicReport = BR.GetReport("GeneraTablaFactura")

        ' A report with a non-positive Id is treated as missing and replaced by a fresh entity;
        ' otherwise the stored entity is updated in place.
        If BasicReport Is Nothing OrElse BasicReport.Id <= 0 Then BasicReport = New eBook.EntityObjects.CLS_ReportInfo
        With BasicReport
            .Name = "GeneraTablaFactura"
            .Description = "Reporte principal de facturas generadas."
            .ReportType = eBook.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
            .SQLStatement = BasicReportScript

            'Crea las previguntas y las guarda
            Dim ListQuestions As New List(Of eBook.EntityObjects.CLS_ReportQuestionInfo)
            Dim Question1 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question1
                .FilterName = "@PINITIALDATE"
                .FilterPrompt = "Fecha Inicial"
                .FieldType = "FECHA"
                .CompareOperator = ">="
            End With
            ListQuestions.Add(Question1)
            Dim Question2 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question2
                .FilterName = "@PFINALDATE"
                .FilterPrompt = "Fecha Final"
                .FieldType = "FECHA"
                .CompareOperator = "<="
            End With
            ListQuestions.Add(Question2)

            ' Report and questions are saved only when ActualizarPorChk is true; otherwise nothing
            ' is written and IdReporte stays 0 unless the entity already has an Id.
            If .ActualizarPorChk Then IdReporte = BR.Save(BasicReport, ListQuestions)

            ' Resolves the result: an existing report with Id 9 returns 9 even when Save was
            ' skipped; a new entity returns Save's value unless the entity's own Id became
            ' positive; a new, unsaved entity returns 0.
            If .Id > 0 Then IdReporte = .Id Else IdReporte = IdReporte
        End With

        ' Attaches the list layout under the resolved Id, on the same condition that allowed the
        ' save.
        If BasicReport.ActualizarPorChk Then
            'Guarda el reporte...
            Dim LayoutReport = My.Resources.Rpt_Fctrk_CFDsListado
            Dim FileAtachBR As New eBook.BusinessLayer.CLS_FileAttach
            Dim FileAtachInfo As New eBook.EntityObjects.CLS_FileAttachInfo With _
                    {.ProgramSec = "dbCONF_REPORTES",
                     .IdSec = IdReporte,
                     .AttachDate = Now,
                     .FileName = "Rpt_Fctrk_CFDsListado.rpt",
                     .FileData = LayoutReport}
            FileAtachBR.Save(FileAtachInfo)
        End If

        Return IdReporte
    End Function

    ''' <summary>
    ''' Same pattern as SaveBasicReport, with a third prompt that filters by the client's RFC.
    ''' </summary>
    Private Shared Function SaveBasicReportByClient() As Integer
        Dim IdReporte = 0
        Dim BasicReportScript = CLS_BasicReportsDAO.GetBasicReportByClientScript()
        Dim BR As New eBook.BusinessLayer.CLS_ReportBAL
        Dim BasicReport = BR.GetReport("GeneraTablaFacturaClientes")

        If BasicReport Is Nothing OrElse BasicReport.Id <= 0 Then BasicReport = New eBook.EntityObjects.CLS_ReportInfo
        With BasicReport
            .Name = "GeneraTablaFacturaClientes"
            .Description = "Reporte de facturas por cliente"
            .ReportType = eBook.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
            .SQLStatement = BasicReportScript

            'Crea las previguntas y las guarda
            Dim ListQuestions As New List(Of eBook.EntityObjects.CLS_ReportQuestionInfo)
            Dim Question1 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question1
                .FilterName = "@PINITIALDATE"
                .FilterPrompt = "Fecha Inicial"
                .FieldType = "FECHA"
                .CompareOperator = ">="
            End With
            ListQuestions.Add(Question1)
            Dim Question2 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question2
                .FilterName = "@PFINALDATE"
                .FilterPrompt = "Fecha Final"
                .FieldType = "FECHA"
                .CompareOperator = "<="
            End With
            ListQuestions.Add(Question2)
            Dim Question3 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question3
                .FilterName = "@PRFCCLIENTE"
                .FilterPrompt = "RFC del Cliente"
                .FieldType = "TEXTO"
                .CompareOperator = "Igual a"
                ' GetOrCreateRFCHelp is called on every run, and its result links the RFC prompt
                ' to a help lookup.
                .HelpId = eBook.BusinessLayer.DefaultBooks.Client.GetOrCreateRFCHelp()
            End With
            ListQuestions.Add(Question3)

            If .ActualizarPorChk Then IdReporte = BR.Save(BasicReport, ListQuestions)

            If .Id > 0 Then IdReporte = .Id Else IdReporte = IdReporte
        End With

        If BasicReport.ActualizarPorChk Then
            'Guarda el reporte...
            Dim LayoutReport = My.Resources.Rpt_Fctrk_CFDsByClient
            Dim FileAtachBR As New eBook.BusinessLayer.CLS_FileAttach
            Dim FileAtachInfo As New eBook.EntityObjects.CLS_FileAttachInfo With _
                    {.ProgramSec = "dbCONF_REPORTES",
                     .IdSec = IdReporte,
                     .AttachDate = Now,
                     .FileName = "Rpt_Fctrk_CFDsByClient.rpt",
                     .FileData = LayoutReport}
            FileAtachBR.Save(FileAtachInfo)
        End If

        Return IdReporte
    End Function

    Private Shared Function SaveBasicReportProdByClient() As Integer
        Dim IdReporte = 0
        Dim BasicReportScript = CLS_BasicReportsDAO.GetBasicReportProdByClientScript()
        Dim BR As New eBook.BusinessLayer.CLS_ReportBAL
        Dim BasicReport = BR.GetReport("GENERATABLAPRODUCTOXCLIENTES")

        If BasicReport Is Nothing OrElse BasicReport.Id <= 0 Then BasicReport = New eBook.EntityObjects.CLS_ReportInfo
        With BasicReport
            .Name = "GENERATABLAPRODUCTOXCLIENTES"
            .Description = "Reporte de productos por cliente"
            .ReportType = eBook.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
            .SQLStatement = BasicReportScript

            'Crea las previguntas y las guarda
            Dim ListQuestions As New List(Of eBook.EntityObjects.CLS_ReportQuestionInfo)
            Dim Question1 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question1
                .FilterName = "@FECHA_I"
                .FilterPrompt = "Fecha Inicial"
                .FieldType = "FECHA"
                .CompareOperator = ">="
            End With
            ListQuestions.Add(Question1)
            Dim Question2 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question2
                .FilterName = "@FECHA_F"
                .FilterPrompt = "Fecha Final"
                .FieldType = "FECHA"
                .CompareOperator = "<="
            End With
            ListQuestions.Add(Question2)
            Dim Question3 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question3
                .FilterName = "@RFC"
                .FilterPrompt = "RFC del Cliente"
                .FieldType = "TEXTO"
                .CompareOperator = "Igual a"
                .HelpId = eBook.BusinessLayer.DefaultBooks.Client.GetOrCreateRFCHelp()
            End With
            ListQuestions.Add(Question3)

            If .ActualizarPorChk Then IdReporte = BR.Save(BasicReport, ListQuestions)

            If .Id > 0 Then IdReporte = .Id Else IdReporte = IdReporte
        End With

        If BasicReport.ActualizarPorChk Then
            'Guarda el reporte...
            Dim LayoutReport = My.Resources.Rpt_Fctrk_ProdByClient
            Dim FileAtachBR As New eBook.BusinessLayer.CLS_FileAttach
            ' The attachment FileName carries an "_01" suffix that the resource name does not
            ' have.
            Dim FileAtachInfo As New eBook.EntityObjects.CLS_FileAttachInfo With _
                    {.ProgramSec = "dbCONF_REPORTES",
                     .IdSec = IdReporte,
                     .AttachDate = Now,
                     .FileName = "Rpt_Fctrk_ProdByClient_01.rpt",
                     .FileData = LayoutReport}
            FileAtachBR.Save(FileAtachInfo)
        End If

        Return IdReporte
    End Function

    ''' <summary>
    ''' Report of the clients with the most invoicing, saved with the same two-date prompt and
    ''' conditional layout attachment as SaveBasicReport.
    ''' </summary>
    Private Shared Function SaveBasicReportByClienteMayor() As Integer
        Dim IdReporte = 0
        Dim BasicReportScript = CLS_BasicReportsDAO.GetBasicReportByClienteMayorScript()
        Dim BR As New eBook.BusinessLayer.CLS_ReportBAL
        Dim BasicReport = BR.GetReport("GeneraTablaFacturaClientesMayor")

        If BasicReport Is Nothing OrElse BasicReport.Id <= 0 Then BasicReport = New eBook.EntityObjects.CLS_ReportInfo
        With BasicReport
            .Name = "GeneraTablaFacturaClientesMayor"
            .Description = "Reporte de facturación de los clientes que más facturarón."
            .ReportType = eBook.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
            .SQLStatement = BasicReportScript

            'Crea las previguntas y las guarda
            Dim ListQuestions As New List(Of eBook.EntityObjects.CLS_ReportQuestionInfo)
            Dim Question1 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question1
                .FilterName = "@PINITIALDATE"
                .FilterPrompt = "Fecha Inicial"
                .FieldType = "FECHA"
                .CompareOperator = ">="
            End With
            ListQuestions.Add(Question1)
            Dim Question2 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question2
                .FilterName = "@PFINALDATE"
                .FilterPrompt = "Fecha Final"
                .FieldType = "FECHA"
                .CompareOperator = "<="
            End With
            ListQuestions.Add(Question2)

            If .ActualizarPorChk Then IdReporte = BR.Save(BasicReport, ListQuestions)

            If .Id > 0 Then IdReporte = .Id Else IdReporte = IdReporte
        End With

        If BasicReport.ActualizarPorChk Then
            'Guarda el reporte...
            Dim LayoutReport = My.Resources.Rpt_Fctrk_CFDsByClientMayor
            Dim FileAtachBR As New eBook.BusinessLayer.CLS_FileAttach
            Dim FileAtachInfo As New eBook.EntityObjects.CLS_FileAttachInfo With _
                    {.ProgramSec = "dbCONF_REPORTES",
                     .IdSec = IdReporte,
                     .AttachDate = Now,
                     .FileName = "Rpt_Fctrk_CFDsByClientMayor.rpt",
                     .FileData = LayoutReport}
            FileAtachBR.Save(FileAtachInfo)
        End If

        Return IdReporte
    End Function

    ''' <summary>
    ''' Crea el reporte básico con todas las facturas activas
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function SaveBasicReportCFDsActvs() As Integer
        ' Follows the same save pattern but attaches no layout; its returned Id is what
        ' CreateFacturakReports passes to every cube.
        Dim IdReporte = 0
        Dim BasicReportScript = CLS_BasicReportsDAO.GetBasicReportCFDsActvs()
        Dim BR As New eBook.BusinessLayer.CLS_ReportBAL
        Dim BasicReport = BR.GetReport("GetTodasFacturasStatusActivas")

        If BasicReport Is Nothing OrElse BasicReport.Id <= 0 Then BasicReport = New eBook.EntityObjects.CLS_ReportInfo
        With BasicReport
            .Name = "GetTodasFacturasStatusActivas"
            .Description = "Reporte de las facturas activas."
            .ReportType = eBook.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
            .SQLStatement = BasicReportScript

            'Crea las previguntas y las guarda
            Dim ListQuestions As New List(Of eBook.EntityObjects.CLS_ReportQuestionInfo)
            Dim Question1 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question1
                .FilterName = "@PINITIALDATE"
                .FilterPrompt = "Fecha Inicial"
                .FieldType = "FECHA"
                .CompareOperator = ">="
            End With
            ListQuestions.Add(Question1)

            Dim Question2 As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With Question2
                .FilterName = "@PFINALDATE"
                .FilterPrompt = "Fecha Final"
                .FieldType = "FECHA"
                .CompareOperator = "<="
            End With
            ListQuestions.Add(Question2)

            ' When ActualizarPorChk is false and no report existed, the result is 0, and that
            ' value becomes the cubes' source Id.
            If .ActualizarPorChk Then IdReporte = BR.Save(BasicReport, ListQuestions)

            If .Id > 0 Then IdReporte = .Id Else IdReporte = IdReporte
        End With
        Return IdReporte
    End Function

    ''' <summary>
    ''' Creates a named OLAP cube over the given report and attaches its XML layout, but only when
    ''' no cube with that name exists yet.
    ''' </summary>
    Private Shared Function SaveCube(CubeName As String,
                                     SourceId As String,
                                     XMLLayoutName As String) As Integer
        Try
            Dim OLAPCube As New eBook.EntityObjects.InternalBooks.CLS_OLAPCubeInfo
            OLAPCube.Name = CubeName
            Dim BR As New eBook.BusinessLayer.InternalBooks.CLS_OLAPCube
            ' The search entity carries only Name, so the lookup is by cube name.
            Dim Cubes = BR.FindBy(OLAPCube)

            ' Existing cubes are left as they are, including their ReportSourceId, even if the
            ' source report was later recreated with a different Id.
            If Cubes Is Nothing OrElse Cubes.Count <= 0 Then
                Dim ReportId = 0

                OLAPCube = New eBook.EntityObjects.InternalBooks.CLS_OLAPCubeInfo
                With OLAPCube
                    .Name = CubeName
                    .Description = CubeName
                    .ReportSourceId = CInt(SourceId)
                    .AllowExportExcel = True
                    .AllowPrintPreview = True
                    ' The Id returned by Save is copied onto the entity and reused as IdSec,
                    ' linking the layout attachment to the new cube.
                    ReportId = BR.Save(OLAPCube)
                    .Id = ReportId
                End With

                'Guarda el layout del cubo
                Dim xmlLayout = DataLayer.CLS_ReflectionDAO.LoadEmbeddedFileResource(XMLLayoutName)
                ' The layout is read as an embedded resource named XMLLayoutName, and the same
                ' name is stored as the attachment FileName under ProgramSec "OlapCubeLayout".
                Dim FileAtachBR As New eBook.BusinessLayer.CLS_FileAttach
                Dim FileAtachInfo As New eBook.EntityObjects.CLS_FileAttachInfo With
                    {.ProgramSec = "OlapCubeLayout",
                     .IdSec = ReportId,
                     .AttachDate = Now,
                     .FileName = XMLLayoutName,
                     .FileData = xmlLayout}
                FileAtachBR.Save(FileAtachInfo)
            End If

        Catch ex As Exception
            ' The caller wraps this message again, so a failure surfaces as
            ' "CLS_BasicReportsBAL.CreateFacturakReports: CLS_BasicReportsBAL.SaveCube: " followed
            ' by the original text.
            Dim msg = String.Format("CLS_BasicReportsBAL.SaveCube: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Regresa el ID del reporte creado o en su defecto el
    ''' ya existente
    ''' </summary>
    ''' <param name="IdCiclo"></param>
    ''' <returns></returns>
    Public Function ReporteBaseFirmasDeFacturasRecibidas(IdCiclo As Integer) As Integer
        ' Builds the SQL first, then saves it only if the catalog has no report under
        ' ReporteCicloFirmasRecibidas.
        Dim IdReporte = 0
        Dim M As New eBOOK.DataLayer.CLS_MAESTRA

        ' The logical names are turned into physical table names by GetHeaderTableName, and those
        ' names are spliced into the script text.
        Dim TableNameReceivedCFD = M.GetHeaderTableName("eFact_ReceivedCFD")
        Dim TableNameDocSign = M.GetHeaderTableName("iFirmaDelDocumento")
        Dim TableNameOperTypes = M.GetHeaderTableName("eFact_OperType")
        Dim TableNameSinGroups = M.GetHeaderTableName("iGruposFirmantes")

        Dim reportScript = My.Resources.FirmasDeFacturasRecibidas
        ' String.Replace matches case-sensitively and replaces every occurrence, so the resource
        ' must spell each #-placeholder exactly as written here.
        reportScript = reportScript.Replace("#ComprobantesRecibidos", TableNameReceivedCFD)
        reportScript = reportScript.Replace("#FirmasDelDocumento", TableNameDocSign)
        reportScript = reportScript.Replace("#TiposDeOperacion", TableNameOperTypes)
        reportScript = reportScript.Replace("#GruposFirmantes", TableNameSinGroups)
        ' The cycle number is inlined as text, e.g. IdCiclo 7 turns each "@IdCiclo" into "7".
        reportScript = reportScript.Replace("@IdCiclo", CStr(IdCiclo))

        Dim BR As New eBook.BusinessLayer.CLS_ReportBAL
        Dim report = BR.GetReport(ReporteCicloFirmasRecibidas)

        ' An existing report is returned unchanged, so its SQL keeps the cycle number and table
        ' names inlined when it was first created, whatever IdCiclo is passed now.
        If report Is Nothing OrElse report.Id <= 0 Then
            report = New eBook.EntityObjects.CLS_ReportInfo

            With report
                .Name = ReporteCicloFirmasRecibidas
                .Description = "Reporte básico de firmas de las facturas recibidas."
                .ReportType = eBook.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
                .SQLStatement = reportScript

                'Crea las previguntas y las guarda
                Dim ListQuestions As New List(Of eBook.EntityObjects.CLS_ReportQuestionInfo)
                ' Year and month prompts are numeric equality filters supplied when the report is
                ' run, unlike the cycle, which is fixed in the SQL.
                Dim Question1 As New eBook.EntityObjects.CLS_ReportQuestionInfo
                With Question1
                    .FilterName = "@ANIO"
                    .FilterPrompt = "Año"
                    .FieldType = "NUMERO"
                    .CompareOperator = "="
                End With
                ListQuestions.Add(Question1)
                Dim Question2 As New eBook.EntityObjects.CLS_ReportQuestionInfo
                With Question2
                    .FilterName = "@MES"
                    .FilterPrompt = "Numero Mes"
                    .FieldType = "NUMERO"
                    .CompareOperator = "="
                End With
                ListQuestions.Add(Question2)

                ' Saved unconditionally, with no ActualizarPorChk check and no layout attachment.
                IdReporte = BR.Save(report, ListQuestions)

                If .Id > 0 Then IdReporte = .Id Else IdReporte = IdReporte
            End With
        Else
            IdReporte = report.Id
        End If

        Return IdReporte
    End Function

    Public Function ReporteBaseFirmasDeFacturasRecibidasGenerales(IdCiclo As Integer) As Integer
        Dim IdReporte = 0
        Dim M As New eBOOK.DataLayer.CLS_MAESTRA

        Dim TableNameReceivedCFD = M.GetHeaderTableName("eFact_ReceivedCFD")
        Dim TableNameDocSign = M.GetHeaderTableName("iFirmaDelDocumento")
        Dim TableNameSinGroups = M.GetHeaderTableName("iGruposFirmantes")

        Dim ReportScript = My.Resources.FirmasDeFacturasGenerales
        ReportScript = ReportScript.Replace("#ComprobantesRecibidos", TableNameReceivedCFD)
        ReportScript = ReportScript.Replace("#FirmasDelDocumento", TableNameDocSign)
        ReportScript = ReportScript.Replace("#GruposFirmantes", TableNameSinGroups)
        ReportScript = ReportScript.Replace("@CICLO", CStr(IdCiclo))

        Dim BR As New eBOOK.BusinessLayer.CLS_ReportBAL
        Dim Report = BR.GetReport(ReporteCicloFirmasGenerales)

        If Report Is Nothing OrElse Report.Id <= 0 Then
            Report = New eBOOK.EntityObjects.CLS_ReportInfo

            With Report
                .Name = ReporteCicloFirmasGenerales
                .Description = "Reporte básico CFD general de firmas."
                .ReportType = eBOOK.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
                .SQLStatement = ReportScript

                'Crea las previguntas y las guarda
                Dim ListQuestions As New List(Of eBOOK.EntityObjects.CLS_ReportQuestionInfo)
                Dim Question1 As New eBOOK.EntityObjects.CLS_ReportQuestionInfo
                With Question1
                    .FilterName = "@ANIO"
                    .FilterPrompt = "Año"
                    .FieldType = "NUMERO"
                    .CompareOperator = "="
                End With
                ListQuestions.Add(Question1)
                Dim Question2 As New eBOOK.EntityObjects.CLS_ReportQuestionInfo
                With Question2
                    .FilterName = "@MES"
                    .FilterPrompt = "Numero Mes"
                    .FieldType = "NUMERO"
                    .CompareOperator = "="
                End With
                ListQuestions.Add(Question2)

                IdReporte = BR.Save(Report, ListQuestions)

                If .Id > 0 Then IdReporte = .Id Else IdReporte = IdReporte
            End With
        Else
            IdReporte = Report.Id
        End If

        Return IdReporte
    End Function

    ''' <summary>
    ''' Creates the signed-documents report once; its script receives the received-invoice,
    ''' document-signature and signing-user table names and the cycle number.
    ''' </summary>
    Public Function ReporteBaseFirmasDeFacturasRecibidasFirmadas(IdCiclo As Integer) As Integer
        Dim IdReporte = 0
        Dim M As New eBOOK.DataLayer.CLS_MAESTRA

        Dim TableNameReceivedCFD = M.GetHeaderTableName("eFact_ReceivedCFD")
        Dim TableNameDocSign = M.GetHeaderTableName("iFirmaDelDocumento")
        Dim TableNameSinGroups = M.GetHeaderTableName("iGruposFirmantes")
        Dim TableNameSinUsers = M.GetHeaderTableName("iUsuariosFirmantes")

        Dim reportScript = My.Resources.FirmasDeFacturasFirmadas
        reportScript = reportScript.Replace("#ComprobantesRecibidos", TableNameReceivedCFD)
        reportScript = reportScript.Replace("#FirmasDelDocumento", TableNameDocSign)
        reportScript = reportScript.Replace("#UsuariosFirmantes", TableNameSinUsers)
        reportScript = reportScript.Replace("@CICLO", CStr(IdCiclo))

        Dim BR As New eBOOK.BusinessLayer.CLS_ReportBAL
        Dim report = BR.GetReport(ReporteCicloFirmasFirmadas)

        If report Is Nothing OrElse report.Id <= 0 Then
            report = New eBOOK.EntityObjects.CLS_ReportInfo

            With report
                .Name = ReporteCicloFirmasFirmadas
                .Description = "Reporte básico CFD de firmas realizadas."
                .ReportType = eBOOK.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
                .SQLStatement = reportScript

                'Crea las previguntas y las guarda
                Dim ListQuestions As New List(Of eBOOK.EntityObjects.CLS_ReportQuestionInfo)
                Dim Question1 As New eBOOK.EntityObjects.CLS_ReportQuestionInfo
                With Question1
                    .FilterName = "@ANIO"
                    .FilterPrompt = "Año"
                    .FieldType = "NUMERO"
                    .CompareOperator = "="
                End With
                ListQuestions.Add(Question1)
                Dim Question2 As New eBOOK.EntityObjects.CLS_ReportQuestionInfo
                With Question2
                    .FilterName = "@MES"
                    .FilterPrompt = "Numero Mes"
                    .FieldType = "NUMERO"
                    .CompareOperator = "="
                End With
                ListQuestions.Add(Question2)
                ' The initials prompt is tied to the NombreUsuario environment variable and set
                ' SoloLectura, so the report is filtered by a value that is not typed in like the
                ' year and month.
                Dim Question3 As New eBOOK.EntityObjects.CLS_ReportQuestionInfo
                With Question3
                    .FilterName = "@INICIALES"
                    .FilterPrompt = "Iniciales"
                    .FieldType = "TEXTO"
                    .CompareOperator = "="
                    .EnvironmentVariable = eBOOK.EntityObjects.CLS_ReportQuestionInfo.eEnvVar.NombreUsuario
                    .SoloLectura = True
                End With
                ListQuestions.Add(Question3)

                IdReporte = BR.Save(report, ListQuestions)

                If .Id > 0 Then IdReporte = .Id Else IdReporte = IdReporte
            End With
        Else
            IdReporte = report.Id
        End If

        Return IdReporte
    End Function

    ''' <summary>
    ''' Creates the pending-signature report once; it also splices in the cycles table name and
    ''' carries the same three prompts as the signed-documents report.
    ''' </summary>
    Public Function ReporteBaseFirmasDeFacturasRecibidasPorRealizar(IdCiclo As Integer) As Integer
        Dim IdReporte = 0
        Dim M As New eBOOK.DataLayer.CLS_MAESTRA

        Dim TableNameReceivedCFD = M.GetHeaderTableName("eFact_ReceivedCFD")
        Dim TableNameDocSign = M.GetHeaderTableName("iFirmaDelDocumento")
        Dim TableNameSinGroups = M.GetHeaderTableName("iGruposFirmantes")
        Dim TableNameSinUsers = M.GetHeaderTableName("iUsuariosFirmantes")
        Dim tableNameCycles = M.GetHeaderTableName("iCicloDeFirmas")

        Dim ReportScript = My.Resources.FirmasDeFacturasPorFirmar
        ReportScript = ReportScript.Replace("#ComprobantesRecibidos", TableNameReceivedCFD)
        ReportScript = ReportScript.Replace("#FirmasDelDocumento", TableNameDocSign)
        ReportScript = ReportScript.Replace("#GruposFirmantes", TableNameSinGroups)
        ReportScript = ReportScript.Replace("#UsuariosFirmantes", TableNameSinUsers)
        ReportScript = ReportScript.Replace("#Ciclos", tableNameCycles)
        ' The whole script, including the table names spliced in above, is upper-cased before the
        ' cycle number is inserted, so "@CICLO" is found whatever case the resource used and the
        ' stored SQL is all upper case.
        ReportScript = ReportScript.ToUpper.Replace("@CICLO", CStr(IdCiclo))

        Dim BR As New eBOOK.BusinessLayer.CLS_ReportBAL
        Dim Report = BR.GetReport(ReporteCicloFirmasPorFirmar)

        If Report Is Nothing OrElse Report.Id <= 0 Then
            Report = New eBOOK.EntityObjects.CLS_ReportInfo

            With Report
                .Name = ReporteCicloFirmasPorFirmar
                .Description = "Reporte básico CFD de firmas por realizar."
                .ReportType = eBOOK.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
                .SQLStatement = ReportScript

                'Crea las previguntas y las guarda
                Dim ListQuestions As New List(Of eBOOK.EntityObjects.CLS_ReportQuestionInfo)
                Dim Question1 As New eBOOK.EntityObjects.CLS_ReportQuestionInfo
                With Question1
                    .FilterName = "@ANIO"
                    .FilterPrompt = "Año"
                    .FieldType = "NUMERO"
                    .CompareOperator = "="
                End With
                ListQuestions.Add(Question1)
                Dim Question2 As New eBOOK.EntityObjects.CLS_ReportQuestionInfo
                With Question2
                    .FilterName = "@MES"
                    .FilterPrompt = "Numero Mes"
                    .FieldType = "NUMERO"
                    .CompareOperator = "="
                End With
                ListQuestions.Add(Question2)
                Dim Question3 As New eBOOK.EntityObjects.CLS_ReportQuestionInfo
                With Question3
                    .FilterName = "@INICIALES"
                    .FilterPrompt = "Iniciales"
                    .FieldType = "TEXTO"
                    .CompareOperator = "="
                    .EnvironmentVariable = eBOOK.EntityObjects.CLS_ReportQuestionInfo.eEnvVar.NombreUsuario
                    .SoloLectura = True
                End With
                ListQuestions.Add(Question3)

                IdReporte = BR.Save(Report, ListQuestions)

                If .Id > 0 Then IdReporte = .Id Else IdReporte = IdReporte
            End With
        Else
            IdReporte = Report.Id
        End If

        Return IdReporte
    End Function

    ''' <summary>Verifica la existencia del STORED PROCEDURE "SP_Fctrk_GetCFDI" que puede modificar o no la empresa.</summary>
    ''' <remarks></remarks>
    Public Function VerifyGetCFDIProcedure() As Boolean
        ' Delegates the stored-procedure check to a new data-layer instance and returns its answer
        ' unchanged.
        Dim DAO = New CLS_BasicReportsDAO
        Return DAO.VerifyGetCFDIProcedure
    End Function

    ''' <summary>Verifica la existencia del STORED PROCEDURE "SP_Fctrk_GetCFDIRecibido" que puede modificar o no la empresa.</summary>
    ''' <remarks></remarks>
    Public Function VerifyGetCFDIRecibidoProcedure() As Boolean
        ' Same delegation as VerifyGetCFDIProcedure, for the received-invoice procedure.
        Dim DAO = New CLS_BasicReportsDAO
        Return DAO.VerifyGetCFDIRecibidoProcedure
    End Function


#Region "Reporte GetResultFile"

    ''' <summary>
    ''' Registers the validation-receipt report as an EXEC of a stored procedure and attaches its
    ''' layout, returning the report Id.
    ''' </summary>
    Private Shared Function SaveBasicReportGetResultFile() As Integer
        Dim outId = 0
        Dim reportName = "GetResultFileValidation"
        ' Produces "EXEC SP_Fctrk_GetResultFile @RFCEMISOR, @UUID, @CERTIFICADO,@SUBTOTAL,@IVA";
        ' the five prompts below use exactly these parameter names, in the same order.
        Dim sqlCommand = String.Format("EXEC {0} @RFCEMISOR, @UUID, @CERTIFICADO,@SUBTOTAL,@IVA", "SP_Fctrk_GetResultFile")
        Dim BR As New eBook.BusinessLayer.CLS_ReportBAL
        Dim Report = BR.GetReport(reportName)

        If Report Is Nothing OrElse Report.Id <= 0 Then Report = New eBook.EntityObjects.CLS_ReportInfo
        With Report
            .Name = reportName
            .Description = "Reporte de Acuse de Validación"
            .ReportType = eBook.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
            .SQLStatement = sqlCommand

            'Crea las previguntas y las guarda
            Dim listQuestions As New List(Of eBook.EntityObjects.CLS_ReportQuestionInfo)
            Dim question As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With question
                .FilterName = "@RFCEMISOR"
                .FilterPrompt = "EMISOR RFC"
                .FieldType = "TEXTO"
                .CompareOperator = "="
            End With
            listQuestions.Add(question)
            ' The variable is reused, but each prompt is a new instance, so the list holds five
            ' distinct questions.
            question = New eBook.EntityObjects.CLS_ReportQuestionInfo
            With question
                .FilterName = "@UUID"
                .FilterPrompt = "UUID"
                .FieldType = "TEXTO"
                .CompareOperator = "="
            End With
            listQuestions.Add(question)
            question = New eBook.EntityObjects.CLS_ReportQuestionInfo
            With question
                .FilterName = "@CERTIFICADO"
                .FilterPrompt = "CERTIFICADO"
                .FieldType = "TEXTO"
                .CompareOperator = "="
            End With
            listQuestions.Add(question)
            question = New eBook.EntityObjects.CLS_ReportQuestionInfo
            With question
                .FilterName = "@SUBTOTAL"
                .FilterPrompt = "SUBTOTAL"
                .FieldType = "NUMERO"
                .CompareOperator = "="
            End With
            listQuestions.Add(question)
            question = New eBook.EntityObjects.CLS_ReportQuestionInfo
            With question
                .FilterName = "@IVA"
                .FilterPrompt = "IVA"
                .FieldType = "NUMERO"
                .CompareOperator = "="
            End With
            listQuestions.Add(question)

            If .ActualizarPorChk Then
                ' The procedure check runs before the report is saved and only on that path, so
                ' the EXEC target is handled before the report that calls it is stored.
                CLS_BasicReportsDAO.VerifiySPGetResultFile()
                outId = BR.Save(Report, listQuestions)
            End If

            If .Id > 0 Then outId = .Id Else outId = outId
        End With

        If Report.ActualizarPorChk Then
            'Guarda el reporte...
            Dim LayoutReport = My.Resources.Rpt_Fctrk_GetResultFile_v1_4
            Dim FileAtachBR As New eBook.BusinessLayer.CLS_FileAttach
            Dim FileAtachInfo As New eBook.EntityObjects.CLS_FileAttachInfo With _
                {.ProgramSec = "dbCONF_REPORTES",
                 .IdSec = outId,
                 .AttachDate = Now,
                 .FileName = "Rpt_Fctrk_GetResultFile_v1_4.rpt",
                 .FileData = LayoutReport}
            FileAtachBR.Save(FileAtachInfo)
        End If

        Return outId
    End Function

#End Region

#Region "Reporte GetImportList"

    ''' <summary>
    ''' Registers the import-receipt report as an EXEC of SP_Fctrk_GetImportResult with RFC and UUID
    ''' prompts, following the same save and attach flow as SaveBasicReportGetResultFile.
    ''' </summary>
    Private Shared Function SaveBasicReportGetImportResult() As Integer
        Dim outId = 0
        Dim reportName = "GetImportResultCFD"
        Dim sqlComand = String.Format("EXEC {0} @RFCEMISOR, @UUID", "SP_Fctrk_GetImportResult")
        Dim BR As New eBook.BusinessLayer.CLS_ReportBAL
        Dim Report = BR.GetReport(reportName)

        If Report Is Nothing OrElse Report.Id <= 0 Then Report = New eBook.EntityObjects.CLS_ReportInfo
        With Report
            .Name = reportName
            .Description = "Reporte de Acuse de CFD Importados"
            .ReportType = eBook.EntityObjects.CLS_ReportInfo.eReportType.Estadistico
            .SQLStatement = sqlComand

            'Crea las previguntas y las guarda
            Dim listQuestions As New List(Of eBook.EntityObjects.CLS_ReportQuestionInfo)
            Dim question As New eBook.EntityObjects.CLS_ReportQuestionInfo
            With question
                .FilterName = "@RFCEMISOR"
                .FilterPrompt = "EMISOR RFC"
                .FieldType = "TEXTO"
                .CompareOperator = "="
            End With
            listQuestions.Add(question)
            question = New eBook.EntityObjects.CLS_ReportQuestionInfo
            With question
                .FilterName = "@UUID"
                .FilterPrompt = "UUID"
                .FieldType = "TEXTO"
                .CompareOperator = "="
            End With
            listQuestions.Add(question)

            If .ActualizarPorChk Then
                ' As with the result-file report, the procedure check precedes the save and is
                ' skipped when ActualizarPorChk is false.
                CLS_BasicReportsDAO.VerifiySPGetImportResult()
                outId = BR.Save(Report, listQuestions)
            End If

            If .Id > 0 Then outId = .Id Else outId = outId
        End With

        If Report.ActualizarPorChk Then
            'Guarda el reporte...
            Dim LayoutReport = My.Resources.Rpt_Fctrk_GetImportResult_v1_0
            Dim FileAtachBR As New eBook.BusinessLayer.CLS_FileAttach
            Dim FileAtachInfo As New eBook.EntityObjects.CLS_FileAttachInfo With _
                {.ProgramSec = "dbCONF_REPORTES",
                 .IdSec = outId,
                 .AttachDate = Now,
                 .FileName = "Rpt_Fctrk_GetImportResult_v1_0.rpt",
                 .FileData = LayoutReport}
            FileAtachBR.Save(FileAtachInfo)
        End If

        Return outId
    End Function

#End Region

    ''' <summary>
    ''' Cube names, used both as the FindBy key and as Name and Description of new cubes; renaming
    ''' one creates a new cube next run.
    ''' </summary>
    Public Class CubeName
        Public Const InvoicesByClient As String = "FACTURAS X CLIENTE"

        Public Const InvoicesByClientDetail As String = "FACTURAS X CLIENTE DETALLADO"

        Public Const InvoicesBySeriesClient As String = "FACTURAS X SERIE - CLIENTE"

        Public Const InvoicesByClientMonth As String = "FACTURAS X CLIENTE - MES"

        Public Const InvoicesByYearMonth As String = "FACTURAS X ANIO-MES"
    End Class

    ''' <summary>
    ''' Embedded XML layout resources, one per CubeName member with the same name; each name must
    ''' match a resource for LoadEmbeddedFileResource to read it.
    ''' </summary>
    Public Class CubeLayoutXmlFileName
        Public Const InvoicesByClient As String = "OlapCube_Fctrk_CFDxByClient_1.xml"

        Public Const InvoicesByClientDetail As String = "OlapCube_Fctrk_CFDxByClientDet_2.xml"

        Public Const InvoicesBySeriesClient As String = "OlapCube_Fctrk_CFDxBySerieClient_3.xml"

        Public Const InvoicesByClientMonth As String = "OlapCube_Fctrk_CFDxByClientMonth_4.xml"

        Public Const InvoicesByYearMonth As String = "OlapCube_Fctrk_CFDxByYearMonth_5.xml"
    End Class

End Class
End Namespace
