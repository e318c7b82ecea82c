' Builds the definition of a book that stores delivery-address data for a Walmart addenda.
' GetFieldCollectionStructure produces the ordered list of template fields. GetBookStructure wraps
' that list in a template, adds the book's header info, and returns the result as a
' CLS_BookStructure for the given assembly name. Two hidden numeric fields hold the ids that tie a
' record to its prefactura and to that prefactura's book, and eight visible text fields capture
' the delivery branch key, name and address. Both methods build new objects on every call and
' share no state; each catches any failure, writes a prefixed message to the console and rethrows
' it as a new Exception.
Imports System.Data.SqlClient
Imports System.Reflection

Imports LORVAVEX.MINETRA.CoreFoundation.DataAccessLayer

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataAccessLayer
Imports LORVAVEX.PROCNASA.GLOBAL


Namespace BusinessLayer.Addendas
    ''' <summary>
    ''' Needs no instance: every member is Shared or a constant.
    ''' </summary>
    Public Class CLS_AddendaWalmartBAL
        ''' <summary>
        ''' Used both as the book's Name and as the template's Description in GetBookStructure, so
        ''' the two values stay identical.
        ''' </summary>
        Public Const BookName As String = "eFact_AddendaWalmart"
        Public Const AddendaTypeCode As String = "Walmart"

        ''' <summary>
        ''' Returns a fresh collection of ten fields in the order they are added. The layout uses
        ''' three columns at Coord_X 5, 305 and 605, with rows 20 units apart starting at Coord_Y 5,
        ''' so field [6] at (305,45) sits beside the street field [5] at (5,45).
        ''' </summary>
        Public Shared Function GetFieldCollectionStructure() As CLS_Template_Field_Collection
            Try
                Dim lcoFields As New CLS_Template_Field_Collection
                Dim lobjField As CLS_Template_Fields

                'Campo [1] (Oculto)
                lobjField = New CLS_Template_Fields : With lobjField
                    ' The two linking fields are the only ones with Hide = True, TabIndex 0 and a
                    ' non-empty Letter. They occupy the (305,5) and (305,25) slots, which no
                    ' visible field uses.
                    .Coord_X = 305
                    .Coord_Y = 5
                    .Description = "Id Operacion"
                    .Documentation = "En este campo se guarda el id de la prefactura a la cual está ligada esta ."
                    .FieldName = "OperacionId"
                    .FieldType = "NUMERO"
                    .isMandatory = False
                    .Hide = True
                    .Length = 50
                    .Letter = "A"
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 0
                End With : lcoFields.Add(lobjField)

                'Campo [2] (Oculto)
                lobjField = New CLS_Template_Fields : With lobjField
                    .Coord_X = 305
                    .Coord_Y = 25
                    .Description = "Id Book Operacion"
                    .Documentation = "En este campo se guarda el id del Book de la prefactura a la cual está ligada esta ."
                    .FieldName = "OperacionBookId"
                    .FieldType = "NUMERO"
                    .isMandatory = False
                    .Hide = True
                    .Length = 50
                    .Letter = "AA"
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 0
                End With : lcoFields.Add(lobjField)


                'Otros datos para la facturación

                '// Campos de la ubicación donde se entrega la mercancia
                'Campo [3]
                lobjField = New CLS_Template_Fields : With lobjField
                    ' Visible fields start at TabIndex 10 and step by 5 (10, 15, … 45), leaving
                    ' gaps so a new field can be slotted between two existing ones without
                    ' renumbering.
                    .Coord_X = 5
                    .Coord_Y = 5
                    .Description = "Entregar A Clave"
                    .Documentation = "Indique la clave de la sucursal a la cual se enviará la mercancia."
                    .FieldName = "EntregarAClave"
                    .FieldType = "TEXTO"
                    .isMandatory = True
                    .Length = 50
                    .Letter = ""
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 10
                End With : lcoFields.Add(lobjField)

                'Campo [4]
                lobjField = New CLS_Template_Fields : With lobjField
                    .Coord_X = 5
                    .Coord_Y = 25
                    .Description = "Entregar a Nombre Sucursal"
                    .Documentation = "Indica el nombre de la sucursal a la cual se entregará la mercancia."
                    .FieldName = "EntregarANombre"
                    .FieldType = "TEXTO"
                    .isMandatory = True
                    .Length = 50
                    .Letter = ""
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 15
                    ' Only this field sets Width; its value of 300 matches the 300-unit spacing
                    ' between columns, and the other fields leave Width unset.
                    .Width = 300
                End With : lcoFields.Add(lobjField)

                'Campo [5]
                lobjField = New CLS_Template_Fields : With lobjField
                    .Coord_X = 5
                    .Coord_Y = 45
                    .Description = "Entregar A Calle"
                    .Documentation = "Campo de la calle de la dirección de la sucursal a la cual se debe entregar la mercancia."
                    .FieldName = "EntregarACalle"
                    .FieldType = "TEXTO"
                    .isMandatory = True
                    ' Length is 50 for the key, name, exterior number and postal code, and 100 for
                    ' street, colonia, city and state.
                    .Length = 100
                    .Letter = ""
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 20
                End With : lcoFields.Add(lobjField)

                'Campo [6]
                lobjField = New CLS_Template_Fields : With lobjField
                    .Coord_X = 305
                    .Coord_Y = 45
                    .Description = "Entregar A No Exterior"
                    .Documentation = "Indica el número exterior de la direccion a la cual deberá entregar la mercancia."
                    .FieldName = "EntregarANoExterior"
                    .FieldType = "TEXTO"
                    ' Exterior number and colonia are the only optional visible fields; the key,
                    ' name, street, city, state and postal code are all mandatory.
                    .isMandatory = False
                    .Length = 50
                    .Letter = ""
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 25
                End With : lcoFields.Add(lobjField)

                'Campo [7]
                lobjField = New CLS_Template_Fields : With lobjField
                    .Coord_X = 605
                    .Coord_Y = 45
                    .Description = "Entregar A Colonia"
                    .Documentation = "Colonia de la dirección donde debe entregar la mercancia."
                    .FieldName = "EntregarAColonia"
                    .FieldType = "TEXTO"
                    .isMandatory = False
                    .Length = 100
                    .Letter = ""
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 30
                End With : lcoFields.Add(lobjField)

                'Campo [8]
                lobjField = New CLS_Template_Fields : With lobjField
                    .Coord_X = 5
                    .Coord_Y = 65
                    .Description = "Entregar a Ciudad"
                    .Documentation = "Ciudad de la direccion de la sucursal donde debe entregar la mercancia."
                    .FieldName = "EntregarACiudad"
                    .FieldType = "TEXTO"
                    .isMandatory = True
                    .Length = 100
                    .Letter = ""
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 35
                End With : lcoFields.Add(lobjField)

                'Campo [9]
                lobjField = New CLS_Template_Fields : With lobjField
                    .Coord_X = 305
                    .Coord_Y = 65
                    .Description = "Entregar a estado"
                    .Documentation = "Estado de la sucursal a la cual debe entregar la mercancia."
                    .FieldName = "EntregarAEstado"
                    .FieldType = "TEXTO"
                    .isMandatory = True
                    .Length = 100
                    .Letter = ""
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 40
                End With : lcoFields.Add(lobjField)

                'Campo [10]
                lobjField = New CLS_Template_Fields : With lobjField
                    .Coord_X = 605
                    .Coord_Y = 65
                    .Description = "Entregar A Codigo Postal"
                    .Documentation = "Indica el codigo postal de la sucursal en la cual deberá entregar la mercancia"
                    .FieldName = "EntregarACP"
                    .FieldType = "TEXTO"
                    .isMandatory = True
                    .Length = 50
                    .Letter = ""
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 45
                End With : lcoFields.Add(lobjField)

                Return lcoFields
            Catch ex As Exception
                ' The prefix reads GetFieldCollection, so log searches for this failure must use
                ' that text rather than the method's full name.
                Dim lstrMessage As String = String.Format("CLS_AddendaWalmartBAL.GetFieldCollection: {0}",
                                                          ex.Message)
                Console.WriteLine(lstrMessage)
                ' Only the prefixed message text is carried forward, because the caught exception
                ' is not attached as InnerException, so callers see one combined message.
                Throw New Exception(lstrMessage)
            End Try
        End Function


        ''' <summary>
        ''' AssemblyName is passed through unchanged to CLS_BookStructure, and nothing here checks
        ''' it.
        ''' </summary>
        Public Shared Function GetBookStructure(AssemblyName As String) As CLS_BookStructure
            Try
                ' This longer text goes to CLS_BookStructure, while the book info itself gets the
                ' short description "Addenda Walmart".
                Dim lstrDescription As String = "Book para almacenar la información de la addenda de walmart."
                Dim lobjBookInfo As New CLS_BookInfo
                Dim lobjTemplate As CLS_Template
                With lobjBookInfo
                    ' A new book starts with both InitialFolio and ActualFolio set to 1.
                    .ActualFolio = 1
                    .InitialFolio = 1
                    ' LastUser comes from the global gUsuario, so that object must be set before
                    ' this runs; if it is Nothing, the access throws and the error is rethrown
                    ' with the GetBookStructure prefix.
                    .LastUser = gUsuario.Login
                    .Name = BookName
                    .Description = "Addenda Walmart"
                    .Status = CLS_BookInfo.eStatus.Active
                End With

                lobjTemplate = New CLS_Template
                With lobjTemplate
                    .Description = BookName
                    ' An error inside GetFieldCollectionStructure arrives already prefixed and is
                    ' wrapped again, giving a message like
                    ' "CLS_AddendaWalmartBAL.GetBookStructure:
                    ' CLS_AddendaWalmartBAL.GetFieldCollection: …".
                    .Fields = GetFieldCollectionStructure()
                End With

                Return New CLS_BookStructure(AssemblyName, lobjBookInfo, lstrDescription, lobjTemplate)
            Catch ex As Exception
                Dim lstrMessage As String = String.Format("CLS_AddendaWalmartBAL.GetBookStructure: {0}", ex.Message)
                Console.WriteLine(lstrMessage)
                Throw New Exception(lstrMessage)
            End Try
        End Function

    End Class
End Namespace
