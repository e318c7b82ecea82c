' Business layer for addenda types. Instance methods send lookups by numeric id, by code or by a
' sample object to one data-access object, and the ConnectionString property reads and writes that
' object's connection string directly, so it should be set before any query. GetAddendaTypeCode
' chains two lookups: it first finds the recipient's addenda configuration by tax id, then turns
' that configuration's type into a code. Shared members describe the book and its two-field
' template, seed a fixed set of type codes, and register a help lookup tied to the book's header
' table. Most methods with a Try block write a prefixed message to the console and rethrow it as a
' new Exception.
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace BusinessLayer

    Public Class CLS_AddendaTypeBAL

        ''' <summary>
        ''' Book name used as both the book's and the template's name in GetBookStructure, and as
        ''' the key GetAddendaTypeHelpConfiguration uses to fetch the book.
        ''' </summary>
        Public Const BookName As String = "efact_AddendaType"
        ''' <summary>
        ''' Created in the constructor and used by every instance lookup; the shared methods build
        ''' their own DAO instead.
        ''' </summary>
        Private m_AddendaTypeDAO As Satelites.Facturak.DataLayer.CLS_AddendaTypeDAO

        ''' <summary>
        ''' Stamped on the template built by GetBookStructure.
        ''' </summary>
        Public Const TemplateVersion As String = "3.6.6.8"

        ''' <summary>
        ''' Kept on the DAO, not in this class; GetAddendaTypeCode passes it to the addenda business
        ''' object so both lookups use the same connection.
        ''' </summary>
        Public Property ConnectionString As String
            Get
                Return m_AddendaTypeDAO.ConnectionString
            End Get
            Set(ByVal value As String)
                m_AddendaTypeDAO.ConnectionString = value
            End Set
        End Property

        Public Sub New()
            m_AddendaTypeDAO = New DataLayer.CLS_AddendaTypeDAO
        End Sub

        ''' <summary>
        ''' The two overloads differ only in which DAO lookup they call, by numeric id or by code.
        ''' </summary>
        Public Function GetAddendaType(ByVal Id As Integer) As EntityObjects.CLS_AddendaTypeInfo
            Return m_AddendaTypeDAO.GetEntityObject(Id)
        End Function

        Public Function GetAddendaType(ByVal Code As String) As EntityObjects.CLS_AddendaTypeInfo
            Return m_AddendaTypeDAO.GetEntityObject(Code)
        End Function

        ''' <summary>
        ''' Returns the DAO's list for the sample object unchanged; no extra filtering or ordering
        ''' happens here.
        ''' </summary>
        Public Function FindBy(ByVal AddendaTypeInfo As EntityObjects.CLS_AddendaTypeInfo) As List(Of EntityObjects.CLS_AddendaTypeInfo)
            Return m_AddendaTypeDAO.FindBy(AddendaTypeInfo)
        End Function

        ''' <summary>
        ''' 20171106 Función que obtiene la clave del tipo de addenda del comprobante de acuerdo a los configurados en el módulo de addendas.
        ''' </summary>
        ''' <param name="Comprobante"></param>
        ''' <returns>String</returns>
        Public Function GetAddendaTypeCode(ByVal Comprobante As CLS_ComprobanteInfo) As String
            Dim msgError As String
            Dim AddendaTypeCode As String
            Try
                ' Stays Nothing if there is no receipt, if the recipient tax id is empty, if no
                ' addenda matches, or if the type found has Id 0 or less, so callers must handle
                ' Nothing.
                AddendaTypeCode = Nothing

                If Comprobante IsNot Nothing AndAlso Not String.IsNullOrEmpty(Comprobante.ReceptorRfc) Then
                    Dim AddendaInfoSearch As New CLS_AddendaInfo

                    ' Rfc is the only field set on the search object.
                    AddendaInfoSearch.Rfc = Comprobante.ReceptorRfc
                    Dim AddendaBAL As New CLS_AddendaBAL With {.ConnectionString = Me.ConnectionString}

                    Dim lst As List(Of CLS_AddendaInfo) = AddendaBAL.FindBy(AddendaInfoSearch)
                    If lst IsNot Nothing AndAlso lst.Count > 0 Then
                        ' When several addenda come back, only the first in the list decides the
                        ' type.
                        AddendaInfoSearch = lst(0)
                        Dim AddendaType As EntityObjects.CLS_AddendaTypeInfo = GetAddendaType(AddendaInfoSearch.AddendaType)
                        ' An object with Id 0 or less counts as not found; VerifyAddendaType uses
                        ' the same test.
                        If AddendaType IsNot Nothing AndAlso AddendaType.Id > 0 Then
                            AddendaTypeCode = AddendaType.Code
                        End If
                    End If
                End If

            Catch ex As Exception
                msgError = "CLS_AddendaTypeBAL.GetAddendaTypeCode: " & ex.Message
                Console.WriteLine(msgError)
                Throw New Exception(msgError)
            End Try
            Return AddendaTypeCode
        End Function

        ''' <summary>
        ''' 20171026 Función que obtiene la configuración del Libro de Addendas
        ''' </summary>
        ''' <returns>CLS_Template_Field_Collection</returns>
        Public Shared Function GetFieldCollectionStructure() As CLS_Template_Field_Collection
            Dim msgError As String

            Try
                Dim FieldCollection As New CLS_Template_Field_Collection
                Dim Field As CLS_Template_Fields

                '1 2017.0915 Clave
                Field = New CLS_Template_Fields
                ' The code field sits at (5,5) with tab index 0, and the description sits below it
                ' at (5,25) with tab index 4 and a width of 300.
                With Field
                    .Coord_X = 5
                    .Coord_Y = 5
                    .Description = "Clave"
                    .Documentation = "En este campo se guarda la clave del tipo de addenda."
                    ' These field names match Field1 and Field2 in
                    ' GetAddendaTypeHelpConfiguration, so the help lists the same two columns.
                    .FieldName = "code"
                    .FieldType = "TEXTO"
                    ' Code is the only mandatory field, capped at 50 characters, while the
                    ' description allows up to 500.
                    .isMandatory = True
                    .Length = 50
                    .Letter = ""
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 0
                End With
                FieldCollection.Add(Field)

                '2 2017.0915 Descripción
                Field = New CLS_Template_Fields
                With Field
                    .Coord_X = 5
                    .Coord_Y = 25
                    .Description = "Descripción"
                    .Documentation = "En este campo se guarda la descripción del tipo de la addenda."
                    .FieldName = "description"
                    .FieldType = "TEXTO"
                    .isMandatory = False
                    .Length = 500
                    .Letter = ""
                    .Read_Only = False
                    .SectionType = "E"c
                    .TabIndex = 4
                    .Width = 300
                End With
                FieldCollection.Add(Field)

                Return FieldCollection

            Catch ex As Exception
                msgError = "CLS_AddendaTypeBAL.GetFieldCollection: " & ex.Message
                Console.WriteLine(msgError)
                Throw New Exception(msgError)
            End Try
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Dim msgError As String
            Try
                Dim BookDescription As String = "Book para almacenar la configuración de los tipos de addendas."
                Dim Book As CLS_BookInfo
                Dim Template As CLS_Template

                Book = New CLS_BookInfo
                With Book
                    ' A new book starts both its initial and current folio at 1.
                    .ActualFolio = 1
                    .InitialFolio = 1
                    ' Reads the login from gUsuario, so a user must already be loaded before this
                    ' is called.
                    .LastUser = gUsuario.Login
                    .Name = BookName
                    .Description = "Tipo de Addenda"
                    .Status = CLS_BookInfo.eStatus.activo
                End With

                '*** Estructura de las cabeceras ***
                Template = New CLS_Template
                With Template
                    .Description = BookName
                    .Fields = GetFieldCollectionStructure()
                    .Version = TemplateVersion
                End With

                ' Bundles the caller's assembly name with the book, its longer description and the
                ' header template.
                Return New CLS_BookStructure(AssemblyName, Book, BookDescription, Template)

            Catch ex As Exception
                msgError = "CLS_AddendaTypeBAL.GetBookStructure: " & ex.Message
                Console.WriteLine(msgError)
                Throw New Exception(msgError)
            End Try
        End Function

        ''' <summary>
        ''' 20171026 Función que verifica la existencia de los tipos de addendas y si no existe, la crea.
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Shared Function VerifyData() As Boolean
            Dim msgError As String
            Try
                ' Thirteen codes are checked in order. The first one that throws stops the rest,
                ' but codes inserted before it stay. The function returns True whenever nothing
                ' throws, whatever each check returned.
                VerifyAddendaType("Soriana", "Addenda para soriana")
                VerifyAddendaType("AHMSA", "Addenda para AHMSA")
                VerifyAddendaType("ArcelorMittal", "Addenda para ArcelorMittal")
                VerifyAddendaType("Comex", "Addenda para Comex")
                VerifyAddendaType("Coppel", "Addenda para Coppel")
                VerifyAddendaType("Liverpool", "Addenda para Liverpool")
                VerifyAddendaType("Oxxo", "Addenda para Oxxo")
                VerifyAddendaType("Qualitas", "Addenda para Qualitas")
                VerifyAddendaType("Superneto", "Addenda para Superneto")
                VerifyAddendaType("Volkswagen", "Addenda para Volkswagen")
                VerifyAddendaType("Walmart", "Addenda para Walmart")
                VerifyAddendaType("Santander", "Addenda para Santander")
                VerifyAddendaType("Enertek", "Addenda para Enertek")
                Return True

            Catch ex As Exception
                msgError = "CLS_AddendaTypeBAL.VerifyData: " & ex.Message
                Console.WriteLine(msgError)
                Throw New Exception(msgError)
            End Try
        End Function

        ''' <summary>
        ''' 20171026 Función para verificar la existencia de un tipo de addenda y si no existe, la crea.
        ''' </summary>
        ''' <param name="AddendaTypeCode"></param>
        ''' <param name="AddendaTypeDescription"></param>
        ''' <returns>Boolean</returns>
        Private Shared Function VerifyAddendaType(ByVal AddendaTypeCode As String, ByVal AddendaTypeDescription As String) As Boolean
            Dim msgError As String
            Try
                Dim AddendaTypeDAO As New DataLayer.CLS_AddendaTypeDAO
                Dim AddendaType As Satelites.Facturak.EntityObjects.CLS_AddendaTypeInfo

                ' Whether the type exists is decided by a lookup on its code, so a rerun skips
                ' every code the lookup already finds.
                AddendaType = AddendaTypeDAO.GetEntityObject(AddendaTypeCode)
                If (AddendaType Is Nothing OrElse AddendaType.Id <= 0) Then
                    AddendaType = New Satelites.Facturak.EntityObjects.CLS_AddendaTypeInfo
                    With AddendaType
                        .Code = AddendaTypeCode
                        .Description = AddendaTypeDescription
                    End With
                    ' Reports True when the DAO's Insert returns a value above zero.
                    Return AddendaTypeDAO.Insert(AddendaType) > 0
                End If

            Catch ex As Exception
                msgError = "CLS_AddendaTypeBAL.VerifyAddendaType: " & ex.Message
                Console.WriteLine(msgError)
                Throw New Exception(msgError)
            End Try
        End Function

        Public Shared Function GetAddendaTypeHelpConfiguration() As Integer
            Try
                ' Stays 0 when the book lookup gives an Id of 0 or less, so no help is searched
                ' for or saved.
                Dim ID_HELP As Integer = 0
                Dim BookBAL As New CLS_Book
                Dim BookInfo As CLS_BookInfo = BookBAL.GetBook(BookName)

                If BookInfo.Id > 0 Then
                    Dim HELPBAL As New CLS_HELP
                    Dim TabEstInfoSearch As New CLS_TabEstInfo
                    ' The description is both the search key for an existing help entry and the
                    ' description stored with a new one.
                    TabEstInfoSearch.Description = "AYUDA-TIPOADDENDA"

                    Dim lstTabEstInfo As List(Of CLS_TabEstInfo) = HELPBAL.FindBy(TabEstInfoSearch)

                    ' An existing entry is reused, so a help entry is saved only when none with
                    ' this description is found.
                    If lstTabEstInfo IsNot Nothing AndAlso lstTabEstInfo.Count > 0 Then
                        ID_HELP = lstTabEstInfo(0).Id
                    Else
                        '20171026 Se guarda la AYUDA de los tipos de addenda.
                        TabEstInfoSearch.Field1 = "code"
                        TabEstInfoSearch.Field2 = "description"
                        ' Joins a fixed prefix with the book id; for example, book Id 12 gives
                        ' AF4-12.
                        TabEstInfoSearch.Code = "AF4-" & BookInfo.Id.ToString
                        TabEstInfoSearch.Header1 = "Clave"
                        TabEstInfoSearch.Header2 = "Descripcion"
                        ' The help reads the book's header table and shows its code and
                        ' description columns under the headers Clave and Descripcion.
                        TabEstInfoSearch.TableName = BookInfo.HeaderTableName
                        ' Whatever Save returns becomes the help id returned to the caller.
                        ID_HELP = HELPBAL.Save(TabEstInfoSearch)
                    End If
                End If

                Return ID_HELP

            Catch ex As Exception
                ' Rethrows the caught exception without the console message and prefix that the
                ' other methods add.
                Throw ex
            End Try
        End Function
    End Class
End Namespace
