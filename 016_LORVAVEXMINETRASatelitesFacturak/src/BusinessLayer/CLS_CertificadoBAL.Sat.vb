Imports System.Security.Cryptography.X509Certificates
Imports System.Text.RegularExpressions
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    Partial Public Class CLS_CertificadoBAL

        ''' <summary>
        ''' Registra en SATsellos los certificados de sello del SAT que da la consulta de la dirección de la opción SatCertificatesUrl
        ''' del .config (certificados en PEM o en base64, separados por un renglón vacío); omite los ya registrados. False, con el
        ''' motivo en la consola, sin la opción, sin la tabla o cuando nadie responde; True cuando registró alguno.
        ''' </summary>
        Public Function DownloadCertificatesFromSAT() As Boolean
            Dim address As String = Setting("SatCertificatesUrl")
            Dim text As String
            Try
                If String.IsNullOrEmpty(address) Then Throw New Exception("no está configurada la dirección SatCertificatesUrl")
                If Not SatCertificateTableExists() Then Throw New Exception("no existe la tabla SATsellos")
                Using client As New Net.WebClient()
                    text = client.DownloadString(address)
                End Using
            Catch ex As Exception
                Console.WriteLine("CLS_CertificadoBAL.DownloadCertificatesFromSAT: {0}", ex.Message)
                Return False
            End Try
            Dim added As Integer = 0
            For Each block As String In Regex.Split(text, "-----(?:BEGIN|END) CERTIFICATE-----|\r?\n[ \t]*\r?\n")
                Dim base64 As String = Regex.Replace(block, "\s", "")
                ' The text between two PEM blocks is empty: it holds no certificate.
                If base64 = "" Then Continue For
                Dim certificate As X509Certificate2
                Try
                    certificate = New X509Certificate2(Convert.FromBase64String(base64))
                Catch
                    Continue For
                End Try
                ' El número de certificado del SAT es el número de serie leído como texto (cada par hexadecimal, un dígito).
                Dim hex As String = certificate.SerialNumber
                Dim serial As String = String.Concat(Enumerable.Range(0, hex.Length \ 2).Select(Function(i) ChrW(Convert.ToInt32(hex.Substring(i * 2, 2), 16))))
                If CInt(Scalar(ConnectionString, "select count(*) from SATsellos where NoCertificado = @p0", serial)) > 0 Then Continue For
                Execute(ConnectionString, "insert into SATsellos (NoCertificado, Certificado, VigenciaInicio, VigenciaFin) values (@p0, @p1, @p2, @p3)", serial, base64, certificate.NotBefore, certificate.NotAfter)
                added += 1
            Next
            Return added > 0
        End Function

    End Class

End Namespace
