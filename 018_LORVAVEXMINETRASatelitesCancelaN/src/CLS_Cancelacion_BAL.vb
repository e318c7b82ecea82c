' Sends email notices about invoice cancellation requests, answers those requests, and moves the
' process between project databases keyed by receiver RFC. Every notifier follows the same path:
' load the SMTP settings, check them (with a looser rule for one license serial), collect valid
' addresses from a semicolon-separated list, fetch a named stored email template, fill its
' @-placeholders and hand everything to CLS_Email.SendEmailMessage. ReponderSolicitudesCancelacion
' drives the batch work. It takes a DataTable shaped by ConfiguracionTablaComprobantes and groups
' its rows by issuer RFC. It switches the database with LoadXMLConfig and
' ChangeConfig99ConnectionByRFC, answers each row through RespuestaCancelacion, merges supplier
' addresses, and sends one combined notice per group. Progress reaches the caller only through
' CallBack events whose StepCustom values are BEGIN, SHOWLOADING, SETMESSAGE, REFRESHDATASOURCE,
' FINISHED, ERROR and CLOSE.
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.CancelaNET.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BusinessLayer

''' <summary>
''' The only instance state is LastConsultedUUIDs. Each method creates its own business-layer
''' objects when it runs, so those objects use whatever project settings are in [GLOBAL].CONFIG at
''' that moment, and ChangeConfig99Connection changes those settings for the whole process.
''' </summary>
Public Class CLS_Cancelacion_BAL

#Region "Constantes"
    ''' <summary>
    ''' These are template names passed to GetEmailTemplate. Two of the constants hold the same
    ''' text, so either one fetches the same stored template.
    ''' </summary>
    Public Structure EmailTemplateNames
        Const PlantillaDeCorreoConDisenoConsulta As String = "PlantillaDeConsultaDeCancelaciones"
        Const PlantillaDeCorreoConDisenAceptacion As String = "PlantillaDeAceptacionDeCancelaciones"
        Const SolicitudCancelacionFacturas As String = "SolicitudCancelacionFacturas"
        Const ConsultaCancelacionFacturas As String = "ConsultaCancelacionFacturas"
        Const AceptarCancelacionDeProveedor As String = "AceptarCancelacionDeProveedor"
        Const RechazarCancelacionDeProveedor As String = "RechazarCancelacionDeProveedor"
        Const PlantillaDeCorreoConDiseñoAceptacion As String = "PlantillaDeAceptacionDeCancelaciones"
        Const PlantillaDeCorreoConDiseñoRechazo As String = "PlantillaDeRechazoDeCancelaciones"
    End Structure
#End Region

#Region "Properties"
    ''' <summary>
    ''' Only the two summary notifiers read this list. A non-empty list selects the "new requests
    ''' found" sentence, while Nothing or an empty list selects "none found". No method in this
    ''' class assigns it, so callers set it before calling those notifiers.
    ''' </summary>
    Public Property LastConsultedUUIDs As List(Of String)
#End Region

#Region "Methods"
    ''' <summary>
    ''' Sends an error alert carrying codError to the administrator addresses in the system
    ''' configuration. The method returns False without sending when codError is null or empty.
    ''' Every other failure (no configuration, incomplete SMTP settings, no valid address, missing
    ''' template) is thrown again as a new exception with a text prefix. The stored template is
    ''' fetched to get the sender, the display name and proof that it exists. Its subject and body
    ''' are then replaced by the hardcoded HTML below.
    ''' </summary>
    Public Function NotificarErrorAdministradores(ByVal codError As String) As Boolean
        Try
            If String.IsNullOrEmpty(codError) Then Return False
            Dim EstuderConfigBAL As New CoreFoundation.Estuder.DataLayer.CLS_CONFIG99
            Dim EstuderConfigInfo As CLS_EstuderConfigurationInfo = EstuderConfigBAL.GetConfig()

            ' GetConfig can return Nothing, and every later step reads this object, so the method
            ' stops here first.
            If EstuderConfigInfo Is Nothing Then Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")
            ' For this one license serial only server, a port above zero and login are required,
            ' and the password may be blank. For example, a filled server, port 25 and login with
            ' no password passes here but would fail the other branch.
            If [GLOBAL].CONFIG.LicenseSerial = "GRUP-OXIG-NUX0-0000" Then
                'SmtpPass puede ser nulo o "" en esta licencia
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0) OrElse String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin) Then
                    ' The in-memory password is blanked before the exception is thrown, so the
                    ' loaded configuration object never keeps a password with an incomplete SMTP
                    ' setup under this license.
                    EstuderConfigInfo.SmtpPass = ""
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            Else
                ' For every other license, all four of server, positive port, login and password
                ' must be present. A port of 0 or a blank password alone is enough to throw.
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0 AndAlso
                        Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin)) OrElse
                        String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpPass) Then
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            End If

            Dim Destinatarios As List(Of String) = New List(Of String)
            ' The split uses RemoveEmptyEntries, so "a;;b" yields two entries. Entries are not
            ' trimmed before IsValidEmailAddress sees them. If AdministratorEmail is Nothing, the
            ' Split call throws, and the outer handler wraps that error.
            Dim LstStringAdmin As String() = EstuderConfigInfo.AdministratorEmail.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)

            For Each email In LstStringAdmin
                If Not String.IsNullOrWhiteSpace(email) AndAlso CLS_Email.IsValidEmailAddress(email) Then
                    Destinatarios.Add(email)
                End If
            Next
            ' Invalid entries are dropped without notice. The method fails only when none survive,
            ' so one good address among several bad ones still gets the mail.
            If Destinatarios.Count <= 0 Then
                Throw New Exception("No se han dado de alta correos de Administrador del sistema ni de CancelaNet.")
            End If

            'Preparar plantilla de correo
            Dim oEmailTemplateBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
            ' The template is fetched by the design-consulta name only to confirm it exists and to
            ' supply EmailSender and DisplayName, because subject and body are overwritten next.
            Dim EmailTemplate As CLS_EmailTemplateInfo = oEmailTemplateBAL.GetEmailTemplate(EmailTemplateNames.PlantillaDeCorreoConDisenoConsulta)
            If EmailTemplate Is Nothing Then Throw New Exception($"No se encontró la plantilla de correo: {EmailTemplateNames.PlantillaDeCorreoConDisenoConsulta}")
            With EmailTemplate
                .Subject = "INFOSAT: Error en consulta de solicitudes de cancelación."
                ' The tokens @NombreEmpresa, @FechaCompleta, @HoraCompleta, @AdmProv, @MSJError
                ' and @MSJCodError are filled by the Replace calls below. String.Replace is
                ' literal and case-sensitive, so a token renamed here without matching its Replace
                ' call stays visible in the sent mail.
                .Body = vbCrLf &
                        "                            <FONT face=Arial> " & vbCrLf &
                        "                            <BR> " & vbCrLf &
                        "                            <div style='background-color:#2D3E6E; color: white; font-weight: bold; font-size:34px;text-align:center'>@NombreEmpresa </div>" & vbCrLf &
                        "                            <body marginheight=""50"" marginwidth=""100"">" & vbCrLf &
                        " " & vbTab & "                        <br><br><br>" & vbCrLf &
                        " " & vbTab & "                        <p style='text-align:right;font-size:18px;'> @FechaCompleta @HoraCompleta </p>" & vbCrLf &
                        " " & vbTab & "                        <br><br><br>" & vbCrLf &
                        " " & vbTab & "                        <p style='text-align:left;font-size:18px'>Estimado @AdmProv, </p> " & vbTab & "                         " & vbCrLf &
                        "                            <p  style='text-align:left;font-size:18px'>@MSJError</p> " & vbCrLf &
                        "                            <p  style='text-align:left;font-size:18px'><b>Código de error:</b><br /><i>@MSJCodError</i></p> " & vbTab & "                           " & vbCrLf &
                        "                            </body>"
            End With
            Dim oCompaniaBAL As New CLS_CompaniaBAL
            Dim AdmProv As String = "Administrador"
            ' The company name is read through the current project connection. If GetCompaniaInfo
            ' returned Nothing, reading RazonSocial would throw, and the outer handler wraps the
            ' error.
            EmailTemplate.Body = EmailTemplate.Body.Replace("@NombreEmpresa", oCompaniaBAL.GetCompaniaInfo().RazonSocial)
            ' Date and time each read Date.Now separately and are formatted with the current
            ' culture, long date here and long time below.
            EmailTemplate.Body = EmailTemplate.Body.Replace("@FechaCompleta", FormatDateTime(Date.Now, DateFormat.LongDate))
            EmailTemplate.Body = EmailTemplate.Body.Replace("@AdmProv", AdmProv)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@HoraCompleta", Date.Now.ToLongTimeString)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@MSJError", $"Ocurrió un error durante la consulta de solicitudes pendientes de cancelación. Contacte a soporte técnico ")
            EmailTemplate.Body = EmailTemplate.Body.Replace("@MSJCodError", codError)
            If Not String.IsNullOrEmpty(EmailTemplate.Body) Then
                ' Every notifier in this class passes the same trailing arguments after the body
                ' (False, True, Nothing, then the SSL flag). A change to this call should be
                ' mirrored in all of them.
                CLS_Email.SendEmailMessage(EstuderConfigInfo.SmtpServer, EstuderConfigInfo.SmtpPort, EstuderConfigInfo.SmtpLogin, EstuderConfigInfo.SmtpPass,
                                         EmailTemplate.EmailSender, EmailTemplate.DisplayName, Destinatarios, EmailTemplate.Subject, EmailTemplate.Body,
                                         False, True, Nothing, EstuderConfigInfo.SmtpSSL)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Every exception, including the validation messages above, is replaced by a new one
            ' that keeps only the message text with a prefix. The original type and stack trace
            ' are not attached as an inner exception.
            Throw New Exception($"NotificarErrorResponsables: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as NotificarErrorAdministradores, except that recipients come from the
    ''' emailCancelanet argument and the body carries a fixed failure sentence with no error code.
    ''' No argument check is made, so a Nothing emailCancelanet makes Split throw, and the caller
    ''' sees that as the wrapped exception.
    ''' </summary>
    Public Function NotificarErrorResponsables(ByVal emailCancelanet As String) As Boolean
        Try
            Dim EstuderConfigBAL As New CoreFoundation.Estuder.DataLayer.CLS_CONFIG99
            Dim EstuderConfigInfo As CLS_EstuderConfigurationInfo = EstuderConfigBAL.GetConfig()

            If EstuderConfigInfo Is Nothing Then Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")
            If [GLOBAL].CONFIG.LicenseSerial = "GRUP-OXIG-NUX0-0000" Then
                'SmtpPass puede ser nulo o "" en esta licencia
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0) OrElse String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin) Then
                    EstuderConfigInfo.SmtpPass = ""
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            Else
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0 AndAlso
                        Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin)) OrElse
                        String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpPass) Then
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            End If

            Dim Destinatarios As List(Of String) = New List(Of String)

            ' The argument is treated as a semicolon-separated list. Empty pieces are removed and
            ' each remaining piece must pass IsValidEmailAddress.
            Dim LstStringAdmin As String() = emailCancelanet.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
            For Each email In LstStringAdmin
                If Not String.IsNullOrWhiteSpace(email) AndAlso CLS_Email.IsValidEmailAddress(email) Then
                    Destinatarios.Add(email)
                End If
            Next
            If Destinatarios.Count <= 0 Then
                Throw New Exception("No se han dado de alta correos de Administrador del sistema ni de CancelaNet.")
            End If

            'Preparar plantilla de correo
            Dim oEmailTemplateBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
            Dim EmailTemplate As CLS_EmailTemplateInfo = oEmailTemplateBAL.GetEmailTemplate(EmailTemplateNames.PlantillaDeCorreoConDisenoConsulta)
            If EmailTemplate Is Nothing Then Throw New Exception($"No se encontró la plantilla de correo: {EmailTemplateNames.PlantillaDeCorreoConDisenoConsulta}")
            With EmailTemplate
                ' Subject and body are overwritten as in the administrator alert, but the body has
                ' no @MSJCodError token.
                .Subject = "INFOSAT: Revision de las solicitudes de cancelación."
                .Body = vbCrLf &
                        "                            <FONT face=Arial> " & vbCrLf &
                        "                            <BR> " & vbCrLf &
                        "                            <div style='background-color:#2D3E6E; color: white; font-weight: bold; font-size:34px;text-align:center'>@NombreEmpresa </div>" & vbCrLf &
                        "                            <body marginheight=""50"" marginwidth=""100"">" & vbCrLf &
                        " " & vbTab & "                        <br><br><br>" & vbCrLf &
                        " " & vbTab & "                        <p style='text-align:right;font-size:18px;'> @FechaCompleta @HoraCompleta </p>" & vbCrLf &
                        " " & vbTab & "                        <br><br><br>" & vbCrLf &
                        " " & vbTab & "                        <p style='text-align:left;font-size:18px'>Estimado @AdmProv, </p> " & vbTab & "                         " & vbCrLf &
                        "                            <p  style='text-align:left;font-size:18px'>@MSJError</p> " & vbTab & "                           " & vbCrLf &
                        "                            </body>"
            End With
            Dim oCompaniaBAL As New CLS_CompaniaBAL
            ' The greeting is addressed to the group responsible for cancellations rather than to
            ' a named person.
            Dim AdmProv As String = "Responsables de Cancelaciones"
            EmailTemplate.Body = EmailTemplate.Body.Replace("@NombreEmpresa", oCompaniaBAL.GetCompaniaInfo().RazonSocial)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@FechaCompleta", FormatDateTime(Date.Now, DateFormat.LongDate))
            EmailTemplate.Body = EmailTemplate.Body.Replace("@AdmProv", AdmProv)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@HoraCompleta", Date.Now.ToLongTimeString)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@MSJError", "No se pudo llevar a cabo el proceso de solicitudes de cancelación.")
            If Not String.IsNullOrEmpty(EmailTemplate.Body) Then
                CLS_Email.SendEmailMessage(EstuderConfigInfo.SmtpServer, EstuderConfigInfo.SmtpPort, EstuderConfigInfo.SmtpLogin, EstuderConfigInfo.SmtpPass,
                                         EmailTemplate.EmailSender, EmailTemplate.DisplayName, Destinatarios, EmailTemplate.Subject, EmailTemplate.Body,
                                         False, True, Nothing, EstuderConfigInfo.SmtpSSL)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception($"NotificarErrorResponsables: {ex.Message}")
        End Try
    End Function

    Public Function NotificarResumenCancelacionResponsables(ByVal CancelacionInfo As String, ByVal dt As DataTable) As Boolean
        Try
            Dim EstuderConfigBAL As New CoreFoundation.Estuder.DataLayer.CLS_CONFIG99
            Dim EstuderConfigInfo As CLS_EstuderConfigurationInfo = EstuderConfigBAL.GetConfig()

            If EstuderConfigInfo Is Nothing Then Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")

            If [GLOBAL].CONFIG.LicenseSerial = "GRUP-OXIG-NUX0-0000" Then
                'SmtpPass puede ser nulo o "" en esta licencia
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0) OrElse String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin) Then
                    EstuderConfigInfo.SmtpPass = ""
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            Else
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0 AndAlso
                         Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin)) OrElse
                         String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpPass) Then
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            End If

            Dim Destinatarios As List(Of String) = New List(Of String)

            ' If CancelacionInfo is Nothing, Split throws and the method fails with the wrapped
            ' message.
            Dim LstStringAdmin As String() = CancelacionInfo.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
            For Each email In LstStringAdmin
                If Not String.IsNullOrWhiteSpace(email) AndAlso CLS_Email.IsValidEmailAddress(email) Then
                    Destinatarios.Add(email)
                End If
            Next
            If Destinatarios.Count <= 0 Then
                Throw New Exception("No se ha configurado correctamente el correo del Administrador del sistema. Verifique su configuración [F5].")
            End If

            Dim oEmailTemplateBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
            ' The stored template is expected to carry the @MSJSolicitudesCancelacion and @Tabla
            ' tokens. A template without them is sent with no summary sentence or table.
            Dim EmailTemplate As CLS_EmailTemplateInfo = oEmailTemplateBAL.GetEmailTemplate(EmailTemplateNames.PlantillaDeCorreoConDisenoConsulta)
            If EmailTemplate Is Nothing Then Throw New Exception($"No se encontró la plantilla de correo: {EmailTemplateNames.PlantillaDeCorreoConDisenoConsulta}")
            Dim oCompaniaBAL As New CLS_CompaniaBAL
            Dim MSJSolicitudesCancelacion As String = String.Empty
            Dim AdmProvFirma As String = String.Empty
            Dim AdmProv As String = "Responsables de Cancelaciones"

            ' The shared list decides the sentence: for example, a list holding 3 UUIDs gives "Se
            ' encontraron…", and Nothing or 0 entries gives "No se encontraron…".
            If LastConsultedUUIDs IsNot Nothing AndAlso LastConsultedUUIDs.Count > 0 Then
                MSJSolicitudesCancelacion = "Se encontraron nuevas solicitudes de cancelación"
            Else
                MSJSolicitudesCancelacion = "No se encontraron nuevas solicitudes de cancelación."
            End If

            EmailTemplate.Body = EmailTemplate.Body.Replace("@NombreEmpresa", oCompaniaBAL.GetCompaniaInfo().RazonSocial)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@FechaCompleta", FormatDateTime(Date.Now, DateFormat.LongDate))
            EmailTemplate.Body = EmailTemplate.Body.Replace("@AdmProv", AdmProv)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@HoraCompleta", Date.Now.ToLongTimeString)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@MSJSolicitudesCancelacion", MSJSolicitudesCancelacion)
            ' The table is inserted after all other tokens have been replaced, so company names or
            ' UUIDs inside the rows are never scanned for placeholders. If dt is Nothing,
            ' GetPlantilla throws and the error is wrapped a second time here.
            EmailTemplate.Body = EmailTemplate.Body.Replace("@Tabla", GetPlantilla(dt))

            If Not String.IsNullOrEmpty(EmailTemplate.Body) Then
                CLS_Email.SendEmailMessage(EstuderConfigInfo.SmtpServer, EstuderConfigInfo.SmtpPort, EstuderConfigInfo.SmtpLogin, EstuderConfigInfo.SmtpPass,
                                        EmailTemplate.EmailSender, EmailTemplate.DisplayName, Destinatarios, EmailTemplate.Subject, EmailTemplate.Body,
                                        False, True, Nothing, EstuderConfigInfo.SmtpSSL)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception($"NotificarAdministrador: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Does the same as NotificarResumenCancelacionResponsables, except that recipients are the
    ''' administrator addresses from the system configuration and the greeting is "Administrador".
    ''' The row table and the found/not-found sentence are built the same way from dt and
    ''' LastConsultedUUIDs.
    ''' </summary>
    Public Function NotificarResumenCancelacionAdministrador(ByVal dt As DataTable) As Boolean
        Try
            Dim EstuderConfigBAL As New CoreFoundation.Estuder.DataLayer.CLS_CONFIG99
            Dim EstuderConfigInfo As CLS_EstuderConfigurationInfo = EstuderConfigBAL.GetConfig()

            If EstuderConfigInfo Is Nothing Then Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")

            If [GLOBAL].CONFIG.LicenseSerial = "GRUP-OXIG-NUX0-0000" Then
                'SmtpPass puede ser nulo o "" en esta licencia
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0) OrElse String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin) Then
                    EstuderConfigInfo.SmtpPass = ""
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            Else
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0 AndAlso
                         Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin)) OrElse
                         String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpPass) Then
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            End If

            Dim Destinatarios As List(Of String) = New List(Of String)
            ' A Nothing AdministratorEmail makes Split throw. Blank or invalid entries are
            ' skipped, and the method throws only when none are left.
            Dim LstStringAdmin As String() = EstuderConfigInfo.AdministratorEmail.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
            For Each email In LstStringAdmin
                If Not String.IsNullOrWhiteSpace(email) AndAlso CLS_Email.IsValidEmailAddress(email) Then
                    Destinatarios.Add(email)
                End If
            Next
            If Destinatarios.Count <= 0 Then
                Throw New Exception("No se ha configurado correctamente el correo del Administrador del sistema. Verifique su configuración [F5].")
            End If

            Dim oEmailTemplateBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
            Dim EmailTemplate As CLS_EmailTemplateInfo = oEmailTemplateBAL.GetEmailTemplate(EmailTemplateNames.PlantillaDeCorreoConDisenoConsulta)
            If EmailTemplate Is Nothing Then Throw New Exception($"No se encontró la plantilla de correo: {EmailTemplateNames.PlantillaDeCorreoConDisenoConsulta}")
            Dim oCompaniaBAL As New CLS_CompaniaBAL
            Dim MSJSolicitudesCancelacion As String = String.Empty
            Dim AdmProvFirma As String = String.Empty
            Dim AdmProv As String = "Administrador"

            If LastConsultedUUIDs IsNot Nothing AndAlso LastConsultedUUIDs.Count > 0 Then
                MSJSolicitudesCancelacion = "Se encontraron nuevas solicitudes de cancelación"
            Else
                MSJSolicitudesCancelacion = "No se encontraron nuevas solicitudes de cancelación."
            End If

            EmailTemplate.Body = EmailTemplate.Body.Replace("@NombreEmpresa", oCompaniaBAL.GetCompaniaInfo().RazonSocial)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@FechaCompleta", FormatDateTime(Date.Now, DateFormat.LongDate))
            EmailTemplate.Body = EmailTemplate.Body.Replace("@AdmProv", AdmProv)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@HoraCompleta", Date.Now.ToLongTimeString)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@MSJSolicitudesCancelacion", MSJSolicitudesCancelacion)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@Tabla", GetPlantilla(dt))

            If Not String.IsNullOrEmpty(EmailTemplate.Body) Then
                CLS_Email.SendEmailMessage(EstuderConfigInfo.SmtpServer, EstuderConfigInfo.SmtpPort, EstuderConfigInfo.SmtpLogin, EstuderConfigInfo.SmtpPass,
                                           EmailTemplate.EmailSender, EmailTemplate.DisplayName, Destinatarios, EmailTemplate.Subject, EmailTemplate.Body,
                                           False, True, Nothing, EstuderConfigInfo.SmtpSSL)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception($"NotificarAdministrador: {ex.Message}")
        End Try
    End Function

    Public Function NotificarRespuestaAProveedor(ByVal CancelacionInfo As CLS_FacturasCancelacion_Info, ByVal IsDecline As Boolean, ByVal Comments As String) As Boolean
        Try
            ' The request object is checked first because every later step, from recipients to
            ' placeholders, reads from it.
            If CancelacionInfo Is Nothing Then Throw New Exception("No se ha recibido el resultado de la ejecución del proceso.")
            Dim EstuderConfigBAL As New CoreFoundation.Estuder.DataLayer.CLS_CONFIG99
            Dim EstuderConfigInfo As CLS_EstuderConfigurationInfo = EstuderConfigBAL.GetConfig()

            If EstuderConfigInfo Is Nothing Then Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")
            If [GLOBAL].CONFIG.LicenseSerial = "GRUP-OXIG-NUX0-0000" Then
                'SmtpPass puede ser nulo o "" en esta licencia
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0) OrElse String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin) Then
                    EstuderConfigInfo.SmtpPass = ""
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            Else
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0 AndAlso
                         Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin)) OrElse
                         String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpPass) Then
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            End If

            Dim Destinatarios As List(Of String) = New List(Of String)

            ' A Nothing EmailEmisor throws here. Only valid addresses are kept, and an empty
            ' result stops the method before the template is loaded.
            Dim LstStringAdmin As String() = CancelacionInfo.EmailEmisor.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
            For Each email In LstStringAdmin
                If Not String.IsNullOrWhiteSpace(email) AndAlso CLS_Email.IsValidEmailAddress(email) Then
                    Destinatarios.Add(email)
                End If
            Next
            If Destinatarios.Count <= 0 Then
                Throw New Exception("No se ha recibido el correo del proveedor.")
            End If
            'Preparar plantilla de correo
            Dim oEmailTemplateBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
            Dim EmailTemplate As CLS_EmailTemplateInfo = oEmailTemplateBAL.GetEmailTemplate(If(IsDecline, EmailTemplateNames.RechazarCancelacionDeProveedor, EmailTemplateNames.AceptarCancelacionDeProveedor))
            ' The error text uses the literal template names matching the IsDecline choice above.
            If EmailTemplate Is Nothing Then Throw New Exception($"No se encontró la plantilla de correo: {If(IsDecline, "RechazarCancelacionDeProveedor", "AceptarCancelacionDeProveedor")}")

            EmailTemplate.Body = EmailTemplate.Body.Replace("@UUID", CancelacionInfo.UUID)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@RFCEMISOR", CancelacionInfo.RFCEmisor)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@RFCRECEPTOR", CancelacionInfo.RFCReceptor)
            ' Both dates are Date values and are converted to text implicitly by VB's
            ' date-to-string rules for the current culture.
            EmailTemplate.Body = EmailTemplate.Body.Replace("@FECHAEMISION", CancelacionInfo.FechaEmision)
            ' The "C" format uses the current culture's currency symbol and separators, so the
            ' amount 1234.5 is shown with two decimals and grouping, for example "$1,234.50" in a
            ' culture that uses "$".
            EmailTemplate.Body = EmailTemplate.Body.Replace("@TOTAL", CancelacionInfo.Total.ToString("C"))
            EmailTemplate.Body = EmailTemplate.Body.Replace("@FECHACANCELACION", CancelacionInfo.FechaCancelacion)
            ' If Comments is Nothing, String.Replace removes the @COMENTARIOS token instead of
            ' failing.
            EmailTemplate.Body = EmailTemplate.Body.Replace("@COMENTARIOS", Comments)

            EmailTemplate.Subject = EmailTemplate.Subject.Replace("@RFCRECEPTOR", CancelacionInfo.RFCReceptor)
            CLS_Email.SendEmailMessage(EstuderConfigInfo.SmtpServer, EstuderConfigInfo.SmtpPort, EstuderConfigInfo.SmtpLogin, EstuderConfigInfo.SmtpPass,
                                       EmailTemplate.EmailSender, EmailTemplate.DisplayName, Destinatarios, EmailTemplate.Subject, EmailTemplate.Body,
                                       False, True, Nothing, EstuderConfigInfo.SmtpSSL)
            Return True
        Catch ex As Exception
            Throw New Exception($"NotificarAdministrador: {ex.Message}")
        End Try
    End Function

    Public Function NotificarRespuestaAProveedorPlantilla(ByVal CancelacionInfo As CLS_FacturasCancelacion_Info, ByVal IsDecline As Boolean, ByVal Comments As String) As Boolean
        Try

            Dim Fecha As String = ""
            Dim Estatus As String = ""
            Dim MSJSolicitudesCancelacion As String = ""
            Dim FechaSolicitud As String = ""
            Dim SaludoCorreo As String = "Proveedor"

            If CancelacionInfo Is Nothing Then Throw New Exception("No se ha recibido el resultado de la ejecución del proceso.")
            Dim EstuderConfigBAL As New CoreFoundation.Estuder.DataLayer.CLS_CONFIG99
            Dim EstuderConfigInfo As CLS_EstuderConfigurationInfo = EstuderConfigBAL.GetConfig()

            If EstuderConfigInfo Is Nothing Then Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")
            If [GLOBAL].CONFIG.LicenseSerial = "GRUP-OXIG-NUX0-0000" Then
                'SmtpPass puede ser nulo o "" en esta licencia
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0) OrElse String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin) Then
                    EstuderConfigInfo.SmtpPass = ""
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            Else
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0 AndAlso
                         Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin)) OrElse
                         String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpPass) Then
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            End If

            Dim Destinatarios As List(Of String) = New List(Of String)

            Dim LstStringAdmin As String() = CancelacionInfo.EmailEmisor.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
            For Each email In LstStringAdmin
                If Not String.IsNullOrWhiteSpace(email) AndAlso CLS_Email.IsValidEmailAddress(email) Then
                    Destinatarios.Add(email)
                End If
            Next
            If Destinatarios.Count <= 0 Then
                Throw New Exception("No se ha recibido el correo del proveedor.")
            End If

            'Preparar plantilla de correo
            Dim oEmailTemplateBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
            ' The acceptance design name has the same value as the design-consulta acceptance
            ' constant, so both constants reach the same stored template.
            Dim EmailTemplate As CLS_EmailTemplateInfo = oEmailTemplateBAL.GetEmailTemplate(If(IsDecline, EmailTemplateNames.PlantillaDeCorreoConDiseñoRechazo, EmailTemplateNames.PlantillaDeCorreoConDiseñoAceptacion))
            If EmailTemplate Is Nothing Then Throw New Exception($"No se encontró la plantilla de correo: {If(IsDecline, "RechazarCancelacionDeProveedor", "AceptarCancelacionDeProveedor")}")

            Dim oCompaniaBAL As New CLS_CompaniaBAL

            EmailTemplate.Body = EmailTemplate.Body.Replace("@NombreEmpresa", oCompaniaBAL.GetCompaniaInfo().RazonSocial)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@FechaCompleta", FormatDateTime(Date.Now, DateFormat.LongDate))
            EmailTemplate.Body = EmailTemplate.Body.Replace("@AdmProv", SaludoCorreo)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@HoraCompleta", Date.Now.ToLongTimeString)
            ' GetPlantillaCancelacion throws when UUID or ReceptorRazonSocial is Nothing. That
            ' error is rewrapped twice before it reaches the caller.
            EmailTemplate.Body = EmailTemplate.Body.Replace("@Tabla", GetPlantillaCancelacion(CancelacionInfo))
            EmailTemplate.Body = EmailTemplate.Body.Replace("@TextoComentario", Comments)
            CLS_Email.SendEmailMessage(EstuderConfigInfo.SmtpServer, EstuderConfigInfo.SmtpPort, EstuderConfigInfo.SmtpLogin, EstuderConfigInfo.SmtpPass,
                                       EmailTemplate.EmailSender, EmailTemplate.DisplayName, Destinatarios, EmailTemplate.Subject, EmailTemplate.Body,
                                       False, True, Nothing, EstuderConfigInfo.SmtpSSL)
            Return True
        Catch ex As Exception
            Throw New Exception($"NotificarAdministrador: {ex.Message}")

        End Try
    End Function

    ''' <summary>
    ''' Sends one combined notice for a group of answered requests. Aceptar chooses the acceptance
    ''' design (True) or the rejection design (False). The table holds a data row and a reason row
    ''' for each item. Recipients are the union of every valid address in each item's EmailEmisor,
    ''' with exact duplicates removed. A Nothing or empty list throws, so a caller must not pass an
    ''' empty group.
    ''' </summary>
    Public Function NotificarRespuestaMultipleAProveedorPlantilla(ByVal CancelacionesInfo As List(Of CLS_FacturasCancelacion_Info), ByVal Aceptar As Boolean) As Boolean
        Try
            Dim Fecha As String = ""
            Dim Estatus As String = ""
            Dim MSJSolicitudesCancelacion As String = ""
            Dim FechaSolicitud As String = ""
            Dim SaludoCorreo As String = "Proveedor"
            ' This check runs before any configuration or template work, so an empty group fails
            ' fast with the "no result received" message.
            If CancelacionesInfo Is Nothing OrElse CancelacionesInfo.Count <= 0 Then Throw New Exception("No se ha recibido el resultado de la ejecución del proceso.")
            Dim EstuderConfigBAL As New CoreFoundation.Estuder.DataLayer.CLS_CONFIG99
            Dim EstuderConfigInfo As CLS_EstuderConfigurationInfo = EstuderConfigBAL.GetConfig()

            If EstuderConfigInfo Is Nothing Then Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")
            If [GLOBAL].CONFIG.LicenseSerial = "GRUP-OXIG-NUX0-0000" Then
                'SmtpPass puede ser nulo o "" en esta licencia
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0) OrElse String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin) Then
                    EstuderConfigInfo.SmtpPass = ""
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            Else
                If Not (Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpServer) AndAlso EstuderConfigInfo.SmtpPort > 0 AndAlso
                         Not String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpLogin)) OrElse
                         String.IsNullOrWhiteSpace(EstuderConfigInfo.SmtpPass) Then
                    Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
                End If
            End If

            'Preparar plantilla de correo
            Dim oEmailTemplateBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
            ' The test is negated: Aceptar False selects the rejection design and True selects the
            ' acceptance design.
            Dim EmailTemplate As CLS_EmailTemplateInfo = oEmailTemplateBAL.GetEmailTemplate(If(Not Aceptar, EmailTemplateNames.PlantillaDeCorreoConDiseñoRechazo, EmailTemplateNames.PlantillaDeCorreoConDiseñoAceptacion))
            If EmailTemplate Is Nothing Then Throw New Exception($"No se encontró la plantilla de correo: {If(Not Aceptar, "RechazarCancelacionDeProveedor", "AceptarCancelacionDeProveedor")}")

            Dim oCompaniaBAL As New CLS_CompaniaBAL
            ' The whole table is rendered once before the recipient loop, so a failure rendering
            ' any item (for example a Nothing UUID) stops the notice before any address is read.
            Dim TemplateHtml As String = GetPlantillaCancelacion(CancelacionesInfo)
            Dim Destinatarios As New List(Of String)
            For Each cancelacionInfo As CLS_FacturasCancelacion_Info In CancelacionesInfo
                ' Each item's EmailEmisor must not be Nothing, or Split throws and the whole group
                ' notice fails.
                Dim LstStringAdmin As String() = cancelacionInfo.EmailEmisor.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
                For Each email In LstStringAdmin
                    If Not String.IsNullOrWhiteSpace(email) AndAlso CLS_Email.IsValidEmailAddress(email) Then
                        ' An address is added only if an equal string is not already present. For
                        ' example, items with "a;b" and "b;c" give the recipients a, b, c.
                        If Not Destinatarios.Exists(Function(e) e = email) Then
                            Destinatarios.Add(email)
                        End If
                    End If
                Next
                ' These three replacements run once per item, but the tokens are gone after the
                ' first pass, so the result is the same as running them once.
                EmailTemplate.Body = EmailTemplate.Body.Replace("@NombreEmpresa", oCompaniaBAL.GetCompaniaInfo().RazonSocial)
                EmailTemplate.Body = EmailTemplate.Body.Replace("@FechaCompleta", FormatDateTime(Date.Now, DateFormat.LongDate))
                EmailTemplate.Body = EmailTemplate.Body.Replace("@AdmProv", SaludoCorreo)
            Next
            EmailTemplate.Body = EmailTemplate.Body.Replace("@HoraCompleta", Date.Now.ToLongTimeString)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@Tabla", TemplateHtml)
            ' Fixed text fills the comment token, because a group has no single comment to show.
            EmailTemplate.Body = EmailTemplate.Body.Replace("@TextoComentario", "Solicitudes Respondidas correctamente")

            ' No empty-recipient check is made here, so the list passed may be empty when no item
            ' carries a valid address.
            CLS_Email.SendEmailMessage(EstuderConfigInfo.SmtpServer, EstuderConfigInfo.SmtpPort, EstuderConfigInfo.SmtpLogin, EstuderConfigInfo.SmtpPass,
                                       EmailTemplate.EmailSender, EmailTemplate.DisplayName, Destinatarios, EmailTemplate.Subject, EmailTemplate.Body,
                                       False, True, Nothing, EstuderConfigInfo.SmtpSSL)
            Return True
        Catch ex As Exception
            Throw New Exception($"NotificarAdministrador: {ex.Message}")

        End Try
    End Function

    ''' <summary>
    ''' Renders dt as an HTML table with one row per DataRow and the columns RFC, company name,
    ''' UUID, amount, stamp date and cancellation status text. It reads the columns FechaEmision,
    ''' Total, RFCEmisor, EmisorRazonSocial, UUID and EstatusCancelacion by name. A missing column
    ''' throws, and the error is rewrapped with a prefix. An empty table yields only the header row.
    ''' </summary>
    Public Function GetPlantilla(ByVal dt As DataTable) As String
        Try
            Dim TemplateHtml As New Text.StringBuilder
            Dim fecha As Date = Nothing
            Dim FechaTexto As String
            Dim montoTotal As Double

            TemplateHtml.AppendLine("<center><table width='1582' border='1' style='font-size:18px; font-family:arial ;color: black; text-align:center'>")
            TemplateHtml.AppendLine("  <tr  bgcolor='#2D3E6E'>")
            TemplateHtml.AppendLine("    <td width='145' style='color: #fff' ><b >RFC Emisor</b></td>")
            TemplateHtml.AppendLine("    <td width='187' style='color: #fff' ><b >Razon Social</b></td>")
            TemplateHtml.AppendLine("    <td width='153' style='color: #fff' ><b >UUID</b></td>")
            TemplateHtml.AppendLine("    <td width='46' style='color: #fff' ><b >Monto</b></td>")
            TemplateHtml.AppendLine("    <td width='192' style='color: #fff' ><b >Fecha Timbrado</b></td>")
            TemplateHtml.AppendLine("    <td width='192' style='color: #fff'><b ><p>Estatus de Cancelacion</b></p></td>")
            TemplateHtml.AppendLine("  </tr>")

            For Each drComprobante As DataRow In dt.Rows
                ' A DBNull or blank FechaEmision gives an empty cell, because DBNull converts to
                ' an empty string. Other text is parsed as a DateTime with the current culture, so
                ' text the culture cannot read throws.
                If String.IsNullOrWhiteSpace(drComprobante("FechaEmision").ToString) Then
                    FechaTexto = ""
                Else
                    fecha = CType(drComprobante("FechaEmision").ToString, DateTime)
                    FechaTexto = fecha.ToShortDateString.ToString()
                End If

                TemplateHtml.AppendLine("  <tr>")
                ' The columns built by ConfiguracionTablaComprobantes hold text, so Total must be
                ' numeric text. DBNull or non-numeric text fails this cast and aborts the whole
                ' table.
                montoTotal = CType(drComprobante("Total"), Double)

                TemplateHtml.AppendLine($"    <td style='font-size:16px; font-family:arial ' width='145'>{drComprobante("RFCEmisor").ToString}</td>")
                TemplateHtml.AppendLine($"    <td style='font-size:16px; font-family:arial ' width='187'>{drComprobante("EmisorRazonSocial").ToString}</td>")
                TemplateHtml.AppendLine($"    <td style='font-size:16px; font-family:arial ' width='153'>{drComprobante("UUID").ToString}</td>")
                TemplateHtml.AppendLine($"    <td style='font-size:16px; font-family:arial ' width='46'>{montoTotal.ToString("C")}</td>")
                TemplateHtml.AppendLine($"    <td style='font-size:16px; font-family:arial ' width='192'><p>{FechaTexto}</p></td>")
                ' CType turns the cell into the enum through its numeric value, so numeric text
                ' such as "7" or an Integer works. A status name stored as text fails the cast,
                ' unlike the Enum.Parse used in ReponderSolicitudesCancelacion.
                TemplateHtml.AppendLine($"    <td style='font-size:16px; font-family:arial ' width='192'>Comentario: {GetEstatusCancelacion(CType(drComprobante("EstatusCancelacion"), CLS_ComprobanteInfo.eEstatusCancelacion))}</td>")
                TemplateHtml.AppendLine("  </tr>")

            Next

            TemplateHtml.AppendLine("</table>")
            TemplateHtml.AppendLine("</center>")

            Return TemplateHtml.ToString
        Catch ex As Exception
            Throw New Exception($"GetPlantilla: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Maps each cancellation status to Spanish display text. The status Ninguno is shown as
    ''' "Vigente". Any value not listed, including a number outside the enum, returns an empty
    ''' string instead of throwing. The function is Shared and reads no instance state.
    ''' </summary>
    Public Shared Function GetEstatusCancelacion(ByVal EstatusCancelacion As CLS_ComprobanteInfo.eEstatusCancelacion) As String
        Select Case EstatusCancelacion
            Case CLS_ComprobanteInfo.eEstatusCancelacion.Ninguno
                Return "Vigente"
            Case CLS_ComprobanteInfo.eEstatusCancelacion.Cancelado
                Return "Cancelado"
            Case CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoSinAceptacion
                Return "Cancelado Sin Aceptación"
            Case CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoConAceptacion
                Return "Cancelado Con Aceptación"
            Case CLS_ComprobanteInfo.eEstatusCancelacion.AceptacionCancelacion
                Return "Aceptación Cancelación"
            Case CLS_ComprobanteInfo.eEstatusCancelacion.PlazoVencido
                Return "Plazo Vencido"
            Case CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso
                Return "En Proceso"
            Case CLS_ComprobanteInfo.eEstatusCancelacion.SolicitudRechazada
                Return "Solicitud Rechazada"
            Case CLS_ComprobanteInfo.eEstatusCancelacion.RechazoCancelacion
                Return "Rechazo Cancelación"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Builds the one-row HTML table used by NotificarRespuestaAProveedorPlantilla. The last column
    ''' is the current date in short format, taken at render time. UUID and ReceptorRazonSocial are
    ''' read with ToString, so Nothing in either throws, and the error is rewrapped with a prefix.
    ''' </summary>
    Public Function GetPlantillaCancelacion(ByVal CancelacionInfo As CLS_FacturasCancelacion_Info) As String
        Try
            Dim FechaSolicitud As String
            ' An unset Date equals Date.MinValue and yields an empty cell. A Date converted to
            ' text is never blank, so only the MinValue test leads to the empty branch. Or, unlike
            ' OrElse, evaluates both sides.
            If Date.Compare(Date.MinValue, CancelacionInfo.FechaEmision) = 0 Or String.IsNullOrWhiteSpace(CancelacionInfo.FechaEmision) Then
                FechaSolicitud = ""
            Else
                FechaSolicitud = CancelacionInfo.FechaEmision.ToShortDateString.ToString()
            End If
            Dim TemplateHtml As New Text.StringBuilder

            TemplateHtml.AppendLine("<center><table width='1582' border='1' style='font-size:18px; font-family:arial ;color: black; text-align:center'>")
            TemplateHtml.AppendLine("  <tr bgcolor='#2D3E6E'>")
            TemplateHtml.AppendLine("    <td  width='145'style=""color:white""><b>Folio Fiscal</b></td>")
            TemplateHtml.AppendLine("    <td  width='187'style=""color:white""><b>RFC Receptor</b></td>")
            TemplateHtml.AppendLine("    <td  width='153'style=""color:white""><b>Razon Social Receptor</b></td>")
            TemplateHtml.AppendLine("    <td  width='192'style=""color:white""><b>Fecha Timbrado</b></td>")
            TemplateHtml.AppendLine("    <td  width='46'style=""color:white""><b>Monto</b></td>")
            TemplateHtml.AppendLine("    <td  width='192'style=""color:white""><b><p>Fecha Respuesta</b></p></td>")
            TemplateHtml.AppendLine("  </tr>")
            TemplateHtml.AppendLine("  <tr>")
            TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='145'>{CancelacionInfo.UUID.ToString()}</td>")
            TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='187'>{CancelacionInfo.RFCReceptor}</td>")
            TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='153'>{CancelacionInfo.ReceptorRazonSocial.ToString()}</td>")
            TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='192'>{FechaSolicitud}</td>")
            TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='46'>{CancelacionInfo.Total.ToString("C")}</td>")
            ' The response date is the moment of rendering, not a stored field. The list version
            ' below uses the long date format for this same column.
            TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='192'>{Date.Now.ToShortDateString().ToString()}</td>")
            TemplateHtml.AppendLine("  </tr>")

            TemplateHtml.AppendLine("</table>")
            TemplateHtml.AppendLine("</center>")
            Return TemplateHtml.ToString
        Catch ex As Exception
            Throw New Exception($"GetPlantillaCancelacion: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Builds the table for a group of requests. Each item contributes a data row and then a
    ''' highlighted full-width row (colspan 6) holding its cancellation reason. An empty list yields
    ''' only the header. A Nothing list makes For Each throw, and the error is rewrapped with a
    ''' prefix.
    ''' </summary>
    Public Function GetPlantillaCancelacion(ByVal CancelacionesInfo As List(Of CLS_FacturasCancelacion_Info)) As String
        Try
            Dim FechaSolicitud As String

            Dim TemplateHtml As New Text.StringBuilder

            TemplateHtml.AppendLine("<center><table width='1582' border='1' style='font-size:18px; font-family:arial ;color: black; text-align:center'>")
            TemplateHtml.AppendLine("  <tr bgcolor='#2D3E6E'>")
            TemplateHtml.AppendLine("    <td  width='145'style=""color:white""><b>Folio Fiscal</b></td>")
            TemplateHtml.AppendLine("    <td  width='187'style=""color:white""><b>RFC Receptor</b></td>")
            TemplateHtml.AppendLine("    <td  width='153'style=""color:white""><b>Razon Social Receptor</b></td>")
            TemplateHtml.AppendLine("    <td  width='192'style=""color:white""><b>Fecha Timbrado</b></td>")
            TemplateHtml.AppendLine("    <td  width='46'style=""color:white""><b>Monto</b></td>")
            TemplateHtml.AppendLine("    <td  width='192'style=""color:white""><b><p>Fecha de Respuesta</b></p></td>")
            TemplateHtml.AppendLine("  </tr>")

            For Each cancelacionInfo As CLS_FacturasCancelacion_Info In CancelacionesInfo
                ' Follows the same blank-date rule as the single-item version: only Date.MinValue
                ' gives an empty cell.
                If Date.Compare(Date.MinValue, cancelacionInfo.FechaEmision) = 0 Or String.IsNullOrWhiteSpace(cancelacionInfo.FechaEmision) Then
                    FechaSolicitud = ""
                Else
                    FechaSolicitud = cancelacionInfo.FechaEmision.ToShortDateString.ToString()
                End If

                TemplateHtml.AppendLine("  <tr>")
                TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='145'>{cancelacionInfo.UUID.ToString()}</td>")
                TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='187'>{cancelacionInfo.RFCReceptor}</td>")
                TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='153'>{cancelacionInfo.ReceptorRazonSocial.ToString()}</td>")
                TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='192'>{FechaSolicitud}</td>")
                TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='46'>{cancelacionInfo.Total.ToString("C")}</td>")
                TemplateHtml.AppendLine($"    <td style=' font-size:16px;font-family:arial ' width='192'>{Date.Now.ToLongDateString().ToString()}</td>")
                TemplateHtml.AppendLine("  </tr>")

                TemplateHtml.AppendLine("  <tr style='background-color:#FAF0A0;  font-weight: bold; font-size: 18px; border: 1px solid #E8C424 ; border-radius: 0px;text-align:left;' >")
                ' The reason is interpolated as is, so a Nothing MotivoCancelacion shows as an
                ' empty text after the label.
                TemplateHtml.AppendLine($"    <td style='font-size:16px;font-family:arial ' width='145' colspan='6'>Motivo de Cancelación: {cancelacionInfo.MotivoCancelacion}</td>")
                TemplateHtml.AppendLine("  </tr>")
            Next
            TemplateHtml.AppendLine("</table>")
            TemplateHtml.AppendLine("</center>")
            Return TemplateHtml.ToString
        Catch ex As Exception
            Throw New Exception($"GetPlantillaCancelacion: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Creates the empty table shape that ReponderSolicitudesCancelacion and GetPlantilla read by
    ''' column name. There are fourteen columns, added without a type, so each is a String column.
    ''' Readers convert the values with CType, Convert or Enum.Parse, and a column renamed here must
    ''' be renamed in those readers too.
    ''' </summary>
    Public Function ConfiguracionTablaComprobantes() As DataTable
        Try
            Dim dt As New DataTable

            dt.Columns.Add("NUM_DOC")
            dt.Columns.Add("RFCEmisor")
            dt.Columns.Add("RFCReceptor")
            dt.Columns.Add("UUID")
            dt.Columns.Add("FechaSolicitud")
            dt.Columns.Add("EmisorRazonSocial")
            dt.Columns.Add("ReceptorRazonSocial")
            dt.Columns.Add("FechaEmision")
            dt.Columns.Add("Total")
            dt.Columns.Add("EstatusCancelacion")
            dt.Columns.Add("EmailEmisor")
            dt.Columns.Add("CorreoInterno")
            dt.Columns.Add("MotivoCancelacion")
            dt.Columns.Add("Mensaje")

            Return dt
        Catch ex As Exception
            Throw New Exception($"ConfiguracionTablaComprobantes: {ex.Message}")

        End Try
    End Function

    ''' <summary>
    ''' Looks up each UUID through GetCancelacionInfo. It keeps only results that are not Nothing
    ''' and have Id above 0, in the input order, so a repeated UUID appears twice. The method
    ''' returns Nothing, not an empty list, when UUIDs is Nothing or empty, and an empty list when
    ''' no lookup succeeded.
    ''' </summary>
    Public Function GetSolicitudes(ByVal UUIDs As List(Of String)) As List(Of CLS_FacturasCancelacion_Info)
        Try
            If UUIDs IsNot Nothing AndAlso UUIDs.Count > 0 Then
                Dim solicitudesInfo As New List(Of CLS_FacturasCancelacion_Info)
                Dim oFacturasCancelacion_BAL As New CLS_FacturasCancelacion_BAL()

                For Each UUID As String In UUIDs
                    Dim cancelacionInfo As CLS_FacturasCancelacion_Info = oFacturasCancelacion_BAL.GetCancelacionInfo(UUID)
                    If cancelacionInfo IsNot Nothing AndAlso cancelacionInfo.Id > 0 Then
                        solicitudesInfo.Add(cancelacionInfo)
                    End If
                Next
                Return solicitudesInfo
            End If
            Return Nothing
        Catch ex As Exception
            Throw New Exception($"GetSolicitudes: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Accepts or rejects, according to AceptacionSolicitudes, every request row in dt, and reports
    ''' progress through CallBack. Rows are grouped by RFCEmisor. Within a group, each row is
    ''' converted, answered by RespuestaCancelacion without its own mail, and used to update the
    ''' supplier's stored address. Then one combined notice goes out for the group. A failure on one
    ''' row is reported as a SETMESSAGE and the loop continues. A failure outside the row loop ends
    ''' the run with ERROR, and CLOSE is always the last event.
    ''' </summary>
    Public Sub ReponderSolicitudesCancelacion(ByRef CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack, ByRef dt As DataTable, ByVal AceptacionSolicitudes As Boolean)
        Try
            ' BEGIN is fired before any work so a listener can prepare, and CLOSE in the Finally
            ' block pairs with it on every path.
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "BEGIN"})
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWLOADING", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Respondiendo solicitudes"})

            Dim RFCReceptorAnterior As String = String.Empty
            ' The project map is loaded once, for the project active when the call starts.
            ' Connection switches inside the loop do not reload it.
            Dim CancelacionConfigInfo As CLS_CancelacionConfig_Info = LoadXMLConfig()
            ' The grouping key is the RFCEmisor text. A DBNull cell comes back as Nothing and
            ' forms its own group.
            Dim groups = dt.AsEnumerable().GroupBy(Function(row) row.Field(Of String)("RFCEmisor"))

            ' This is a running index across all groups. It is incremented in Finally, so each row
            ' gets the next number whether it succeeded or failed: the first row of the second
            ' group continues from the last number of the first.
            Dim cont As Integer = 0
            For Each grupoComprobante In groups
                Dim cancelacionesInfo As New List(Of CLS_FacturasCancelacion_Info)
                ' The group notice is sent through this instance after the row loop, so it runs
                ' under whatever project connection the last switch in the group left active.
                Dim cancelanetBal As New CLS_Cancelacion_BAL
                'Agrupar por el RFC_Emisor
                Dim rowsComprobantes As DataRow() = dt.Select($"RFCEmisor = '{grupoComprobante.Key}' ")
                For Each drComprobante As DataRow In rowsComprobantes
                    Try
                        Dim RFCReceptor As String = Convert.ToString(drComprobante("RFCReceptor"))
                        'Cambiar el Proyecto al RFCReceptor 
                        If RFCReceptor <> RFCReceptorAnterior Then
                            ' If this throws because the RFC is not mapped, the row is reported as
                            ' an error and RFCReceptorAnterior stays unchanged, so the next row
                            ' with the same RFC tries the switch again.
                            ChangeConfig99ConnectionByRFC(RFCReceptor, CancelacionConfigInfo)
                            cancelanetBal = New CLS_Cancelacion_BAL
                            RFCReceptorAnterior = RFCReceptor
                        End If

                        Dim cancelacionInfo As New CLS_FacturasCancelacion_Info()

                        With cancelacionInfo
                            ' All cells are String, so NUM_DOC must be integer text and the two
                            ' date cells must parse in the current culture. DBNull in any cell
                            ' cast with CType throws, and only this row is reported as failed.
                            .Id = CType(drComprobante("NUM_DOC"), Integer)
                            .RFCEmisor = CType(drComprobante("RFCEmisor"), String)
                            .RFCReceptor = CType(drComprobante("RFCReceptor"), String)
                            .UUID = CType(drComprobante("UUID"), String)
                            .FechaSolicitud = CType(drComprobante("FechaSolicitud"), Date)
                            .EmisorRazonSocial = CType(drComprobante("EmisorRazonSocial"), String)
                            .ReceptorRazonSocial = CType(drComprobante("ReceptorRazonSocial"), String)
                            .FechaEmision = CType(drComprobante("FechaEmision"), Date)
                            .Total = CType(drComprobante("Total"), Double)
                            ' Enum.Parse accepts either the member name or its numeric text, so
                            ' both forms of the status cell work here.
                            .EstatusCancelacion = CType([Enum].Parse(GetType(CLS_ComprobanteInfo.eEstatusCancelacion), CStr(drComprobante("EstatusCancelacion"))), CLS_ComprobanteInfo.eEstatusCancelacion)
                            .EmailEmisor = CType(drComprobante("EmailEmisor"), String)
                            .MotivoCancelacion = Convert.ToString(drComprobante("MotivoCancelacion"))
                        End With

                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWLOADING", .MssgGral = $"Respondiendo Solicitud...", .MssgDet = $"{cancelacionInfo.UUID}"})
                        ' EnviarCorreo is False, so no per-row supplier mail is sent, and the
                        ' group notice after the loop takes its place. CorreoInterno is passed as
                        ' an Object into a String parameter, and a DBNull there fails the
                        ' conversion and marks the row as failed.
                        Dim Resultado As String = RespuestaCancelacion(CallBack, cancelacionInfo, AceptacionSolicitudes, CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor, drComprobante("CorreoInterno"), False)
                        ' Only rows whose answer came back blank join the group notice.
                        ' RespuestaCancelacion returns Nothing for an unsaved request (Id 0 or
                        ' less), and IsNullOrWhiteSpace counts that as blank. An unexpected error
                        ' inside it comes back as the text "False", which keeps the row out.
                        If String.IsNullOrWhiteSpace(Resultado) Then
                            cancelacionesInfo.Add(cancelacionInfo)
                        End If

                        ' The supplier address merge runs whatever the answer result was, and its
                        ' own errors are reported through CallBack rather than thrown.
                        ModificarCorreoProveedor(CallBack, cancelacionInfo.RFCEmisor, drComprobante("EmailEmisor"))

                        ' Two SETMESSAGE events share this row's IntValue. This first one always
                        ' carries the success text, and the next one carries Resultado when it is
                        ' not blank.
                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                            .StepCustom = "SETMESSAGE",
                                            .MssgGral = "Respuesta enviada correctamente",
                                            .MssgDet = cancelacionInfo.UUID,
                                            .StrValue = [Enum].GetName(GetType(CLS_ComprobanteInfo.eEstatusCancelacion), cancelacionInfo.EstatusCancelacion),
                                            .IntValue = cont
                            })
                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                            .StepCustom = "SETMESSAGE",
                                            .MssgGral = If(
                                                            String.IsNullOrWhiteSpace(Resultado),
                                                             "Respuesta enviada correctamente",
                                                              Resultado
                                                            ),
                                            .MssgDet = cancelacionInfo.UUID,
                                            .StrValue = [Enum].GetName(GetType(CLS_ComprobanteInfo.eEstatusCancelacion), cancelacionInfo.EstatusCancelacion),
                                            .IntValue = cont
                            })

                    Catch ex As Exception
                        ' Raw cell values are used because the failure may have happened before
                        ' cancelacionInfo was filled.
                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                                .StepCustom = "SETMESSAGE",
                                                .MssgGral = $"Ocurrio un error al momento de responder la solicitud: {ex.Message}",
                                                .MssgDet = Convert.ToString(drComprobante("UUID")),
                                                .StrValue = Convert.ToString(drComprobante("EstatusCancelacion")),
                                                .IntValue = cont
                    })
                    Finally
                        cont += 1

                    End Try
                Next
                CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWLOADING", .MssgGral = "Por favor, espere un momento", .MssgDet = "Enviando Notificación por correo..."})
                ' When every row in the group failed, the list is empty and this call throws. The
                ' outer Catch then fires ERROR, and the remaining groups are not processed.
                cancelanetBal.NotificarRespuestaMultipleAProveedorPlantilla(cancelacionesInfo, AceptacionSolicitudes)
                cancelacionesInfo = New List(Of CLS_FacturasCancelacion_Info)
            Next
            ' FINISHED is fired only when every group, including its notice, completed without an
            ' exception escaping the row loop.
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .MssgGral = "Proceso Finalizado Correctamente"})
        Catch ex As Exception
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = $"ReponderSolicitudesCancelacion: {ex.Message}"})
        Finally
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "CLOSE"})
        End Try
    End Sub

    ''' <summary>
    ''' Answers one request and returns an empty string on success or a message explaining why not.
    ''' The checks run in order: Id above 0 (otherwise Nothing), status EnProceso, non-blank
    ''' RFCEmisor, non-blank reason. In production mode (CFDIEnProduccion) CLS_CancelacionCFDI
    ''' performs the accept or reject. Otherwise the request is marked and saved locally. Then the
    ''' address list is extended, and a designed notice is sent when EnviarCorreo is True.
    ''' </summary>
    Private Function RespuestaCancelacion(ByVal CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack, ByVal CancelacionInfo As CLS_FacturasCancelacion_Info, ByVal AceptacionCancelacion As Boolean, ByVal TipoPendiente As CLS_FacturasCancelacion_Info.eTipoCancelacion, ByVal email As String, Optional ByVal EnviarCorreo As Boolean = True) As String
        Try
            ' The cancellation config file is read again on every call, for the project active at
            ' that moment, and here it only supplies the admin address.
            Dim CancelacionConfigInfo As CLS_CancelacionConfig_Info = LoadXMLConfig()
            Dim Mensaje As String = Nothing
            Dim Msj As String = String.Empty

            ' Nothing, not an empty string, is returned for a missing or unsaved request. Callers
            ' that test with IsNullOrWhiteSpace treat that the same as success.
            If CancelacionInfo Is Nothing OrElse CancelacionInfo.Id <= 0 Then Return Nothing

            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWLOADING", .MssgGral = $"Respondiendo Solicitud...", .MssgDet = $"{CancelacionInfo.UUID}"})

            Dim oConfigInfo As New CLS_GeneralConfigInfo

            Dim oComprobanteBAL As New CLS_ComprobanteBAL()
            Dim oFacturasCancelacion_BAL As New CLS_FacturasCancelacion_BAL()
            Dim oSupplierBAL As New CLS_SupplierBAL
            Dim oCancelacionCFDI As New CLS_CancelacionCFDI()
            Dim oCancelacionBAL As New CLS_Cancelacion_BAL()
            Dim oGeneralConfigBAL As New Facturak.BusinessLayer.CLS_GeneralConfigBAL
            Dim oGeneralConfigInfo As New CLS_GeneralConfigInfo
            Dim rfcReceptor As String = If(TipoPendiente = CLS_FacturasCancelacion_Info.eTipoCancelacion.Cliente, CancelacionInfo.RFCEmisor, CancelacionInfo.RFCReceptor)

            oGeneralConfigInfo = oGeneralConfigBAL.LoadGeneralConfiguracion()
            If CancelacionInfo Is Nothing Then Return "No se encontró el comprobante."

            ' Only a request still EnProceso can be answered, so running the same data again
            ' returns this message for each item already answered.
            If CancelacionInfo.EstatusCancelacion <> CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso Then Return $"El comprobante [Serie: {CancelacionInfo.FolioSerie}] [Folio: {CancelacionInfo.FolioNumber}] [Proveedor: {CancelacionInfo.RFCEmisor}] ya ha sido respondido o no se encuentra en proceso de cancelación."

            If String.IsNullOrWhiteSpace(CancelacionInfo.RFCEmisor) Then
                Return $"El comprobante [UUID: {CancelacionInfo.UUID}] no se encuentra en el sistema (Guardata, ValidaNet). Favor de reponder desde el portal del SAT o importe el comprobante correspondiente a uno de los sistemas mencionados e intente nuevamente."
            End If

            'Si no hay motivo de cancelación:
            If String.IsNullOrWhiteSpace(CancelacionInfo.MotivoCancelacion) Then Return "Por favor ingrese un motivo de cancelación"
            ' Builds the address list for the notice: the counterpart's address joined with the
            ' extra one. For example, counterpart "a" and email "b" give "a;b". A blank
            ' counterpart gives "b", and a blank email gives "a;", whose empty piece is dropped
            ' when split later.
            Dim cEmail As String = If(TipoPendiente = CLS_FacturasCancelacion_Info.eTipoCancelacion.Cliente, CancelacionInfo.EmailReceptor, CancelacionInfo.EmailEmisor)
            If Not String.IsNullOrWhiteSpace(cEmail) Then
                cEmail += $";{email}"
            Else
                cEmail = email
            End If
            Dim Automatico As Boolean = False

            ' When the general configuration could not be loaded, neither branch runs. No accept,
            ' reject or save happens, and the method goes on to the mail step.
            If oGeneralConfigInfo IsNot Nothing Then
                ' In production the answer goes through CLS_CancelacionCFDI. This branch does not
                ' change the local status, date or user on CancelacionInfo, and the call's outcome
                ' is not read here.
                If oGeneralConfigInfo.CFDIEnProduccion Then
                    If AceptacionCancelacion Then
                        oCancelacionCFDI.AceptarCancelacion(CancelacionInfo.UUID, CancelacionInfo.MotivoCancelacion)
                    Else
                        oCancelacionCFDI.RechazarCancelacion(CancelacionInfo.UUID, CancelacionInfo.MotivoCancelacion)
                    End If
                Else
                    ' Outside production, the answer is recorded locally: the time, the current
                    ' user's login, the request type, the text status ("CANCELADO" when accepted,
                    ' "VIGENTE" when rejected) and the matching enum status. Then the request is
                    ' saved.
                    CancelacionInfo.FechaCancelacion = Date.Now
                    CancelacionInfo.UsuarioEstatus = [GLOBAL].gUsuario.Login
                    CancelacionInfo.Tipo = TipoPendiente
                    ' IIf evaluates both branches and returns Object, which VB converts back to
                    ' String and, in the next line, to the enum through CType.
                    CancelacionInfo.Estatus = IIf(AceptacionCancelacion, "CANCELADO", "VIGENTE")
                    CancelacionInfo.EstatusCancelacion = CType(IIf(AceptacionCancelacion, CLS_ComprobanteInfo.eEstatusCancelacion.AceptacionCancelacion, CLS_ComprobanteInfo.eEstatusCancelacion.RechazoCancelacion), CLS_ComprobanteInfo.eEstatusCancelacion)

                    oFacturasCancelacion_BAL.Save(CancelacionInfo)
                End If
            End If

            ' Mail errors are caught separately so they cannot undo an answer already sent or
            ' saved. Their text becomes the return value, and the caller counts that as a failure.
            Try
                ' The recipients for the notice are set in EmailEmisor: the merged list from
                ' above, plus the configured admin address when one is set.
                CancelacionInfo.EmailEmisor = cEmail
                If CancelacionConfigInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(CancelacionConfigInfo.GeneralConfig.AdminEmail) Then
                    CancelacionInfo.EmailEmisor += (";" + CancelacionConfigInfo.GeneralConfig.AdminEmail)
                End If
                If EnviarCorreo Then oCancelacionBAL.NotificarRespuestaAProveedorPlantilla(CancelacionInfo, False, CancelacionInfo.MotivoCancelacion)
            Catch ex As Exception
                Mensaje += ex.Message
            End Try

            ' An empty string is returned when no mail error occurred, otherwise the accumulated
            ' error text.
            Return IIf(String.IsNullOrWhiteSpace(Mensaje), String.Empty, Mensaje)
        Catch ex As Exception
            ' An unexpected error raises an ERROR event, and the method returns False, which the
            ' String return type turns into the text "False".
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = ex.Message})
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces the stored email of the supplier with this RFC using the addresses seen on the
    ''' request. Nothing happens when Email is blank, when no supplier is found, when the stored
    ''' email is blank, or when both lists are equal once spaces are removed. Errors raise an ERROR
    ''' event instead of propagating, so the caller's row loop keeps going.
    ''' </summary>
    Private Sub ModificarCorreoProveedor(ByVal CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack, ByVal RFC As String, ByVal Email As String)
        Try
            Dim oSupplierBAL As New CLS_SupplierBAL
            Dim Proveedores As New Dictionary(Of String, String)
            ' The supplier is looked up before the blank-email check, so the lookup runs even when
            ' the method then exits.
            Dim oSupplierInfo As CLS_SupplierInfo = oSupplierBAL.GetEntityObjectByRfc(RFC)
            If String.IsNullOrWhiteSpace(Email) Then Exit Sub
            If oSupplierInfo IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(oSupplierInfo.Email) Then
                ' Spaces are removed only for this comparison. For example, "a; b" and "a;b" count
                ' as equal and nothing is saved.
                If oSupplierInfo.Email.Replace(" ", "") <> Email.Replace(" ", "") Then
                    ' Commas, semicolons and spaces all separate addresses. Split keeps empty
                    ' pieces, but correos.IndexOf("") is 0, so an empty piece is never appended.
                    Dim caracteres As Char() = New Char() {","c, ";"c, " "c}
                    Dim str As String() = oSupplierInfo.Email.Split(caracteres)
                    Dim correosNuevos As String() = Email.Split(caracteres)
                    Dim correos As String = String.Empty
                    ' Trace for stored "a;b" and new "b;c": the pair (a,b) adds b and (a,c) adds
                    ' c, then b and c are already present. The saved value is "b;c", which holds
                    ' each new address once, in the order given.
                    For Each item1 In str
                        For Each item2 In correosNuevos
                            If item1 = item2 Then
                                If correos.IndexOf(item1) < 0 Then
                                    If Not String.IsNullOrWhiteSpace(correos) Then
                                        correos = correos + ";"
                                    End If
                                    correos = correos + item1
                                End If
                            ElseIf item1 <> item2 Then
                                If correos.IndexOf(item2) < 0 Then
                                    If Not String.IsNullOrWhiteSpace(correos) Then
                                        correos = correos + ";"
                                    End If
                                    correos = correos + item2
                                End If
                            End If
                        Next
                    Next
                    ' The supplier is saved only on this path, where the lists differed.
                    oSupplierInfo.Email = correos
                    oSupplierBAL.Save(oSupplierInfo)
                End If
            End If
        Catch ex As Exception
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = ex.Message})
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether a request qualifies for automatic rejection, and writes a reason into
    ''' CancelacionInfo through ByRef. The issue date is compared with now by year when
    ''' TypeRejectPrevious is "Años", and by month otherwise. For example, by month with
    ''' RejectPrevious 1, an issue month of 3 and a current month of 5 gives 3 &lt;= 4, so the
    ''' request is rejected for previous periods.
    ''' </summary>
    Private Function ReglasCancelacionAutomatica(ByRef CancelacionInfo As CLS_FacturasCancelacion_Info, ByVal CancelacionConfigInfo As CLS_CancelacionConfig_Info) As Boolean
        Try
            Dim FechaEmision As Date = CancelacionInfo.FechaEmision
            Dim FechaSolicitud As Date = CancelacionInfo.FechaSolicitud
            Dim mesEmision As Integer
            Dim mesActual As Integer
            If CancelacionConfigInfo.GeneralConfig.TypeRejectPrevious = "Años" Then
                mesEmision = FechaEmision.Year
                mesActual = Date.Now.Year
            Else
                mesEmision = FechaEmision.Month
                mesActual = Date.Now.Month
            End If
            'Plazo vencido por periodos anteriores
            If mesEmision <= mesActual - CancelacionConfigInfo.GeneralConfig.RejectPrevious Then
                CancelacionInfo.MotivoCancelacion = $"Cancelación RECHAZADA Automáticamente por meses anteriores"
                Return True
            ElseIf CancelacionConfigInfo.GeneralConfig.RejectAfterHours > 0 Then
                If mesEmision > mesActual - CancelacionConfigInfo.GeneralConfig.RejectPrevious AndAlso DateDiff(DateInterval.Hour, FechaSolicitud, Date.Now) >= CancelacionConfigInfo.GeneralConfig.RejectAfterHours AndAlso Not DateDiff(DateInterval.Hour, FechaSolicitud, Date.Now) > 72 Then
                    CancelacionInfo.MotivoCancelacion = $"Cancelación RECHAZADA Automáticamente por Plazo de vencido"
                End If
                Return True
            End If
            ' False is returned only when the period rule did not apply and RejectAfterHours is 0
            ' or less.
            Return False
        Catch ex As Exception
            Throw New Exception($"ReglasCancelacionAutomatica: {ex.Message}")
        End Try

    End Function

#Region "Multi-Tenant"

    ''' <summary>
    ''' Points the process-wide [GLOBAL].CONFIG at another project's databases. The project is read
    ''' from the system store first and otherwise from the license service. When one is found with
    ''' Id above 0, its name, license serial and id are copied, and the connection strings for the
    ''' three databases are rebuilt. The method returns False for ProjectId 0 or less, for an
    ''' unknown project, or for any exception, which is swallowed without a message.
    ''' </summary>
    Public Function ChangeConfig99Connection(ByVal ProjectId As Integer) As Boolean
        Try
            If ProjectId > 0 Then
                Dim proxy As New CLS_LicenseServiceProxy()
                proxy.LicenseServiceActive()
                Dim ProjectInfo As CLS_ProjectInfo
                Dim bll As New CLS_Project
                ProjectInfo = bll.GetProjectFromSys(ProjectId)

                ' The license service is consulted only when the system store has no record for
                ' this id.
                If ProjectInfo Is Nothing Then ProjectInfo = proxy.GetProject(ProjectId)

                Dim directory As String = String.Empty
                If ProjectInfo IsNot Nothing AndAlso ProjectInfo.Id > 0 Then
                    With [GLOBAL].CONFIG
                        .ProjectName = ProjectInfo.ConfigurationName
                        ' The copied license serial also decides which SMTP rule the notifiers
                        ' apply after the switch.
                        .LicenseSerial = ProjectInfo.LicenseSerial
                        .LicenseObjectId = ProjectInfo.LicenseObjectId
                        .ProjectCode = ProjectInfo.Id

                        .SystemConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(ProjectInfo.EbookServer, ProjectInfo.EbookUser, ProjectInfo.EbookPassword, ProjectInfo.EbookDatabase)
                        .EstuderConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(ProjectInfo.EstuderServer, ProjectInfo.EstuderUser, ProjectInfo.EstuderPassword, ProjectInfo.EstuderDatabase)
                        .PassConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(ProjectInfo.PasswordServer, ProjectInfo.PasswordUser, ProjectInfo.PasswordPassword, ProjectInfo.PasswordDatabase)

                        ' The legacy names are kept equal to the new strings, so code that reads
                        ' either set of names sees the new project.
                        .CONN_STRING_SIST = .EstuderConnectionString
                        .CONN_STRING_PASS = .PassConnectionString
                        .CONN_STRING_BOOK = .SystemConnectionString
                    End With
                    Return True
                End If
            End If
        Catch
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Loads the cancellation configuration for the current project code. The default built here
    ''' carries one entry for the current company, and the object returned from the file replaces
    ''' it. When that object lists one project or none, its list is reset to the current company and
    ''' project. When it lists more, GeneralConfig.Attemps is set to 0 on the returned object. A
    ''' missing company record throws and is rewrapped with a prefix.
    ''' </summary>
    Public Function LoadXMLConfig() As CLS_CancelacionConfig_Info
        Try
            Dim oCompaniaBAL As New CLS_CompaniaBAL
            Dim oCompaniaInfo As CLS_CompaniaInfo = oCompaniaBAL.GetCompaniaInfo()
            If oCompaniaInfo Is Nothing Then Throw New Exception("No se encuentra la configuración de la Empresa, primero debe configurar su RFC")
            Dim cancelacionConfigInfo As New CLS_CancelacionConfig_Info
            cancelacionConfigInfo.ProjectsConfig = New List(Of CancelacionConfigProjectsConfig)
            ' This default entry maps the current company RFC to the current project code. The
            ' file name depends on that project code, so ProjectCode 7 gives
            ' CancelacionConfig7.xml.
            cancelacionConfigInfo.ProjectsConfig.Add(New CancelacionConfigProjectsConfig With {.RFC = oCompaniaInfo.Rfc, .ProjectId = [GLOBAL].CONFIG.ProjectCode})

            cancelacionConfigInfo = cancelacionConfigInfo.LoadOrSaveFromFile($"CancelacionConfig{[GLOBAL].CONFIG.ProjectCode}.xml")

            ' A single-entry file is always reduced to this company. For example, a file whose one
            ' entry names some other RFC comes back mapped to the current company RFC and project.
            If cancelacionConfigInfo.ProjectsConfig.Count <= 1 Then
                cancelacionConfigInfo.ProjectsConfig.Clear()
                cancelacionConfigInfo.ProjectsConfig.Add(New CancelacionConfigProjectsConfig With {.RFC = oCompaniaInfo.Rfc, .ProjectId = [GLOBAL].CONFIG.ProjectCode})
            End If

            If cancelacionConfigInfo.ProjectsConfig.Count > 1 Then
                cancelacionConfigInfo.GeneralConfig.Attemps = 0
            End If
            Return cancelacionConfigInfo
        Catch ex As Exception
            Throw New Exception($"LoadXMLConfig: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Switches to the first project entry whose RFC equals the given RFC exactly. When no entry
    ''' matches, the exception text depends on the count: with several projects it points to the
    ''' configuration XML, and with one it says the receiver does not belong to the configured
    ''' company.
    ''' </summary>
    Private Sub ChangeConfig99ConnectionByRFC(ByVal RFC As String, ByVal CancelacionConfigInfo As CLS_CancelacionConfig_Info)
        Dim project = CancelacionConfigInfo.ProjectsConfig.Find(Function(x) x.RFC = RFC)

        If project IsNot Nothing Then
            ChangeConfig99Connection(project.ProjectId)
        Else
            If CancelacionConfigInfo.ProjectsConfig.Count > 1 Then
                Throw New Exception($"No se encuentra el proyecto configurado con el RFC: {RFC}, revisar el XML de configuración del monitor.")
            Else
                Throw New Exception($"El comprobante con el RFCReceptor: {RFC} no corresponde a la compañia configurada.")
            End If

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Accepts every request in solicitudes as the supplier type, reporting through CallBack. As an
    ''' Async Sub it cannot be awaited, so the caller learns of completion only through the FINISHED
    ''' or ERROR events. RespuestaCancelacion_Task contains no Await, so each request is answered
    ''' completely, one after another, before the next task is created.
    ''' </summary>
    Public Async Sub ReponderSolicitudes(ByVal CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack, ByVal solicitudes As List(Of CLS_FacturasCancelacion_Info), ByVal motivo As String, ByVal email As String)
        Try
            Dim timer As Stopwatch = Stopwatch.StartNew()
            Dim cont = 0
            Dim Tareas As New List(Of Task(Of CLS_FacturasCancelacion_Info))

            For Each cancelacionInfo In solicitudes
                Try
                    CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWLOADING", .MssgGral = "Por favor espere un momento", .MssgDet = "Respondiendo solicitudes..."})
                    Dim t As Task(Of CLS_FacturasCancelacion_Info)

                    'Aceptación
                    t = RespuestaCancelacion_Task(CallBack, cancelacionInfo, True, CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor)
                    Tareas.Add(t)

                Catch exTasks As Exception
                    ' An exception while starting a request is only written to the console, and
                    ' that request is left out of the results. Errors inside the answer itself are
                    ' already handled by RespuestaCancelacion.
                    Console.WriteLine(exTasks.Message)
                End Try
            Next

            ' WhenAll returns the results in the order of Tareas, and here every task has already
            ' completed.
            Dim ArregloCancelaciones = Await Task.WhenAll(Tareas)

            For Each cancelacion In ArregloCancelaciones
                ' The input list is searched by UUID, and one REFRESHDATASOURCE event is fired for
                ' each returned request that is found.
                Dim c = solicitudes.Find(Function(item) item.UUID = cancelacion.UUID)
                If c IsNot Nothing Then
                    c = cancelacion
                    CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "REFRESHDATASOURCE"})
                End If
            Next

            timer.Stop()
            ' Elapsed.Seconds is the seconds component only, so a run of 75 seconds prints 15.
            Console.WriteLine(timer.Elapsed.Seconds)
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .MssgGral = "Proceso Finalizado Correctamente"})
        Catch ex As Exception
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = $"ReponderSolicitud: {ex.Message}"})
        End Try
    End Sub

    ''' <summary>
    ''' Calls RespuestaCancelacion and returns the same request object in a task. It contains no
    ''' Await, so it runs to completion on the calling thread and the task is already finished when
    ''' returned. The string result is discarded, and EnviarCorreo keeps its default True, so each
    ''' request sends its own notice.
    ''' </summary>
    Private Async Function RespuestaCancelacion_Task(ByVal CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack, ByVal CancelacionInfo As CLS_FacturasCancelacion_Info, ByVal AceptacionCancelacion As Boolean, ByVal TipoPendiente As CLS_FacturasCancelacion_Info.eTipoCancelacion, Optional ByVal email As String = "") As Task(Of CLS_FacturasCancelacion_Info)
        RespuestaCancelacion(CallBack, CancelacionInfo, AceptacionCancelacion, TipoPendiente, email)
        Return CancelacionInfo
    End Function
#End Region

End Class
