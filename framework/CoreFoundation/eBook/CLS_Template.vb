Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    ''' <summary>
    ''' A field of a book template: its column (FieldName, FieldType TEXTO/NUMERO/FECHA/SINO, Length), its section
    ''' (E header, D detail) and its place on the document's screen.
    ''' </summary>
    Public Class CLS_Template_Fields
        Public Property Id As Integer
        Public Property FieldName As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property FieldType As String = "TEXTO"
        Public Property SectionType As Char = "E"c
        Public Property Length As Integer
        Public Property Coord_X As Integer
        Public Property Coord_Y As Integer
        Public Property Width As Integer
        Public Property TabIndex As Integer
        Public Property Hide As Boolean
        Public Property Read_Only As Boolean
        Public Property isMandatory As Boolean
        Public Property Letter As String = String.Empty
        Public Property DefaultValue As String = String.Empty
        Public Property Documentation As String = String.Empty
        ''' <summary>Order of the field among the columns of a help (0: not a help column).</summary>
        Public Property BaseField As Integer
        ''' <summary>A FECHA field that holds an hour.</summary>
        Public Property HourType As Boolean
        ''' <summary>Digits after the point of a NUMERO field's column (0 for a field of whole numbers).</summary>
        Public Property Decimals As Integer = 6

        ''' <summary>
        ''' The SQL Server type of the column of the field.
        ''' </summary>
        Friend ReadOnly Property ColumnType As String
            Get
                Select Case If(FieldType, String.Empty).Trim().ToUpperInvariant()
                    Case "NUMERO" : Return String.Format("DECIMAL(18,{0})", Decimals)
                    Case "FECHA" : Return "DATETIME"
                    Case "SINO" : Return "BIT"
                    Case Else : Return String.Format("NVARCHAR({0})", If(Length > 0 AndAlso Length <= 4000, CStr(Length), If(Length > 4000, "MAX", "255")))
                End Select
            End Get
        End Property
    End Class

    Public Class CLS_Template_Field_Collection
        Inherits List(Of CLS_Template_Fields)

        ''' <summary>
        ''' The fields that are columns of a help (BaseField &gt; 0), in their order.
        ''' </summary>
        Public Shared Function getBaseFields(ByVal Fields As CLS_Template_Field_Collection) As CLS_Template_Field_Collection
            Dim Result As New CLS_Template_Field_Collection()
            If Fields IsNot Nothing Then Result.AddRange(Fields.Where(Function(f) f IsNot Nothing AndAlso f.BaseField > 0).OrderBy(Function(f) f.BaseField))
            Return Result
        End Function
    End Class

    ''' <summary>
    ''' A book template (dbCONF_DOC with its fields in dbDOC_GRL01): New(name) and New(id) read a saved one.
    ''' </summary>
    Public Class CLS_Template

        Public Property Id As Integer
        Public Property Description As String = String.Empty
        Public Property Version As String = String.Empty
        Public Property PnlHeight As Integer
        Public Property Fields As CLS_Template_Field_Collection
        Public Property Name As String
        Public Property Status As Integer
        Public Property ActualFolio As Integer
        Public Property InitialFolio As Integer
        Public Property LastUser As String
        Public Property ConnectionString As String

        Public ReadOnly Property Cve_Doc As Integer
            Get
                Return Id
            End Get
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The saved template of that description (the book's name), Id 0 when there is none.
        ''' </summary>
        Public Sub New(ByVal Description As String)
            Load("DESCRIPCION = @p0", Description)
        End Sub

        Public Sub New(ByVal Id As Integer)
            Load("CVE_DOC = @p0", Id)
        End Sub

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            End Get
        End Property

        Private Sub Load(ByVal Condition As String, ByVal Key As Object)
            Fields = New CLS_Template_Field_Collection()
            Dim Table = CLS_BaseDataObject.Query("SELECT CVE_DOC, DESCRIPCION, VERSION, PNL_HEIGHT FROM dbCONF_DOC WHERE " & Condition, Connection, CLS_BaseDataObject.Params(Key))
            If Table.Rows.Count = 0 Then Return
            Dim Row = Table.Rows(0)
            Id = CInt(Row("CVE_DOC"))
            Description = CStr(Row("DESCRIPCION"))
            Version = CStr(Row("VERSION"))
            PnlHeight = CInt(Row("PNL_HEIGHT"))
            For Each FieldRow As DataRow In CLS_BaseDataObject.Query("SELECT * FROM dbDOC_GRL01 WHERE CVE_DOC = @p0 ORDER BY ID", Connection, CLS_BaseDataObject.Params(Id)).Rows
                Fields.Add(New CLS_Template_Fields With {
                    .Id = CInt(FieldRow("ID")), .FieldName = CStr(FieldRow("NOMBRE")), .Description = If(IsDBNull(FieldRow("DATO_GEN")), "", CStr(FieldRow("DATO_GEN"))),
                    .SectionType = CStr(FieldRow("TIPO_SEC"))(0), .FieldType = CStr(FieldRow("TIPO_DATO")), .Length = CInt(FieldRow("LONGITUD")),
                    .Coord_X = CInt(FieldRow("COORD_X")), .Coord_Y = CInt(FieldRow("COORD_Y")), .TabIndex = CInt(FieldRow("IDX_TAB")), .Width = CInt(FieldRow("WIDTH")),
                    .Hide = CBool(FieldRow("OCULTO")), .Read_Only = CBool(FieldRow("SOLO_LECTURA")), .isMandatory = CBool(FieldRow("OBLIGATORIO")),
                    .Letter = If(IsDBNull(FieldRow("LETRA")), "", CStr(FieldRow("LETRA"))), .DefaultValue = If(IsDBNull(FieldRow("VALOR_DEF")), "", CStr(FieldRow("VALOR_DEF"))),
                    .Documentation = If(IsDBNull(FieldRow("DOCUMENTACION")), "", CStr(FieldRow("DOCUMENTACION"))), .BaseField = CInt(Val(If(IsDBNull(FieldRow("CMPBASE")), "0", CStr(FieldRow("CMPBASE")))))})
            Next
        End Sub

        ''' <summary>
        ''' Saves the description, version and panel height of the template.
        ''' </summary>
        Public Function Update() As Integer
            Return CLS_BaseDataObject.Execute("UPDATE dbCONF_DOC SET DESCRIPCION = @p0, VERSION = @p1, PNL_HEIGHT = @p2 WHERE CVE_DOC = @p3", Connection,
                                              CLS_BaseDataObject.Params(Description, If(Version, ""), PnlHeight, Id))
        End Function

        ''' <summary>
        ''' Saves the template as a new one with its fields; its new Id.
        ''' </summary>
        Friend Function Insert() As Integer
            CLS_BaseDataObject.Execute("INSERT INTO dbCONF_DOC (DESCRIPCION, VERSION, PNL_HEIGHT) VALUES (@p0, @p1, @p2)", Connection,
                                       CLS_BaseDataObject.Params(If(Description, ""), If(Version, ""), PnlHeight))
            Id = CInt(CLS_BaseDataObject.Scalar("SELECT MAX(CVE_DOC) FROM dbCONF_DOC WHERE DESCRIPCION = @p0", Connection, CLS_BaseDataObject.Params(If(Description, ""))))
            If Fields IsNot Nothing Then
                For Each Field In Fields
                    InsertField(Id, Field, Connection)
                Next
            End If
            Return Id
        End Function

        Friend Shared Sub InsertField(ByVal TemplateId As Integer, ByVal Field As CLS_Template_Fields, ByVal ConnectionString As String)
            CLS_BaseDataObject.Execute("INSERT INTO dbDOC_GRL01 (CVE_DOC, NOMBRE, DATO_GEN, TIPO_SEC, TIPO_DATO, LONGITUD, COORD_X, COORD_Y, IDX_TAB, WIDTH, OCULTO, SOLO_LECTURA, OBLIGATORIO, LETRA, VALOR_DEF, DOCUMENTACION, CMPBASE) " &
                                       "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16)", ConnectionString,
                                       CLS_BaseDataObject.Params(TemplateId, Field.FieldName, If(Field.Description, ""), CStr(Field.SectionType), If(Field.FieldType, "TEXTO").ToUpperInvariant(),
                                                                 Field.Length, Field.Coord_X, Field.Coord_Y, Field.TabIndex, Field.Width, Field.Hide, Field.Read_Only, Field.isMandatory,
                                                                 If(Field.Letter, ""), If(Field.DefaultValue, ""), If(Field.Documentation, ""), CStr(Field.BaseField)))
        End Sub

        ''' <summary>
        ''' The highest letter that the numeric fields of the template use, or an empty string.
        ''' </summary>
        Public Function GetLastLetter(ByVal TemplateId As Integer) As String
            Dim Result = CLS_BaseDataObject.Scalar("SELECT MAX(LETRA) FROM dbDOC_GRL01 WHERE CVE_DOC = @p0 AND TIPO_DATO = 'NUMERO'", Connection, CLS_BaseDataObject.Params(TemplateId))
            Return If(Result Is Nothing OrElse IsDBNull(Result), String.Empty, CStr(Result))
        End Function

    End Class

    ''' <summary>
    ''' What an install routine declares for a book: its name and description (BookInfo) and the template of its fields.
    ''' </summary>
    Public Class CLS_BookStructure
        Public Property AssemblyName As String
        Public Property BookInfo As EntityObjects.CLS_BookInfo
        Public Property Description As String
        Public Property Template As CLS_Template

        Public Sub New(ByVal AssemblyName As String, ByVal BookInfo As EntityObjects.CLS_BookInfo, ByVal Description As String, ByVal Template As CLS_Template)
            Me.AssemblyName = AssemblyName
            Me.BookInfo = BookInfo
            Me.Description = Description
            Me.Template = Template
        End Sub
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer

    ''' <summary>
    ''' The template under the name the data layer uses.
    ''' </summary>
    Public Class CLS_Template
        Inherits BusinessLayer.CLS_Template

        Public Sub New()
        End Sub

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Public Sub New(ByVal Id As Integer)
            MyBase.New(Id)
        End Sub
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

    ''' <summary>
    ''' A book of the registry (dbCONF_BLOQ) with its tables (dbMAESTRA).
    ''' </summary>
    Public Class CLS_BookInfo

        Public Enum eStatus
            Activo = 0
            Active = 0
            Enabled = 0
            Inactivo = 1
        End Enum

        Public Property Id As Integer
        Public Property Name As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property TemplateId As Integer
        Public Property Status As Integer = eStatus.Activo
        Public Property InitialFolio As Integer
        Public Property ActualFolio As Integer
        Public Property LastUser As String
        Public Property HeaderTableName As String = String.Empty
        Public Property DetailTableName As String = String.Empty
        Public Property IsForModule As Boolean
        Public Property ModuleName As String
        ''' <summary>One book per month (BLQxMES).</summary>
        Public Property PerMonth As Boolean
    End Class

End Namespace
