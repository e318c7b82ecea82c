Imports LORVAVEX.PROCNASA.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports CLS_BaseDataObject = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject

Namespace LORVAVEX.MINETRA.CoreFoundation.Estuder

    ''' <summary>
    ''' Kinds of the entries of the Estuder menu (TIPOOPC01 of dbdbfile01).
    ''' </summary>
    Public Class [Lib]
        Public Enum eItemTpe
            MENU = 0
            EXE = 1
            CONSULTA = 2
        End Enum
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

    ''' <summary>
    ''' An entry of the Estuder menu (dbdbfile01): a folder (Tipo01 0) or an option (Tipo01 1) that starts
    ''' "AssemblyPath Parameters" or opens the report of id Parameters.
    ''' </summary>
    Public Class CLS_MenuOptionInfo
        Public Property Id As Integer
        Public Property ParentId As Integer
        Public Property ShortDescription As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property ItemType As [Lib].eItemTpe = [Lib].eItemTpe.MENU
        Public Property AssemblyPath As String = String.Empty
        Public Property Parameters As String = String.Empty
        Public Property OptionId As Integer
        Public Property Icon As Byte()
        Public Property UrlDocumentation As String = String.Empty
        Public Property ProgramCode As String = String.Empty
        Public Property Extra As String = String.Empty
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer

    ''' <summary>
    ''' The Estuder menu (dbdbfile01 of the Estuder database): the install routines add their folders and options
    ''' through it; an entry with the same caption under the same parent is not added twice.
    ''' </summary>
    Public Class CLS_MENU

        Public Property ConnectionString As String

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.EstuderConnectionString, ConnectionString)
            End Get
        End Property

        ''' <summary>
        ''' The entries with the caption (OptionName) and parent of the example.
        ''' </summary>
        Public Function FindBy(ByVal Example As CLS_MenuInfo) As List(Of CLS_MenuInfo)
            Dim Rows = CLS_BaseDataObject.Query("SELECT Id, PADRE01, OPCION01 FROM dbdbfile01 WHERE OPCION01 = @p0 AND PADRE01 = @p1 ORDER BY Id", Connection,
                                                CLS_BaseDataObject.Params(Example.OptionName, Example.ParentId))
            Return Rows.Rows.Cast(Of DataRow).Select(Function(r) New CLS_MenuInfo With {.Id = CInt(r("Id")), .ParentId = CInt(r("PADRE01")), .OptionName = CStr(r("OPCION01"))}).ToList()
        End Function

        ''' <summary>
        ''' A folder of the menu; its id.
        ''' </summary>
        Public Function CreateMenuItem(ByVal ParentId As Integer, ByVal Caption As String, ByVal Description As String, ByVal ProgramCode As String) As Integer
            Return Save(New CLS_MenuOptionInfo With {.ParentId = ParentId, .ShortDescription = Caption, .Description = Description, .ProgramCode = ProgramCode}, 0)
        End Function

        Public Function CreateMenuItem(ByVal MenuConfig As CLS_MenuInfo, ByVal OptionConfig As CLS_MenuOptionInfo) As Integer
            Dim Item As CLS_MenuOptionInfo = If(OptionConfig, New CLS_MenuOptionInfo())
            Item.ParentId = MenuConfig.ParentId
            Item.ShortDescription = MenuConfig.OptionName
            Return Save(Item, If(Item.ItemType = [Lib].eItemTpe.MENU, 0, 1))
        End Function

        ''' <summary>
        ''' An option that starts a program (OptionType EXE: "AssemblyPath Parameters"); its id.
        ''' </summary>
        Public Function CreateMenuOption(ByVal ParentId As Integer, ByVal Caption As String, ByVal Description As String, ByVal OptionType As String, ByVal AssemblyPath As String,
                                         ByVal Parameters As String, ByVal Icon() As Byte, ByVal UrlDocumentation As String, ByVal ProgramCode As String, ByVal Extra As String) As Integer
            Return Save(New CLS_MenuOptionInfo With {.ParentId = ParentId, .ShortDescription = Caption, .Description = Description, .ItemType = ItemType(OptionType),
                                                     .AssemblyPath = AssemblyPath, .Parameters = Parameters, .Icon = Icon, .UrlDocumentation = UrlDocumentation,
                                                     .ProgramCode = ProgramCode, .Extra = Extra}, 1)
        End Function

        ''' <summary>
        ''' An option that opens an object of the system by its id (a report: CONSULTA); its id.
        ''' </summary>
        Public Function CreateMenuOption(ByVal ParentId As Integer, ByVal Caption As String, ByVal Description As String, ByVal OptionType As String, ByVal OptionId As Integer,
                                         ByVal Icon() As Byte, ByVal UrlDocumentation As String, ByVal ProgramCode As String, ByVal Extra As String) As Integer
            Return Save(New CLS_MenuOptionInfo With {.ParentId = ParentId, .ShortDescription = Caption, .Description = Description, .ItemType = ItemType(OptionType),
                                                     .OptionId = OptionId, .Parameters = CStr(OptionId), .Icon = Icon, .UrlDocumentation = UrlDocumentation,
                                                     .ProgramCode = ProgramCode, .Extra = Extra}, 1)
        End Function

        Private Shared Function ItemType(ByVal OptionType As String) As [Lib].eItemTpe
            Dim Result As [Lib].eItemTpe
            Return If([Enum].TryParse(If(OptionType, "").Trim(), True, Result), Result, [Lib].eItemTpe.EXE)
        End Function

        Private Function Save(ByVal Item As CLS_MenuOptionInfo, ByVal Tipo As Integer) As Integer
            Dim Existing = CLS_BaseDataObject.Scalar("SELECT MIN(Id) FROM dbdbfile01 WHERE PADRE01 = @p0 AND OPCION01 = @p1", Connection, CLS_BaseDataObject.Params(Item.ParentId, Item.ShortDescription))
            If Existing IsNot Nothing AndAlso Not IsDBNull(Existing) Then Return CInt(Existing)
            CLS_BaseDataObject.Execute("INSERT INTO dbdbfile01 (PADRE01, Tipo01, OPCION01, DESCR01, TIPOOPC01, ARCHIVO01, PARAM01, IDOPC01, ICONO01, URLDOC01, ProgramCode, EXTRA01) " &
                                       "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)", Connection,
                                       CLS_BaseDataObject.Params(Item.ParentId, Tipo, Item.ShortDescription, If(Item.Description, ""), Item.ItemType.ToString(), If(Item.AssemblyPath, ""),
                                                                 If(Item.Parameters, ""), Item.OptionId, If(Item.Icon, CObj(DBNull.Value)), If(Item.UrlDocumentation, ""), If(Item.ProgramCode, ""), If(Item.Extra, "")))
            Return CInt(CLS_BaseDataObject.Scalar("SELECT MAX(Id) FROM dbdbfile01 WHERE PADRE01 = @p0 AND OPCION01 = @p1", Connection, CLS_BaseDataObject.Params(Item.ParentId, Item.ShortDescription)))
        End Function

    End Class

    ''' <summary>
    ''' The options of the Estuder menu as entries to edit (by short description and kind).
    ''' </summary>
    Public Class CLS_MENU_FILE

        Public Property ConnectionString As String

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.EstuderConnectionString, ConnectionString)
            End Get
        End Property

        ''' <summary>
        ''' The entries with the short description and kind of the example; with Like, those whose description
        ''' contains it.
        ''' </summary>
        Public Function FindBy(ByVal Example As CLS_MenuOptionInfo, ByVal [Like] As Boolean) As List(Of CLS_MenuOptionInfo)
            Dim Rows = CLS_BaseDataObject.Query("SELECT * FROM dbdbfile01 WHERE TIPOOPC01 = @p0 AND " & If([Like], "OPCION01 LIKE @p1", "OPCION01 = @p1") & " ORDER BY Id", Connection,
                                                CLS_BaseDataObject.Params(Example.ItemType.ToString(), If([Like], "%" & Example.ShortDescription & "%", Example.ShortDescription)))
            Return Rows.Rows.Cast(Of DataRow).Select(Function(r) New CLS_MenuOptionInfo With {
                .Id = CInt(r("Id")), .ParentId = CInt(r("PADRE01")), .ShortDescription = CStr(r("OPCION01")), .Description = Text(r("DESCR01")),
                .ItemType = Example.ItemType, .AssemblyPath = Text(r("ARCHIVO01")), .Parameters = Text(r("PARAM01")), .OptionId = CInt(r("IDOPC01")),
                .UrlDocumentation = Text(r("URLDOC01")), .ProgramCode = Text(r("ProgramCode")), .Extra = Text(r("EXTRA01"))}).ToList()
        End Function

        Private Shared Function Text(ByVal Value As Object) As String
            Return If(IsDBNull(Value), String.Empty, CStr(Value))
        End Function

        ''' <summary>
        ''' Saves the caption, program and parameters of an entry; the rows changed.
        ''' </summary>
        Public Function Save(ByVal Item As CLS_MenuOptionInfo) As Integer
            Return CLS_BaseDataObject.Execute("UPDATE dbdbfile01 SET OPCION01 = @p0, DESCR01 = @p1, ARCHIVO01 = @p2, PARAM01 = @p3, IDOPC01 = @p4 WHERE Id = @p5", Connection,
                                              CLS_BaseDataObject.Params(Item.ShortDescription, If(Item.Description, ""), If(Item.AssemblyPath, ""), If(Item.Parameters, ""), Item.OptionId, Item.Id))
        End Function

    End Class

    ''' <summary>
    ''' The Estuder ribbon (dbRibbonConfiguration): pages (ItemType 0), their groups (1) and the menu options in a
    ''' group (2).
    ''' </summary>
    Public Class CLS_RibbonConfiguration

        Public Property ConnectionString As String

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.EstuderConnectionString, ConnectionString)
            End Get
        End Property

        ''' <summary>
        ''' Every element of the ribbon (Id, ParentId, Description, ItemType, Order, ProgramCode, MenuOptionId).
        ''' </summary>
        Public Function GetSimpleTable() As DataTable
            Return CLS_BaseDataObject.Query("SELECT Id, ParentId, Description, ItemType, [Order], ProgramCode, MenuOptionId FROM dbRibbonConfiguration ORDER BY Id", Connection, Nothing)
        End Function

        ''' <summary>
        ''' The options of the menu that the ribbon can hold: Id and Opcion (caption).
        ''' </summary>
        Public Function GetOptionMenu() As DataTable
            Return CLS_BaseDataObject.Query("SELECT Id, OPCION01 AS Opcion FROM dbdbfile01 WHERE Tipo01 = 1 ORDER BY Id", Connection, Nothing)
        End Function

        ''' <summary>
        ''' A page or group; its id.
        ''' </summary>
        Public Function InsertParent(ByVal Info As CLS_RibbonConfigurationInfo) As Integer
            Return Insert(Info)
        End Function

        ''' <summary>
        ''' A menu option in a group; its id.
        ''' </summary>
        Public Function InsertChild(ByVal Info As CLS_RibbonConfigurationInfo) As Integer
            Return Insert(Info)
        End Function

        Private Function Insert(ByVal Info As CLS_RibbonConfigurationInfo) As Integer
            CLS_BaseDataObject.Execute("INSERT INTO dbRibbonConfiguration (ParentId, Description, ItemType, [Order], ProgramCode, MenuOptionId) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", Connection,
                                       CLS_BaseDataObject.Params(Info.ParentId, Info.Descripcion, Info.ItemType, Info.Order, If(Info.ProgramCode, ""), Info.MenuOptionId))
            Info.Id = CInt(CLS_BaseDataObject.Scalar("SELECT MAX(Id) FROM dbRibbonConfiguration WHERE ParentId = @p0 AND Description = @p1", Connection, CLS_BaseDataObject.Params(Info.ParentId, Info.Descripcion)))
            Return Info.Id
        End Function

    End Class

End Namespace
