' Describes and stores the configuration book for a database server connection interface, and
' passes invoice saves to the data layer. The shared GetBookStructure builds the book header and
' asks GetFieldCollectionStructure for four mandatory text fields (server, database, user,
' password), so no instance is needed for setup. The instance methods hand an operation object and
' a CLS_ComprobanteInfo straight to CLS_InterfazMsDynamicsGPDAO. On failure they only add a
' name-prefixed console log and rethrow.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Namespace BusinessLayer.Interfaces
Public Class CLS_InterfazMsDynamicsGPBAL

    ''' <summary>
    ''' Used both as the book's Name and as its template's Description, so renaming it changes both
    ''' at once.
    ''' </summary>
    Public Const BookName As String = "Conexion Servidor"

    ''' <summary>
    ''' Created once per instance and shared by both Guardar methods. The shared book-building
    ''' methods never touch it, and GetDocumentId builds its own DAO instead.
    ''' </summary>
    Dim interfaceMsDynamicsGPDAO As CLS_InterfazMsDynamicsGPDAO = New CLS_InterfazMsDynamicsGPDAO()

    Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure

        Try

            Dim desc As String = "Book para almacenar la configuración de la interfaz con Archivos Opera Hotel Costa Azul"
            Dim BookInfo As New CLS_BookInfo
            Dim template As CLS_Template
            With BookInfo
                ' A new book starts with its current and initial folio both at 1.
                .ActualFolio = 1
                .InitialFolio = 1
                ' Reads the login from the global gUsuario, so a user must be set before the book
                ' is built. Any failure here surfaces as the wrapped exception below.
                .LastUser = gUsuario.Login
                .Name = BookName
                .Description = "Interfaz Ms Dynamics GP"
                .Status = CLS_BookInfo.eStatus.Activo
            End With
            '*********************************************************
            'DOCUMENT TEMPLATE CREATION
            '*********************************************************
            template = New CLS_Template
            With template
                .Description = BookName
                ' The field list is built fresh on every call, so each book structure gets its own
                ' collection.
                .Fields = GetFieldCollectionStructure()
            End With
            '*********************************************************
            'RESULT STRUCTURE
            '*********************************************************
            Return New CLS_BookStructure(AssemblyName, BookInfo, desc, template)
        Catch ex As Exception
            ' GetFieldCollectionStructure wraps its own errors, so a failure there reaches callers
            ' with two prefixes, e.g. "CLS_InterfazMsDynamicsGPBAL.GetBookStructure:
            ' CLS_InterfazMsDynamicsGPBAL.GetFieldCollection: <original message>".
            Dim msg As String = String.Format("CLS_InterfazMsDynamicsGPBAL.GetBookStructure: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Returns the fields in Add order, all at Coord_X 5 and stacked 20 units apart (Coord_Y 5, 25,
    ''' 45, 65). TabIndex runs 0, 10, 15, 20, so tab order matches the vertical order.
    ''' </summary>
    Public Shared Function GetFieldCollectionStructure() As CLS_Template_Field_Collection
        Try
            Dim rst As New CLS_Template_Field_Collection
            Dim temp As CLS_Template_Fields

            '*********************************************************
            'CAMPO: Servidorsql
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 5
                .Description = "Servidor SQL"
                .Documentation = "Nombre de la Instancia del Servidor SQL"
                .FieldName = "Servidorsql"
                .FieldType = "TEXTO"
                .isMandatory = True
                .Length = 50
                .Letter = "A"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 0
            End With
            rst.Add(temp)

            '*********************************************************
            'CAMPO: BasedeDatos
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 25
                .Description = "Base de Datos"
                .Documentation = "Nombre de la Base de Datos"
                .FieldName = "BasedeDatos"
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
            'CAMPO: UsuarioSql
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 45
                .Description = "Usuario"
                .Documentation = "Usuario de Conexion a Base de Datos"
                .FieldName = "UsuarioSql"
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
            'CAMPO: Contrasea
            '*********************************************************
            temp = New CLS_Template_Fields
            With temp
                .Coord_X = 5
                .Coord_Y = 65
                .Description = "Contraseña"
                .Documentation = "Contraseña del Usuario de Conexion a Base de Datos"
                ' The stored key is spelled Contrasea while the label shows Contraseña, so code
                ' that reads this value back must use the FieldName spelling exactly.
                .FieldName = "Contrasea"
                .FieldType = "TEXTO"
                .isMandatory = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 20
            End With
            rst.Add(temp)


            Return rst
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_InterfazMsDynamicsGPBAL.GetFieldCollection: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Delegates unchanged to the DAO's method of the same name. Callers receive a plain Exception
    ''' carrying the prefixed message rather than the original exception.
    ''' </summary>
    Public Sub Guardar_MsDynamicsGP_CLT(ByVal GenericSQLOperation As CLS_InterfaseGenericOperationInfo, ComprobanteInfo As CLS_ComprobanteInfo)
        Try
            interfaceMsDynamicsGPDAO.Guardar_MsDynamicsGP_CLT(GenericSQLOperation, ComprobanteInfo)

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_InterfazMsDynamicsGPBAL.Guardar_MsDynamicsGP_CLT: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Same pass-through as the CLT variant, but takes a CLS_OperacionInfo instead of a
    ''' CLS_InterfaseGenericOperationInfo.
    ''' </summary>
    Public Sub Guardar_MsDynamicsGP_PRO(ByVal GenericSQLOperation As CLS_OperacionInfo, ComprobanteInfo As CLS_ComprobanteInfo)
        Try

            interfaceMsDynamicsGPDAO.Guardar_MsDynamicsGP_PRO(GenericSQLOperation, ComprobanteInfo)

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_InterfazMsDynamicsGPBAL.Guardar_MsDynamicsGP_PRO: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Sub

    Public Function GetDocumentId() As Integer
        ' The local DAO shadows the class field, so this call runs on a fresh instance. It has no
        ' Try/Catch, so DAO exceptions pass through as thrown.
        Dim interfaceMsDynamicsGPDAO As New CLS_InterfazMsDynamicsGPDAO
        Return interfaceMsDynamicsGPDAO.GetDocumentId()
    End Function

End Class
End Namespace
