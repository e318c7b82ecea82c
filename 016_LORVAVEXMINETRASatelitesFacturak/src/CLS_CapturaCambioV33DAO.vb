Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraLicenseService
Imports LORVAVEX.PROCNASA.BusinessLayer

Public Class CLS_CapturaCambioV33DAO

    ''' <summary>
    ''' Encrypted once per instance with CLS_Encryption.Encrypt, then placed in the SOAP AuthSoapHd
    ''' header on every SendInfo call.
    ''' </summary>
    Dim EncryptUser As String = CLS_Encryption.Encrypt("<SERVICE_USER>")
    Dim EncryptPass As String = CLS_Encryption.Encrypt("<SERVICE_PASSWORD>")

    Sub New()

    End Sub

    ''' <summary>
    ''' Joins eleven CapturaInfo fields with "|" in a fixed order, with Mensaje last and no trailing
    ''' separator, so any value that contains "|" shifts every later field as the receiver reads it.
    ''' </summary>
    Public Function SendInfo(CapturaInfo As CLS_CapturaCambioV33INFO) As Boolean
        Try
            Dim datos As String = ""
            datos = $"{datos}{CapturaInfo.Usuario}|"
            datos = $"{datos}{CapturaInfo.RFC}|"
            datos = $"{datos}{CapturaInfo.Nombre}|"
            datos = $"{datos}{CapturaInfo.NombreContacto}|"
            datos = $"{datos}{CapturaInfo.Telefono}|"
            datos = $"{datos}{CapturaInfo.Correo}|"
            datos = $"{datos}{CapturaInfo.Distribuidor}|"
            datos = $"{datos}{CapturaInfo.IdLicencia}|"
            datos = $"{datos}{CapturaInfo.Licencia}|"
            datos = $"{datos}{CapturaInfo.IdProyecto}|"
            datos = $"{datos}{CapturaInfo.Mensaje}"

            Dim apiLicense As New MinetraLicenseService.Service
            apiLicense.AuthSoapHdValue = New AuthSoapHd()
            apiLicense.AuthSoapHdValue.UserName = EncryptUser
            apiLicense.AuthSoapHdValue.Password = EncryptPass
            Dim contador As Integer = 0
            ' The service's integer result decides the return value: above 0 gives True, and 0 or
            ' a negative number gives False.
            contador = apiLicense.SaveInfoCambioCFDI33(datos)

            If contador > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Errors are written to the console and then rethrown as a new Exception that carries
            ' only the message.
            Dim Message As String = String.Format("CLS_FacturakServiceProxy.CancelaCFDI: {0}", ex.Message)
            Console.WriteLine(Message)
            Throw New Exception(Message)
        End Try
    End Function

End Class
