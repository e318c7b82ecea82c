' Defines the configuration book for an XML/QR invoicing interface: branch id, series, payment
' terms, payment form and method, and lodging tax, exchange-rate and VAT percentages.
' GetBookStructure builds the book header under the XMLQRCfg name and fills its template from
' GetFieldCollectionStructure. Both methods are shared, keep no state, and return new objects on
' each call. Most fields carry default values, unlike the connection book. GetDocumentId is the
' only instance member and simply asks CLS_XMLQRDAO for an id.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.Utilerias
Namespace BusinessLayer.Interfaces
''' <summary>
''' Holds no fields; an instance is only needed to call GetDocumentId.
''' </summary>
Public Class CLS_XMLQRBAL
    ''' <summary>
    ''' Serves as both the book Name and the template Description.
    ''' </summary>
    Public Const BookName As String = "XMLQRCfg"


    ''' <summary>
    ''' Lays out eight fields in Add order at Coord_X 5, each 20 units below the last: Coord_Y goes
    ''' from 5 to 5 + 7 × 20 = 145. TabIndex rises in steps of 5 from 0 to 35, so tabbing follows
    ''' the same order.
    ''' </summary>
    Public Shared Function GetFieldCollectionStructure() As CLS_Template_Field_Collection
        Try
            Dim rst As New CLS_Template_Field_Collection
            Dim temp As CLS_Template_Fields

            '*********************************************************
            'CAMPO: SucursalId
            '*********************************************************
            temp = New CLS_Template_Fields
            ' SucursalId and Serie are the only fields with no DefaultValue; every later field
            ' sets one.
            With temp
                .Coord_X = 5
                .Coord_Y = 5
                .Description = "Id Sucursal"
                .Documentation = "Establece el id de la sucursal a utilizar para la interfaz."
                .FieldName = "SucursalId"
                .FieldType = "NUMERO"
                .isMandatory = True
                .Length = 50
                ' Each NUMERO field gets its own Letter: A here, then B, C and D for ISHPorciento,
                ' Paridad and IVAPorciento. Every TEXTO field leaves Letter empty.
                .Letter = "A"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 0
            End With
            rst.Add(temp)

            '*********************************************************
            'CAMPO: Serie
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 25
                .Description = "Serie"
                .Documentation = "Establece la serie que se utilizará en la interfaz."
                .FieldName = "Serie"
                .FieldType = "TEXTO"
                .isMandatory = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 5
            End With
            rst.Add(temp)

            '*********************************************************
            'CAMPO: CondicionesPago
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 45
                ' DefaultValue is always a string, even for the NUMERO fields further down ("2",
                ' "1", "16").
                .DefaultValue = "30 Dias"
                .Description = "Condiciones Pago"
                .Documentation = "Establece las condiciones de pago otorgadas para este cliente."
                .FieldName = "CondicionesPago"
                .FieldType = "TEXTO"
                .isMandatory = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 10
            End With
            rst.Add(temp)

            '*********************************************************
            'CAMPO: FormaPago
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 65
                .DefaultValue = "Pago en una sola exhibición"
                .Description = "Forma de Pago"
                .Documentation = "Establece la forma en la cual se realizará el pago de esta factura."
                .FieldName = "FormaPago"
                .FieldType = "TEXTO"
                .isMandatory = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 15
            End With
            rst.Add(temp)

            '*********************************************************
            'CAMPO: MetodoPago
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 85
                .DefaultValue = "Efectivo"
                .Description = "Metodo de Pago"
                .Documentation = "Establece el método de pago que se utilizará para pagar esta factura."
                .FieldName = "MetodoPago"
                .FieldType = "TEXTO"
                .isMandatory = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 20
            End With
            rst.Add(temp)

            '*********************************************************
            'CAMPO: ISHPorciento
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 105
                ' This is a percentage field, so the default is written as 2 rather than 0.02.
                ' IVAPorciento follows the same convention with 16.
                .DefaultValue = "2"
                .Description = "ISH Porciento"
                .Documentation = "Establece el porcentaje de impuesto sobre hospedaje que se utilizará en esta interface."
                .FieldName = "ISHPorciento"
                .FieldType = "NUMERO"
                .isMandatory = True
                .Length = 50
                .Letter = "B"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 25
            End With
            rst.Add(temp)

            '*********************************************************
            'CAMPO: Paridad
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 125
                .DefaultValue = "1"
                .Description = "Paridad"
                .Documentation = "Establece el tipo de cambio a utilizar en esta interface."
                .FieldName = "Paridad"
                .FieldType = "NUMERO"
                .isMandatory = True
                .Length = 50
                .Letter = "C"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 30
            End With
            rst.Add(temp)

            '*********************************************************
            'CAMPO: IVAPorciento
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 145
                .DefaultValue = "16"
                .Description = "Porcentaje IVA"
                .Documentation = "Indica el valor del porcentaje de iva a utilizar."
                .FieldName = "IVAPorciento"
                .FieldType = "NUMERO"
                .isMandatory = True
                .Length = 50
                .Letter = "D"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 35
            End With
            rst.Add(temp)

            Return rst
        Catch ex As Exception
            ' Errors are logged to the console and rethrown as a plain Exception whose message
            ' begins "CLS_XMLQRBAL.GetFieldCollection:". GetBookStructure then wraps that message
            ' again with its own prefix.
            Dim msg As String = String.Format("CLS_XMLQRBAL.GetFieldCollection: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Builds a new active book with current and initial folio at 1 and the template fields from
    ''' GetFieldCollectionStructure. It reads gUsuario.Login, so the global user must be set first.
    ''' </summary>
    Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
        Try
            ' This longer text goes to CLS_BookStructure as its description, separate from the
            ' BookInfo.Description set below.
            Dim desc As String = "Book para almacenar la configuración de la interfaz con XML de Hotel Sierra Norte"
            Dim BookInfo As New CLS_BookInfo
            Dim template As CLS_Template
            With BookInfo
                .ActualFolio = 1
                .InitialFolio = 1
                .LastUser = gUsuario.Login
                .Name = BookName
                .Description = "Interfaz Facturak-QR"
                .Status = CLS_BookInfo.eStatus.Activo
            End With
            '*********************************************************
            'DOCUMENT TEMPLATE CREATION
            '*********************************************************
            template = New CLS_Template
            With template
                ' Template and book share BookName, so both are identified by XMLQRCfg.
                .Description = BookName
                .Fields = GetFieldCollectionStructure()
            End With
            '*********************************************************
            'RESULT STRUCTURE
            '*********************************************************
            Return New CLS_BookStructure(AssemblyName, BookInfo, desc, template)

        Catch ex As Exception
            ' Any failure, including one already wrapped by GetFieldCollectionStructure, is logged
            ' and rethrown with this method's name prepended.
            Dim msg As String = String.Format("CLS_XMLQRBAL.GetBookStructure: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Creates its own CLS_XMLQRDAO on each call despite the variable's name. It passes any DAO
    ''' exception through without logging or wrapping.
    ''' </summary>
    Public Function GetDocumentId() As Integer
        Dim interfaceMsDynamicsGPDAO As New CLS_XMLQRDAO
        Return interfaceMsDynamicsGPDAO.GetDocumentId()
    End Function

End Class
End Namespace
