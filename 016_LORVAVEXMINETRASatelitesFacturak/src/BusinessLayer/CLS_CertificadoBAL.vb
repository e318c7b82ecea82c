Imports System.Security.Cryptography.X509Certificates
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Security

Namespace BusinessLayer

    ''' <summary>Certificado de sello digital (CSD) del emisor: el certificado, su llave privada y la contraseña de ésta.</summary>
    Public Class CLS_CertificadoInfo
        Public Property Id As Integer
        Public Property KeyFile As String
        Public Property CetificateFile As String
        Public Property Password As String
        Public Property AllowMessages As Boolean = True
        Public Property KeyFileBytes As Byte()
        Public Property CetificateFileBytes As Byte()
        ''' <summary>El certificado en Base64 (DER), como va en el atributo Certificado del CFD.</summary>
        Public Property Data As String
        Public Property SerialNumber As String
        Public Property ValidFrom As Date
        Public Property ValidTo As Date
        Public Property Active As Boolean
        ''' <summary>La llave privada descifrada, en PEM, lista para sellar.</summary>
        Public Property ResultKeyFile As String
        Public Property PfxFile As Byte()
        Public Property PfxPassword As String
    End Class

    ''' <summary>Certificados de sello digital guardados en el libro eFact_Certificados.</summary>
    Partial Public Class CLS_CertificadoBAL

        Public Const BookName As String = "eFact_Certificados"

        ''' <summary>Columnas del libro de certificados; la llave y su contraseña se guardan como se recibieron, la contraseña cifrada.</summary>
        Private Class CLS_CertificadoRow
            Public Property Id As Integer
            Public Property SerialNumber As String
            Public Property ValidFrom As Date
            Public Property ValidTo As Date
            Public Property Active As Integer
            Public Property Data As String
            Public Property KeyData As String
            Public Property Password As String
        End Class

        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_CertificadoRow)(BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        Private Shared Function ToInfo(ByVal Row As CLS_CertificadoRow) As CLS_CertificadoInfo
            Dim info As New CLS_CertificadoInfo With {.Id = Row.Id, .SerialNumber = Row.SerialNumber, .ValidFrom = Row.ValidFrom, .ValidTo = Row.ValidTo,
                                                      .Active = Row.Active <> 0, .Data = Row.Data, .Password = CLS_Encryption.Decrypt(If(Row.Password, ""))}
            If Not String.IsNullOrEmpty(Row.KeyData) Then info.KeyFileBytes = Convert.FromBase64String(Row.KeyData)
            If Not String.IsNullOrEmpty(Row.Data) Then info.CetificateFileBytes = Convert.FromBase64String(Row.Data)
            Return info
        End Function

        ''' <summary>Los certificados guardados con las columnas que muestra la lista de certificados: el titular (razón social) es el del certificado.</summary>
        Public Function GetCertificadosTable() As DataTable
            Dim table As DataTable = m_Book.GetTable("")
            Dim result As New DataTable()
            result.Columns.Add("CertificadoId", GetType(Integer))
            result.Columns.Add("CompaniaNombre", GetType(String))
            result.Columns.Add("NumeroSerie", GetType(String))
            result.Columns.Add("FechaVencimiento", GetType(Date))
            result.Columns.Add("Estado", GetType(String))
            For Each row As DataRow In table.Rows
                Dim info As CLS_CertificadoInfo = ToInfo(m_Book.Read(row))
                Dim titular As String = String.Empty
                If info.CetificateFileBytes IsNot Nothing Then titular = String.Join(" ", New Org.BouncyCastle.X509.X509CertificateParser().ReadCertificate(info.CetificateFileBytes).SubjectDN.GetValueList(Org.BouncyCastle.Asn1.X509.X509Name.CN).Cast(Of Object)())
                result.Rows.Add(info.Id, titular, info.SerialNumber, info.ValidTo, If(info.Active, "Activo", "Inactivo"))
            Next
            Return result
        End Function

        Public Function GetCertificado(ByVal Id As Integer) As CLS_CertificadoInfo
            Return m_Book.GetAll("NUM_DOC = @p0", Id).Select(AddressOf ToInfo).FirstOrDefault()
        End Function

        ''' <summary>El certificado activo vigente en la fecha dada, o Nothing.</summary>
        Public Function GetCertificadoActivo(ByVal Fecha As Date) As CLS_CertificadoInfo
            Return m_Book.GetAll("Active = @p0", 1).Select(AddressOf ToInfo).Where(Function(c) c.ValidFrom <= Fecha AndAlso Fecha <= c.ValidTo).
                OrderByDescending(Function(c) c.ValidTo).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Lee el certificado y la llave privada (de sus archivos o de sus bytes), descifra la llave con la contraseña
        ''' y comprueba que corresponde al certificado. Llena número de serie, vigencia, la llave en PEM y el PFX.
        ''' Falla si la contraseña no abre la llave o si la llave no es del certificado.
        ''' </summary>
        Public Function ProcessCertificatePrivateFile(ByVal Info As CLS_CertificadoInfo) As CLS_CertificadoInfo
            If Info.CetificateFileBytes Is Nothing AndAlso Not String.IsNullOrEmpty(Info.CetificateFile) Then Info.CetificateFileBytes = System.IO.File.ReadAllBytes(Info.CetificateFile)
            If Info.KeyFileBytes Is Nothing AndAlso Not String.IsNullOrEmpty(Info.KeyFile) Then Info.KeyFileBytes = System.IO.File.ReadAllBytes(Info.KeyFile)
            If Info.CetificateFileBytes Is Nothing OrElse Info.KeyFileBytes Is Nothing Then Throw New Exception("Faltan el certificado o la llave privada.")

            Dim certificate As Org.BouncyCastle.X509.X509Certificate = New Org.BouncyCastle.X509.X509CertificateParser().ReadCertificate(Info.CetificateFileBytes)
            Dim privateKey As AsymmetricKeyParameter
            Try
                privateKey = PrivateKeyFactory.DecryptKey(If(Info.Password, "").ToCharArray(), Info.KeyFileBytes)
            Catch ex As Exception
                Throw New Exception("La contraseña no corresponde a la llave privada.", ex)
            End Try
            Dim publicKey = CType(certificate.GetPublicKey(), Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters)
            Dim rsaKey = CType(privateKey, Org.BouncyCastle.Crypto.Parameters.RsaPrivateCrtKeyParameters)
            If Not publicKey.Modulus.Equals(rsaKey.Modulus) Then Throw New Exception("La llave privada no corresponde al certificado.")

            ' El número de serie de un CSD son los dígitos ASCII que forman los bytes de su serie.
            Info.SerialNumber = System.Text.Encoding.ASCII.GetString(certificate.SerialNumber.ToByteArrayUnsigned())
            Info.ValidFrom = certificate.NotBefore.ToLocalTime()
            Info.ValidTo = certificate.NotAfter.ToLocalTime()
            Info.Data = Convert.ToBase64String(Info.CetificateFileBytes)
            Info.ResultKeyFile = ToPem(privateKey)

            Dim store As Org.BouncyCastle.Pkcs.Pkcs12Store = New Org.BouncyCastle.Pkcs.Pkcs12StoreBuilder().Build()
            store.SetKeyEntry(Info.SerialNumber, New Org.BouncyCastle.Pkcs.AsymmetricKeyEntry(privateKey), {New Org.BouncyCastle.Pkcs.X509CertificateEntry(certificate)})
            Using stream As New System.IO.MemoryStream()
                store.Save(stream, If(Info.Password, "").ToCharArray(), New SecureRandom())
                Info.PfxFile = stream.ToArray()
            End Using
            Info.PfxPassword = Info.Password
            Return Info
        End Function

        Private Shared Function ToPem(ByVal Key As AsymmetricKeyParameter) As String
            Using writer As New System.IO.StringWriter()
                Dim pem As New Org.BouncyCastle.OpenSsl.PemWriter(writer)
                pem.WriteObject(Key)
                pem.Writer.Flush()
                Return writer.ToString()
            End Using
        End Function

        ''' <summary>La llave privada del certificado guardado, descifrada con su contraseña, en PEM; llena también el PFX.</summary>
        Public Function RestoreCertificadoFileFromDb(ByVal Info As CLS_CertificadoInfo) As String
            ProcessCertificatePrivateFile(Info)
            Return Info.ResultKeyFile
        End Function

        ''' <summary>Guarda el certificado ya procesado; el nuevo queda activo. Devuelve su Id.</summary>
        Public Function Save(ByVal Info As CLS_CertificadoInfo) As Integer
            If String.IsNullOrEmpty(Info.SerialNumber) Then ProcessCertificatePrivateFile(Info)
            If Info.Id <= 0 Then
                Dim existing As CLS_CertificadoInfo = m_Book.GetAll("SerialNumber = @p0", Info.SerialNumber).Select(AddressOf ToInfo).FirstOrDefault()
                If existing IsNot Nothing Then Info.Id = existing.Id
                Info.Active = True
            End If
            Info.Id = m_Book.Save(New CLS_CertificadoRow With {.SerialNumber = Info.SerialNumber, .ValidFrom = Info.ValidFrom, .ValidTo = Info.ValidTo,
                                  .Active = If(Info.Active, 1, 0), .Data = Info.Data, .KeyData = Convert.ToBase64String(Info.KeyFileBytes),
                                  .Password = CLS_Encryption.Encrypt(If(Info.Password, ""))}, Info.Id)
            Return Info.Id
        End Function

        Public Function Delete(ByVal Info As CLS_CertificadoInfo) As Integer
            Return m_Book.Delete(Info.Id)
        End Function

        Public Function CheckIfBookExists() As Boolean
            Return Not String.IsNullOrEmpty(m_Book.TableName())
        End Function

        ''' <summary>Las columnas de datos largos (certificado y llave) sin límite de tamaño.</summary>
        Public Sub AlterTableCertificateTable()
            Dim table As String = m_Book.TableName()
            If String.IsNullOrEmpty(table) Then Return
            For Each column As String In {"Data", "KeyData"}
                Execute(ConnectionString, String.Format("alter table {0} alter column {1} nvarchar(max) null", table, column))
            Next
        End Sub

        ''' <summary>Si existe la tabla de certificados del SAT (sellos).</summary>
        Public Function SatCertificateTableExists() As Boolean
            Return CInt(Scalar(ConnectionString, "select count(*) from INFORMATION_SCHEMA.TABLES where TABLE_NAME = @p0", "SATsellos")) > 0
        End Function

    End Class

End Namespace
