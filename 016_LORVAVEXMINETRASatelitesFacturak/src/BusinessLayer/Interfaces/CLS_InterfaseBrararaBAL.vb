' Defines the configuration book for the Brarara database interface: a fixed field layout, a book
' structure built around it, and a document-id lookup handed to the data layer. GetBookStructure
' calls GetFieldCollectionStructure to fill its template, so the two shared methods run together
' when the book is built. GetDocumentId is an instance method and needs no earlier setup. Both
' shared methods write any failure to the console and rethrow it as a plain Exception whose
' message starts with the method name.
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Interfaces
Imports LORVAVEX.PROCNASA

Namespace BusinessLayer.Interfaces
Public Class CLS_InterfaseBrararaBAL
    ''' <summary>
    ''' Book name; GetBookStructure uses it both as the book's Name and as the template Description,
    ''' which keeps the two equal.
    ''' </summary>
    Public Const BookName As String = "InterfaseBrararaCfg"

    ''' <summary>
    ''' Builds a new collection on every call with five mandatory entry fields. Coord_Y grows by 20
    ''' and TabIndex by 5 from one field to the next, so the fields stack top to bottom in entry
    ''' order.
    ''' </summary>
    Public Shared Function GetFieldCollectionStructure() As CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection
        Try

            Dim info As New CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection

            With info
                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                {
                .Coord_X = 5,
                .Coord_Y = 5,
                .Description = "Ruta Base de Datos:",
                .Documentation = "Indica la ruta completa con el nombre de la base de datos utilizar.",
                .FieldName = "DatabasePath",
                    .FieldType = "TEXTO",
                    .isMandatory = True,
                    .Length = 1000,
                    .Letter = "",
                    .Read_Only = False,
                    .SectionType = "E"c,
                    .TabIndex = 0,
                    .Width = 300
                })

                ' The FieldName is spelled DefaulSerie, and any code that reads this value back
                ' must use that exact key.
                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                {
                    .Coord_X = 5,
                    .Coord_Y = 25,
                    .Description = "Serie Default",
                    .Documentation = "Indica la serie que debe utilizar esta interfaz.",
                    .FieldName = "DefaulSerie",
                    .FieldType = "TEXTO",
                    .isMandatory = True,
                    .Length = 50,
                    .Letter = "",
                    .Read_Only = False,
                    .SectionType = "E"c,
                    .TabIndex = 5
                })

                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                {
                    .Coord_X = 5,
                    .Coord_Y = 45,
                    .Description = "Ultimo folio",
                    .Documentation = "Indica el ultimo folio importado por la interfaz.",
                    .FieldName = "LastFolio",
                    .FieldType = "NUMERO",
                    .isMandatory = True,
                    .Length = 50,
                    .Letter = "A",
                    .Read_Only = False,
                    .SectionType = "E"c,
                    .TabIndex = 10
                })


                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                {
                    .Coord_X = 5,
                    .Coord_Y = 65,
                    .Description = "Tipo Interfaz:",
                    .Documentation = "Indica el tipo de importacion que debe ejecutar la interfaz. (1 - Base de datos tipo brarara, 2 - Base de datos tipo Rio)",
                    .FieldName = "BrararaMode",
                    .FieldType = "NUMERO",
                    .isMandatory = True,
                    .Length = 50,
                    .Letter = "B",
                    .Read_Only = False,
                    .SectionType = "E"c,
                    .TabIndex = 15
                })

                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                {
                    .Coord_X = 5,
                    .Coord_Y = 85,
                    .Description = "Id Empresa:",
                    .Documentation = "Indica el Id de la empresa que esta interfaz va a importar.",
                    .FieldName = "IdEmpresa",
                    .FieldType = "NUMERO",
                    .isMandatory = True,
                    .Length = 50,
                    .Letter = "C",
                    .Read_Only = False,
                    .SectionType = "E"c,
                    .TabIndex = 20
                })
            End With

            Return info

        Catch ex As Exception
            ' The original exception is not kept as InnerException, so only its message survives
            ' in the exception that is thrown.
            Dim sError As String = String.Format("CLS_InterfazBrararaBAL.GetFieldCollection: {0}", ex.Message)
            Console.WriteLine(sError)
            Throw New Exception(sError)
        End Try
    End Function

    ''' <summary>
    ''' Fills the book header with both folios at 1, Enabled status and the session user. It then
    ''' builds a template whose fields come from GetFieldCollectionStructure and wraps both, with
    ''' AssemblyName and the description text, in a CLS_BookStructure.
    ''' </summary>
    Public Shared Function GetBookStructure(AssemblyName As String) As CoreFoundation.eBook.BusinessLayer.CLS_BookStructure

        Try

            Dim InfoDesc As String = "Book para almacenar la configuración de la interfaz con Base de datos Access de Brarara"
            Dim bkInfo As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo

            With bkInfo


                .ActualFolio = 1
                .InitialFolio = 1
                ' Reads the login from the gUsuario session object, so a user must be logged in
                ' before the book is built; if that read fails, the Catch below reports it.
                .LastUser = gUsuario.Login
                .Name = BookName
                .Description = "Interfaz Brarara"

                .Status = CoreFoundation.eBook.EntityObjects.CLS_BookInfo.eStatus.Enabled
            End With

            Dim TemplateInfo As New CoreFoundation.eBook.BusinessLayer.CLS_Template

            With TemplateInfo
                'El nombre de la plantilla tiene que ser el mismo del libro
                .Description = BookName
                ' A failure here arrives already wrapped, so its message ends up with two
                ' prefixes, e.g. "CLS_InterfazBrararaBAL.GetBookStructure:
                ' CLS_InterfazBrararaBAL.GetFieldCollection: ...".
                .Fields = GetFieldCollectionStructure()

            End With

            Dim value As New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure(AssemblyName, bkInfo, InfoDesc, TemplateInfo)

            Return value

        Catch ex As Exception
            Dim sError As String = String.Format("CLS_InterfazBrararaBAL.GetBookStructure: {0}", ex.Message)
            Console.WriteLine(sError)
            Throw New Exception(sError)
        End Try
    End Function


    ''' <summary>
    ''' Creates a new DAO on each call and returns the id it reports; nothing is cached in this
    ''' class.
    ''' </summary>
    Public Function GetDocumentId() As Integer

        Dim DAO As New CLS_InterfaseBrararaDAO
        Return DAO.GetDocumentId

    End Function



End Class
End Namespace
