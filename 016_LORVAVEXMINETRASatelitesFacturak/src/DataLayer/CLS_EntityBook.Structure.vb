Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace DataLayer

    Partial Friend Class CLS_EntityBook(Of T As New)

        ''' <summary>Estructura del libro: un campo de encabezado por propiedad (TEXTO, NUMERO, sin decimales el de números enteros, o FECHA); el diseño de un reporte (Report) no tiene límite.</summary>
        Public Function GetStructure(ByVal AssemblyName As String, ByVal Description As String) As CLS_BookStructure
            Dim book As New CLS_BookInfo With {.Name = BookName, .Description = Description, .Status = 0}
            Dim fieldList As New CLS_Template_Field_Collection
            ' Y starts at 5 and grows by 21 per property, so the fields stack in one column at X 5
            ' in the order of Fields: the first at Y 5, the second at 26, the third at 47.
            Dim y As Integer = 5
            For Each p As PropertyInfo In Fields
                ' A Nullable property is typed by its underlying type, so an Integer? field is
                ' laid out like an Integer.
                Dim t As Type = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                ' Every type that is not String or Date becomes NUMERO, including Boolean, enums
                ' and Decimal; Save stores Booleans as 1 or 0 and enums as Int32 to fit this.
                Dim kind As String = If(t Is GetType(String), "TEXTO", If(t Is GetType(Date), "FECHA", "NUMERO"))
                ' TabIndex steps by 4 (0, 4, 8…). Decimals is 0 for enums and Integer, Long, Short
                ' and Byte, and 6 for any other type, such as Decimal or Double.
                fieldList.Add(New CLS_Template_Fields With {.SectionType = "E"c, .FieldType = kind, .FieldName = p.Name, .Description = p.Name,
                                                            .Coord_X = 5, .Coord_Y = y, .Width = 112, .TabIndex = fieldList.Count * 4, .Length = If(p.Name = "Report", 4001, 0),
                                                            .Decimals = If(t.IsEnum OrElse {GetType(Integer), GetType(Long), GetType(Short), GetType(Byte)}.Contains(t), 0, 6)})
                y += 21
            Next
            ' The template's Description is the book name, while the book info carries the given
            ' description.
            Dim template As New CLS_Template With {.Version = "1.0.0.0", .Description = BookName, .Fields = fieldList}
            Return New CLS_BookStructure(AssemblyName, book, Description, template)
        End Function

    End Class

End Namespace
