' Describes the invoice-cancellation book to the eBook engine. GetBookStructure pairs a book
' record named by BookName with a template stamped with TemplateVersion and filled by
' GetTemplateFields. Every field is a header ("E") field placed in a single column at X 5 with
' width 112, stacked downward, and given a tab order of four times its position in the collection.
' The connection string is not stored here: it is read and written straight through to the DAL
' object held in FacturasCancelacionDAL, so setting it on this object configures that DAL.
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer
Public Class CLS_FacturasCancelacion_BAL
    Public Const TemplateVersion As String = "1.0.0.0"
    Public Const BookName As String = "eFactCancelacion"
    ''' <summary>
    ''' The DAL is created with each BAL instance and is public, so callers can replace it.
    ''' ConnectionString always reads and writes whichever DAL object this field holds at that
    ''' moment.
    ''' </summary>
    Public FacturasCancelacionDAL As New CLS_FacturasCancelacion_DAL

    Public Property ConnectionString() As String
        Get
            Return FacturasCancelacionDAL.ConnectionString
        End Get
        Set(ByVal value As String)
            FacturasCancelacionDAL.ConnectionString = value
        End Set
    End Property
    Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
        Try
            Dim m_BookInfo As New CLS_BookInfo
            Dim m_Template As CLS_Template
            With m_BookInfo
                .Name = BookName
                .Description = "Book de cancelacion de facturas"
                .Status = 0
            End With

            m_Template = New CLS_Template
            With m_Template
                .Version = TemplateVersion
                .Description = BookName
                .Fields = GetTemplateFields()
            End With

            ' AssemblyName is passed through unchanged. The third argument is a display title,
            ' separate from both BookName and the description set above.
            Dim m_BookStructure As New CLS_BookStructure(AssemblyName, m_BookInfo, "Book Cancelacion de Facturas", m_Template)

            Return m_BookStructure
        Catch ex As Exception
            ' Any failure, including one raised while building the fields, is rethrown as a plain
            ' Exception whose message is prefixed with the method name. Only the message text is
            ' carried into the new exception, not the original exception object.
            Throw New Exception(String.Format("GetBookStructure: {0} ", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Fields are added in tab order, and their position in the collection matters. The loop at the
    ''' end derives coordinates and tab indexes from Fields.Count, so inserting or removing a field
    ''' above it shifts the four trailing fields.
    ''' </summary>
    Public Function GetTemplateFields() As CLS_Template_Field_Collection
        Dim Fields As New CLS_Template_Field_Collection
        Dim Field As New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "NUMERO"
            .FieldName = "Tipo"
            .Description = "Tipo"
            .Coord_X = 5
            ' Across the fourteen explicit fields, Y grows by 21 or 22 per row, from 5 to 281.
            ' TabIndex is four times the field's index, running from 0 through 52.
            .Coord_Y = 5
            .Width = 112
            .TabIndex = 0
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "TEXTO"
            .FieldName = "RFCEmisor"
            .Description = "RFC Emisor"
            .Coord_X = 5
            .Coord_Y = 26
            .Width = 112
            .TabIndex = 4
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "TEXTO"
            .FieldName = "RFCReceptor"
            .Description = "RFC Receptor"
            .Coord_X = 5
            .Coord_Y = 47
            .Width = 112
            .TabIndex = 8
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "TEXTO"
            .FieldName = "EmailEmisor"
            .Description = "Email Emisor"
            .Coord_X = 5
            .Coord_Y = 68
            .Width = 112
            .TabIndex = 12
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "TEXTO"
            .FieldName = "EmailReceptor"
            .Description = "Email Receptor"
            .Coord_X = 5
            .Coord_Y = 89
            .Width = 112
            .TabIndex = 16
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "TEXTO"
            .FieldName = "UUID"
            .Description = "UUID"
            .Coord_X = 5
            .Coord_Y = 110
            .Width = 112
            .TabIndex = 20
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "TEXTO"
            .FieldName = "FolioSerie"
            .Description = "Folio Serie"
            .Coord_X = 5
            .Coord_Y = 131
            .Width = 112
            .TabIndex = 24
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "NUMERO"
            .FieldName = "FolioNumber"
            .Description = "Folio Number"
            .Coord_X = 5
            .Coord_Y = 152
            .Width = 112
            .TabIndex = 28
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "TEXTO"
            .FieldName = "TipoComprobante"
            .Description = "Tipo Comprobante"
            .Coord_X = 5
            .Coord_Y = 173
            .Width = 112
            .TabIndex = 32
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "FECHA"
            .FieldName = "FechaEmision"
            .Description = "Fecha Emisión"
            .Coord_X = 5
            .Coord_Y = 195
            .Width = 112
            .TabIndex = 36
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "NUMERO"
            .FieldName = "Total"
            .Description = "Total"
            .Coord_X = 5
            .Coord_Y = 216
            .Width = 112
            .TabIndex = 40
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "TEXTO"
            .FieldName = "EstatusCancelacion"
            .Description = "Estatus Cancelación"
            .Coord_X = 5
            .Coord_Y = 237
            .Width = 112
            .TabIndex = 44
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "FECHA"
            .FieldName = "FechaCancelacion"
            .Description = "Fecha Cancelación"
            .Coord_X = 5
            .Coord_Y = 259
            .Width = 112
            .TabIndex = 48
        End With
        Fields.Add(Field)

        Field = New CLS_Template_Fields
        With Field
            .SectionType = "E"c
            .FieldType = "FECHA"
            .FieldName = "FechaSolicitud"
            .Description = "Fecha Solicitud"
            .Coord_X = 5
            .Coord_Y = 281
            .Width = 112
            .TabIndex = 52
        End With
        Fields.Add(Field)

        ' The request's comprobante and operation, which the engine saves and the pending list (InvoiceListForm) joins.
        For Each Name As String In {"ComprobanteId", "ComprobanteBookId", "OperacionId", "OperacionBookId"}
            ' Fields.Count is read before each Add, so the first pass sees 14. ComprobanteId gets
            ' Y 303 + 22*0 = 303 and TabIndex 56, then ComprobanteBookId gets 325 and 60,
            ' OperacionId 347 and 64, and OperacionBookId 369 and 68. The constant 14 must equal
            ' the number of fields added before the loop, or the trailing fields will overlap or
            ' leave a gap.
            Fields.Add(New CLS_Template_Fields With {.SectionType = "E"c, .FieldType = "NUMERO", .FieldName = Name, .Description = Name,
                                                    .Coord_X = 5, .Coord_Y = 303 + 22 * (Fields.Count - 14), .Width = 112, .TabIndex = 4 * Fields.Count})
        Next

        ' A new collection is built on every call, so a caller can change it without affecting
        ' templates built later.
        Return Fields
    End Function

End Class
End Namespace
