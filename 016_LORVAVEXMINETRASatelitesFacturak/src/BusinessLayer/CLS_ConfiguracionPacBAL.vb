Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>Credenciales de cada proveedor de timbrado (PAC), una por renglón del libro eFact_ConfiguracionPacs.</summary>
    Public Class CLS_ConfiguracionPacBAL

        Public Const BookName As String = "eFact_ConfiguracionPacs"

        ''' <summary>Columnas del libro de PAC: su clave (la del enumerado ePSECFDI), usuario y contraseña, tal como las guarda la pantalla del PAC.</summary>
        Friend Class CLS_PacRow
            Public Property Id As Integer
            Public Property PacCode As String
            Public Property Username As String
            Public Property Password As String
        End Class

        Friend Shared Function Book() As CLS_EntityBook(Of CLS_PacRow)
            Return New CLS_EntityBook(Of CLS_PacRow)(BookName)
        End Function

        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book().GetStructure(AssemblyName, "Configuración de PACs")
        End Function

        ''' <summary>
        ''' El documento (renglón) de configuración que se abre para editar: el del PAC elegido en la configuración general
        ''' (PSECFDI), cuyas credenciales lee CLS_PAC_BAL; el primero si ese PAC no tiene renglón.
        ''' </summary>
        Public ReadOnly Property GetDocumentId As Integer
            Get
                Dim table As DataTable = Book().GetTable("")
                Dim pac As String = CLS_GeneralConfigBAL.LoadGeneralConfiguracion().PSECFDI.ToString()
                Dim row As DataRow = table.Rows.Cast(Of DataRow)().FirstOrDefault(Function(r) String.Equals(r("PacCode").ToString().Trim(), pac, StringComparison.OrdinalIgnoreCase))
                If row Is Nothing AndAlso table.Rows.Count > 0 Then row = table.Rows(0)
                Return If(row Is Nothing, 0, CInt(row("NUM_DOC")))
            End Get
        End Property

        ''' <summary>Da de alta un renglón vacío por cada PAC que aún no tenga uno.</summary>
        Public Shared Sub DefaultValue()
            Dim pacs As CLS_EntityBook(Of CLS_PacRow) = Book()
            If String.IsNullOrEmpty(pacs.TableName()) Then Return
            Dim existing As List(Of CLS_PacRow) = pacs.GetAll("")
            For Each code As String In [Enum].GetNames(GetType(CLS_GeneralConfigInfo.ePSECFDI))
                If existing.Any(Function(r) String.Equals(r.PacCode, code, StringComparison.OrdinalIgnoreCase)) Then Continue For
                pacs.Save(New CLS_PacRow With {.PacCode = code, .Username = "", .Password = ""}, 0)
            Next
        End Sub

        ''' <summary>Copia al PAC InvoiceOne las credenciales del PAC SW cuando aquél no tiene.</summary>
        Public Sub UpdateCredentialsInvoiceOne()
            Dim pacs As CLS_EntityBook(Of CLS_PacRow) = Book()
            Dim rows As List(Of CLS_PacRow) = pacs.GetAll("")
            Dim invoiceOne As CLS_PacRow = rows.FirstOrDefault(Function(r) String.Equals(r.PacCode, "InvoiceOne", StringComparison.OrdinalIgnoreCase))
            Dim sw As CLS_PacRow = rows.FirstOrDefault(Function(r) String.Equals(r.PacCode, "SW", StringComparison.OrdinalIgnoreCase))
            If invoiceOne Is Nothing OrElse sw Is Nothing OrElse Not String.IsNullOrEmpty(invoiceOne.Username) Then Return
            invoiceOne.Username = sw.Username
            invoiceOne.Password = sw.Password
            pacs.Save(invoiceOne, invoiceOne.Id)
        End Sub

    End Class

    ''' <summary>Acceso a las credenciales del PAC con el que se timbra, consulta y cancela.</summary>
    Public Class CLS_PAC_BAL

        ''' <summary>Usuario y contraseña del PAC dado, tal como los guardó su pantalla; falla si no está configurado.</summary>
        Public Shared Function GetPacCredentials(ByVal Pac As CLS_GeneralConfigInfo.ePSECFDI) As EntityObjects.CLS_Credentials_Info
            Dim row As CLS_ConfiguracionPacBAL.CLS_PacRow = CLS_ConfiguracionPacBAL.Book().GetAll("PacCode = @p0", Pac.ToString()).FirstOrDefault()
            If row Is Nothing Then Throw New Exception(String.Format("No están configuradas las credenciales del PAC {0}.", Pac))
            Return New EntityObjects.CLS_Credentials_Info With {.PacCode = row.PacCode, .Username = row.Username,
                                                                 .Password = If(row.Password, "")}
        End Function

    End Class

End Namespace
