Imports System.Globalization
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' El código QR del CFDI para su representación impresa: la liga de verificación del SAT (id, re, rr, tt, fe) como imagen
    ''' PNG, que se graba en el libro eFact_QRCode mientras el reporte del comprobante la lee.
    ''' </summary>
    Public Class CLS_QRCodeBAL

        Private ReadOnly m_DAO As New CLS_QRCodeDAO

        Public Property ConnectionString As String
            Get
                Return m_DAO.ConnectionString
            End Get
            Set(ByVal value As String)
                m_DAO.ConnectionString = value
            End Set
        End Property

        ''' <summary>El texto del QR: la liga de verificación con el UUID, los RFC, el total y los últimos 8 caracteres del sello.</summary>
        Public Shared Function GetQRText(ByVal Info As CLS_ComprobanteInfo) As String
            Dim sello As String = If(Info.DigitalSeal, String.Empty)
            Return String.Format(CultureInfo.InvariantCulture, "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id={0}&re={1}&rr={2}&tt={3}&fe={4}",
                                 Info.UUID, Uri.EscapeDataString(If(Info.EmisorRFC, "")), Uri.EscapeDataString(If(Info.ReceptorRfc, "")),
                                 Info.Total.ToString("0.######", CultureInfo.InvariantCulture), If(sello.Length > 8, sello.Substring(sello.Length - 8), sello))
        End Function

        ''' <summary>La imagen PNG del QR del comprobante.</summary>
        Public Shared Function GetQRImage(ByVal Info As CLS_ComprobanteInfo) As Byte()
            Using generator As New QRCoder.QRCodeGenerator()
                Using data As QRCoder.QRCodeData = generator.CreateQrCode(GetQRText(Info), QRCoder.QRCodeGenerator.ECCLevel.M)
                    Return New QRCoder.PngByteQRCode(data).GetGraphic(5)
                End Using
            End Using
        End Function

        ''' <summary>Graba el QR del comprobante (reemplaza el que tuviera).</summary>
        Public Sub BuildAndInsertQRCode(ByVal Info As CLS_ComprobanteInfo)
            DeleteQRCode(Info)
            m_DAO.Insert(Info.ComprobanteBookId, Info.Id, GetQRText(Info), Convert.ToBase64String(GetQRImage(Info)))
        End Sub

        Public Sub DeleteQRCode(ByVal Info As CLS_ComprobanteInfo)
            m_DAO.Delete(Info.ComprobanteBookId, Info.Id)
        End Sub

    End Class

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>Da al reporte del comprobante el parámetro QRCode: el texto de su código QR.</summary>
        Public Sub LoadQRCodeParameters(ByVal Report As Object, ByVal Info As CLS_ComprobanteInfo)
            Report.SetParameterValue("QRCode", CLS_QRCodeBAL.GetQRText(Info))
        End Sub

    End Class

End Namespace

Namespace DataLayer

    ''' <summary>Renglones del libro eFact_QRCode: el QR (texto e imagen PNG en base 64) de un comprobante de un libro.</summary>
    Public Class CLS_QRCodeDAO

        Public Const BookName As String = "eFact_QRCode"

        Friend Class CLS_QRCodeRow
            Public Property ComprobanteBookId As Integer
            Public Property ComprobanteId As Integer
            Public Property QRText As String
            Public Property QRImage As String
        End Class

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>El libro; lo crea si aún no existe.</summary>
        Private Function Book() As CLS_EntityBook(Of CLS_QRCodeRow)
            Dim entity As New CLS_EntityBook(Of CLS_QRCodeRow)(BookName) With {.ConnectionString = ConnectionString}
            If String.IsNullOrEmpty(entity.TableName()) Then
                Dim existed As Boolean
                Call New CoreFoundation.eBook.BusinessLayer.CLS_Book With {.ConnectionString = ConnectionString}.VerifyBookStruct(entity.GetStructure(My.Application.Info.AssemblyName, "Códigos QR de los comprobantes"), existed)
            End If
            Return entity
        End Function

        Public Function Insert(ByVal ComprobanteBookId As Integer, ByVal ComprobanteId As Integer, ByVal Text As String, ByVal Image As String) As Integer
            Return Book().Save(New CLS_QRCodeRow With {.ComprobanteBookId = ComprobanteBookId, .ComprobanteId = ComprobanteId, .QRText = Text, .QRImage = Image}, 0)
        End Function

        Public Function Delete(ByVal ComprobanteBookId As Integer, ByVal ComprobanteId As Integer) As Integer
            Dim entity As CLS_EntityBook(Of CLS_QRCodeRow) = Book()
            Return Execute(ConnectionString, String.Format("delete from {0} where NUM_DOC > 0 and ComprobanteBookId = @p0 and ComprobanteId = @p1", entity.TableName()), ComprobanteBookId, ComprobanteId)
        End Function

    End Class

End Namespace
