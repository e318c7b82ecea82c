Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports CLS_BaseDataObject = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

    ''' <summary>
    ''' A database that a program section reads (book iDatabaseConnections).
    ''' </summary>
    Public Class CLS_DatabaseConnectionInfo
        Public Enum eDatabaseType
            SQLServer = 0
            SQL2000 = 1
        End Enum
        Public Property Id As Integer
        Public Property ProgramName As String = String.Empty
        Public Property ProgramSectionName As String = String.Empty
        Public Property DatabaseType As eDatabaseType
        Public Property Server As String = String.Empty
        Public Property Database As String = String.Empty
        Public Property UserName As String = String.Empty
        Public Property Password As String = String.Empty
    End Class

    ''' <summary>
    ''' A chain of processes of the books (book iSubSets); its processes are in book iSubSetProcesses.
    ''' </summary>
    Public Class CLS_SubsetInfo
        Public Property Id As Integer
        Public Property Name As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property Processes As List(Of CLS_SubsetProcessInfo)
    End Class

    Public Class CLS_SubsetProcessInfo
        Public Property Id As Integer
        Public Property SubsetId As Integer
        Public Property Orden As Integer
        Public Property Process As String = String.Empty
        Public Property Parameters As String = String.Empty
    End Class

    ''' <summary>
    ''' Names of the subsets of Facturak.
    ''' </summary>
    Public Class CLS_BlobSubsetEFacturasInfo
        Public Const cAddendas As String = "eFacturasAddendas"
        Public Const cRelacionComprobantes As String = "eFacturasRelacionComprobantes"
    End Class

    ''' <summary>
    ''' A mail template (book iEmailTemplates).
    ''' </summary>
    Public Class CLS_EmailTemplateInfo
        Public Property Id As Integer
        Public Property Name As String = String.Empty
        Public Property Subject As String = String.Empty
        Public Property Body As String = String.Empty
        Public Property DisplayName As String = String.Empty
        Public Property EmailSender As String = String.Empty
    End Class

    ''' <summary>
    ''' A stored procedure of the customer's validations (book iProceduresDb).
    ''' </summary>
    Public Class CLS_ProceduresDbInfo
        Public Property Id As Integer
        Public Property Entity As String = String.Empty
        Public Property Name As String = String.Empty
    End Class

    ''' <summary>
    ''' A value of a variable of the project (book iProjectVariables).
    ''' </summary>
    Public Class CLS_ProjectVariableInfo
        Public Property Id As Integer
        Public Property ModuleId As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property TextoValue As String = String.Empty
        Public Property NumeroValue As Decimal
    End Class

    ''' <summary>
    ''' An accounting system that the policies are exported to (book iAccountingSystems).
    ''' </summary>
    Public Class CLS_AccountingSystemInfo
        Public Property Id As Integer
        Public Property Clave As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property ConnectionString As String = String.Empty
    End Class

    ''' <summary>
    ''' A cube of a report (book iOLAPCubes).
    ''' </summary>
    Public Class CLS_OLAPCubeInfo
        Public Property Id As Integer
        Public Property Name As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property ReportSourceId As Integer
        Public Property AllowExportExcel As Boolean
        Public Property AllowPrintPreview As Boolean
    End Class

    ''' <summary>
    ''' A filter of the documents of a template (book iTemplateFilters); its conditions are FilterCollection.
    ''' </summary>
    Public Class CLS_TemplateFilterInfo
        Public Property Id As Integer
        Public Property TemplateId As Integer
        Public Property FilterDescription As String = String.Empty
        Public Property FilterSelection As String = String.Empty
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    ''' <summary>
    ''' A condition of a template filter: Concatena FieldName Operator VariableName (DefValue).
    ''' </summary>
    Public Class CLS_TemplateFilters_Detail
        Public Property Id As Integer
        Public Property FilterId As Integer
        Public Property VariableName As String = String.Empty
        Public Property Concatena As String = String.Empty
        Public Property FieldName As String = String.Empty
        Public Property FieldDescription As String = String.Empty
        Public Property FieldBookType As String = String.Empty
        Public Property SectionType As String = String.Empty
        Public Property [Operator] As String = String.Empty
        Public Property DefValue As String = String.Empty
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks

    ''' <summary>
    ''' The subsets (chains of processes) of the books.
    ''' </summary>
    Public Class CLS_SubSet

        Private ReadOnly Subsets As New CLS_BookEntity(Of CLS_SubsetInfo)("iSubSets", "Subconjuntos")
        Private ReadOnly Processes As New CLS_BookEntity(Of CLS_SubsetProcessInfo)("iSubSetProcesses", "Procesos de los subconjuntos")

        Public Function GetSubSetConfiguration(ByVal Name As String) As CLS_SubsetInfo
            Return Subsets.FindFirst("Name = @p0", Name)
        End Function

        Public Function GetSubsetProcessList(ByVal SubsetId As Integer) As List(Of CLS_SubsetProcessInfo)
            Return Processes.FindAll("SubsetId = @p0", SubsetId).OrderBy(Function(p) p.Orden).ToList()
        End Function

    End Class

    ''' <summary>
    ''' The databases that the program sections read.
    ''' </summary>
    Public Class CLS_DatabaseConnection

        Private ReadOnly Book As New CLS_BookEntity(Of CLS_DatabaseConnectionInfo)("iDatabaseConnections", "Conexiones a bases de datos")

        Public Function GetEntityObject(ByVal ProgramName As String, ByVal ProgramSectionName As String) As CLS_DatabaseConnectionInfo
            Return Book.FindFirst("ProgramName = @p0 AND ProgramSectionName = @p1", ProgramName, ProgramSectionName)
        End Function

        Public Function FindBy(ByVal Example As CLS_DatabaseConnectionInfo) As List(Of CLS_DatabaseConnectionInfo)
            Return Book.FindBy(Example)
        End Function

        Public Function Save(ByVal Connection As CLS_DatabaseConnectionInfo) As Integer
            Return Book.Save(Connection)
        End Function

        Public Function GetConnectionString(ByVal Connection As CLS_DatabaseConnectionInfo) As String
            If Connection Is Nothing Then Return String.Empty
            Return PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Connection.Server, Connection.UserName, Connection.Password, Connection.Database)
        End Function

    End Class

    ''' <summary>
    ''' The mail templates of the programs.
    ''' </summary>
    Public Class CLS_EmailTemplate

        Private ReadOnly Book As New CLS_BookEntity(Of CLS_EmailTemplateInfo)("iEmailTemplates", "Plantillas de correo")

        Public Function GetEmailTemplate(ByVal Name As String) As CLS_EmailTemplateInfo
            Return Book.FindFirst("Name = @p0", Name)
        End Function

        Public Function Save(ByVal Template As CLS_EmailTemplateInfo) As Integer
            Return Book.Save(Template)
        End Function

    End Class

    ''' <summary>
    ''' The stored procedures of the customer's validations.
    ''' </summary>
    Public Class CLS_ProceduresDbBAL

        Private ReadOnly Book As New CLS_BookEntity(Of CLS_ProceduresDbInfo)("iProceduresDb", "Procedimientos de validación")

        Public Function GetEntityLists(ByVal Entity As String) As List(Of CLS_ProceduresDbInfo)
            Return Book.FindAll("Entity = @p0", Entity)
        End Function

    End Class

    ''' <summary>
    ''' The accounting systems that the policies are exported to.
    ''' </summary>
    Public Class CLS_AccountingSystemBAL

        Private ReadOnly Book As New CLS_BookEntity(Of CLS_AccountingSystemInfo)("iAccountingSystems", "Sistemas contables")

        Public Property ConnectionString As String
            Get
                Return Book.ConnectionString
            End Get
            Set(ByVal value As String)
                Book.ConnectionString = value
            End Set
        End Property

        Public Function GetEntityObjects(ByVal Code As String) As CLS_AccountingSystemInfo
            Return Book.FindFirst("Clave = @p0", Code)
        End Function

    End Class

    ''' <summary>
    ''' The cubes of the reports.
    ''' </summary>
    Public Class CLS_OLAPCube

        Private ReadOnly Book As New CLS_BookEntity(Of CLS_OLAPCubeInfo)("iOLAPCubes", "Cubos de reportes")

        Public Function FindBy(ByVal Example As CLS_OLAPCubeInfo) As List(Of CLS_OLAPCubeInfo)
            Return Book.FindBy(Example)
        End Function

        Public Function Save(ByVal Cube As CLS_OLAPCubeInfo) As Integer
            Return Book.Save(Cube)
        End Function

    End Class

    ''' <summary>
    ''' A filter of the documents of a template with its conditions (books iTemplateFilters, iTemplateFilterDetails).
    ''' </summary>
    Public Class CLS_TemplateFilters

        Private Shared ReadOnly Filters As New CLS_BookEntity(Of CLS_TemplateFilterInfo)("iTemplateFilters", "Filtros de plantillas")
        Private Shared ReadOnly Details As New CLS_BookEntity(Of CLS_TemplateFilters_Detail)("iTemplateFilterDetails", "Condiciones de los filtros")

        Public Property Id As Integer
        Public Property TemplateId As Integer
        Public Property FilterDescription As String = String.Empty
        Public Property FilterSelection As String = String.Empty
        Public Property FilterCollection As New List(Of CLS_TemplateFilters_Detail)

        ''' <summary>
        ''' The filters with the description and template of the example, with their conditions.
        ''' </summary>
        Public Shared Function FindBy(ByVal Example As CLS_TemplateFilters) As List(Of CLS_TemplateFilters)
            Return Filters.FindAll("FilterDescription = @p0 AND (@p1 = 0 OR TemplateId = @p1)", Example.FilterDescription, Example.TemplateId).
                Select(Function(Info) New CLS_TemplateFilters With {.Id = Info.Id, .TemplateId = Info.TemplateId, .FilterDescription = Info.FilterDescription, .FilterSelection = Info.FilterSelection,
                                                                   .FilterCollection = Details.FindAll("FilterId = @p0", Info.Id)}).ToList()
        End Function

        ''' <summary>
        ''' Saves the filter and its conditions in place of the ones it had; its id.
        ''' </summary>
        Public Function Save() As Integer
            Id = Filters.Save(New CLS_TemplateFilterInfo With {.Id = Id, .TemplateId = TemplateId, .FilterDescription = FilterDescription, .FilterSelection = FilterSelection})
            For Each Old In Details.FindAll("FilterId = @p0", Id)
                Details.Delete(Old.Id)
            Next
            For Each Detail In FilterCollection
                Detail.Id = 0
                Detail.FilterId = Id
                Details.Save(Detail)
            Next
            Return Id
        End Function

    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.InternalBooks

    ''' <summary>
    ''' The variables of the project by module.
    ''' </summary>
    Public Class CLS_ProjectVariableBAL

        Private ReadOnly Book As New CLS_BookEntity(Of CLS_ProjectVariableInfo)("iProjectVariables", "Variables del proyecto")

        ''' <summary>
        ''' The variable Name of the module, or of the default module when the module has none.
        ''' </summary>
        Public Function GetProjectVariable(ByVal ModuleId As String, ByVal DefaultModule As String, ByVal Name As String) As CLS_ProjectVariableInfo
            Return If(Book.FindFirst("ModuleId = @p0 AND Name = @p1", ModuleId, Name), Book.FindFirst("ModuleId = @p0 AND Name = @p1", DefaultModule, Name))
        End Function

    End Class

End Namespace
