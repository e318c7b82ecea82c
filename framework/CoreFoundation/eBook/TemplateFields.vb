Imports CLS_BaseDataObject = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

    ''' <summary>
    ''' A field of a template as the data layer writes it (dbDOC_GRL01), with its help binding.
    ''' </summary>
    Public Class CLS_TemplateFieldInfo
        ''' <summary>
        ''' Database ID of the row in dbDOC_GRL01. CLS_DOC_CVE02.Insert sets it from the newest row
        ''' with the same template and name.
        ''' </summary>
        Public Property Id As Integer
        ''' <summary>
        ''' Written to CVE_DOC. CLS_DOC_CVE02.SimpleHelp_FindBy also uses it, with FieldName and
        ''' SectionType, to filter its search.
        ''' </summary>
        Public Property TemplateId As Integer
        Public Property FieldName As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property Documentation As String = String.Empty
        ''' <summary>
        ''' Section letter, written to TIPO_SEC. As a search filter, the default "E" keeps results
        ''' to that section, while Nothing (Chr(0)) matches every section.
        ''' </summary>
        Public Property SectionType As Char = "E"c
        Public Property Coord_X As Integer
        Public Property Coord_Y As Integer
        Public Property TabIndex As Integer
        Public Property Width As Integer
        Public Property Length As Integer
        ''' <summary>
        ''' Hide, IsMandatory and IsKeyField go to OCULTO, OBLIGATORIO and LLAVE as Booleans, unlike
        ''' the "Si"/"No" text that CLS_DocFieldBase holds for these columns.
        ''' </summary>
        Public Property Hide As Boolean
        Public Property IsMandatory As Boolean
        Public Property IsKeyField As Boolean
        Public Property Definitive As Boolean
        Public Property ActualizaChecka As Boolean
        ''' <summary>
        ''' Written to HELP_ID as it stands by CLS_DOC_CVE02.Insert.
        ''' </summary>
        Public Property HelpId As Integer
        Public Property BindingTable As Integer
        Public Property BindingField As String = String.Empty
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

    ''' <summary>
    ''' Rows of the template fields (dbDOC_GRL01) for the three kinds of field of the data layer: text (GRL01),
    ''' number (Num03) and key with a help (CVE02).
    ''' </summary>
    Public MustInherit Class CLS_DocFieldBase
        Public Property Id As Integer
        ''' <summary>
        ''' Cve_Doc wins when it is above zero; otherwise Plantilla names the template. For example,
        ''' Cve_Doc 0 and Plantilla 12 write and search template 12.
        ''' </summary>
        Public Property Cve_Doc As Integer
        Public Property Plantilla As Integer
        Public Property Nombre As String = String.Empty
        ''' <summary>
        ''' TIPO_SEC letter. It is also the section filter of SimpleHelp_FindBy, so by default only
        ''' section "E" is searched.
        ''' </summary>
        Public Property Tipo_Sec As Char = "E"c
        Public Property Coord_X As Integer
        Public Property Coord_Y As Integer
        Public Property Idx_Tab As Integer
        Public Property Width As Integer
        Public Property Longitud As Integer
        Public Property Documentacion As String = String.Empty
        ''' <summary>
        ''' Oculto, SoloLectura and Llave hold text that Yes turns into a Boolean at insert time.
        ''' The default "No" stores False, while "Si", "1" or "True" store True.
        ''' </summary>
        Public Property Oculto As String = "No"
        Public Property SoloLectura As String = "No"
        Public Property Llave As String = "No"
        ''' <summary>
        ''' Written to HELP_ID by Insert.
        ''' </summary>
        Public Property Tab_Bng As Integer
        Public Property Cmp_Binding As String = String.Empty
        Public Property Rel_Def As String = String.Empty
        ''' <summary>
        ''' Written to VALOR_DEF, with Nothing sent as an empty string.
        ''' </summary>
        Public Property DefValue As String = String.Empty
        ''' <summary>The field is checked again (ActualizaChecka) by the verification of the template.</summary>
        Public Property ActualizaChecka As Boolean

        ''' <summary>
        ''' Kind fills TIPO_DATO and Caption fills DATO_GEN; every concrete kind of field must
        ''' supply both.
        ''' </summary>
        Protected MustOverride ReadOnly Property Kind As String
        Protected MustOverride ReadOnly Property Caption As String

        ''' <summary>
        ''' Value for OBLIGATORIO; kinds that do not override it store False.
        ''' </summary>
        Protected Overridable ReadOnly Property Obligatorio As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Value for LETRA; only numeric fields supply one, and the other kinds store an empty
        ''' string.
        ''' </summary>
        Protected Overridable ReadOnly Property Letter As String
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Reads a Boolean from the loose yes/no values the fields hold. A Boolean passes through;
        ''' otherwise the trimmed text counts as yes only for "Si" or "True" (any case) or "1", so
        ''' "No", "0", "" and Nothing all give False.
        ''' </summary>
        Protected Shared Function Yes(ByVal Value As Object) As Boolean
            If TypeOf Value Is Boolean Then Return CBool(Value)
            ' Nothing becomes an empty string before ToString, so it reaches the False case
            ' instead of raising an error.
            Dim Text As String = If(Value, "").ToString().Trim()
            Return Text.Equals("Si", StringComparison.OrdinalIgnoreCase) OrElse Text = "1" OrElse Text.Equals("True", StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' Adds the field to its template; its id.
        ''' </summary>
        Public Overridable Function Insert() As Integer
            Dim Connection As String = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
            ' Same template choice as the searches: Cve_Doc when it is above zero, else Plantilla.
            Dim Template As Integer = If(Cve_Doc > 0, Cve_Doc, Plantilla)
            ' Kind-specific columns come through Extra. A kind without them writes empty FORMULA,
            ' VALIDA and CMPBASE, ORDEN_CALCULO 0 (Val of "" is 0) and TOTALIZABLE False.
            ' If(Caption, Nombre) falls back to the name only when Caption is Nothing, so an empty
            ' caption is written as empty.
            CLS_BaseDataObject.Execute("INSERT INTO dbDOC_GRL01 (CVE_DOC, NOMBRE, DATO_GEN, TIPO_SEC, TIPO_DATO, LONGITUD, COORD_X, COORD_Y, IDX_TAB, WIDTH, OCULTO, SOLO_LECTURA, OBLIGATORIO, LETRA, VALOR_DEF, " &
                                       "DOCUMENTACION, LLAVE, HELP_ID, CMP_BINDING, FORMULA, VALIDA, ORDEN_CALCULO, TOTALIZABLE, CMPBASE) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23)",
                                       Connection, CLS_BaseDataObject.Params(Template, Nombre, If(Caption, Nombre), CStr(Tipo_Sec), Kind, Longitud, Coord_X, Coord_Y, Idx_Tab, Width, Yes(Oculto), Yes(SoloLectura),
                                                                            Obligatorio, Letter, If(DefValue, ""), If(Documentacion, ""), Yes(Llave), Tab_Bng, If(Cmp_Binding, ""), Extra("Formula"), Extra("Valida"),
                                                                            CInt(Val(Extra("OrdenCalculo"))), Yes(Extra("Totalizable")), Extra("CmpBase")))
            ' Runs after the insert to learn the new id. It takes the highest ID among rows of
            ' this template with this name, stores it in Id and returns it.
            Id = CInt(CLS_BaseDataObject.Scalar("SELECT MAX(ID) FROM dbDOC_GRL01 WHERE CVE_DOC = @p0 AND NOMBRE = @p1", Connection, CLS_BaseDataObject.Params(Template, Nombre)))
            Return Id
        End Function

        ''' <summary>
        ''' Gives the text of a kind-specific column by name. The base gives an empty string for
        ''' each, which Insert turns into empty text, 0 or False.
        ''' </summary>
        Protected Overridable Function Extra(ByVal Name As String) As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' The ids of the fields of the kind with the name, template and section of the example.
        ''' </summary>
        Protected Shared Function FindIds(ByVal Kind As String, ByVal Nombre As String, ByVal Template As Integer, ByVal Section As Char) As Integer()
            ' A section of Nothing (Chr(0)) is sent as "", which makes the TIPO_SEC test pass for
            ' every row; any other letter must match exactly. Ids come back in ascending order.
            Return CLS_BaseDataObject.Query("SELECT ID FROM dbDOC_GRL01 WHERE TIPO_DATO = @p0 AND NOMBRE = @p1 AND CVE_DOC = @p2 AND (@p3 = '' OR TIPO_SEC = @p3) ORDER BY ID",
                                            PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, CLS_BaseDataObject.Params(Kind, Nombre, Template, If(Section = Nothing, "", CStr(Section)))).
                                            Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID"))).ToArray()
        End Function

    End Class

    ''' <summary>
    ''' A text field of a template.
    ''' </summary>
    Public Class CLS_DOC_GRL01
        Inherits CLS_DocFieldBase
        ''' <summary>
        ''' Caption written to DATO_GEN.
        ''' </summary>
        Public Property Dato_Gen As String = String.Empty
        ''' <summary>
        ''' O_Dato decides OBLIGATORIO through Yes, so the default "0" means not mandatory.
        ''' </summary>
        Public Property O_Dato As String = "0"
        Public Property C_Dato As Integer
        ''' <summary>
        ''' The only kind-specific column of a text field, written to CMPBASE.
        ''' </summary>
        Public Property CmpBase As String = String.Empty

        Protected Overrides ReadOnly Property Kind As String
            Get
                Return "TEXTO"
            End Get
        End Property
        Protected Overrides ReadOnly Property Caption As String
            Get
                Return Dato_Gen
            End Get
        End Property
        Protected Overrides ReadOnly Property Obligatorio As Boolean
            Get
                Return Yes(O_Dato)
            End Get
        End Property
        Protected Overrides Function Extra(ByVal Name As String) As String
            ' Every other column name gives an empty string, so a text field stores no formula,
            ' order 0 and TOTALIZABLE False.
            Return If(Name = "CmpBase", If(CmpBase, ""), String.Empty)
        End Function

        ''' <summary>
        ''' The text fields with the name, template and section of the example.
        ''' </summary>
        Public Shared Function SimpleHelp_FindBy(ByVal Example As CLS_DOC_GRL01) As CLS_DOC_GRL01()
            ' Results carry only the id plus the example's Nombre, Cve_Doc and Tipo_Sec. Cve_Doc
            ' is copied as given, so it stays 0 when the search used Plantilla, and every other
            ' property keeps its default.
            Return FindIds("TEXTO", Example.Nombre, If(Example.Cve_Doc > 0, Example.Cve_Doc, Example.Plantilla), Example.Tipo_Sec).
                Select(Function(Id) New CLS_DOC_GRL01 With {.Id = Id, .Nombre = Example.Nombre, .Cve_Doc = Example.Cve_Doc, .Tipo_Sec = Example.Tipo_Sec}).ToArray()
        End Function
    End Class

    ''' <summary>
    ''' A numeric field of a template: its letter names it in the formulas of the others.
    ''' </summary>
    Public Class CLS_Doc_Num03
        Inherits CLS_DocFieldBase
        Public Property Dato_Num As String = String.Empty
        Public Property O_Num As String = "0"
        Public Property C_Num As Integer
        ''' <summary>
        ''' Written to LETRA through Letter.
        ''' </summary>
        Public Property Letra As String = String.Empty
        Public Property Formula As String = String.Empty
        Public Property Valida As String = String.Empty
        ''' <summary>
        ''' Passed to Insert as text and read back with Val. For example, 3 becomes "3" and then 3
        ''' in ORDEN_CALCULO.
        ''' </summary>
        Public Property OrdenCalculo As Integer
        Public Property Totalizable As Boolean

        Protected Overrides ReadOnly Property Kind As String
            Get
                Return "NUMERO"
            End Get
        End Property
        Protected Overrides ReadOnly Property Caption As String
            Get
                Return Dato_Num
            End Get
        End Property
        Protected Overrides ReadOnly Property Obligatorio As Boolean
            Get
                Return Yes(O_Num)
            End Get
        End Property
        Protected Overrides ReadOnly Property Letter As String
            Get
                Return If(Letra, "")
            End Get
        End Property
        Protected Overrides Function Extra(ByVal Name As String) As String
            Select Case Name
                Case "Formula" : Return If(Formula, "")
                Case "Valida" : Return If(Valida, "")
                ' CStr turns 3 into "3"; Insert converts it back with Val and CInt.
                Case "OrdenCalculo" : Return CStr(OrdenCalculo)
                ' CStr gives "True" or "False", which Yes reads back as the Boolean for
                ' TOTALIZABLE.
                Case "Totalizable" : Return CStr(Totalizable)
                Case Else : Return String.Empty
            End Select
        End Function

        Public Shared Function SimpleHelp_FindBy(ByVal Example As CLS_Doc_Num03) As CLS_Doc_Num03()
            ' Same search as for text fields but with TIPO_DATO "NUMERO". Results hold only the id
            ' and the example's name, Cve_Doc and section.
            Return FindIds("NUMERO", Example.Nombre, If(Example.Cve_Doc > 0, Example.Cve_Doc, Example.Plantilla), Example.Tipo_Sec).
                Select(Function(Id) New CLS_Doc_Num03 With {.Id = Id, .Nombre = Example.Nombre, .Cve_Doc = Example.Cve_Doc, .Tipo_Sec = Example.Tipo_Sec}).ToArray()
        End Function
    End Class

    ''' <summary>
    ''' A key field of a template, filled from a help (a catalogue book).
    ''' </summary>
    Public Class CLS_DOC_CVE02

        ''' <summary>
        ''' An instance method, unlike the shared searches of the other two kinds. This class does
        ''' not derive from CLS_DocFieldBase, so it reaches FindIds through CLS_DocFieldBaseAccess.
        ''' </summary>
        Public Function SimpleHelp_FindBy(ByVal Example As eBook.EntityObjects.CLS_TemplateFieldInfo) As List(Of eBook.EntityObjects.CLS_TemplateFieldInfo)
            ' Searches TIPO_DATO "CLAVE" with the example's template and section. Each result
            ' copies only the id, name, template and section.
            Return CLS_DocFieldBaseAccess.Find("CLAVE", Example.FieldName, Example.TemplateId, Example.SectionType).
                Select(Function(Id) New eBook.EntityObjects.CLS_TemplateFieldInfo With {.Id = Id, .FieldName = Example.FieldName, .TemplateId = Example.TemplateId, .SectionType = Example.SectionType}).ToList()
        End Function

        ''' <summary>
        ''' Adds the key field to its template; its id.
        ''' </summary>
        Public Function Insert(ByVal Field As eBook.EntityObjects.CLS_TemplateFieldInfo) As Integer
            Dim Connection As String = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
            ' TIPO_DATO is the literal 'CLAVE'. SOLO_LECTURA, LETRA, VALOR_DEF, FORMULA and the
            ' other unlisted columns get the table's defaults. Hide, IsMandatory and IsKeyField
            ' are sent as Booleans as they stand.
            CLS_BaseDataObject.Execute("INSERT INTO dbDOC_GRL01 (CVE_DOC, NOMBRE, DATO_GEN, TIPO_SEC, TIPO_DATO, LONGITUD, COORD_X, COORD_Y, IDX_TAB, WIDTH, OCULTO, OBLIGATORIO, DOCUMENTACION, LLAVE, HELP_ID, CMP_BINDING) " &
                                       "VALUES (@p0, @p1, @p2, @p3, 'CLAVE', @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14)", Connection,
                                       CLS_BaseDataObject.Params(Field.TemplateId, Field.FieldName, If(Field.Description, ""), CStr(Field.SectionType), Field.Length, Field.Coord_X, Field.Coord_Y, Field.TabIndex,
                                                                 Field.Width, Field.Hide, Field.IsMandatory, If(Field.Documentation, ""), Field.IsKeyField, Field.HelpId, If(Field.BindingField, "")))
            ' Reads the id back after the insert, as the base Insert does: the highest ID with
            ' this template and name. It is stored on the argument and returned.
            Field.Id = CInt(CLS_BaseDataObject.Scalar("SELECT MAX(ID) FROM dbDOC_GRL01 WHERE CVE_DOC = @p0 AND NOMBRE = @p1", Connection, CLS_BaseDataObject.Params(Field.TemplateId, Field.FieldName)))
            Return Field.Id
        End Function

    End Class

    ''' <summary>
    ''' Derives from CLS_DocFieldBase only to reach the protected shared FindIds for CLS_DOC_CVE02.
    ''' It must still supply Kind and Caption because they are abstract.
    ''' </summary>
    Friend NotInheritable Class CLS_DocFieldBaseAccess
        Inherits CLS_DocFieldBase
        Public Shared Function Find(ByVal Kind As String, ByVal Nombre As String, ByVal Template As Integer, ByVal Section As Char) As Integer()
            Return FindIds(Kind, Nombre, Template, Section)
        End Function
        Protected Overrides ReadOnly Property Kind As String
            Get
                Return "CLAVE"
            End Get
        End Property
        Protected Overrides ReadOnly Property Caption As String
            Get
                Return Nombre
            End Get
        End Property
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.Interfaces

    ''' <summary>
    ''' The products book (eProduct) as the help of the key fields of the documents' details.
    ''' </summary>
    Public Module CLS_ProductoDAO

        ''' <summary>
        ''' The id of the help of the products (code and description).
        ''' </summary>
        Public Function GetProductosHelp() As Integer
            ' Same result as GetBindingProductos("Clave", "Descripcion").
            Return New BusinessLayer.CLS_HELP().GetBindingId("eProduct", "Clave", "Descripcion")
        End Function

        ''' <summary>
        ''' The id of the help that binds a field of a detail to a field of the products.
        ''' </summary>
        Public Function GetBindingProductos(ByVal FieldName As String, ByVal FieldDescription As String) As Integer
            ' Asks CLS_HELP for the binding id of the eProduct book, with the given value field
            ' and description field.
            Return New BusinessLayer.CLS_HELP().GetBindingId("eProduct", FieldName, FieldDescription)
        End Function

    End Module

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.Facturak

    ''' <summary>
    ''' The series of Facturak (book efact_Folios) that issue payment receipts.
    ''' </summary>
    Public Class CLS_SerieDAL

        ''' <summary>
        ''' When this is empty or Nothing, GetSeriesPAG uses the system connection string.
        ''' </summary>
        Public Property ConnectionString As String

        ''' <summary>
        ''' The series of payments (their name starts with PAG, the default series of payments).
        ''' </summary>
        Public Function GetSeriesPAG() As DataTable
            Dim Connection As String = If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            ' Looks up the physical table behind the efact_Folios book through CLS_MAESTRA, over
            ' the same connection.
            Dim Table As String = New eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = Connection}.GetHeaderTableName("efact_Folios")
            ' When no table name is found, returns an empty DataTable with no columns, so no query
            ' runs against a blank name.
            If String.IsNullOrEmpty(Table) Then Return New DataTable()
            ' The table name is formatted into the SQL because a table name cannot be a parameter.
            ' Only rows with NUM_DOC above zero and a series starting with PAG are returned, in
            ' NUM_DOC order.
            Return CLS_BaseDataObject.Query(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 AND Series LIKE 'PAG%' ORDER BY NUM_DOC", Table), Connection, Nothing)
        End Function

    End Class

End Namespace
