Option Strict Off
Option Explicit On
Imports System.Xml
Imports System.IO
Imports Cryptography.libreria.xml

Imports System.Reflection
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports CFDLib.CFD40
Imports CFDLib.PacService
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports System.Text
Imports LORVAVEX.PROCNASA.Clases
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos

Namespace BusinessLayer
''' <summary>
''' Each entry point overwrites m_CertificadoInfo or m_LastConsultedUUIDs, and every
''' transaction-opening method replaces the shared SqlHelper.CHKConnections. Two overlapping runs on
''' one instance therefore see each other's state, and any overlapping transaction-opening calls,
''' even on different instances, share SqlHelper.CHKConnections.
''' </summary>
Public Class CLS_CancelacionCFDI

#Region "Constructor"

    Private m_OperacionBAL As CLS_OperacionBAL
	Private m_OperacionDAO As CLS_OperacionDAO
	Private m_ComprobanteDAO As CLS_ComprobanteDAO
    Private m_ComprobanteBAL As CLS_ComprobanteBAL
	''' <summary>
	''' m_CancelacionBAL and m_FacturasCancelacionBAL are separate instances of the same class. The
	''' client-side run and ObtenerEstatusDeCancelacion use m_CancelacionBAL, the supplier-side run
	''' and AutoCompletarInformacionComprobantes save through m_FacturasCancelacionBAL, and
	''' AceptarCancelacion and RechazarCancelacion read with the first and save with the second.
	''' </summary>
	Private m_CancelacionBAL As CLS_FacturasCancelacion_BAL
	''' <summary>
	''' Loaded by ConsultarRespuestasPendientesDeClientes, AceptarCancelacion and
	''' RechazarCancelacion, never by the constructor. ObtenerEstatusDeCancelacion reads it in its
	''' ComercioDigital branch, so that branch works only after one of those methods has loaded it
	''' on this instance.
	''' </summary>
	Private m_CertificadoInfo As CLS_CertificadoInfo
    Private m_SerieBAL As CLS_SerieBAL
    Private m_CertificateBAL As CLS_CertificadoBAL
    Private m_GeneralConfigBAL As CLS_GeneralConfigBAL
    Private m_CompaniaBAL As CLS_CompaniaBAL
    Private m_FacturasCancelacionBAL As CLS_FacturasCancelacion_BAL
	''' <summary>
	''' Late-bound under Option Strict Off. The instance CancelarEnGuardata acts only when the
	''' object's runtime type name is exactly CLS_Interface2Guardata, and otherwise skips the
	''' Guardata step without raising an error.
	''' </summary>
	Private _Interface2Guardata As Object
	''' <summary>
	''' Late-bound object on which EnviarAcuse calls SendByMailSelector. If it is still Nothing when
	''' automatic acuse sending is enabled, that call throws, and the client-side run logs the error
	''' as a message.
	''' </summary>
	Private _InvoiceFunctions As Object
	Private _ConnectionString As String
    ''' <summary>
    ''' The only write to this value in this class is the reset to empty in
    ''' AutoCompletarInformacionComprobantes.
    ''' </summary>
    Private _EnviarUUID As String
    ''' <summary>
    ''' Stays Nothing until a consultation run fills it, and every run resets it to Nothing first. A
    ''' run that fails early therefore leaves it Nothing, and
    ''' NotificarResumenCancelacionAdministrador then reports that no new requests were found.
    ''' </summary>
    Private m_LastConsultedUUIDs As List(Of String)

    ''' <summary>
    ''' Iniciliza una nueva instancia de la clase CLS_CancelacionCFDI
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' m_SerieBAL gets no ConnectionString. The lookups that must use Me.ConnectionString build
        ' their own CLS_SerieBAL inline instead.
        m_SerieBAL = New CLS_SerieBAL

        ' A new instance always has an empty _ConnectionString, so this always takes the global
        ' system connection string. Callers can replace it through the property before calling any
        ' method that passes Me.ConnectionString on.
        If String.IsNullOrWhiteSpace(ConnectionString) Then
            ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        End If

        If m_GeneralConfigBAL Is Nothing Then m_GeneralConfigBAL = New CLS_GeneralConfigBAL
        ' Loads the global gGeneralConfig at construction. AutoCompletarInformacionComprobantes,
        ' ContabilizarCancelacion, ActualizarEstatusCfdi and ObtenerEstatusDeCancelacion read it
        ' without reloading, so they see this value or the last reload done by another entry
        ' point.
        gGeneralConfig = m_GeneralConfigBAL.LoadGeneralConfiguracion()

        ' Every Is Nothing test in this constructor is true, because all fields start as Nothing.
        ' Each helper is therefore created exactly once per instance.
        If m_CompaniaBAL Is Nothing Then m_CompaniaBAL = New CLS_CompaniaBAL()

        If m_FacturasCancelacionBAL Is Nothing Then m_FacturasCancelacionBAL = New CLS_FacturasCancelacion_BAL()
        If m_CertificateBAL Is Nothing Then m_CertificateBAL = New CLS_CertificadoBAL()

		If m_ComprobanteBAL Is Nothing Then m_ComprobanteBAL = New CLS_ComprobanteBAL
		If m_ComprobanteDAO Is Nothing Then m_ComprobanteDAO = New CLS_ComprobanteDAO
		If m_CancelacionBAL Is Nothing Then m_CancelacionBAL = New CLS_FacturasCancelacion_BAL
		If m_OperacionDAO Is Nothing Then m_OperacionDAO = New CLS_OperacionDAO
		If m_OperacionBAL Is Nothing Then m_OperacionBAL = New CLS_OperacionBAL
	End Sub

#End Region

#Region "Properties"

    Public Property Interface2Guardata() As Object
        Get
            Return _Interface2Guardata
        End Get
        Set(ByVal Value As Object)
            _Interface2Guardata = Value
        End Set
    End Property

    Public Property InvoiceFunctions() As Object
        Get
            Return _InvoiceFunctions
        End Get
        Set(ByVal Value As Object)
            _InvoiceFunctions = Value
        End Set
    End Property

    Public Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
        Set(value As String)
            _ConnectionString = value
        End Set
    End Property

    Public Property EnviarUUID() As String
        Get
            Return _EnviarUUID
        End Get
        Set(value As String)
            _EnviarUUID = value
        End Set
    End Property

    ''' <summary>
    ''' Obtiene la lista de UUIDs consultados durante el último proceso de consulta automática
    ''' </summary>
    ''' <value></value>
    ''' <returns>Lista de String con los UUIDs consultados</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastConsultedUUIDs As List(Of String)
        Get
            ' Returns the field's List itself, not a copy, so the caller works on the same list
            ' the class holds. After a supplier-side run it is the very list the PAC returned,
            ' already trimmed by SolicitudesCanceladasVencidas.
            LastConsultedUUIDs = m_LastConsultedUUIDs
        End Get
    End Property

#End Region

#Region "Enums"

    Public Enum ComercioDigitalEstatusCancelacion

        Cancelado = 0
        EnProceso = 901
        Rechazado = 902
        NoCancelable = 903

    End Enum

#End Region

#Region "Structs"

    ''' <summary>
    ''' Cancelacion and ConsultasCancelacion equal the literal series names used by
    ''' ObtenerEstatusDeCancelacion and created by VerifySeriesCancelacionEmitidas.
    ''' AceptarCancelacion and RechazarCancelacion read RecibidasCancelacion, and the supplier-side
    ''' consultation reads RecibidasConsultasCancelacion.
    ''' </summary>
    Public Structure SeriesDefault

        Public Const Cancelacion As String = "CANC"
        Public Const ConsultasCancelacion As String = "CONS"
        Public Const RecibidasCancelacion As String = "CANCREC"
        Public Const RecibidasConsultasCancelacion As String = "CONSREC"

    End Structure

    ''' <summary>
    ''' GetEnumEstatusCancelacion compares only Cancelado, CanceladoSinAceptacion,
    ''' CanceladoConAceptacion, PlazoVencido and EnProceso from this structure; three further
    ''' statuses are matched there as literal strings instead.
    ''' </summary>
    Public Structure sEstatusCancelacion

        Public Const Vigente As String = "VIGENTE"
        Public Const Cancelado As String = "CANCELADO"
        Public Const CanceladoSinAceptacion As String = "CANCELADO_SIN_ACEPTACION"
        Public Const CanceladoConAceptacion As String = "CANCELADO_CON_ACEPTACION"
        Public Const PlazoVencido As String = "PLAZO_VENCIDO"
        Public Const EnProceso As String = "EN_PROCESO"
        Public Const Rechazado As String = "RECHAZO"
        Public Const NoCancelable As String = "NO_CANCELABLE"

    End Structure

    ''' <summary>
    ''' Each name must match a template that VerifyMailTemplate creates. The three design-template
    ''' names are also written as literal strings in NotificarResumenCancelacionAdministrador and
    ''' NotificarRespuestaAProveedorPlantilla, so a rename has to change both places.
    ''' </summary>
    Public Structure EmailTemplateNames

        Public Const SolicitudCancelacionFacturas As String = "SolicitudCancelacionFacturas"
        Public Const ConsultaCancelacionFacturas As String = "ConsultaCancelacionFacturas"
        Public Const AceptarCancelacionDeProveedor As String = "AceptarCancelacionDeProveedor"
        Public Const RechazarCancelacionDeProveedor As String = "RechazarCancelacionDeProveedor"
        Public Const PlantillaDeCorreoConDiseñoConsulta As String = "PlantillaDeConsultaDeCancelaciones"
        Public Const PlantillaDeCorreoConDiseñoAceptacion As String = "PlantillaDeAceptacionDeCancelaciones"
        Public Const PlantillaDeCorreoConDiseñoRechazo As String = "PlantillaDeRechazoDeCancelaciones"

    End Structure

#End Region

#Region "Shared Functions"

    ''' <summary>
    ''' Indica si el comprobante ya ha sido cancelado
    ''' </summary>
    ''' <param name="EstatusCancelacion"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsCancelled(ByVal EstatusCancelacion As CLS_ComprobanteInfo.eEstatusCancelacion)

        ' Declared without As, so under Option Strict Off it returns an Object holding a Boolean,
        ' and callers rely on implicit conversion when they test or assign it.
        Try
            ' Five statuses count as cancelled, including AceptacionCancelacion and PlazoVencido.
            ' EnProceso, SolicitudRechazada, RechazoCancelacion and Ninguno return False, so
            ' callers treat those invoices as not cancelled.
            If EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.Cancelado OrElse
                EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoSinAceptacion OrElse
                EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoConAceptacion OrElse
                EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.AceptacionCancelacion OrElse
                EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.PlazoVencido Then

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("IsCancelled: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Devuelve la descripción del estatus de cancelación recibido.
    ''' </summary>
    ''' <param name="EstatusCancelacion">Lista de valores del enumerador de Estatus de Cancelación</param>
    ''' <returns>Cadena de texto que describe el estatus de cancelación</returns>
    ''' <remarks></remarks>
    Public Shared Function GetEstatusCancelacion(ByVal EstatusCancelacion As CLS_ComprobanteInfo.eEstatusCancelacion) As String
        ' Ninguno is the value GetEnumEstatusCancelacion returns for any text it does not
        ' recognise, and it is shown here as Vigente. Any enum value not listed returns an empty
        ' string, which appears as a blank status cell in GetPlantilla.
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

#End Region

#Region "Functions"

    ''' <summary>
    ''' Indica si el comprobante es susceptible de cancelación.
    ''' Resumen de requisitos:
    ''' - Que los CFDI relacionados ya estén cancelados.
    ''' - Que todos los complemento de pago relacionados ya estén cancelados.
    ''' </summary>
    ''' <param name="ComprobanteInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EsCancelable(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As Boolean

        ' Returns False at the first blocker found and True only when neither check finds one. Any
        ' failure in the lookups is rethrown with the EsCancelable prefix, so callers never get a
        ' Boolean for a failed check.
        Try
            ' The UUID filter is appended to the serie and folio query as SQL text. Single quotes
            ' are doubled, and a Nothing UUID becomes an empty literal, so a comprobante without a
            ' UUID filters on UUID = ''.
            Dim documentoRelacionDAO As New CLS_DocumentoRelacionDAO
            Dim documentosRelacionados As List(Of CLS_DocumentoRelacionInfo)
            Dim comprobanteRelacionado As CLS_ComprobanteInfo
            Dim recepcionPagos As New CLS_RecepcionPagosBAL
            Dim pagosRelacionados As DataTable

            'Obtiene todos los documentos relacionados que utilizan el mismo UUID
            documentosRelacionados = documentoRelacionDAO.GetDocumentosRelacionTableBySerieAndFolio(ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber, String.Format("and UUID = '{0}'", If(ComprobanteInfo.UUID, String.Empty).Replace("'", "''")))

            'Si tiene comprobantes relacionados, entonces tenemos que verificar que todos los comprobantes relacionados estén cancelados.
            If documentosRelacionados IsNot Nothing AndAlso documentosRelacionados.Count > 0 Then
                'Si hay comprobantes relacionados con el mismo UUID, tenmos que verificar si ya fueron cancelados.
                'Si no han sido cancelados, sigifica que el comprobante no es cancelable.

                For Each documentoRelacionInfo In documentosRelacionados
                    ' Only Id and ComprobanteBookId are needed for GetComprobante, which returns
                    ' the full record. If it returns Nothing, that related document is skipped and
                    ' does not block cancellation.
                    comprobanteRelacionado = New CLS_ComprobanteInfo
                    comprobanteRelacionado.Id = documentoRelacionInfo.ComprobanteId
                    comprobanteRelacionado.ComprobanteBookId = documentoRelacionInfo.ComprobanteBookId

                    comprobanteRelacionado = m_ComprobanteBAL.GetComprobante(comprobanteRelacionado)

                    If comprobanteRelacionado IsNot Nothing Then
                        ' A related comprobante blocks only if it was stamped, meaning it has a
                        ' non-blank UUID, and is not yet cancelled at the SAT. An unstamped
                        ' related document never blocks.
                        If Not String.IsNullOrWhiteSpace(comprobanteRelacionado.UUID) AndAlso Not comprobanteRelacionado.isCancelledSAT Then
                            'El comprobante no es cancelable
                            Return False

                        End If
                    End If

                Next documentoRelacionInfo

            End If

            ' Verificamos si hay complemntos de pago que haga refrencia a este UUID
            pagosRelacionados = recepcionPagos.GetComprobantesByUUID(ComprobanteInfo.UUID)
            ' The payments DataTable must provide PUUID and IsCancelled columns. A DBNull in
            ' IsCancelled makes CBool throw, so the caller gets an EsCancelable exception rather
            ' than a Boolean.
            If pagosRelacionados IsNot Nothing AndAlso pagosRelacionados.Rows.Count > 0 Then
                For Each row As DataRow In pagosRelacionados.Rows
                    ' Example: a row with a non-blank PUUID and IsCancelled = 0 returns False at
                    ' once. Rows with a blank PUUID are ignored whatever their IsCancelled value.
                    If Not String.IsNullOrWhiteSpace(row("PUUID").ToString) AndAlso Not CBool(row("IsCancelled")) Then
                        'El comprobante no es cancelable
                        Return False
                    End If
                Next
            End If

            'El comprobante, hasta el momento es cancelables
            Return True

        Catch ex As Exception
            Throw New Exception(String.Format("EsCancelable: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Indica si un comprobante requiere Aceptación del cliente o pasa automáticamente a Estatus de Cancelado.
    ''' El porceso solo aplica para facturas Emitidas.
    ''' </summary>
	''' <param name="ComprobanteInfo"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function RequiereAceptacion(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As Boolean
		' Each rule below returns False and stops, and only an invoice that passes all of them
		' reaches the final Return True. The amount test runs first, so small invoices are decided
		' without loading the comprobante type.
		Try
			'Por default el comprobante NO Requiere aceptación
			RequiereAceptacion = False

			'Si es menor o igual a $5,000.00 no requiere aceptación
			If ComprobanteInfo.Total <= 5000 Then
				' Example: a Total of 5000.00 returns False here, while 5000.01 goes on to the
				' type and RFC checks.
				RequiereAceptacion = False
				Exit Function
			End If

			Dim TipoComprobanteBPL As New CLS_TipoComprobanteBAL
			' If GetTipoComprobante returns Nothing, the TipoCfd test below throws, and the caller
			' receives a RequiereAceptacion exception instead of a Boolean.
			Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo = TipoComprobanteBPL.GetTipoComprobante(ComprobanteInfo.OperationType)

			'Si es Complemento de Nómina, No Aplica
			If TipoComprobanteInfo.TipoCfd = TypeCFD.Nomina Then
				RequiereAceptacion = False
				Exit Function
			End If

			'Si es Nota de Crédito, No Aplica
			If TipoComprobanteInfo.TipoCfd = TypeCFD.Egreso Then
				RequiereAceptacion = False
				Exit Function
			End If

			'Si es Carta Porte, No Aplica
			If TipoComprobanteInfo.TipoCfd = TypeCFD.Traslado Then
				RequiereAceptacion = False
				Exit Function
			End If

			'Si es Retención o Pago, No Aplica
			If TipoComprobanteInfo.IsRetencion OrElse TipoComprobanteInfo.TipoCfd = TypeCFD.Pago Then
				RequiereAceptacion = False
				Exit Function
			End If

			'Si es de Público en General, No Aplica
			If ComprobanteInfo.ReceptorRfc = "XAXX010101000" Then
				RequiereAceptacion = False
				Exit Function
			End If

			'Si es de Exportación, No Aplica
			If ComprobanteInfo.ReceptorRfc = "XEXX010101000" Then
				RequiereAceptacion = False
				Exit Function
			End If

			' Reached only when the amount exceeds 5000, the type is not Nomina, Egreso, Traslado,
			' Pago or a retention, and the receptor RFC matches neither literal. For example, an
			' Ingreso of 12,000.00 to an ordinary RFC returns True.
			Return True
		Catch ex As Exception
			Throw New Exception(String.Format("RequiereAceptacion: {0}", ex.Message))
		End Try
	End Function

    ''' <summary>
    ''' Obtiene el valor de eEstatusCancelacion de Acuerdo al valor de string recibido.
    ''' </summary>
    ''' <param name="EstatusCancelacion">Estatus tal cual los devuelve el SAT.</param>
    ''' <returns>Valor de eEstatusCancelacion</returns>
    ''' <remarks></remarks>
    Public Shared Function GetEnumEstatusCancelacion(ByVal EstatusCancelacion As String) As CLS_ComprobanteInfo.eEstatusCancelacion
        ' The SAT text is trimmed, upper-cased, and has spaces turned into underscores before
        ' RemoveSpecialCharacters runs. For example, ' en proceso ' becomes EN_PROCESO before that
        ' last step. A Nothing argument throws at Trim.
        Dim str As String = PROCNASA.Funciones.RemoveSpecialCharacters(EstatusCancelacion.Trim.ToUpper.Replace(" ", "_"))

        ' Three statuses are matched as literals because sEstatusCancelacion has no constant for
        ' them. VIGENTE, RECHAZO and NO_CANCELABLE are not matched here and fall through to
        ' Ninguno.
        Select Case str
            Case sEstatusCancelacion.Cancelado
                Return CLS_ComprobanteInfo.eEstatusCancelacion.Cancelado
            Case sEstatusCancelacion.CanceladoSinAceptacion
                Return CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoSinAceptacion
            Case sEstatusCancelacion.CanceladoConAceptacion
                Return CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoConAceptacion
            Case "ACEPTACION_CANCELACION"
                Return CLS_ComprobanteInfo.eEstatusCancelacion.AceptacionCancelacion
            Case sEstatusCancelacion.PlazoVencido
                Return CLS_ComprobanteInfo.eEstatusCancelacion.PlazoVencido
            Case sEstatusCancelacion.EnProceso
                Return CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso
            Case "SOLICITUD_RECHAZADA"
                Return CLS_ComprobanteInfo.eEstatusCancelacion.SolicitudRechazada
            Case "RECHAZO_CANCELACION"
                Return CLS_ComprobanteInfo.eEstatusCancelacion.RechazoCancelacion
        End Select

        ' Ninguno means no recognised status. ActualizarEstatusCfdi checks for it and leaves the
        ' stored request untouched when it is returned.
        Return CLS_ComprobanteInfo.eEstatusCancelacion.Ninguno

    End Function

    ''' <summary>
    ''' Obtiene el valor de eEsCancelable de acuerdo al valor de string recibido.
    ''' </summary>
    ''' <param name="EsCancelable">Cadena de texto con el valor que devuelve el SAT sobre si el comprobante es cancelable.</param>
    ''' <returns>Valor de eEsCancelable</returns>
    ''' <remarks></remarks>
    Public Shared Function GetEnumEsCancelable(ByVal EsCancelable As String) As CLS_ComprobanteInfo.eEsCancelable
        ' Uses the same normalisation as GetEnumEstatusCancelacion and compares the result with
        ' the enum member names. For example, 'Cancelable sin aceptacion' becomes
        ' CANCELABLE_SIN_ACEPTACION before RemoveSpecialCharacters and is compared with that
        ' member's name. A Nothing argument throws at Trim.
        Dim str As String = PROCNASA.Funciones.RemoveSpecialCharacters(EsCancelable.Trim.ToUpper.Replace(" ", "_"))

        If str = CLS_ComprobanteInfo.eEsCancelable.CANCELABLE_SIN_ACEPTACION.ToString Then
            Return CLS_ComprobanteInfo.eEsCancelable.CANCELABLE_SIN_ACEPTACION
        ElseIf str = CLS_ComprobanteInfo.eEsCancelable.CANCELABLE_CON_ACEPTACION.ToString Then
            Return CLS_ComprobanteInfo.eEsCancelable.CANCELABLE_CON_ACEPTACION
        ElseIf str = CLS_ComprobanteInfo.eEsCancelable.NO_CANCELABLE.ToString Then
            Return CLS_ComprobanteInfo.eEsCancelable.NO_CANCELABLE
        Else
            ' Any other text, including an empty string, gives NINGUNO.
            Return CLS_ComprobanteInfo.eEsCancelable.NINGUNO
        End If

    End Function

    ''' <summary>
    ''' Devuelve una cadena constructora de HTML para presentar los comprobantes cancelados
    ''' </summary>
    ''' <param name="dt">DataTable de comprobantes. Debe inluir: RFCEmisor, EmisorRazonSocial,UUID,Total,FechaEmision y EstatusCancelacion</param>
    ''' <returns>Cadena de texto que contiene el cuerpo de un mensaje en formato HTML</returns>
    ''' <remarks></remarks>
    Public Function GetPlantilla(ByVal dt As DataTable) As String
        ' Builds one fixed header row followed by one row per DataRow. The caller's table must
        ' have every column the rows read; a missing column throws and is rethrown with the
        ' GetPlantilla prefix, and NotificarResumenCancelacionAdministrador then fails before
        ' sending.
        Try
            Dim Buffer As New StringBuilder
            Dim fecha As Date = Nothing
            Dim fechaString As String

            Buffer.AppendLine("<center><table width='1582' border='1' style='font-size:18px; font-family:arial ;color: black; text-align:center'>")
            Buffer.AppendLine("  <tr  bgcolor='#2D3E6E'>")
            Buffer.AppendLine("    <td width='145' style='color: #fff' ><b >RFC Emisor</b></td>")
            Buffer.AppendLine("    <td width='187' style='color: #fff' ><b >Razon Social</b></td>")
            Buffer.AppendLine("    <td width='153' style='color: #fff' ><b >UUID</b></td>")
            Buffer.AppendLine("    <td width='46' style='color: #fff' ><b >Monto</b></td>")
            Buffer.AppendLine("    <td width='192' style='color: #fff' ><b >Fecha Timbrado</b></td>")
            Buffer.AppendLine("    <td width='192' style='color: #fff'><b ><p>Estatus de Cancelacion</b></p></td>")
            Buffer.AppendLine("  </tr>")

            ' An empty table still yields the header row, so the summary email always contains a
            ' table, even when there is nothing to report.
            For Each Fila As DataRow In dt.Rows
                Dim Monto As Double
                ' A blank FechaEmision prints an empty cell. Any other text must parse as a date
                ' under the current culture, or CDate throws and the whole table fails.
                If String.IsNullOrWhiteSpace(Fila("FechaEmision").ToString) Then
                    fechaString = ""
                Else
                    fecha = CDate(Fila("FechaEmision").ToString)
                    fechaString = fecha.ToShortDateString.ToString
                End If
                Buffer.AppendLine("  <tr>")

                ' CDbl of a DBNull Total throws. Monto is formatted with the current culture's
                ' currency format; for example, under the es-MX culture 1234.5 shows as $1,234.50.
                Monto = CDbl(Fila("Total"))
                Buffer.AppendLine(String.Format("    <td style='font-size:16px; font-family:arial ' width='145'>{0}</td>", Fila("RFCEmisor").ToString))
                Buffer.AppendLine(String.Format("    <td style='font-size:16px; font-family:arial ' width='187'>{0}</td>", Fila("EmisorRazonSocial").ToString))
                Buffer.AppendLine(String.Format("    <td style='font-size:16px; font-family:arial ' width='153'>{0}</td>", Fila("UUID").ToString))
                Buffer.AppendLine(String.Format("    <td style='font-size:16px; font-family:arial ' width='46'>{0}</td>", Monto.ToString("C")))
                Buffer.AppendLine(String.Format("    <td style='font-size:16px; font-family:arial ' width='192'><p>{0}</p></td>", fechaString))
                ' EstatusCancelacion must hold the enum's integer value. GetEstatusCancelacion
                ' turns it into its label, and an unknown value prints an empty cell.
                Buffer.AppendLine(String.Format("    <td style='font-size:16px; font-family:arial ' width='192'>{0}</td>", GetEstatusCancelacion(CType(Fila("EstatusCancelacion"), CLS_ComprobanteInfo.eEstatusCancelacion))))
                Buffer.AppendLine("  </tr>")
            Next
            Buffer.AppendLine("</table>")
            Buffer.AppendLine("</center>")

            Return Buffer.ToString

        Catch ex As Exception
            Throw New Exception(String.Format("GetPlantilla: {0}", ex.Message))
        End Try
	End Function

    ''' <summary>
    ''' Devuelve una cadena constructora de HTML para presentar los comprobantes cancelados
    ''' </summary>
	''' <param name="CancelacionInfo">Objeto que describe el elemento de la cancelacion CFDI</param>
	''' <returns>Cadena de texto que contiene el cuerpo de un mensaje en formato HTML</returns>
	''' <remarks></remarks>
    Public Function GetPlantillaCancelacion(ByVal CancelacionInfo As CLS_FacturasCancelacion_Info) As String
        Try

            Dim Buffer As New StringBuilder
            Dim fecha As String


            ' Or evaluates both tests. A FechaEmision equal to Nothing prints an empty cell; any
            ' other value prints its short date in the current culture.
            If CancelacionInfo.FechaEmision = Nothing Or String.IsNullOrWhiteSpace(CancelacionInfo.FechaEmision) Then
                fecha = String.Empty
            Else
                fecha = CancelacionInfo.FechaEmision.ToShortDateString.ToString
            End If

            Buffer.AppendLine("<center><table width='1582' border='1' style='font-size:18px; font-family:arial ;color: black; text-align:center'>")
            Buffer.AppendLine("  <tr bgcolor='#2D3E6E'>")
            Buffer.AppendLine("    <td  width='145'style=""color:white""><b>Folio Fiscal</b></td>")
            Buffer.AppendLine("    <td  width='187'style=""color:white""><b>RFC Receptor</b></td>")
            Buffer.AppendLine("    <td  width='153'style=""color:white""><b>Razon Social Receptor</b></td>")
            Buffer.AppendLine("    <td  width='192'style=""color:white""><b>Fecha Timbrado</b></td>")
            Buffer.AppendLine("    <td  width='46'style=""color:white""><b>Monto</b></td>")
            Buffer.AppendLine("    <td  width='192'style=""color:white""><b><p>Fecha Respuesta</b></p></td>")
            Buffer.AppendLine("  </tr>")
            Buffer.AppendLine("  <tr>")
            ' UUID, RFCReceptor and ReceptorRazonSocial must be set. A Nothing value throws at
            ' ToString and is rethrown with the GetPlantillaCancelacion prefix.
            Buffer.AppendLine(String.Format("    <td style=' font-size:16px;font-family:arial ' width='145'>{0}</td>", CancelacionInfo.UUID.ToString()))
            Buffer.AppendLine(String.Format("    <td style=' font-size:16px;font-family:arial ' width='187'>{0}</td>", CancelacionInfo.RFCReceptor.ToString()))
            Buffer.AppendLine(String.Format("    <td style=' font-size:16px;font-family:arial ' width='153'>{0}</td>", CancelacionInfo.ReceptorRazonSocial.ToString()))
            Buffer.AppendLine(String.Format("    <td style=' font-size:16px;font-family:arial ' width='192'>{0}</td>", fecha))
            Buffer.AppendLine(String.Format("    <td style=' font-size:16px;font-family:arial ' width='46'>{0}</td>", CancelacionInfo.Total.ToString("C")))
            ' The Fecha Respuesta column shows the date the email is built, not a date stored on
            ' the request.
            Buffer.AppendLine(String.Format("    <td style=' font-size:16px;font-family:arial ' width='192'>{0}</td>", DateTime.Now.ToShortDateString.ToString))
            Buffer.AppendLine("  </tr>")
            Buffer.AppendLine("</table>")
            Buffer.AppendLine("</center>")
            Return Buffer.ToString

        Catch ex As Exception
            Throw New Exception(String.Format("GetPlantillaCancelacion: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Obtiene del SAT el estatus de las solicitudes de cancelación que están en estatus En Proceso (EnviarUUID)
    ''' y notifica dichos cambios vía correo.
    ''' </summary>
    ''' <param name="Horas">Horas a considerar para verificar las solicitudes de cancelación.</param>
    ''' <param name="Mensajes">Lista de mensajes que se van generando durante el proceso.</param>
    ''' <param name="UUIDs">Lista de UUIDs que se desean consultar.</param>
    ''' <param name="ThrowExceptions">Indica si se durante el proceso una excepción debe generarse una nueva excepción.</param>
    ''' <returns>Booleano que indica si hubo errores durante el proceso.</returns>
    ''' <remarks></remarks>
    Public Function ConsultarRespuestasPendientesDeClientes(ByVal Horas As Integer, ByRef Mensajes As List(Of String), Optional ByVal UUIDs As List(Of String) = Nothing, Optional ByVal ThrowExceptions As Boolean = False) As Boolean

        ' Starts as True and becomes False only when a request's SAT status could not be obtained
        ' or the setup before the loop fails. Failures in saving, folio release, Guardata,
        ' accounting or acuse sending only add a message and leave the result True.
        ConsultarRespuestasPendientesDeClientes = True

        ' Mensajes is ByRef, so a caller that passes Nothing gets back the list created here,
        ' holding every message of the run.
        If Mensajes Is Nothing Then Mensajes = New List(Of String)

        Try

            ' Reset before anything can fail, so a run that stops early leaves LastConsultedUUIDs
            ' as Nothing rather than the previous run's list.
            m_LastConsultedUUIDs = Nothing

            'Cargar el Certificado (para la consulta y el acuse de aceptación)
            m_CertificadoInfo = m_CertificateBAL.GetCertificadoActivo(DateAndTime.Now)
            ' The certificate is loaded here so that ObtenerEstatusDeCancelacion can read
            ' m_CertificadoInfo in its ComercioDigital branch, which sends the key and certificate
            ' bytes.
            If m_CertificadoInfo Is Nothing Then
                Throw New Exception("No se fue posible cargar el Certificado.")
            End If

            'Cargar la configuracion general.
            gGeneralConfig = m_GeneralConfigBAL.LoadGeneralConfiguracion()
            ' gGeneralConfig is reloaded on every run, so configuration changes made after
            ' construction take effect here and in the methods this run calls.
            If gGeneralConfig Is Nothing Then
                Throw New Exception("No se fue posible cargar la configuración general.")
            End If

            'Obtener todas las facturas con estatus de cancelacion pendientes por respuesta de los cliente
            Dim CancelacionesInfo As List(Of CLS_FacturasCancelacion_Info) = Nothing
            ' With no UUIDs, the pending requests come from the Horas window; with UUIDs, exactly
            ' those requests are loaded and Horas is ignored. Both filter on requests of type
            ' RespuestaPendienteDeCliente in status EnProceso.
            If UUIDs Is Nothing OrElse UUIDs.Count <= 0 Then
                CancelacionesInfo = m_CancelacionBAL.GetEntityObjects(CLS_FacturasCancelacion_Info.eTipoCancelacion.RespuestaPendienteDeCliente, CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso, Horas)
            Else
                CancelacionesInfo = m_CancelacionBAL.GetCancelacionesInfo(UUIDs, CLS_FacturasCancelacion_Info.eTipoCancelacion.RespuestaPendienteDeCliente, CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso)
            End If

            If CancelacionesInfo IsNot Nothing AndAlso CancelacionesInfo.Count > 0 Then
                Mensajes.Add(String.Format("{0} - Cancelaciones pendientes por respuesta de clientes: {1}", Now.ToString("HH:mm:ss:fff"), CancelacionesInfo.Count))

                ' Created only when there is work. Each request's UUID is added before its query,
                ' so a UUID whose query fails still appears in LastConsultedUUIDs.
                m_LastConsultedUUIDs = New List(Of String)

                'Procesar cada entidad cancelacion
                For Each cancelacionInfo In CancelacionesInfo

                    ' cancelado and AcuseXML are fresh for each request. If the status query
                    ' throws, cancelado stays False and AcuseXML stays empty, so none of the
                    ' cancellation steps below run for that request.
                    Dim cancelado As Boolean = False
                    Dim AcuseXML As String = String.Empty

                    Dim comprobanteInfo As CLS_ComprobanteInfo = Nothing

                    Mensajes.Add(String.Format("{0} - Procesando comprobante. {1}{2}: {3}", Now.ToString("HH:mm:ss:fff"), cancelacionInfo.FolioSerie, cancelacionInfo.FolioNumber, cancelacionInfo.UUID))
                    m_LastConsultedUUIDs.Add(cancelacionInfo.UUID)

                    Try


                        'Obtener el comprobante
                        comprobanteInfo = New CLS_ComprobanteInfo
                        ' GetComprobante replaces the object with the stored record. If it returns
                        ' Nothing, ObtenerEstatusDeCancelacion fails on it, and the request is
                        ' logged as a failed query.
                        comprobanteInfo.Id = cancelacionInfo.ComprobanteId
                        comprobanteInfo.ComprobanteBookId = cancelacionInfo.ComprobanteBookId

                        comprobanteInfo = m_ComprobanteBAL.GetComprobante(comprobanteInfo)

                        'Obtener el estatus de cancelación del SAT.
                        cancelacionInfo.EstatusCancelacion = ObtenerEstatusDeCancelacion(comprobanteInfo, cancelacionInfo, AcuseXML)

                        ' This flag drives every later step. Only a cancelled status marks the
                        ' request CANCELADO, updates the operation, releases the folio, and
                        ' triggers Guardata, accounting and acuse sending.
                        cancelado = IsCancelled(cancelacionInfo.EstatusCancelacion)

                        Mensajes.Add(String.Format("{0} - Estatus de cancelación: {1}", Now.ToString("HH:mm:ss:fff"), GetEstatusCancelacion(cancelacionInfo.EstatusCancelacion)))

                    Catch ex As Exception
                        Mensajes.Add(String.Format("{0} - {1}", Now.ToString("HH:mm:ss:fff"), ex.Message))
                        ConsultarRespuestasPendientesDeClientes = False
                        ' With ThrowExceptions, the whole run stops at the first failed query,
                        ' after the earlier requests were already processed. The outer Catch then
                        ' logs the message a second time and rethrows it.
                        If ThrowExceptions Then Throw New Exception(ex.Message)
                    End Try

                    Try

                        ' Estatus is set to VIGENTE on every pass and changes to CANCELADO only
                        ' for a cancelled status. It is persisted here only in the cancelled
                        ' branch, because ObtenerEstatusDeCancelacion already saved the request
                        ' for the other statuses.
                        cancelacionInfo.Estatus = "VIGENTE"

                        If cancelado Then
                            cancelacionInfo.FechaCancelacion = Now
                            cancelacionInfo.Estatus = "CANCELADO"

                            ' A cancelled status is never Ninguno, so inside this branch the
                            ' request update always runs.
                            If cancelacionInfo.EstatusCancelacion <> CLS_ComprobanteInfo.eEstatusCancelacion.Ninguno Then
                                m_CancelacionBAL.UpdateEstatusCancelacion(cancelacionInfo)
                            End If

                            'Almacenar el estatus en el registro del CFDI
                            Dim xmlDoc As New XmlDocument
                            ' The acuse must be XML with a root Acuse element carrying a Fecha
                            ' attribute. An empty or different acuse throws here, after the
                            ' request was updated; the operation and comprobante updates that
                            ' follow are skipped, but the folio release below still runs.
                            xmlDoc.LoadXml(AcuseXML)
                            Dim FechaSAT As Date = CDate(xmlDoc.SelectSingleNode("/Acuse/@Fecha").Value)

                            'Cambiar el estatus de cancelacion del CFDI
                            Dim operacionInfo As New CLS_OperacionInfo

                            operacionInfo.Id = cancelacionInfo.OperacionId
                            operacionInfo.BookId = cancelacionInfo.OperacionBookId
                            operacionInfo.IsCancelled = True
                            operacionInfo.IsCancelledonSAT = True
                            ' CancelledOn records the local time of this run, while CancelledOnSAT
                            ' takes the date read from the acuse.
                            operacionInfo.CancelledOn = Now
                            operacionInfo.CancelledOnSAT = FechaSAT

                            m_OperacionDAO.UpdateStatusCanceladoCFDI(operacionInfo)

                            comprobanteInfo.IsCancelled = True
                            comprobanteInfo.CancelledOn = Now

                            comprobanteInfo.isCancelledSAT = True
                            comprobanteInfo.CancelledOnSAT = FechaSAT
                        End If

                        ' Runs for every request whose comprobante loaded, cancelled or not, so a
                        ' status that is still in process is also written to the comprobante.
                        If comprobanteInfo IsNot Nothing Then
                            If Not (String.IsNullOrWhiteSpace(AcuseXML)) Then
                                ' The acuse is stored whenever the PAC returned one, even if the
                                ' status is not a cancelled one.
                                comprobanteInfo.AcuseCancelado = AcuseXML
                            End If

                            If cancelacionInfo.EstatusCancelacion >= 0 Then
                                'Si el SAT nos regresa un estatus válido lo guardamos. Si tiene un estatus no válido, solo lo ingoramos
                                comprobanteInfo.EstatusCancelacion = cancelacionInfo.EstatusCancelacion
                                m_ComprobanteDAO.UpdateStatusComprobante(comprobanteInfo)
                            End If
                        End If

                    Catch ex As Exception
                        Mensajes.Add(String.Format("{0} - {1}", Now.ToString("HH:mm:ss:fff"), ex.Message))
                    End Try

                    Try

                        'Si es cancelado liberar el comprobante si tiene folio
                        If cancelado Then
                            Dim invoicecontrolbal = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_InvoiceControlBAL
                            ' The folio-control entry is deleted only for a cancelled comprobante.
                            ' The service proxy is told of the cancellation only when that delete
                            ' reports success, so a comprobante with no control entry is not sent
                            ' to it.
                            If invoicecontrolbal.Delete(comprobanteInfo.FolioSeries, comprobanteInfo.FolioNumber, comprobanteInfo.EmisorRFC) Then
                                Dim proxy As New CLS_FacturakServiceProxy
                                proxy.CancelaCFDI(comprobanteInfo.EmisorRFC, comprobanteInfo.UUID)
                            End If
                        End If
                    Catch ex As Exception
                        Mensajes.Add(String.Format("{0} - {1}", Now.ToString("HH:mm:ss:fff"), ex.Message))
                    End Try

                    ' The follow-up actions run only for a cancelled request, and each has its own
                    ' Try, so a Guardata failure does not stop accounting or the acuse email.
                    ' Their errors are logged but do not change the return value.
                    If cancelado AndAlso gGeneralConfig IsNot Nothing Then

                        If gGeneralConfig.IsAutomaticSending2Guardata Then
                            Dim Error2Guardata As String = String.Empty
                            Dim isInGuardata As Boolean
                            Dim isCancelledInGuardata As Boolean

                            Try
                                ' The Guardata project id must be positive; with 0 the call is
                                ' skipped and no message is added.
                                If gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.IdGuardataProject > 0 Then
                                    If gGeneralConfig.IsAutomaticSending2Guardata Then
                                        Me.CancelarEnGuardata(comprobanteInfo.UUID, gGeneralConfig.IdGuardataProject, isInGuardata, isCancelledInGuardata)
                                    End If
                                End If
                                ' isCancelledInGuardata stays False when Interface2Guardata is not
                                ' the expected type, because the instance CancelarEnGuardata then
                                ' does nothing, and in that case no Guardata message is logged.
                                If isCancelledInGuardata Then
                                    Mensajes.Add(String.Format("{0} - Cancelado en Guardata.", Now.ToString("HH:mm:ss:fff")))
                                End If
                            Catch ex As Exception
                                Error2Guardata = ex.Message
                            End Try
                            If Not String.IsNullOrWhiteSpace(Error2Guardata) Then Mensajes.Add(String.Format("{0} - {1}", Now.ToString("HH:mm:ss:fff"), Error2Guardata))
                        End If

                        If gGeneralConfig.CxCContabilizaAutomatica Then
                            Dim Error2Contabilizacion As String = String.Empty
                            Try
                                ' ContabilizarCancelacion returns an empty string when it posted
                                ' nothing, so only actual results or errors are logged.
                                Error2Contabilizacion = ContabilizarCancelacion(comprobanteInfo.FolioSeries, comprobanteInfo.FolioNumber)
                            Catch ex As Exception
                                Error2Contabilizacion = ex.Message
                            End Try
                            If Not String.IsNullOrWhiteSpace(Error2Contabilizacion) Then Mensajes.Add(String.Format("{0} - {1}", Now.ToString("HH:mm:ss:fff"), Error2Contabilizacion))

                        End If

                        If gGeneralConfig.IsAutoSendAcuse Then
                            Dim Error2Acuse As String = String.Empty
                            Try
                                ' The receptor's email from the request replaces the comprobante's
                                ' Email before the comprobante is handed to EnviarAcuse and its
                                ' mail selector.
                                comprobanteInfo.Email = cancelacionInfo.EmailReceptor
                                Error2Acuse = EnviarAcuse(comprobanteInfo)
                            Catch ex As Exception
                                Error2Acuse = ex.Message
                            End Try
                            If Not String.IsNullOrWhiteSpace(Error2Acuse) Then Mensajes.Add(String.Format("{0} - {1}", Now.ToString("HH:mm:ss:fff"), Error2Acuse))

                        End If

                    End If

                Next

            Else
                ' An empty result still logs a zero count, so the notification sent after the run
                ' always has at least one line.
                Mensajes.Add(String.Format("{0} - Cancelaciones pendientes por respuesta de clientes: 0", Now.ToString("HH:mm:ss:fff")))
            End If

        Catch ex As Exception
            ' Setup failures, such as a missing certificate, configuration or pending-request
            ' query, end the run here with False. With ThrowExceptions they are rethrown carrying
            ' only the original message.
            Mensajes.Add(String.Format("{0} - ConsultarRespuestasPendientesDeClientes: {1}", Now.ToString("HH:mm:ss:fff"), ex.Message))
            ConsultarRespuestasPendientesDeClientes = False
            If ThrowExceptions Then Throw New Exception(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Hace las consultas en el SAT de las cancelaciones pendientes de comprobanets emitidos.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConsultarRespuestasPendientesAProveedores(ByVal Mensajes As List(Of String), Optional ByVal ThrowExceptions As Boolean = False) As Boolean

        ' ChkConnections stays Nothing until the transaction is opened, so failures before that
        ' point skip the rollback in the Catch.
        Dim ChkConnections As CLS_CHKConnections = Nothing

        Try

            ' Reset first so that a failed run leaves LastConsultedUUIDs as Nothing.
            ' ActualizarEstatusCfdi then refreshes the stored requests outside the transaction
            ' opened later, using the gGeneralConfig that was loaded before this reload.
            m_LastConsultedUUIDs = Nothing

            'Actualizar el estatus de los comprobantes según SAT
            ActualizarEstatusCfdi(CLS_FacturasCancelacion_Info.eTipoCancelacion.RespuestaPendienteAProveedor)

            gGeneralConfig = m_GeneralConfigBAL.LoadGeneralConfiguracion()
            If gGeneralConfig Is Nothing Then
                Throw New Exception("No fue posible cargar la configuración general.")
            End If

            ' The company RFC is required because it is the RFC the PAC is queried for and the
            ' RFCReceptor written on every request saved below.
            Dim compania As CLS_CompaniaInfo = m_CompaniaBAL.GetCompaniaInfo
            If compania Is Nothing Then
                Throw New Exception("No fue posible cargar la configuración de la compañia. Verifique que esté configurado.")
            End If
            If String.IsNullOrWhiteSpace(compania.Rfc) Then
                Throw New Exception("No está configurado el RFC de la compañia.")
            End If

            Dim facturador = New CFDLib.Bussines.FacturaHandler()

            Dim cancelaciones As List(Of String) = Nothing

            ChkConnections = New CLS_CHKConnections()
            ChkConnections.StartConnectionsAndTransactions()
            ' Every public property of CLS_CHKConnections is read by reflection, and the method
            ' fails only when all of them are Nothing, so a partial set of open connections is
            ' accepted.
            If ChkConnections.GetType().GetProperties().All(Function(p) p.GetValue(ChkConnections) Is Nothing) Then
                Throw New Exception("Fallo al intentar conectar a la base de datos.")
            End If
            ' Published through the shared SqlHelper.CHKConnections before any data call below.
            ' The value is left in place after the commit.
            SqlHelper.CHKConnections = ChkConnections

            ' The CONSREC series supplies the folio written on each consultation detail. It is
            ' read once, so every detail saved in this run carries the same NextFolio.
            Dim serieinfo = (New CLS_SerieBAL() With {.ConnectionString = Me.ConnectionString}).GetSerieFolio(SeriesDefault.RecibidasConsultasCancelacion, 0, False)
            If serieinfo Is Nothing Then
                Throw New Exception(String.Format("No se encontró la serie {0}.", SeriesDefault.RecibidasConsultasCancelacion))
            End If

            'Obtener un folio disponible
            Dim foliosconsumidosbal As New CLS_FoliosConsumidos_BAL
            Dim foliosconsumido As CLS_FoliosConsumidos_Info = Nothing

            Dim foliocontrolbal As New CLS_FoliosControlBAL With {.ConnectionString = Me.ConnectionString}
            Dim controlfoliosinfo As New CLS_FoliosControlInfo
            ' Only CFD versions 3.0 and 3.3 check purchased folios and record a consumption. For
            ' example, 500 purchased and 500 consumed passes because 500 > 500 is false, while 501
            ' consumed throws. For other versions foliosconsumido stays Nothing and no consumption
            ' is updated.
            If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v3_0 OrElse gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v3_3 Then

                controlfoliosinfo = foliocontrolbal.GetFoliosControl()

                If controlfoliosinfo Is Nothing OrElse controlfoliosinfo.FolioConsumidos > controlfoliosinfo.FoliosComprados Then
                    Throw New Exception(String.Format("No hay folios disponibles. Favor de verificar.", SeriesDefault.RecibidasConsultasCancelacion))
                End If

                foliosconsumido = foliosconsumidosbal.CreateNewObject(compania.Rfc, compania.RazonSocial, "CONSULTA", "CANCELACIONES_PENDIENTES")
            End If

            ' Both branches use the SW credentials and the same pending-requests call, so the
            ' PSECFDIconsultas value does not change the result. When CFDIEnProduccion is False, a
            ' modal 'Modo Prueba' message box is shown first, and the query waits until a user
            ' closes it.
            Select Case gGeneralConfig.PSECFDIconsultas
                Case CLS_GeneralConfigInfo.ePSECFDI.SW
                    If Not gGeneralConfig.CFDIEnProduccion Then
                        MessageBox.Show("Modo Prueba")
                    End If
                    Dim credentials As CLS_Credentials_Info = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)
                    cancelaciones = facturador.InvoiceOneCancelacionesPendientesPorResponder(gGeneralConfig.CFDIEnProduccion, credentials.Username, credentials.Password, compania.Rfc)

                Case Else
                    If Not gGeneralConfig.CFDIEnProduccion Then
                        MessageBox.Show("Modo Prueba")
                    End If
                    Dim credentials As CLS_Credentials_Info = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)
                    cancelaciones = facturador.InvoiceOneCancelacionesPendientesPorResponder(gGeneralConfig.CFDIEnProduccion, credentials.Username, credentials.Password, compania.Rfc)

            End Select

            'Actualizar el foliosconsumido si se usó
            If foliosconsumido IsNot Nothing AndAlso foliosconsumido.Id > 0 Then
                ' Records the consumption against SW with an empty UUID.
                foliosconsumidosbal.UpdateObject(foliosconsumido.Id, CLS_GeneralConfigInfo.ePSECFDI.SW, String.Empty)
            End If

            'Actualizar el estatus de las solicitudes de cancelación que ya vencieron.
            SolicitudesCanceladasVencidas(cancelaciones)

            ' SolicitudesCanceladasVencidas removes from this same list every UUID that matched a
            ' stored pending request, and marks the stored requests missing from it as
            ' PlazoVencido. From here on, cancelaciones and LastConsultedUUIDs hold only the UUIDs
            ' that matched no stored pending row.
            m_LastConsultedUUIDs = cancelaciones

            Dim CancelacionesCount As Integer = 0
            If cancelaciones IsNot Nothing Then CancelacionesCount = cancelaciones.Count

            Mensajes.Add(String.Format("{0} - Cancelaciones pendientes por responder a proveedores: {1}", Now.ToString("HH:mm:ss:fff"), CancelacionesCount))

            If CancelacionesCount > 0 Then
                Dim fechaconsulta As DateTime = Now

                For Each uuid In cancelaciones

                    'Cargar el registro si existe.
                    Dim cancelacionInfo = m_FacturasCancelacionBAL.GetCancelacionInfo(uuid)
                    ' An unknown UUID gets a new request object; a known one is updated in place
                    ' and keeps its other stored fields.
                    If cancelacionInfo Is Nothing Then cancelacionInfo = New CLS_FacturasCancelacion_Info
                    'Cargar la información de consulta.
                    With cancelacionInfo
                        .Tipo = CLS_FacturasCancelacion_Info.eTipoCancelacion.RespuestaPendienteAProveedor
                        .UUID = uuid
                        ' A new request has the default Date of year 1, which is before 1900, so
                        ' it takes this run's time. A stored request keeps its original
                        ' FechaSolicitud.
                        If .FechaSolicitud <= #1/1/1900# Then
                            .FechaSolicitud = fechaconsulta 'Si no existe la fecha de solicitud aún, se actualiz apor mientras.
                        End If
                        ' Every UUID left in the list is set to EnProceso with this company as
                        ' receptor, whatever status it had stored.
                        .EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso
                        .RFCReceptor = compania.Rfc
                    End With

                    'Agregar la consulta a la bitacora de consultas de esta solicitud
                    Dim DetailInfo = New CLS_FacturasCancelacion_Info.DetailsInfo()
                    With DetailInfo
                        .FechaConsulta_ = fechaconsulta
                        ' Each save appends one consultation detail with the logged-in user, this
                        ' run's time, and the CONSREC serie and folio read before the loop.
                        .Usuario_ = PROCNASA.[GLOBAL].gUsuario.Login
                        .UUID_ = cancelacionInfo.UUID
                        .FolioSerie_ = serieinfo.Serie
                        .FolioNumber_ = serieinfo.NextFolio
                        .PSECFDI_ = CLS_GeneralConfigInfo.ePSECFDI.SW
                    End With
                    If cancelacionInfo.Details Is Nothing Then cancelacionInfo.Details = New List(Of CLS_FacturasCancelacion_Info.DetailsInfo)
                    cancelacionInfo.Details.Add(DetailInfo)

                    'Guardar la cancelación actualizada.
                    m_FacturasCancelacionBAL.Save(cancelacionInfo)


                Next

            End If
            ' Commits only after every save in the loop. An exception anywhere earlier reaches the
            ' Catch, which attempts the rollback instead.
            ChkConnections.CloseWithCommit()
            Return True

        Catch ex As Exception
            ' The rollback is attempted only while the eBook transaction still has a connection.
            ' An error from the rollback itself is ignored, so the original error is the one that
            ' gets logged.
            If ChkConnections IsNot Nothing AndAlso ChkConnections.TransactionEbook.Connection IsNot Nothing Then
                Try : ChkConnections.CloseWithRollBack() : Catch : End Try
            End If
            ' Mensajes is ByVal here and is not created when Nothing, so callers must pass a list
            ' or this logging line throws.
            Mensajes.Add(String.Format("{0} - ConsultarRespuestasPendientesAProveedores: {1}", Now.ToString("HH:mm:ss:fff"), ex.Message))
            If ThrowExceptions Then Throw New Exception(String.Format("ConsultarRespuestasPendientesAProveedores: {0}", ex.Message))
            Return False
        End Try

    End Function

	''' <summary>
	''' Consulta el estatus de cancelación de un comprobante en el SAT y almacena el estado actual
	''' en el comprobante y la solicitud.
    ''' </summary>
	''' <param name="ComprobanteInfo"></param>
	''' <param name="CancelacionInfo"></param>
	''' <param name="AcuseXML"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function ObtenerEstatusDeCancelacion(ByVal ComprobanteInfo As CLS_ComprobanteInfo, ByVal CancelacionInfo As CLS_FacturasCancelacion_Info, ByRef AcuseXML As String) As CLS_ComprobanteInfo.eEstatusCancelacion

        Dim ChkConnections As CLS_CHKConnections = Nothing

		Try
            ' The company record is read through a new CLS_CompaniaBAL with this instance's
            ' ConnectionString, before the transaction opens. Its RFC and name go into the folio
            ' consumption.
            Dim companiaInfo = (New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL() With {.ConnectionString = Me.ConnectionString}).GetCompaniaInfo
            If companiaInfo Is Nothing Then
                Throw New Exception("No existen datos de la compañia. Favor de revisar su configuración.")
            End If

            ChkConnections = New CLS_CHKConnections()
            ChkConnections.StartConnectionsAndTransactions()
            If ChkConnections.GetType().GetProperties().All(Function(p) p.GetValue(ChkConnections) Is Nothing) Then
                Throw New Exception("Fallo al intentar conectar a la base de datos.")
            End If
            SqlHelper.CHKConnections = ChkConnections

            Dim SerieInfo As CLS_SerieInfo
            'Bloquear la serie de cancelaciones
            SerieInfo = m_SerieBAL.GetSeriesBySerie("CANC")
			' The literal CANC and CONS equal SeriesDefault.Cancelacion and ConsultasCancelacion
			' and the series VerifySeriesCancelacionEmitidas creates. Both series are passed to
			' LockBookByUpdate inside the new transaction before any folio is read, and a missing
			' series throws before the PAC is called.
			If SerieInfo Is Nothing Then Throw New Exception(String.Format("No se encontró la Serie para cancelaciones: {0}", "CANC"))
			LockBookByUpdate(CLS_SerieDAO.BookName, SerieInfo.Id)

			'Bloquear la serie de consulta de estatus
			SerieInfo = m_SerieBAL.GetSeriesBySerie("CONS")
			If SerieInfo Is Nothing Then Throw New Exception(String.Format("No se encontró la Serie para consultas de Estatus de cancelación: {0}", "CONS"))
			LockBookByUpdate(CLS_SerieDAO.BookName, SerieInfo.Id)

			'Obtener un folio disponible
			Dim FoliosConsumidosBAL As New CLS_FoliosConsumidos_BAL
			Dim FoliosConsumidosInfo As CLS_FoliosConsumidos_Info = Nothing

            Dim foliocontrolbal As New CLS_FoliosControlBAL With {.ConnectionString = Me.ConnectionString}
            Dim controlfoliosinfo As CLS_FoliosControlInfo
            ' Reads gGeneralConfig as already loaded. When this method is called directly rather
            ' than from ConsultarRespuestasPendientesDeClientes, it sees the value from
            ' construction or from the last reload by another method.
            If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v3_0 OrElse gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v3_3 Then

                controlfoliosinfo = foliocontrolbal.GetFoliosControl()

                If controlfoliosinfo Is Nothing OrElse controlfoliosinfo.FolioConsumidos > controlfoliosinfo.FoliosComprados Then
                    Throw New Exception("No hay folios disponibles. Favor de verificar.")
                End If

                FoliosConsumidosInfo = FoliosConsumidosBAL.CreateNewObject(companiaInfo.Rfc, companiaInfo.RazonSocial, "CONSULTA", "ESTATUS_CFDI")
            End If

            Dim facturador As New CFDLib.Bussines.FacturaHandler
            Dim EstatusCancelacionInfo As CFDLib.Bussines.FacturaHandler.CfdiStatusInfo = Nothing
            Dim credentials As CLS_Credentials_Info = Nothing

            'Consultar el estatus en el SAT
            Select Case gGeneralConfig.PSECFDIconsultas
                ' The PAC that answers is chosen by PSECFDIconsultas. A value outside these cases
                ' leaves EstatusCancelacionInfo as Nothing, and the PAC fields set from it below
                ' keep their defaults.
                Case CLS_GeneralConfigInfo.ePSECFDI.EDICOM, CLS_GeneralConfigInfo.ePSECFDI.EDICOM_TEST
                    ' EDICOM and its test value both use the EDICOM credentials, and the
                    ' production flag is passed on to the call.
                    credentials = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.EDICOM)
                    EstatusCancelacionInfo = facturador.EdicomConsultaCFDI(gGeneralConfig.CFDIEnProduccion, credentials.Username, credentials.Password, CancelacionInfo.RFCEmisor, CancelacionInfo.RFCReceptor, CancelacionInfo.UUID, CancelacionInfo.Total)

                Case CLS_GeneralConfigInfo.ePSECFDI.ComercioDigital
                    Dim version As String = "cfdi3.3"
                    credentials = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.ComercioDigital)
                    ' This branch needs m_CertificadoInfo to be loaded. It sends the key and
                    ' certificate bytes as Base64, together with the request's emails, RFCs, total
                    ' and comprobante type.
                    EstatusCancelacionInfo = facturador.ComercioDigitalCancelaCFDI33(gGeneralConfig.CFDIEnProduccion, credentials.Username, credentials.Password, version, CancelacionInfo.RFCEmisor, CancelacionInfo.UUID, m_CertificadoInfo.Password, Convert.ToBase64String(m_CertificadoInfo.KeyFileBytes), Convert.ToBase64String(m_CertificadoInfo.CetificateFileBytes), CancelacionInfo.EmailEmisor, CancelacionInfo.EmailReceptor, CancelacionInfo.RFCReceptor, CancelacionInfo.Total, CancelacionInfo.TipoComprobante)

                Case CLS_GeneralConfigInfo.ePSECFDI.InvoiceOne, CLS_GeneralConfigInfo.ePSECFDI.FinkOK, CLS_GeneralConfigInfo.ePSECFDI.DIGIBOX, CLS_GeneralConfigInfo.ePSECFDI.SW
                    ' Four PAC values share the SW credentials and the same status query.
                    credentials = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)
                    EstatusCancelacionInfo = facturador.InvoiceOneConsultaCFDI(gGeneralConfig.CFDIEnProduccion, credentials.Username, credentials.Password, CancelacionInfo.UUID, CancelacionInfo.RFCEmisor, CancelacionInfo.RFCReceptor, CancelacionInfo.Total)

            End Select

            ' ToSave starts True, so a PAC value outside the cases above, which leaves no status,
            ' never raises the not-cancelable error below.
            Dim ToSave As Boolean = True
            'Almacenar el estatus del PAC en el comprobante
            If EstatusCancelacionInfo IsNot Nothing Then
                ' SetComprobanteEstatusCancelacion updates ComprobanteInfo from the PAC answer. A
                ' False result from it raises the 'No es cancelable' error after the commit.
                ToSave = m_ComprobanteBAL.SetComprobanteEstatusCancelacion(ComprobanteInfo, EstatusCancelacionInfo, gGeneralConfig.PSECFDIconsultas)
                AcuseXML = EstatusCancelacionInfo.AcuseXml
            End If

            Dim FolioNumber As Long
            ' The folio series depends on the outcome: a cancelled comprobante takes a CANC folio,
            ' and any other result takes a CONS folio.
            If IsCancelled(ComprobanteInfo.EstatusCancelacion) Then
                'Obtener el siguiente folio de cancelación disponible
                SerieInfo = m_SerieBAL.GetSerieFolio("CANC", ComprobanteInfo.FolioCancelacion, False)
                ' An existing cancellation folio is kept. For example, FolioCancelacion 0 with
                ' NextFolio 42 gives 42, while FolioCancelacion 17 stays 17, so repeated queries
                ' of a cancelled invoice reuse the same number.
                FolioNumber = If(CDbl(ComprobanteInfo.FolioCancelacion) > 0, ComprobanteInfo.FolioCancelacion, SerieInfo.NextFolio)
				ComprobanteInfo.FolioCancelacion = FolioNumber
                ' TryParse writes the enum's zero value when the PAC name does not parse, and VB
                ' copies a ByRef property argument back. An unrecognised PAC name therefore
                ' overwrites PSECFDICAN with that zero value.
                If EstatusCancelacionInfo IsNot Nothing Then [Enum].TryParse(Of CLS_GeneralConfigInfo.ePSECFDI)(EstatusCancelacionInfo.PAC, ComprobanteInfo.PSECFDICAN)
            Else
                'Obtener el siguiente folio de consulta disponible
                SerieInfo = m_SerieBAL.GetSerieFolio("CONS", 0, False)
                FolioNumber = SerieInfo.NextFolio
            End If

            ' The request takes the comprobante's status and cancelability, which
            ' SetComprobanteEstatusCancelacion may have just changed. When there was no PAC
            ' answer, these are the comprobante's existing values.
            CancelacionInfo.EstatusCancelacion = ComprobanteInfo.EstatusCancelacion
            CancelacionInfo.EsCancelable = ComprobanteInfo.EsCancelable

            'Agregar la consulta a la bitacora de consultas de esta solicitud
            Dim DetailInfo = New CLS_FacturasCancelacion_Info.DetailsInfo()
            With DetailInfo
                .FechaConsulta_ = Now
                .Usuario_ = PROCNASA.[GLOBAL].gUsuario.Login
                .UUID_ = CancelacionInfo.UUID
                .FolioSerie_ = SerieInfo.Serie
                .FolioNumber_ = FolioNumber
                ' With no PAC answer, PSECFDI_ keeps its default value.
                If EstatusCancelacionInfo IsNot Nothing Then [Enum].TryParse(Of CLS_GeneralConfigInfo.ePSECFDI)(EstatusCancelacionInfo.PAC, .PSECFDI_)
            End With
            If CancelacionInfo.Details Is Nothing Then CancelacionInfo.Details = New List(Of CLS_FacturasCancelacion_Info.DetailsInfo)
            CancelacionInfo.Details.Add(DetailInfo)

            'Guardar la cancelación actualizada.
            m_CancelacionBAL.Save(CancelacionInfo)

            ' The request and its new detail are committed before the ToSave check. A
            ' non-cancelable result is therefore still recorded as a consultation, even though the
            ' caller then receives an exception.
            ChkConnections.CloseWithCommit()

            'Si no se actualizaron los datos del comprobante se genera error
            If ToSave = False Then
                Throw New Exception(String.Format("El comprobante Serie: {0} Folio: {1} No es cancelable. Primero cancele los documentos relacionados.", ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber))
            Else
                'Regresar el estatus de cancelación
                ObtenerEstatusDeCancelacion = ComprobanteInfo.EstatusCancelacion
            End If

        Catch ex As Exception
            ' An exception raised after the commit, such as the non-cancelable error, also reaches
            ' this block. Any rollback error is swallowed, and the message is rethrown with the
            ' method prefix.
            If ChkConnections IsNot Nothing AndAlso ChkConnections.TransactionEbook.Connection IsNot Nothing Then
                Try : ChkConnections.CloseWithRollBack() : Catch : End Try
            End If
            Throw New Exception(String.Format("ObtenerEstatusDeCancelacion: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Actualiza las solicitudes de canceloacion que están en espera de respuesta del PROVEEDOR,
    ''' y que ya superaron las 72 horas de plazo para ser respondidas por el cliente.
    ''' La función toma la lista de UUIDs representados en la lista de parámetro UUID, esta lista
    ''' es una lista de UUIDs que está en espera de repuesta del proveedor y son válidos en el SAT, o bien,
    ''' el PAC ha recibido alguna respuesta por dichas solicitudes.
    ''' Los elementos que se encuentren en FacturasCancelacion que estén pendientes por respuesta de los
    ''' proveedores y no estén contenidos en la lista de UUID, se tomaran como "inválidos" en el SAT y se
    ''' actualizara la solicitud de cancelación a VENCIDA automáticamente.
    ''' </summary>
    ''' <param name="UUID"></param>
    ''' <returns></returns>
	''' <remarks></remarks>
	Public Function SolicitudesCanceladasVencidas(ByVal UUID As List(Of String))

		' Declared without As, so it returns an Object that stays Nothing, and callers use it only
		' for its side effects. Every stored request pending a supplier response is either matched
		' against the PAC list or marked PlazoVencido and CANCELADO.
		Try
			Dim FacturasCancelacionBAL As New CLS_FacturasCancelacion_BAL
			Dim DTcancelacion As DataTable = Nothing

            DTcancelacion = FacturasCancelacionBAL.GetCancelacionesPendientes(CLS_FacturasCancelacion_Info.eTipoCancelacion.RespuestaPendienteAProveedor, True)
            Dim CancelacionInfo As CLS_FacturasCancelacion_Info
            Dim ListCancelacionInfo As List(Of CLS_FacturasCancelacion_Info)
            Dim conta As Integer
            ' And evaluates both sides. With a table and a list, the stored rows are matched; with
            ' a table and no list, every stored row expires; with no table, nothing happens.
            If DTcancelacion IsNot Nothing And UUID IsNot Nothing Then

                'Si encontro datos en DB y el SAT inserta los datos en una lista para recorrer la DB y la lista
                ListCancelacionInfo = New List(Of CLS_FacturasCancelacion_Info)
                'Inserta en lista los datos de la DB
                For Each RowCancelacion As DataRow In DTcancelacion.Rows
                    ' Each row is copied column by column, using the ordinal looked up by column
                    ' name. A missing column or an unparsable value throws and stops the whole
                    ' method before any row is saved.
                    CancelacionInfo = New CLS_FacturasCancelacion_Info
                    With CancelacionInfo
                        .Id = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("NUM_DOC").Ordinal.ToString())).ToString()
                        .Tipo = CType(Convert.ToInt32(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("TIPO").Ordinal.ToString())).ToString()), CLS_FacturasCancelacion_Info.eTipoCancelacion)
                        .RFCEmisor = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("RFCEMISOR").Ordinal.ToString())).ToString()
                        .RFCReceptor = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("RFCRECEPTOR").Ordinal.ToString())).ToString()
                        .EmailEmisor = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("EMAILEMISOR").Ordinal.ToString())).ToString()
                        .EmailReceptor = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("EMAILRECEPTOR").Ordinal.ToString())).ToString()
                        .UUID = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("UUID").Ordinal.ToString())).ToString()
                        .FolioSerie = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FOLIOSERIE").Ordinal.ToString)).ToString()
                        .FolioNumber = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FOLIONUMBER").Ordinal.ToString)).ToString()
                        .TipoComprobante = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("TIPOCOMPROBANTE").Ordinal.ToString)).ToString()
                        If Not String.IsNullOrEmpty(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHAEMISION").Ordinal.ToString)).ToString()) Then
                            .FechaEmision = DateTime.Parse(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHAEMISION").Ordinal.ToString)).ToString())
                        End If
                        .Total = Convert.ToDouble(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("TOTAL").Ordinal.ToString())).ToString())
                        .EstatusCancelacion = Convert.ToInt32(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("ESTATUSCANCELACION").Ordinal.ToString())).ToString())
                        If Not String.IsNullOrEmpty(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHACANCELACION").Ordinal.ToString)).ToString()) Then
                            .FechaCancelacion = DateTime.Parse(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHACANCELACION").Ordinal.ToString)).ToString())
                        End If
                        If Not String.IsNullOrEmpty(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHASOLICITUD").Ordinal.ToString)).ToString()) Then
                            .FechaSolicitud = DateTime.Parse(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHASOLICITUD").Ordinal.ToString)).ToString())
                        End If
                        .ComprobanteBookId = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("COMPROBANTEBOOKID").Ordinal.ToString)).ToString()
                        .ComprobanteId = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("COMPROBANTEID").Ordinal.ToString)).ToString()
                        .OperacionBookId = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("OPERACIONBOOKID").Ordinal.ToString)).ToString()
                        .OperacionId = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("OPERACIONID").Ordinal.ToString)).ToString()
                        .EmisorRazonSocial = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("EMISORRAZONSOCIAL").Ordinal.ToString())).ToString()
                        .ReceptorRazonSocial = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("RECEPTORRAZONSOCIAL").Ordinal.ToString())).ToString()
                        ' The reason is set on every row, but only rows that expire are saved, so
                        ' it is persisted only for them.
                        .MotivoCancelacion = "UUID no encontrado"
                        .EstatusCancelacion = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("ESTATUSCANCELACION").Ordinal.ToString)).ToString()
                        .UsuarioEstatus = ""
                    End With
                    ListCancelacionInfo.Add(CancelacionInfo)
                Next
                ' Example: stored rows A, B and C with the PAC list [A, C, D] find A and C, which
                ' are removed from the list; B expires, and the caller's list is left as [D]. A
                ' duplicate stored UUID finds its list entry already removed and expires.
                conta = 0
                For Each ListUUID As CLS_FacturasCancelacion_Info In ListCancelacionInfo
                    'Compara si el UUID de la lista agregada en el metodo viene dentro de la DB
                    For Each Item As String In UUID
                        If Item = ListUUID.UUID Then
                            conta = 1
                            ' Removing the item changes the caller's list. The Exit For that
                            ' follows stops the enumeration before it moves on over the changed
                            ' list, which For Each does not allow.
                            UUID.Remove(Item)
                            Exit For
                        End If
                    Next
                    'Si no vine en el query se cambia el estatus de cancelación a vencido
                    If conta = 0 Or UUID Is Nothing Then
                        ListUUID.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.PlazoVencido
                        ListUUID.Estatus = "CANCELADO"
                        FacturasCancelacionBAL.Save(ListUUID)
                    End If
                    conta = 0
                Next
            ElseIf DTcancelacion IsNot Nothing And UUID Is Nothing Then

                'Si solo se necesitan las DB las inserta en una lista para que se haga el cambio a vencidas
                Dim ListCancelaciones As New List(Of CLS_FacturasCancelacion_Info)
                ' Reached when ConsultarRespuestasPendientesAProveedores got Nothing from the PAC.
                ' Every stored pending request is then copied the same way and expired.
                For Each RowCancelacion As DataRow In DTcancelacion.Rows
                    CancelacionInfo = New CLS_FacturasCancelacion_Info
                    With CancelacionInfo
                        .Id = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("NUM_DOC").Ordinal.ToString())).ToString()
                        .Tipo = CType(Convert.ToInt32(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("TIPO").Ordinal.ToString())).ToString()), CLS_FacturasCancelacion_Info.eTipoCancelacion)
                        .RFCEmisor = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("RFCEMISOR").Ordinal.ToString())).ToString()
                        .RFCReceptor = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("RFCRECEPTOR").Ordinal.ToString())).ToString()
                        .EmailEmisor = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("EMAILEMISOR").Ordinal.ToString())).ToString()
                        .EmailReceptor = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("EMAILRECEPTOR").Ordinal.ToString())).ToString()
                        .UUID = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("UUID").Ordinal.ToString())).ToString()
                        .FolioSerie = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FOLIOSERIE").Ordinal.ToString)).ToString()
                        .FolioNumber = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FOLIONUMBER").Ordinal.ToString)).ToString()
                        .TipoComprobante = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("TIPOCOMPROBANTE").Ordinal.ToString)).ToString()
                        If Not String.IsNullOrEmpty(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHAEMISION").Ordinal.ToString)).ToString()) Then
                            .FechaEmision = DateTime.Parse(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHAEMISION").Ordinal.ToString)).ToString())
                        End If
                        .Total = Convert.ToDouble(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("TOTAL").Ordinal.ToString())).ToString())
                        .EstatusCancelacion = Convert.ToInt32(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("ESTATUSCANCELACION").Ordinal.ToString())).ToString())
                        If Not String.IsNullOrEmpty(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHACANCELACION").Ordinal.ToString)).ToString()) Then
                            .FechaCancelacion = DateTime.Parse(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHACANCELACION").Ordinal.ToString)).ToString())
                        End If
                        If Not String.IsNullOrEmpty(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHASOLICITUD").Ordinal.ToString)).ToString()) Then
                            .FechaSolicitud = DateTime.Parse(RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("FECHASOLICITUD").Ordinal.ToString)).ToString())
                        End If
                        .ComprobanteBookId = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("COMPROBANTEBOOKID").Ordinal.ToString)).ToString()
                        .ComprobanteId = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("COMPROBANTEID").Ordinal.ToString)).ToString()
                        .OperacionBookId = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("OPERACIONBOOKID").Ordinal.ToString)).ToString()
                        .OperacionId = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("OPERACIONID").Ordinal.ToString)).ToString()
                        .EmisorRazonSocial = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("EMISORRAZONSOCIAL").Ordinal.ToString())).ToString()
                        .ReceptorRazonSocial = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("RECEPTORRAZONSOCIAL").Ordinal.ToString())).ToString()
                        .MotivoCancelacion = "UUID no encontrado"
                        .EstatusCancelacion = RowCancelacion(Convert.ToInt32(DTcancelacion.Columns.Item("ESTATUSCANCELACION").Ordinal.ToString)).ToString()
                        .UsuarioEstatus = ""
                    End With
                    ListCancelaciones.Add(CancelacionInfo)
                Next
                For Each Cancelaciones In ListCancelaciones
                    Cancelaciones.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.PlazoVencido
                    Cancelaciones.Estatus = "CANCELADO"
                    FacturasCancelacionBAL.Save(Cancelaciones)
                Next
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("SolicitudesCanceladasVencidas() : {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Actualizar el estatus de los comprobantes para determinar si es necesario marcarlos
    ''' como cancelados según la consulta de los PAC
    ''' </summary>
    ''' <param name="TipoPendiente"></param>
    ''' <remarks></remarks>
    Public Sub ActualizarEstatusCfdi(ByVal TipoPendiente As CLS_FacturasCancelacion_Info.eTipoCancelacion)

        ' Each stored pending request of the given type is handled on its own. A row with missing
        ' data, with no SAT answer, or that fails anywhere is skipped by the empty Catch, so only
        ' an error loading the pending table reaches the caller.
        Try

            Dim cancelacionBAL As New CLS_FacturasCancelacion_BAL
            Dim cancelacionesDT As DataTable = cancelacionBAL.GetCancelacionesPendientes(TipoPendiente, True)

            'Este proceso solo tiene sentido si hay pendientes por analizar en nuestro sistema
            If cancelacionesDT IsNot Nothing AndAlso cancelacionesDT.Rows.Count > 0 Then

                'Obtener todas las cancelaciones pendientes en el SAT
                Dim receivedcomprobanteDAO As New CLS_ReceivedComprobanteDAO
                Dim estatusCancelacion As CLS_ComprobanteInfo.eEstatusCancelacion
                Dim cancelable As CLS_ComprobanteInfo.eEsCancelable
                Dim cancelacionInfo As CLS_FacturasCancelacion_Info
                Dim comprobanteHaEsCancel As Boolean

                ' The check for the received-CFD book runs once before the loop. It decides
                ' whether a request the SAT reports as cancelled also cancels the local received
                ' comprobante.
                Dim RecibidasExists As Boolean = New CLS_Book().ChkifBookExists("eFact_ReceivedCFD")

                For Each row As DataRow In cancelacionesDT.Rows
                    Try
                        cancelacionInfo = New CLS_FacturasCancelacion_Info
                        cancelacionInfo.Id = row("NUM_DOC").ToString()
                        cancelacionInfo.RFCEmisor = row("RFCEmisor").ToString()
                        cancelacionInfo.RFCReceptor = row("RFCReceptor").ToString()
                        ' Total is read as text and converted implicitly to the request's numeric
                        ' Total under Option Strict Off. A non-numeric value throws, and the row
                        ' is skipped.
                        cancelacionInfo.Total = row("Total").ToString()
                        cancelacionInfo.UUID = row("UUID").ToString()
                        cancelacionInfo.Estatus = row("Estatus").ToString()

                        With cancelacionInfo
                            ' A row without both RFCs and a UUID cannot be queried at the SAT and
                            ' is skipped.
                            If String.IsNullOrWhiteSpace(.RFCEmisor) OrElse
                               String.IsNullOrWhiteSpace(.RFCReceptor) OrElse
                               String.IsNullOrWhiteSpace(.UUID) Then
                                Continue For
                            End If
                        End With

                        'Obtener el estatus actual de una cancelación en el SAT
                        Dim cfdiStatus As CLS_CfdiStatusInfo = CLS_ComprobanteBAL.GetCfdiStatus(cancelacionInfo.RFCEmisor, cancelacionInfo.RFCReceptor, cancelacionInfo.Total, cancelacionInfo.UUID)

                        ' Estado is normalised like the status texts, and NO_ENCONTRADO means the
                        ' SAT has no record, so such rows are left as they are. A Nothing Estado
                        ' throws here, and the row is skipped by the Catch.
                        If cfdiStatus Is Nothing OrElse
                           String.IsNullOrWhiteSpace(cfdiStatus.EstatusCancelacion) OrElse
                           PROCNASA.Funciones.RemoveSpecialCharacters(cfdiStatus.Estado.Trim.ToUpper.Replace(" ", "_")) = "NO_ENCONTRADO" Then
                            'Si no obtuvimos un estatus en el SAT, ignoramos y continuamos.
                            Continue For
                        End If

                        'Si llegamos aquí es porque si hay un estatus en el SAT
                        estatusCancelacion = GetEnumEstatusCancelacion(cfdiStatus.EstatusCancelacion)
                        cancelable = GetEnumEsCancelable(cfdiStatus.EsCancelable)

                        cancelacionInfo.EstatusCancelacion = estatusCancelacion
                        cancelacionInfo.EsCancelable = cancelable

                        ' An unrecognised SAT status, which maps to Ninguno, leaves the stored
                        ' request untouched.
                        If cancelacionInfo.EstatusCancelacion <> CLS_ComprobanteInfo.eEstatusCancelacion.Ninguno Then

                            'Si el comprobante ya no es vigente....
                            comprobanteHaEsCancel = (cfdiStatus.Estado.Trim.ToUpper = "CANCELADO")

                            cancelacionInfo.Estatus = "VIGENTE"

                            If comprobanteHaEsCancel Then

                                'Si el SAT nos dice ue ya está cancleado, entonces ya no depende de nosotros, lo marcamos como cancelado
                                cancelacionInfo.FechaCancelacion = Now
                                cancelacionInfo.MotivoCancelacion = cfdiStatus.EstatusCancelacion
                                cancelacionInfo.Estatus = "CANCELADO"

                                ' Example: the SAT status text 'Plazo vencido' becomes the reason
                                ' 'Plazo vencido. No se respondió antes de 72hrs'.
                                If cancelacionInfo.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.PlazoVencido Then
                                    If Not String.IsNullOrWhiteSpace(cancelacionInfo.MotivoCancelacion) Then cancelacionInfo.MotivoCancelacion &= ". "
                                    cancelacionInfo.MotivoCancelacion &= "No se respondió antes de 72hrs"
                                End If

                            End If

                            ' The update runs for every recognised status. A request that is still
                            ' in process also has its Estatus set to VIGENTE and its new status
                            ' and cancelability stored.
                            cancelacionBAL.UpdateEstatusCancelacion(cancelacionInfo)

                            If comprobanteHaEsCancel Then

                                'AQUI ENVIAR A GUARDATA

                                If gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.IsAutomaticSending2Guardata Then
                                    ' Only the UUID and cancellation date are passed, and
                                    ' ThrowException is False. A Guardata failure is therefore
                                    ' silent, and the local cancellation below still runs.
                                    Dim cancelComprobante = New CLS_ComprobanteInfo With {.UUID = cancelacionInfo.UUID, .CancelledOnSAT = cancelacionInfo.FechaCancelacion}
                                    CancelarEnGuardata(cancelComprobante, gGeneralConfig.IdGuardataProject, False)
                                End If

                                'CANCELAR EN FacturakR
                                If RecibidasExists Then
                                    Dim cfdiinfo As CLS_ComprobanteInfo = receivedcomprobanteDAO.GetComprobante(cancelacionInfo.UUID)
                                    If cfdiinfo IsNot Nothing Then
                                        Dim tipocomprobantebal = New CLS_TipoComprobanteBAL()
                                        Dim tipocomprobanteinfo As CLS_TipoComprobanteInfo = tipocomprobantebal.GetTipoComprobante(cfdiinfo.OperationType)
                                        ' The second argument tells CancelaComprobante whether the
                                        ' type's TipoOperacion is Pago.
                                        m_ComprobanteBAL.CancelaComprobante(cfdiinfo, tipocomprobanteinfo.TipoOperacion = TipoOperacion.Pago, Nothing, False)
                                    End If
                                End If

                            End If

                        End If

                    Catch

                    End Try
                Next

            End If

        Catch ex As Exception
            Throw New Exception(String.Format("ActualizarEstatusCfdi: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Cambia a estatus de aceptación de cancelación el CFDI recibido con el UUID.
    ''' </summary>
    ''' <param name="UUID">UUID del comprobante a cancelar</param>
	''' <remarks></remarks>
	Public Sub AceptarCancelacion(ByVal UUID As String, Optional ByVal Motivo As String = "")
		Dim ChkConnections As CLS_CHKConnections = Nothing
		Try
			' A blank UUID is rejected before any certificate, configuration or connection is
			' loaded.
			If String.IsNullOrWhiteSpace(UUID) Then
				Throw New Exception("No se recibió el UUID de un comprobante para cancelar.")
			End If

			'Cargar el Certificado
			m_CertificadoInfo = m_CertificateBAL.GetCertificadoActivo(DateAndTime.Now)
			If m_CertificadoInfo Is Nothing Then
				Throw New Exception("No fue posible cargar el Certificado. Verifique que este configurado.")
			End If

			gGeneralConfig = m_GeneralConfigBAL.LoadGeneralConfiguracion()
			If gGeneralConfig Is Nothing Then
				Throw New Exception("No fue posible cargar la configuración general.")
			End If

			Dim CompaniaBAL As New CLS_CompaniaBAL()
            Dim CompaniaInfo As CLS_CompaniaInfo = CompaniaBAL.GetCompaniaInfo()
            If CompaniaInfo Is Nothing Then
                Throw New Exception("No fue posible cargar la configuración de la compañia. Verifique que este configurado.")
            End If

            ChkConnections = New CLS_CHKConnections()
			ChkConnections.StartConnectionsAndTransactions()
			If ChkConnections.GetType().GetProperties().All(Function(p) p.GetValue(ChkConnections) Is Nothing) Then
				Throw New Exception("Fallo al intentar conectar a la base de datos.")
			End If
			SqlHelper.CHKConnections = ChkConnections

            ' The CANCREC series is read once. Its Serie and NextFolio are written on every detail
            ' created from the PAC answer.
            Dim serieinfo = (New CLS_SerieBAL() With {.ConnectionString = Me.ConnectionString}).GetSerieFolio(SeriesDefault.RecibidasCancelacion, 0, False)
            If serieinfo Is Nothing Then
                Throw New Exception(String.Format("No se encontró la serie {0}.", SeriesDefault.RecibidasCancelacion))
			End If

            'Obtener un folio disponible
            Dim foliosconsumidosbal = New CLS_FoliosConsumidos_BAL() With {.ConnectionString = Me.ConnectionString}
            Dim foliosconsumido As CLS_FoliosConsumidos_Info = Nothing

            Dim foliocontrolbal As New CLS_FoliosControlBAL With {.ConnectionString = Me.ConnectionString}
            Dim controlfoliosinfo As New CLS_FoliosControlInfo
            ' Same purchased-folio check as the consultations; here the consumption is tagged
            ' CANCELACION and CANCELACION_ACEPTADA.
            If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v3_0 OrElse gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v3_3 Then

                controlfoliosinfo = foliocontrolbal.GetFoliosControl()

                If controlfoliosinfo Is Nothing OrElse controlfoliosinfo.FolioConsumidos > controlfoliosinfo.FoliosComprados Then
                    Throw New Exception(String.Format("No hay folios disponibles. Favor de verificar.", SeriesDefault.RecibidasCancelacion))
                End If

                foliosconsumido = foliosconsumidosbal.CreateNewObject(CompaniaInfo.Rfc, CompaniaInfo.RazonSocial, "CANCELACION", "CANCELACION_ACEPTADA")
            End If

            Dim facturador As New CFDLib.Bussines.FacturaHandler

            Dim respuesta As List(Of CFDLib.Bussines.FacturaHandler.CfdiStatusInfo) = Nothing

            Dim credentials As CLS_Credentials_Info = Nothing

            ' Both branches send the single UUID with the company RFC and the certificate's PFX
            ' file and password, using SW credentials, so PSECFDIconsultas does not change the
            ' call.
            Select Case gGeneralConfig.PSECFDIconsultas
                Case CLS_GeneralConfigInfo.ePSECFDI.SW
                    credentials = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)

                    respuesta = facturador.InvoiceOneAceptaCancelacion(gGeneralConfig.CFDIEnProduccion,
                                                   credentials.Username, credentials.Password, CompaniaInfo.Rfc, New String() {UUID}, m_CertificadoInfo.PfxFile, m_CertificadoInfo.PfxPassword)

                Case Else
                    credentials = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)

                    respuesta = facturador.InvoiceOneAceptaCancelacion(gGeneralConfig.CFDIEnProduccion,
                                                   credentials.Username, credentials.Password, CompaniaInfo.Rfc, New String() {UUID}, m_CertificadoInfo.PfxFile, m_CertificadoInfo.PfxPassword)

            End Select

            'Actualizar el foliosconsumidos si se usó
            If foliosconsumido IsNot Nothing AndAlso foliosconsumido.Id > 0 Then
                ' The consumption is tied to the accepted UUID and to the PAC code taken from the
                ' credentials.
                foliosconsumidosbal.UpdateObject(foliosconsumido.Id, credentials.PacCode, UUID)
            End If

            ' Committed before the answer is processed, so the per-UUID saves, Guardata calls and
            ' local cancellations below run after the commit. An exception in them still
            ' propagates as an AceptarCancelacion error.
            ChkConnections.CloseWithCommit()

            'Actualizar el Estatus de cancelación de todos los comprobantes analizados
            If respuesta IsNot Nothing Then

                Dim receivedcomprobanteDAO As New CLS_ReceivedComprobanteDAO
                Dim RecibidasExists As Boolean = New CLS_Book().ChkifBookExists("eFact_ReceivedCFD")

                Dim cancelacionInfo As CLS_FacturasCancelacion_Info
                Dim Estatus As String
                Dim RequiereAnarlice As Boolean

                For Each comprobanteCFDI In respuesta
                    ' Normalised in a different order from GetEnumEstatusCancelacion: special
                    ' characters are removed before upper-casing. The result is compared only with
                    ' ACEPTACION and PLAZO_VENCIDO.
                    Estatus = PROCNASA.Funciones.RemoveSpecialCharacters(comprobanteCFDI.EstatusCancelacion.Trim.Replace(" ", "_")).ToUpper

                    RequiereAnarlice = False

                    ' The UUID is expected to have a stored cancellation request. A Nothing result
                    ' makes the first assignment below throw.
                    cancelacionInfo = m_CancelacionBAL.GetCancelacionInfo(comprobanteCFDI.UUID)

                    ' Any other answer leaves the request's status unchanged and only appends a
                    ' detail.
                    If Estatus = "ACEPTACION" Then
                        'Si el porveedor aceptó nosotros podemos cancelar
                        RequiereAnarlice = True
                        ' FechaCancelacion comes from the PAC answer, not from the local clock.
                        cancelacionInfo.FechaCancelacion = comprobanteCFDI.Fecha
                        cancelacionInfo.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.AceptacionCancelacion
                        cancelacionInfo.MotivoCancelacion = Motivo
                        cancelacionInfo.UsuarioEstatus = PROCNASA.[GLOBAL].gUsuario.Login
                        cancelacionInfo.Estatus = "CANCELADO"

                    ElseIf Estatus = "PLAZO_VENCIDO" Then
                        'Si el cliente se excedió del plazo, ya la cancelación se debe rechazar porque una vez cancelado el proveedor, el CFDI ya se canceló en el SAT.
                        RequiereAnarlice = True
                        ' Unlike acceptance, an expired term does not record the current user as
                        ' UsuarioEstatus.
                        cancelacionInfo.FechaCancelacion = comprobanteCFDI.Fecha
                        cancelacionInfo.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.PlazoVencido
                        cancelacionInfo.MotivoCancelacion = Motivo
                        cancelacionInfo.Estatus = "CANCELADO"

                    End If

                    Dim DetailInfo = New CLS_FacturasCancelacion_Info.DetailsInfo()
                    With DetailInfo
                        ' The detail's consultation date is the PAC answer's date, unlike the
                        ' consultation runs, which use the local time.
                        .FechaConsulta_ = comprobanteCFDI.Fecha
                        .Usuario_ = PROCNASA.[GLOBAL].gUsuario.Login
                        .UUID_ = cancelacionInfo.UUID
                        .FolioSerie_ = serieinfo.Serie
                        .FolioNumber_ = serieinfo.NextFolio
                        .PSECFDI_ = CLS_GeneralConfigInfo.ePSECFDI.SW
                    End With
                    If cancelacionInfo.Details Is Nothing Then cancelacionInfo.Details = New List(Of CLS_FacturasCancelacion_Info.DetailsInfo)
                    cancelacionInfo.Details.Add(DetailInfo)

                    ' The request is saved for every answer, so a detail is logged even when its
                    ' status did not change.
                    m_FacturasCancelacionBAL.Save(cancelacionInfo)

                    'Si se tuvo que analizar, envíamos a Guardata y cancelamos en FacturakR
                    If RequiereAnarlice Then

                        'AQUI ENVIAR A GUARDATA
                        If gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.IsAutomaticSending2Guardata Then
                            ' This call passes the PAC's acuse on to the Guardata record. Errors
                            ' are ignored because ThrowException is False.
                            Dim cancelComprobante = New CLS_ComprobanteInfo With {.UUID = comprobanteCFDI.UUID, .AcuseCancelado = comprobanteCFDI.AcuseXml, .CancelledOnSAT = comprobanteCFDI.Fecha}

                            CancelarEnGuardata(cancelComprobante, gGeneralConfig.IdGuardataProject, False)
                        End If

                        'CANCELAR EN FacturakR
                        If RecibidasExists Then
                            Dim cfdiinfo As CLS_ComprobanteInfo = receivedcomprobanteDAO.GetComprobante(comprobanteCFDI.UUID)
                            If cfdiinfo IsNot Nothing Then
                                Dim tipocomprobantebal = New CLS_TipoComprobanteBAL()
                                Dim tipocomprobanteinfo As CLS_TipoComprobanteInfo = tipocomprobantebal.GetTipoComprobante(cfdiinfo.OperationType)
                                m_ComprobanteBAL.CancelaComprobante(cfdiinfo, tipocomprobanteinfo.TipoOperacion = TipoOperacion.Pago, Nothing, False)
                            End If
                        End If

                    End If

                Next comprobanteCFDI

            End If

        Catch ex As Exception
			If ChkConnections IsNot Nothing AndAlso ChkConnections.TransactionEbook.Connection IsNot Nothing Then
				Try : ChkConnections.CloseWithRollBack() : Catch : End Try
			End If
			Throw New Exception(String.Format("AceptarCancelacion: {0}", ex.Message))
		End Try
    End Sub

    ''' <summary>
    ''' Cambia a estatus de rechazo de cancelación el CFDI recibido con el UUID.
    ''' </summary>
    ''' <param name="UUID">UUID del comprobante a cancelar</param>
	''' <remarks></remarks>
	Public Sub RechazarCancelacion(ByVal UUID As String, Optional ByVal Motivo As String = "")
		Dim ChkConnections As CLS_CHKConnections = Nothing
		Try
			' A blank UUID is rejected before any certificate, configuration or connection is
			' loaded.
			If String.IsNullOrWhiteSpace(UUID) Then
				Throw New Exception("No se recibió el UUID de un comprobante para cancelar.")
			End If

			'Cargar el Certificado
			m_CertificadoInfo = m_CertificateBAL.GetCertificadoActivo(DateAndTime.Now)
			If m_CertificadoInfo Is Nothing Then
				Throw New Exception("No se fue posible cargar el Certificado.")
			End If

			gGeneralConfig = m_GeneralConfigBAL.LoadGeneralConfiguracion()
			If gGeneralConfig Is Nothing Then
				Throw New Exception("No se fue posible cargar la configuración general.")
			End If

			Dim CompaniaBAL As New CLS_CompaniaBAL()
            Dim CompaniaInfo As CLS_CompaniaInfo = CompaniaBAL.GetCompaniaInfo()

            If CompaniaInfo Is Nothing Then
				Throw New Exception("No fue posible cargar la configuración de la compañia. Verifique que este configurado.")
			End If

			ChkConnections = New CLS_CHKConnections()
			ChkConnections.StartConnectionsAndTransactions()
			If ChkConnections.GetType().GetProperties().All(Function(p) p.GetValue(ChkConnections) Is Nothing) Then
				Throw New Exception("Fallo al intentar conectar a la base de datos.")
			End If
			SqlHelper.CHKConnections = ChkConnections

            ' The CANCREC series is read once, and its Serie and NextFolio go on every detail
            ' created from the rejection answer.
            Dim serieinfo = (New CLS_SerieBAL() With {.ConnectionString = Me.ConnectionString}).GetSerieFolio(SeriesDefault.RecibidasCancelacion, 0, False)
            If serieinfo Is Nothing Then
                Throw New Exception(String.Format("No se encontró la serie {0}.", SeriesDefault.RecibidasCancelacion))
			End If

            'Obtener un folio disponible
            Dim foliosconsumidosbal = New CLS_FoliosConsumidos_BAL() With {.ConnectionString = Me.ConnectionString}
            Dim foliosconsumido As CLS_FoliosConsumidos_Info = Nothing

            Dim foliocontrolbal As New CLS_FoliosControlBAL With {.ConnectionString = Me.ConnectionString}
            Dim controlfoliosinfo As New CLS_FoliosControlInfo
            ' Same purchased-folio check as acceptance; here the consumption is tagged
            ' CANCELACION_RECHAZADA.
            If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v3_0 OrElse gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v3_3 Then

                controlfoliosinfo = foliocontrolbal.GetFoliosControl()

                If controlfoliosinfo Is Nothing OrElse controlfoliosinfo.FolioConsumidos > controlfoliosinfo.FoliosComprados Then
                    Throw New Exception(String.Format("No hay folios disponibles. Favor de verificar.", SeriesDefault.RecibidasConsultasCancelacion))
                End If

                foliosconsumido = foliosconsumidosbal.CreateNewObject(CompaniaInfo.Rfc, CompaniaInfo.RazonSocial, "CANCELACION", "CANCELACION_RECHAZADA")
            End If

            Dim facturador As New CFDLib.Bussines.FacturaHandler

            Dim respuesta As List(Of CFDLib.Bussines.FacturaHandler.CfdiStatusInfo) = Nothing

            Dim credentials As CLS_Credentials_Info = Nothing

            ' Both branches send the single UUID with the company RFC and the certificate's PFX
            ' data to the rejection call, using SW credentials.
            Select Case gGeneralConfig.PSECFDIconsultas
                Case CLS_GeneralConfigInfo.ePSECFDI.SW
                    credentials = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)

                    respuesta = facturador.InvoiceOneRechazaCancelacion(gGeneralConfig.CFDIEnProduccion,
                                                   credentials.Username, credentials.Password, CompaniaInfo.Rfc, New String() {UUID}, m_CertificadoInfo.PfxFile, m_CertificadoInfo.PfxPassword)

                Case Else
                    credentials = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)

                    respuesta = facturador.InvoiceOneRechazaCancelacion(gGeneralConfig.CFDIEnProduccion,
                                                   credentials.Username, credentials.Password, CompaniaInfo.Rfc, New String() {UUID}, m_CertificadoInfo.PfxFile, m_CertificadoInfo.PfxPassword)

            End Select

            'Actualizar el foliosconsumidos si se usó
            If foliosconsumido IsNot Nothing AndAlso foliosconsumido.Id > 0 Then
                foliosconsumidosbal.UpdateObject(foliosconsumido.Id, credentials.PacCode, UUID)
            End If

            ' Committed before the answer is processed, so the saves and follow-up actions below
            ' run after the transaction has closed.
            ChkConnections.CloseWithCommit()


            'Actualizar el Estatus de cancelación de todos los comprobantes analizados
            If respuesta IsNot Nothing Then
                Dim receivedcomprobanteDAO As New CLS_ReceivedComprobanteDAO
                Dim RecibidasExists As Boolean = New CLS_Book().ChkifBookExists("eFact_ReceivedCFD")

                Dim Estatus As String
                Dim RequiereAnarlice As Boolean

                For Each comprobanteCFDI In respuesta

                    'Obtiene el estatus de cancelación del Comprobante de acuerdo a lo que devuelve el SAT
                    Estatus = PROCNASA.Funciones.RemoveSpecialCharacters(comprobanteCFDI.EstatusCancelacion.Trim.Replace(" ", "_")).ToUpper

                    RequiereAnarlice = False

                    Dim cancelacionInfo = m_CancelacionBAL.GetCancelacionInfo(comprobanteCFDI.UUID)

                    ' A rejection stores RechazoCancelacion with the motive and the user. It keeps
                    ' Estatus and FechaCancelacion and leaves RequiereAnarlice False, so no
                    ' Guardata or local cancellation follows.
                    If Estatus = "RECHAZO" Then

                        'Como el cliente rechazó la solicitud, ponemos el estatus como Rechazo Cancelación
                        cancelacionInfo.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.RechazoCancelacion
                        cancelacionInfo.MotivoCancelacion = Motivo
                        cancelacionInfo.UsuarioEstatus = PROCNASA.[GLOBAL].gUsuario.Login

                    ElseIf Estatus = "PLAZO_VENCIDO" Then
                        'Si el cliente se excedió del plazo, ya la cancelación se debe rechazar porque una vez cancelado el proveedor, el CFDI ya se canceló en el SAT.
                        RequiereAnarlice = True
                        ' An expired term is handled as in AceptarCancelacion: the request is
                        ' closed as CANCELADO with the PAC's date and then propagated.
                        cancelacionInfo.FechaCancelacion = comprobanteCFDI.Fecha
                        cancelacionInfo.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.PlazoVencido
                        cancelacionInfo.MotivoCancelacion = Motivo
                        cancelacionInfo.Estatus = "CANCELADO"
                    End If

                    Dim DetailInfo = New CLS_FacturasCancelacion_Info.DetailsInfo()
                    With DetailInfo
                        ' The PAC answer's date is used as the consultation date of the detail.
                        .FechaConsulta_ = comprobanteCFDI.Fecha
                        .Usuario_ = PROCNASA.[GLOBAL].gUsuario.Login
                        .UUID_ = cancelacionInfo.UUID
                        .FolioSerie_ = serieinfo.Serie
                        .FolioNumber_ = serieinfo.NextFolio
                        .PSECFDI_ = CLS_GeneralConfigInfo.ePSECFDI.SW
                    End With
                    If cancelacionInfo.Details Is Nothing Then cancelacionInfo.Details = New List(Of CLS_FacturasCancelacion_Info.DetailsInfo)
                    cancelacionInfo.Details.Add(DetailInfo)


                    'Guardar la cancelación actualizada.
                    m_FacturasCancelacionBAL.Save(cancelacionInfo)

                    'Si se tuvo que analizar, envíamos a Guardata y cancelamos en FacturakR
                    If RequiereAnarlice Then

                        'AQUI ENVIAR A GUARDATA
                        If gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.IsAutomaticSending2Guardata Then
                            Dim cancelComprobante = New CLS_ComprobanteInfo With {.UUID = comprobanteCFDI.UUID, .AcuseCancelado = comprobanteCFDI.AcuseXml, .CancelledOnSAT = comprobanteCFDI.Fecha}
                            CancelarEnGuardata(cancelComprobante, gGeneralConfig.IdGuardataProject, False)

                        End If

                        'CANCELAR EN FacturakR
                        If RecibidasExists Then
                            Dim cfdiinfo As CLS_ComprobanteInfo = receivedcomprobanteDAO.GetComprobante(comprobanteCFDI.UUID)
                            If cfdiinfo IsNot Nothing Then
                                Dim tipocomprobantebal = New CLS_TipoComprobanteBAL()
                                Dim tipocomprobanteinfo As CLS_TipoComprobanteInfo = tipocomprobantebal.GetTipoComprobante(cfdiinfo.OperationType)
                                m_ComprobanteBAL.CancelaComprobante(cfdiinfo, tipocomprobanteinfo.TipoOperacion = TipoOperacion.Pago, Nothing, False)
                            End If
                        End If

                    End If

                Next comprobanteCFDI

            End If

        Catch ex As Exception
			If ChkConnections IsNot Nothing AndAlso ChkConnections.TransactionEbook.Connection IsNot Nothing Then
				Try : ChkConnections.CloseWithRollBack() : Catch : End Try
			End If
			Throw New Exception(String.Format("RechazarCancelacion: {0}", ex.Message))
		End Try
    End Sub

    ''' <summary>
    ''' Fills in invoice data on the requests returned by GetCancelacionesPorResponderSinEmisor. It
    ''' looks first in the Guardata project's gMaestra table and then in the received-CFD book; a
    ''' request found in neither is left unchanged.
    ''' </summary>
    Public Sub AutoCompletarInformacionComprobantes()

        Try

            Dim cancelaciones As List(Of CLS_FacturasCancelacion_Info) = m_FacturasCancelacionBAL.GetCancelacionesPorResponderSinEmisor

            ' EnviarUUID is cleared even when there are no requests to complete.
            EnviarUUID = String.Empty
            If cancelaciones IsNot Nothing AndAlso cancelaciones.Count > 0 Then

                Dim receivedcomprobanteDAO As New CLS_ReceivedComprobanteDAO
                ' Reads IdGuardataProject from the global gGeneralConfig without reloading it, so
                ' the constructor's value or that of the last reload is used.
                Dim guardataConnectionString As String = GetProjectConnectionString(gGeneralConfig.IdGuardataProject)
                Dim gMaestraBAL = New CLS_gMaestraBAL With {.ConnectionString = guardataConnectionString}

                Dim bookBAL = New CLS_Book
                ' The received-CFD book is checked before bookBAL's connection string is switched
                ' to the Guardata project, so that check runs against the default database and the
                ' gMaestra check against the project's.
                Dim RecibidasExists As Boolean = bookBAL.ChkifBookExists("eFact_ReceivedCFD")

                bookBAL.ConnectionString = guardataConnectionString
                Dim MaestraExists As Boolean = bookBAL.ChkifBookExists("gMaestra")

                For Each cancelacion In cancelaciones

                    'Buscamos primero en gMaestra para ver si está ahí
                    If MaestraExists Then

                        Dim gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(cancelacion.UUID, guardataConnectionString)
                        If gMaestraInfo IsNot Nothing Then
                            'Actualizar la consulta con la información del comprobante
                            cancelacion.TipoComprobante = gMaestraInfo.TipoComprobante.ToString.Substring(0, 1).ToUpper
                            cancelacion.FechaEmision = gMaestraInfo.FechaFacturacion
                            cancelacion.RFCEmisor = gMaestraInfo.RFCEmisor
                            cancelacion.RFCReceptor = gMaestraInfo.RFCReceptor
                            cancelacion.FolioNumber = gMaestraInfo.Folio
                            cancelacion.FolioSerie = gMaestraInfo.Serie
                            cancelacion.Total = gMaestraInfo.Total
                            cancelacion.EmisorRazonSocial = gMaestraInfo.RazonSocialEmisor
                            cancelacion.ReceptorRazonSocial = gMaestraInfo.RazonSocialReceptor

                            ' A gMaestra match has no local comprobante or operation, so those ids
                            ' are zeroed before saving.
                            cancelacion.ComprobanteId = 0
                            cancelacion.ComprobanteBookId = 0
                            cancelacion.OperacionId = 0
                            cancelacion.OperacionBookId = 0

                            m_FacturasCancelacionBAL.Save(cancelacion)

                            Continue For
                        End If

                    End If

                    'Buscamos en la tabla de Recibidas si existe el comprobante
                    If RecibidasExists Then

                        Dim comprobanteinfo As CLS_ComprobanteInfo = receivedcomprobanteDAO.GetComprobante(cancelacion.UUID)

                        If comprobanteinfo IsNot Nothing Then
                            'Actualizar la consulta con la información del comprobante
                            With cancelacion
                                ' The type is the first letter of the TypeCFD name for the
                                ' operation type, for example Ingreso gives I; unlike the gMaestra
                                ' path, no ToUpper is applied.
                                .TipoComprobante = CType(m_ComprobanteDAO.GetCFDTypeByOperType(comprobanteinfo.OperationType), TypeCFD).ToString().Substring(0, 1)
                                .FechaEmision = comprobanteinfo.InvoiceDate
                                .RFCEmisor = comprobanteinfo.EmisorRFC
                                .RFCReceptor = comprobanteinfo.ReceptorRfc
                                .FolioNumber = comprobanteinfo.FolioNumber
                                .FolioSerie = comprobanteinfo.FolioSeries
                                .Total = comprobanteinfo.Total
                                .ComprobanteId = comprobanteinfo.Id
                                .ComprobanteBookId = comprobanteinfo.ComprobanteBookId
                                .OperacionId = comprobanteinfo.OperationId
                                .OperacionBookId = comprobanteinfo.OperationBookId
                                .EmisorRazonSocial = comprobanteinfo.EmisorName
                                .ReceptorRazonSocial = comprobanteinfo.ReceptorName
                            End With
                            m_FacturasCancelacionBAL.Save(cancelacion)

                        End If

                    End If

                Next cancelacion

            End If

        Catch ex As Exception
            Throw New Exception(String.Format("AutoCompletarInformacionComprobantes: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Envía a Guardata el estatus del CFDI recibido en el parámetro UUID
    ''' </summary>
    ''' <param name="UUID">UUID de cancelación</param>
    ''' <param name="IdGuardataProject">Id del proyecto de Guardata</param>
    ''' <param name="IsInGuardata">Si la operación actual no está en la base de Guardata de esta Empresa entonces se devuelve el valor de False.</param>
    ''' <param name="IsCancelledInGuardata">Si se encuentra la operación y el estatus es el mismo, entonces IsCancelledInGuardata siempre tendrá el valor true</param>
    ''' <remarks></remarks>
    Public Sub CancelarEnGuardata(ByVal UUID As String, ByVal IdGuardataProject As Integer, ByRef IsInGuardata As Boolean, ByRef IsCancelledInGuardata As Boolean)

        ' Does nothing, and leaves both ByRef flags as the caller set them, unless
        ' Interface2Guardata holds an object whose type name is exactly CLS_Interface2Guardata.
        Try
            If Interface2Guardata IsNot Nothing AndAlso Interface2Guardata.GetType().Name = "CLS_Interface2Guardata" Then
                'Obtener la cadena de conexión de Guardata
                Dim guardataConnectionString As String = GetProjectConnectionString(IdGuardataProject)
                'Verificar si tiene alerta el proyecto
                Dim strError As String = GetSatelliteAlert(guardataConnectionString, "Guardata")

                ' Any non-Nothing text from GetSatelliteAlert, even an empty one, stops the
                ' cancellation and is thrown as the error.
                If strError IsNot Nothing Then
                    Throw New Exception(strError)
                End If

                ' An empty UUID skips the call without error and leaves the flags unchanged.
                If Not String.IsNullOrEmpty(UUID) Then
                    Try

                        'Enviamos a Cancelar a Guardata.
                        Dim _id As Integer = 0
                        ' StartCancelacion is late-bound. A Nothing or empty Hashtable means
                        ' success and sets both flags True; a non-empty one is an error whose text
                        ' is the entry stored under this UUID.
                        Dim hash As Hashtable = Interface2Guardata.StartCancelacion(UUID, guardataConnectionString, Nothing, "Clientes", _id)

                        'SI hash tiene registros es porque Guardata detectó un error, mostramos dicho error.
                        If hash IsNot Nothing AndAlso hash.Keys.Count > 0 Then
                            Throw New Exception(hash(UUID))
                        Else
                            IsInGuardata = True
                            IsCancelledInGuardata = True
                        End If

                    Catch ex As Exception
                        ' Rethrows only the message; the outer Catch adds the CancelarEnGuardata
                        ' prefix.
                        Throw New Exception(ex.Message)
                    End Try
                End If

            End If

        Catch ex As Exception
            Throw New Exception(String.Format("CancelarEnGuardata: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Envía a Guardata el estatus del CFDI recibido en el parámetro UUID
    ''' </summary>
    ''' <param name="ComprobanteInfo">Estructura de datos de comprobante de Facturak</param>
    ''' <param name="IdGuardataProject">Id del Proyecto de Guardata</param>
    ''' <remarks></remarks>
    Public Shared Sub CancelarEnGuardata(ByRef ComprobanteInfo As CLS_ComprobanteInfo, ByVal IdGuardataProject As Integer, Optional ByVal ThrowException As Boolean = True)

        ' Writes directly to the Guardata project's gMaestra record, without Interface2Guardata.
        ' ThrowException defaults to True, but the three calls in this class pass False, so there
        ' any failure, including a project alert, is swallowed and the comprobante's Guardata
        ' flags may keep their previous values.
        Try

            'Obtener la cadena de conexión de Guardata
            Dim guardataConnectionString As String = GetProjectConnectionString(IdGuardataProject)
            'Verificar si tiene alerta el proyecto
            Dim strError As String = GetSatelliteAlert(guardataConnectionString, "Guardata")

            If strError IsNot Nothing Then
				Throw New Exception(strError)
			End If

            Dim gMaestraBAL = New CLS_gMaestraBAL With {.ConnectionString = guardataConnectionString}
            Dim gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(ComprobanteInfo.UUID)

            ' A record counts as found only with a positive ID. Otherwise both flags are cleared
            ' and nothing is written.
            If gMaestraInfo IsNot Nothing AndAlso gMaestraInfo.ID > 0 Then
                gMaestraInfo.Cancelado = True
                gMaestraInfo.Informacion = "Cancelado"
                gMaestraInfo.AcuseCancelado = ComprobanteInfo.AcuseCancelado
                ' IsCancelledInGuardata is True when Save returns a positive value. The
                ' status-change date is written afterwards by a separate call, which runs only
                ' after Save has returned.
                ComprobanteInfo.IsCancelledInGuardata = (gMaestraBAL.Save(gMaestraInfo, Nothing, Nothing) > 0)
                gMaestraInfo.FechaCambioEstatus = ComprobanteInfo.CancelledOnSAT
                gMaestraBAL.ActualizarFechaCambioEstatus(gMaestraInfo)
            Else
                ComprobanteInfo.IsInGuardata = False
                ComprobanteInfo.IsCancelledInGuardata = False
            End If

        Catch ex As Exception
            If ThrowException Then
                Throw New Exception(String.Format("CancelarEnGuardata: {0}", ex.Message))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Contabiliza la cancelación del comprobante
    ''' </summary>
    ''' <param name="FolioSerie">Serie del comprobante a contaiblizar su cancelación</param>
    ''' <param name="FolioNumber">Número de Folio del comprobante</param>
    ''' <returns>Cadena de Texto que detalla el resultado de la contabilización de cancelación en CxC</returns>
    ''' <remarks></remarks>
    Public Function ContabilizarCancelacion(ByVal FolioSerie As String, ByVal FolioNumber As String) As String
        ' Returns an empty string when the operation is not found or no posting path applies.
        ' Otherwise it returns the posting result prefixed with a CxC label that names Factura or
        ' Nota.
        Dim CancelComprobanteEnCxC As String = String.Empty
        Try

            'OBTENER EL ID DE LA OPERACIÓN
            Dim SerieInfo As CLS_SerieInfo
            Dim IDOPERACION As String = Nothing


            SerieInfo = m_SerieBAL.GetSeriesBySerie(FolioSerie)
            IDOPERACION = m_OperacionBAL.GetOperacionByFolioNumber(SerieInfo, FolioNumber)

            ' An IDOPERACION that is blank or '0' means no operation exists for that folio, and
            ' nothing is posted.
            If Not String.IsNullOrWhiteSpace(IDOPERACION) AndAlso IDOPERACION <> "0" Then

                Dim tipocomprobantebal As New CLS_TipoComprobanteBAL
                Dim tipocomprobanteinfo As CLS_TipoComprobanteInfo = tipocomprobantebal.GetTipoComprobante(SerieInfo.OperationType)

                ' idCxCProcesoDeContabilizacion selects the process. With 0, CLS_ContabilizaBAL
                ' posts Ingreso and Egreso types; 1 posts nothing here; 2 uses
                ' Procesos.DorlaTix.CLS_ContabilizaBAL for Ingreso only; any other value posts
                ' nothing.
                If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then     'Tomar proceso desde KCxC
                    Dim ContabilizaBAL = New CLS_ContabilizaBAL
                    Dim entryID = SerieInfo.BookId
                    ' CInt throws on a non-numeric folio, and the caller logs that as an
                    ' accounting error.
                    Dim folio = CInt(FolioNumber)
                    Dim documentinfo As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document = ContabilizaBAL.ObtenInfoFACTURA(SerieInfo.Serie, folio)

                    ' The type is looked up again for each test. A type that is neither Ingreso
                    ' nor Egreso leaves the result empty.
                    If New CLS_TipoComprobanteBAL().GetTipoComprobante(SerieInfo.OperationType).TipoCfd = TypeCFD.Ingreso Then
                        CancelComprobanteEnCxC = ContabilizaBAL.ContabilizaFactura("C", documentinfo)
                        CancelComprobanteEnCxC = "CxC Contabilización Cancelación Factura: " & CancelComprobanteEnCxC
                    End If
                    If New CLS_TipoComprobanteBAL().GetTipoComprobante(SerieInfo.OperationType).TipoCfd = TypeCFD.Egreso Then
                        CancelComprobanteEnCxC = ContabilizaBAL.ContabilizaNotaDeCredito("C", documentinfo)
                        CancelComprobanteEnCxC = "CxC Contabilización Cancelación Nota: " & CancelComprobanteEnCxC
                    End If

                Else
                    Select Case gGeneralConfig.idCxCProcesoDeContabilizacion
                        Case 1  'Tomar proceso desde BIPrimary
                        Case 2  'Tomar proceso alterno
                            Dim ContabilizaBAL = New Procesos.DorlaTix.CLS_ContabilizaBAL
                            Dim entryID = SerieInfo.BookId
                            Dim folio = CInt(FolioNumber)
                            Dim documentinfo As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document = ContabilizaBAL.ObtenInfoFACTURA(SerieInfo.Serie, folio)

                            If New CLS_TipoComprobanteBAL().GetTipoComprobante(SerieInfo.OperationType).TipoCfd = TypeCFD.Ingreso Then
                                CancelComprobanteEnCxC = ContabilizaBAL.ContabilizaFactura("C", documentinfo)
                                CancelComprobanteEnCxC = "CxC Contabilización Cancelación Factura: " & CancelComprobanteEnCxC
                            End If
                    End Select
                End If
            End If
            Return CancelComprobanteEnCxC

        Catch ex As Exception
            Throw New Exception(String.Format("ContabilizarCancelacion: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Envía por Email el Acuse de Cancelación de un comprobante
    ''' </summary>
    ''' <param name="ComprobanteInfo"></param>
    ''' <returns>Descripción del resultado de la operación</returns>
    ''' <remarks></remarks>
	Public Function EnviarAcuse(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As String
		Try
			' Returns Nothing when the comprobante is missing or has no positive Id.
			' ConsultarRespuestasPendientesDeClientes then logs nothing, as it does on success.
			If ComprobanteInfo IsNot Nothing AndAlso ComprobanteInfo.Id > 0 Then
				' VB compares a Nothing string as equal to an empty string, so an acuse that is
				' Nothing also gives the not-found message.
				Dim AcuseXML As String = If(IsDBNull(ComprobanteInfo.AcuseCancelado), "", ComprobanteInfo.AcuseCancelado)
				If AcuseXML <> "" Then
                    'enviar correo.
                    If (CType(InvoiceFunctions.SendByMailSelector(ComprobanteInfo), Int32) <= 0) Then
                        Return "El proceso de envío del acuse de cancelación finalizó con errores."
                    Else
                        Return "El acuse de cancelación se envió correctamente."
                    End If

				Else
					Return "No se encontró el acuse de cancelación."
				End If
			End If

			Return Nothing

		Catch ex As Exception
			Throw New Exception(String.Format("EnviarAcuse: {0}", ex.Message))
		End Try
	End Function

	''' <summary>
    ''' Envía por correo las notificaciones que se generaron durante la ejecución del proceso
    ''' </summary>
    ''' <param name="Mensajes">Lista de textos que se desea enviar por correo</param>
    ''' <returns>Booleano que indica el estatus de envío de mensaje</returns>
    ''' <remarks></remarks>
    Public Function NotificarAdministrador(ByVal Mensajes As List(Of String)) As Boolean

		' Throws rather than returning False for any missing input or configuration, and returns
		' True once the email call returns.
		Try
			'Confirmar que existe un resultado que enviar por correo.
			If Mensajes Is Nothing OrElse Mensajes.Count <= 0 Then
				Throw New Exception("No se ha recibido el resultado de la ejecución del proceso.")
			End If

			'Cargar la configuración del sistema y enviar correo
			Dim configuration As CLS_EstuderConfigurationInfo = (New LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer.CLS_CONFIG99()).GetConfig()
			If configuration Is Nothing Then
				Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")
			End If

			' All four SMTP settings must be present and the port positive; the SSL flag is passed
			' through without a check.
			If String.IsNullOrWhiteSpace(configuration.SmtpServer) OrElse configuration.SmtpPort <= 0 OrElse
				   String.IsNullOrWhiteSpace(configuration.SmtpLogin) OrElse String.IsNullOrWhiteSpace(configuration.SmtpPass) Then
				Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
			End If

			Dim listaDeCorreos As New List(Of String)
			' Empty entries between ';' are dropped by RemoveEmptyEntries, and entries made only
			' of spaces are dropped by the whitespace test. Entries are not trimmed, so a padded
			' address reaches IsValidEmailAddress with its spaces.
			For Each correo As String In configuration.AdministratorEmail.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
				If Not String.IsNullOrWhiteSpace(correo) AndAlso CLS_Email.IsValidEmailAddress(correo) Then
					listaDeCorreos.Add(correo)
				End If
			Next
			If listaDeCorreos.Count <= 0 Then
				Throw New Exception("No se ha configurado correctamente el correo del Administrador del sistema. Verifique su configuración [F5].")
			End If

			'Obtener los datos de la plantilla
			Dim BookEmailTemplate As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
			Dim EmailTemplate As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo = BookEmailTemplate.GetEmailTemplate(EmailTemplateNames.ConsultaCancelacionFacturas)
			If EmailTemplate Is Nothing Then Throw New Exception(String.Format("No se encontró la plantilla de correo: {0}", EmailTemplateNames.ConsultaCancelacionFacturas))

			'Generar el mensaje que vamos a enviar
			Dim texto As String = String.Empty
			' A line break is added before each message once the text is non-blank, and blank
			' messages add no text. For example, 'a', '' and 'b' give 'a', CRLF, CRLF, 'b', so a
			' blank message leaves an empty line.
			For Each mensaje In Mensajes
				If Not String.IsNullOrWhiteSpace(texto) Then texto &= vbCrLf
				If Not String.IsNullOrWhiteSpace(mensaje) Then texto &= mensaje
			Next

			'Generar los archivos que se adjuntarán al correo

			Dim ficheroList As New List(Of String)

			If Not String.IsNullOrWhiteSpace(texto) Then
				' The attachment goes to eFactTMP under the process's current directory with a
				' fixed file name, so each call overwrites the previous result file.
				Dim archivo As String = Path.Combine(Environment.CurrentDirectory, "eFactTMP")

				If Not Directory.Exists(archivo) Then Directory.CreateDirectory(archivo)
				archivo = Path.Combine(archivo, "ResultadoCancelacion.txt")

				' The current culture's long date is prepended as the file's first line.
				texto = String.Format("{0}{1}{2}", Now.ToString("D"), vbCrLf, texto)
				File.WriteAllText(archivo, texto)
				ficheroList.Add(archivo)
			End If

			'Enviar el correo
			CLS_Email.SendEmailMessage(configuration.SmtpServer, configuration.SmtpPort, configuration.SmtpLogin,
								   configuration.SmtpPass, EmailTemplate.EmailSender, EmailTemplate.DisplayName, listaDeCorreos,
								   EmailTemplate.Subject, EmailTemplate.Body, False, True, ficheroList, configuration.SmtpSSL)
			Return True

		Catch ex As Exception
			Throw New Exception(String.Format("NotificarAdministrador: {0}", ex.Message))
		End Try

	End Function

	''' <summary>
    ''' Envía por correo las notificaciones que se generaron durante la ejecución del proceso
    ''' </summary>
    ''' <param name="Message">Lista de textos que se desea enviar por correo</param>
    ''' <returns>Booleano que indica el estatus de envío de mensaje</returns>
    ''' <remarks></remarks>
	Public Function NotificarErrorAdministrador(ByVal Message As String) As Boolean

		Try

			' An empty message returns False before the configuration is read, so no error is
			' raised for it.
			If String.IsNullOrEmpty(Message) Then Return False

			Dim configuration As CLS_EstuderConfigurationInfo = (New LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer.CLS_CONFIG99()).GetConfig()
			If configuration Is Nothing Then
				Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")
			End If

			If String.IsNullOrWhiteSpace(configuration.SmtpServer) OrElse configuration.SmtpPort <= 0 OrElse
				   String.IsNullOrWhiteSpace(configuration.SmtpLogin) OrElse String.IsNullOrWhiteSpace(configuration.SmtpPass) Then
				Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
			End If

			'Crear la lista de correos a los que debe llegar la notificaión
			Dim listaDeCorreos As New List(Of String)
			For Each correo As String In configuration.AdministratorEmail.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
				If Not String.IsNullOrWhiteSpace(correo) AndAlso CLS_Email.IsValidEmailAddress(correo) Then
					listaDeCorreos.Add(correo)
				End If
			Next
			If listaDeCorreos.Count <= 0 Then
				Throw New Exception("No se ha configurado correctamente el correo del Administrador del sistema. Verifique su configuración [F5].")
			End If

			'Generar el cuerpo del mensaje
			Dim BookEmailTemplate As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
			Dim EmailTemplate As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo = BookEmailTemplate.GetEmailTemplate(EmailTemplateNames.ConsultaCancelacionFacturas)
			If EmailTemplate Is Nothing Then Throw New Exception(String.Format("No se encontró la plantilla de correo: {0}", EmailTemplateNames.ConsultaCancelacionFacturas))

			Dim HTML As New StringBuilder
			HTML.AppendFormat("<h3><b>Consulta: {0}</b></h3>", DateTime.Now.ToString("F"))
			' The message is inserted into the HTML unchanged. The template's body is not used,
			' only its sender, display name and subject.
			HTML.AppendFormat("<p>Estimado Administrador,<br/>Ocurrio un error durante la consulta:<br/>{0}</p>", Message)

			' The builder always holds the heading at this point, so this test is always true, and
			' the method returns True after sending.
			If Not String.IsNullOrEmpty(HTML.ToString()) Then

				'Enviar el correo.
				Call CLS_Email.SendEmailMessage(configuration.SmtpServer, configuration.SmtpPort,
												 configuration.SmtpLogin, configuration.SmtpPass, EmailTemplate.EmailSender, EmailTemplate.DisplayName,
												 listaDeCorreos, EmailTemplate.Subject, HTML.ToString(), False, True, Nothing, configuration.SmtpSSL)
				Return True
			End If
			Return False
		Catch ex As Exception
			' This method and the three notification methods after it all wrap errors with the
			' NotificarAdministrador prefix, so a logged message does not say which of them
			' failed.
			Throw New Exception(String.Format("NotificarAdministrador: {0}", ex.Message))
		End Try

	End Function

    ''' <summary>
    ''' Envía por correo las notificaciones que se generaron durante la ejecución del proceso
    ''' </summary>
    ''' <param name="dt">Data table que contiene la información a incluir en el reporte</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function NotificarResumenCancelacionAdministrador(ByVal dt As DataTable) As Boolean

		' Unlike NotificarAdministrador, it sends no attachment; GetPlantilla builds the summary
		' table from dt and places it in the design template's @Tabla placeholder.
		Try

			Dim configuration As CLS_EstuderConfigurationInfo = (New LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer.CLS_CONFIG99()).GetConfig()
			If configuration Is Nothing Then
				Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")
			End If
			If String.IsNullOrWhiteSpace(configuration.SmtpServer) OrElse configuration.SmtpPort <= 0 OrElse
				String.IsNullOrWhiteSpace(configuration.SmtpLogin) OrElse String.IsNullOrWhiteSpace(configuration.SmtpPass) Then
				Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
			End If

			Dim listaDeCorreos As New List(Of String)
			For Each correo As String In configuration.AdministratorEmail.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
				If Not String.IsNullOrWhiteSpace(correo) AndAlso CLS_Email.IsValidEmailAddress(correo) Then
					listaDeCorreos.Add(correo)
				End If
			Next
			If listaDeCorreos.Count <= 0 Then
				Throw New Exception("No se ha configurado correctamente el correo del Administrador del sistema. Verifique su configuración [F5].")
			End If

			'Obtener los datos de la plantilla
			Dim BookEmailTemplate As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate()
			Dim EmailTemplate As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo = BookEmailTemplate.GetEmailTemplate("PlantillaDeConsultaDeCancelaciones")
			If EmailTemplate Is Nothing Then Throw New Exception(String.Format("No se encontró la plantilla de correo: {0}", "PlantillaDeConsultaDeCancelaciones"))

			Dim Companias = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL

			Dim MENSAJE As String = String.Empty
			Dim ESTATUS As Object = "Administrador"
			' The message depends on LastConsultedUUIDs from the last consultation run on this
			' instance, not on dt. A run that left that list Nothing or empty reports no new
			' requests.
			If LastConsultedUUIDs IsNot Nothing AndAlso LastConsultedUUIDs.Count > 0 Then
				MENSAJE = "Se encontraron nuevas solicitudes de cancelación"
			Else
				MENSAJE = "No se encontraron nuevas solicitudes de cancelación."
			End If

			' Placeholders are replaced in this order with the table last, so text inside the
			' table that looks like a placeholder stays as it is. A missing company record makes
			' this line throw.
			EmailTemplate.Body = EmailTemplate.Body.Replace("@NombreEmpresa", Companias.GetCompaniaInfo.RazonSocial)
			EmailTemplate.Body = EmailTemplate.Body.Replace("@FechaCompleta", FormatDateTime(Now, DateFormat.LongDate))
			EmailTemplate.Body = EmailTemplate.Body.Replace("@AdmProv", CStr(ESTATUS))
			EmailTemplate.Body = EmailTemplate.Body.Replace("@HoraCompleta", Now.ToLongTimeString)

			EmailTemplate.Body = EmailTemplate.Body.Replace("@MSJSolicitudesCancelacion", MENSAJE)

			EmailTemplate.Body = EmailTemplate.Body.Replace("@Tabla", GetPlantilla(dt))
			' The filled body is never empty when the template had a body, so the email is sent
			' and True returned in that case.
			If Not String.IsNullOrEmpty(EmailTemplate.Body) Then
				'Enviar el correo.
				Call CLS_Email.SendEmailMessage(configuration.SmtpServer, configuration.SmtpPort, configuration.SmtpLogin, configuration.SmtpPass, EmailTemplate.EmailSender, EmailTemplate.DisplayName, listaDeCorreos, EmailTemplate.Subject, EmailTemplate.Body, False, True, Nothing, configuration.SmtpSSL)
				Return True
			End If
			Return False
		Catch ex As Exception
			Throw New Exception(String.Format("NotificarAdministrador: {0}", ex.Message))
		End Try

	End Function

	''' <summary>
	''' Envía por correo la respuesta del del pac al proveedor sin plantilla de diseño
	''' </summary>
	''' <param name="CancelacionInfo">Objeto que describe el elemento de la cancelacion CFDI</param>
	''' <param name="IsDecline">Rechazo de cancelación</param>
	''' <param name="Comments">Comentarios enviados por el PAC</param>
	''' <returns>Descripción del resultado de la operación</returns>
	''' <remarks></remarks>
	Public Function NotificarRespuestaAProveedor(ByVal CancelacionInfo As CLS_FacturasCancelacion_Info, ByVal IsDecline As Boolean, ByVal Comments As String) As Boolean

		Try
			' The supplier's addresses come from EmailEmisor, and a Nothing EmailEmisor throws at
			' Split.
			If CancelacionInfo Is Nothing Then
				Throw New Exception("No se ha recibido el resultado de la ejecución del proceso.")
			End If


			Dim configuration As CLS_EstuderConfigurationInfo = (New LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer.CLS_CONFIG99()).GetConfig()
			If configuration Is Nothing Then
				Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")
			End If

			If String.IsNullOrWhiteSpace(configuration.SmtpServer) OrElse configuration.SmtpPort <= 0 OrElse
			   String.IsNullOrWhiteSpace(configuration.SmtpLogin) OrElse String.IsNullOrWhiteSpace(configuration.SmtpPass) Then
				Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
			End If

			Dim listaDeCorreos As New List(Of String)
			For Each correo As String In CancelacionInfo.EmailEmisor.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
				If Not String.IsNullOrWhiteSpace(correo) AndAlso CLS_Email.IsValidEmailAddress(correo) Then
					listaDeCorreos.Add(correo)
                End If
			Next
			If listaDeCorreos.Count <= 0 Then
				Throw New Exception("No se ha recibido el correo del proveedor.")
			End If

			' IsDecline selects the plain rejection or acceptance template created by
			' VerifyMailTemplate.
			Dim EmailTemplate As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate().GetEmailTemplate(If(IsDecline, EmailTemplateNames.RechazarCancelacionDeProveedor, EmailTemplateNames.AceptarCancelacionDeProveedor))

			If EmailTemplate Is Nothing Then
				Throw New Exception(String.Format("No se encontró la plantilla de correo: {0}", If(IsDecline, EmailTemplateNames.RechazarCancelacionDeProveedor, EmailTemplateNames.AceptarCancelacionDeProveedor)))
			End If

			EmailTemplate.Body = EmailTemplate.Body.Replace("@UUID", CancelacionInfo.UUID)
			EmailTemplate.Body = EmailTemplate.Body.Replace("@RFCEMISOR", CancelacionInfo.RFCEmisor)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@RFCRECEPTOR", CancelacionInfo.RFCReceptor)
            ' Dates are converted to text implicitly under Option Strict Off using the current
            ' culture, and VB leaves out the time when it is midnight.
            EmailTemplate.Body = EmailTemplate.Body.Replace("@FECHAEMISION", CancelacionInfo.FechaEmision)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@TOTAL", CancelacionInfo.Total.ToString("C"))
            EmailTemplate.Body = EmailTemplate.Body.Replace("@FECHACANCELACION", CancelacionInfo.FechaCancelacion)
            EmailTemplate.Body = EmailTemplate.Body.Replace("@COMENTARIOS", Comments)

			' Only the subject's @RFCRECEPTOR placeholder is replaced, matching the placeholder
			' VerifyMailTemplate puts in these subjects.
			EmailTemplate.Subject = EmailTemplate.Subject.Replace("@RFCRECEPTOR", CancelacionInfo.RFCReceptor)

			'Enviar el correo.
			CLS_Email.SendEmailMessage(configuration.SmtpServer, configuration.SmtpPort, configuration.SmtpLogin,
								   configuration.SmtpPass, EmailTemplate.EmailSender, EmailTemplate.DisplayName, listaDeCorreos,
								   EmailTemplate.Subject, EmailTemplate.Body, False, True, Nothing, configuration.SmtpSSL)
			Return True

		Catch ex As Exception
			Throw New Exception(String.Format("NotificarAdministrador: {0}", ex.Message))
		End Try

    End Function

    ''' <summary>
    ''' Envía por correo la respuesta del del pac al proveedor
	''' </summary>
	''' <param name="CancelacionInfo">Objeto que describe el elemento de la cancelacion CFDI</param>
	''' <param name="IsDecline">Rechazo de cancelación</param>
    ''' <param name="Comments">Comentarios enviados por el PAC</param>
    ''' <returns>Descripción del resultado de la operación</returns>
    ''' <remarks></remarks>
    Public Function NotificarRespuestaAProveedorPlantilla(ByVal CancelacionInfo As CLS_FacturasCancelacion_Info, ByVal IsDecline As Boolean, ByVal Comments As String) As Boolean

		' Uses the same recipients and checks as NotificarRespuestaAProveedor, but with the design
		' templates. It fills them with the company name, date, time, 'Proveedor' as the
		' salutation, the one-row table from GetPlantillaCancelacion and the comments.
		Try
			Dim ESTATUS As Object
			ESTATUS = "Proveedor"

			If CancelacionInfo Is Nothing Then
				Throw New Exception("No se ha recibido el resultado de la ejecución del proceso.")
			End If

			Dim configuration As CLS_EstuderConfigurationInfo = (New LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer.CLS_CONFIG99()).GetConfig()
			If configuration Is Nothing Then
				Throw New Exception("No se ha cargado correctamente la configuración del sistema. Verifique su configuración [F5].")
			End If

			If String.IsNullOrWhiteSpace(configuration.SmtpServer) OrElse configuration.SmtpPort <= 0 OrElse
			   String.IsNullOrWhiteSpace(configuration.SmtpLogin) OrElse String.IsNullOrWhiteSpace(configuration.SmtpPass) Then
				Throw New Exception("No se ha configurado correctamente el protocolo para el envío de correos (SMTP). Verifique su configuración [F5].")
			End If

			Dim listaDeCorreos As New List(Of String)
			For Each correo As String In CancelacionInfo.EmailEmisor.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
				If Not String.IsNullOrWhiteSpace(correo) AndAlso CLS_Email.IsValidEmailAddress(correo) Then
					listaDeCorreos.Add(correo)
                End If
			Next
			If listaDeCorreos.Count <= 0 Then
				Throw New Exception("No se ha recibido el correo del proveedor.")
			End If

			'Obtener los datos de la plantilla
            Dim EmailTemplate As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate().GetEmailTemplate(If(IsDecline, "PlantillaDeRechazoDeCancelaciones", "PlantillaDeAceptacionDeCancelaciones"))
            If EmailTemplate Is Nothing Then
				Throw New Exception(String.Format("No se encontró la plantilla de correo: {0}", If(IsDecline, EmailTemplateNames.RechazarCancelacionDeProveedor, EmailTemplateNames.AceptarCancelacionDeProveedor)))
			End If

			Dim Companias = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL

			EmailTemplate.Body = EmailTemplate.Body.Replace("@NombreEmpresa", Companias.GetCompaniaInfo.RazonSocial)
			EmailTemplate.Body = EmailTemplate.Body.Replace("@FechaCompleta", FormatDateTime(Now, DateFormat.LongDate))
			EmailTemplate.Body = EmailTemplate.Body.Replace("@AdmProv", CStr(ESTATUS))
			EmailTemplate.Body = EmailTemplate.Body.Replace("@HoraCompleta", Now.ToLongTimeString)

			EmailTemplate.Body = EmailTemplate.Body.Replace("@Tabla", GetPlantillaCancelacion(CancelacionInfo))
			' Comments are inserted after the table, so placeholder-like text in them is left as
			' it is. A Nothing Comments removes the placeholder, because String.Replace deletes
			' the matches when the replacement is null.
			EmailTemplate.Body = EmailTemplate.Body.Replace("@TextoComentario", Comments)

			'Enviar el correo.
			CLS_Email.SendEmailMessage(configuration.SmtpServer, configuration.SmtpPort, configuration.SmtpLogin,
								   configuration.SmtpPass, EmailTemplate.EmailSender, EmailTemplate.DisplayName, listaDeCorreos,
								   EmailTemplate.Subject, EmailTemplate.Body, False, True, Nothing, configuration.SmtpSSL)
            Return True

        Catch ex As Exception
            Throw New Exception(String.Format("NotificarAdministrador: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Crea las plantillas de correo predeterminadas del proceso de cancelación de facturas, solo si no existe aún.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub VerifyMailTemplate()

        ' Each of the seven templates is created only when GetEmailTemplate finds none with that
        ' name. Existing templates are never overwritten, so the content written here matters only
        ' on first creation.
        Try
            Dim EmailTemplateBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate
            Dim EmailTemplateInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo

            'Verificación de planilla para envío de consulta del proceso de cancelación
            EmailTemplateInfo = EmailTemplateBAL.GetEmailTemplate("ConsultaCancelacionFacturas")
            If EmailTemplateInfo Is Nothing Then
                EmailTemplateInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo
                With EmailTemplateInfo
                    .Name = "ConsultaCancelacionFacturas"
                    .EmailSender = "notificaciones@correo.example"
                    .DisplayName = "FACTURAK"
                    .Subject = "Consulta Cancelación Facturas"
                    .Body = "<P><FONT face=Arial>El proceso autómatico para consultar los comprobantes que están en proceso de cancelación se ha ejecutado. El resultado lo puede ver en el archivo adjunto.</FONT></P>"
                End With
                EmailTemplateBAL.Save(EmailTemplateInfo)
            End If

            'Verificación de la platilla de Solicitud de Cancelación
            EmailTemplateInfo = EmailTemplateBAL.GetEmailTemplate("SolicitudCancelacionFacturas")
            If EmailTemplateInfo Is Nothing Then
                EmailTemplateInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo
                With EmailTemplateInfo
                    .Name = "SolicitudCancelacionFacturas"
                    .EmailSender = "notificaciones@correo.example"
                    .DisplayName = "Cancelación de factura"
                    .Subject = "Solicitud de cancelación"
                    .Body = "<FONT face=Arial>  <P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Estimado cliente:</SPAN><?xml:namespace prefix = ""o"" ns = ""urn:schemas-microsoft-com:office:office"" /><o:p></o:p></P>" &
                    "  <P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Se le notifica que la factura que se&nbsp;incluye en este correo se encuentra en proceso de cancelación, por lo que se requiere su pronta respuesta.</SPAN></P>" &
                    "  <P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Favor de revisar su buzón tributario para proceder a tomar una acción sobre esta petición.</SPAN></FONT></P>"

                End With
                EmailTemplateBAL.Save(EmailTemplateInfo)
            End If

            'Verificación de planilla para envío de aceptación de cancelación al proveedor
            EmailTemplateInfo = EmailTemplateBAL.GetEmailTemplate("AceptarCancelacionDeProveedor")
            If EmailTemplateInfo Is Nothing Then
                EmailTemplateInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo
                With EmailTemplateInfo
					.Name = "AceptarCancelacionDeProveedor"
					.EmailSender = "notificaciones@correo.example"
                    .DisplayName = "Cancelación Acepatada"
                    .Subject = "Aceptación de Cancelación de Factura [@RFCRECEPTOR]"
                    ' The placeholders in the two plain supplier bodies and subjects are the ones
                    ' NotificarRespuestaAProveedor replaces. Renaming one here without changing it
                    ' there leaves it as literal text in the email.
                    .Body = "<FONT face=Arial>  <P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Estimado proveedor:</SPAN><?xml:namespace prefix = ""o"" ns = ""urn:schemas-microsoft-com:office:office"" /><o:p></o:p></P>" &
                            "  <P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Se le notifica que ya fue ACEPTADA la cancelación de la factura que se incluye en este correo.</SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Folio Fiscal:    @UUID          </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>RFC Emisor:      @RFCEMISOR     </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>RFC Receptor:    @RFCRECEPTOR   </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Fecha Emisión:   @FECHAEMISION  </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Total:           @TOTAL         </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Fecha Aceptación:@FECHACANCELACION    </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Comentarios:     @COMENTARIOS    </SPAN></P>" &
                            "<BR><BR><P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Puede revisar su buzón tributario para confirmar esta información.</SPAN></FONT></P>"
                End With
                EmailTemplateBAL.Save(EmailTemplateInfo)
            End If

            EmailTemplateInfo = EmailTemplateBAL.GetEmailTemplate("RechazarCancelacionDeProveedor")
            If EmailTemplateInfo Is Nothing Then
                EmailTemplateInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo
                With EmailTemplateInfo
					.Name = "RechazarCancelacionDeProveedor"
					.EmailSender = "notificaciones@correo.example"
                    .DisplayName = "Cancelación Rechazada"
                    .Subject = "Rechazo de Cancelación de Factura [@RFCRECEPTOR]"
                    .Body = "<FONT face=Arial>  <P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Estimado proveedor:</SPAN><?xml:namespace prefix = ""o"" ns = ""urn:schemas-microsoft-com:office:office"" /><o:p></o:p></P>" &
                            "  <P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Se le notifica que fue RECHAZADA la cancelación de la factura que se incluye en este correo.</SPAN></P> " &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Folio Fiscal:    @UUID          </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>RFC Emisor:      @RFCEMISOR     </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>RFC Receptor:    @RFCRECEPTOR   </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Fecha Emisión:   @FECHAEMISION  </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Total:           @TOTAL         </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Fecha Rechazo:   @FECHACANCELACION    </SPAN></P>" &
                            "<P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Comentarios:     @COMENTARIOS    </SPAN></P>" &
                            "<BR><BR><P><SPAN style='FONT-FAMILY: ""Arial"",sans-serif'>Puede revisar su buzón tributario para confirmar esta información.</SPAN></FONT></P>"
                End With
                EmailTemplateBAL.Save(EmailTemplateInfo)
            End If

            'Verificación de planilla para envío de consulta del proceso de cancelación
            EmailTemplateInfo = EmailTemplateBAL.GetEmailTemplate("PlantillaDeConsultaDeCancelaciones")
            If EmailTemplateInfo Is Nothing Then
                EmailTemplateInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo
                With EmailTemplateInfo
                    .Name = "PlantillaDeConsultaDeCancelaciones"
                    .EmailSender = "notificaciones@correo.example"
                    .DisplayName = "FACTURAK"
                    .Subject = "Consulta Cancelación Facturas"

                    ' The @ placeholders in the three design bodies are the ones
                    ' NotificarResumenCancelacionAdministrador and
                    ' NotificarRespuestaAProveedorPlantilla replace; @MSJSolicitudesCancelacion
                    ' appears only in this consultation template.
                    .Body = vbCrLf &
                            "                            <FONT face=Arial> " & vbCrLf &
                            "                            <BR> " & vbCrLf &
                            "                            <div style='background-color:#2D3E6E; color: white; font-weight: bold; font-size:34px;text-align:center'>@NombreEmpresa </div>" & vbCrLf &
                            "                            <body marginheight=""50"" marginwidth=""100"">" & vbCrLf &
                            " " & vbTab & "                        <br><br><br>" & vbCrLf &
                            " " & vbTab & "                        <p  style='text-align:right;font-size:18px;'> @FechaCompleta  @HoraCompleta </p>" & vbCrLf &
                            " " & vbTab & "                        <br><br><br>" & vbCrLf &
                            " " & vbTab & "                        <p style='text-align:left;font-size:18px'>Estimado @AdmProv, </p> " & vbTab & "                         " & vbCrLf &
                            " " & vbTab & "                        <p  style='text-align:left;font-size:18px'>@MSJSolicitudesCancelacion </p> " & vbTab & vbCrLf &
                            "                            <p  style='text-align:left;font-size:18px'>Resumen de Solicitudes de Cancelación: </p>                           " & vbCrLf &
                            "                            @Tabla" & vbCrLf &
                            " " & vbTab & "                        <br>                          " & vbCrLf &
                            "                            <p  style='text-align:left;font-size:18px'>Puede revisar su buzón Tributario para confirmar esta información</p>" & vbCrLf &
                            "                            </body>"
                End With
                EmailTemplateBAL.Save(EmailTemplateInfo)
            End If

            EmailTemplateInfo = EmailTemplateBAL.GetEmailTemplate("PlantillaDeAceptacionDeCancelaciones")
            If EmailTemplateInfo Is Nothing Then
                EmailTemplateInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo
                With EmailTemplateInfo
                    .Name = "PlantillaDeAceptacionDeCancelaciones"
                    .EmailSender = "notificaciones@correo.example"
                    .DisplayName = "FACTURAK"
                    .Subject = "Aceptacion Cancelación Facturas"
                    .Body = vbCrLf &
                            "                            <FONT face=Arial> " & vbCrLf &
                            "                            <div style='background-color:#2D3E6E; color: white; font-weight: bold; font-size:34px;text-align:center'>@NombreEmpresa </div>" & vbCrLf &
                            "                            <body marginheight=""50"" marginwidth=""100"">" & vbCrLf &
                            " " & vbTab & "                        <br><br><br>" & vbCrLf &
                            " " & vbTab & "                        <p  style='text-align:right;font-size:18px;'> @FechaCompleta  @HoraCompleta </p>" & vbCrLf &
                            " " & vbTab & "                        <br><br><br>" & vbCrLf &
                            " " & vbTab & "                        <p style='text-align:left;font-size:18px'>Estimado @AdmProv, </p>" & vbCrLf &
                            " " & vbTab & "                         " & vbCrLf &
                            " " & vbTab & "                        <p  style='text-align:left;font-size:18px'>Se le notifica que fue ACEPTADA la cancelación de la factura que se incluye en este correo. <br> </p>" & vbCrLf &
                            "                                        " & vbCrLf &
                            "                            @Tabla" & vbCrLf &
                            " " & vbTab & "                        <br>" & vbCrLf &
                            "                            <div style='background-color:#FAF0A0;  font-weight: bold; font-size: 18px; border: 1px solid #E8C424 ; border-radius: 0px;text-align:left; font-family:sans-serif'>Comentarios:@TextoComentario </div>" & vbCrLf &
                            "                            <p  style='text-align:left;font-size:18px'>Puede revisar su buzón Tributario para confirmar esta información</p>" & vbCrLf &
                            "                            </body>"
                End With
                EmailTemplateBAL.Save(EmailTemplateInfo)
            End If

            EmailTemplateInfo = EmailTemplateBAL.GetEmailTemplate("PlantillaDeRechazoDeCancelaciones")
            If EmailTemplateInfo Is Nothing Then
                EmailTemplateInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo
                With EmailTemplateInfo
                    .Name = "PlantillaDeRechazoDeCancelaciones"
                    .EmailSender = "notificaciones@correo.example"
                    .DisplayName = "FACTURAK"
                    .Subject = "Rechazo Cancelación Facturas"
                    .Body = vbCrLf &
                            "                            <FONT face=Arial> " & vbCrLf &
                            "                            <div style='background-color:#2D3E6E; color: white; font-weight: bold; font-size:34px;text-align:center'>@NombreEmpresa </div>" & vbCrLf &
                            "                            <body marginheight=""50"" marginwidth=""100"">" & vbCrLf &
                            " " & vbTab & "                        <br><br><br>" & vbCrLf &
                            " " & vbTab & "                        <p  style='text-align:right;font-size:18px;'> @FechaCompleta  @HoraCompleta </p>" & vbCrLf &
                            " " & vbTab & "                        <br><br><br>" & vbCrLf &
                            " " & vbTab & "                        <p style='text-align:left;font-size:18px'>Estimado @AdmProv, </p>" & vbCrLf &
                            " " & vbTab & "                         " & vbCrLf &
                            " " & vbTab & "                        <p  style='text-align:left;font-size:18px'>Se le notifica que fue RECHAZADA la cancelación de la factura que se incluye en este correo. <br>  </p>" & vbCrLf &
                            " " & vbTab & "                            " & vbCrLf &
                            "                            @Tabla" & vbCrLf &
                            " " & vbTab & "                        <br>" & vbCrLf &
                            "                            <div style='background-color:#FAF0A0;  font-weight: bold; font-size: 18px; border: 1px solid #E8C424 ; border-radius: 0px;text-align:left; font-family:sans-serif'>Comentarios:@TextoComentario </div>" & vbCrLf &
                            "                            <p  style='text-align:left;font-size:18px'>Puede revisar su buzón Tributario para confirmar esta información</p>" & vbCrLf &
                            "                            </body>"
                End With
                EmailTemplateBAL.Save(EmailTemplateInfo)
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("VerifyMailTemplate: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Crea las series de cancelación (CANC) y de consulta de cancelación (CONS) de facturas emitidas si no existen.
    ''' </summary>
    ''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function VerifySeriesCancelacionEmitidas() As Boolean
		' No Return is reached, so the Boolean result is always False; success or failure shows
		' only in whether an exception is thrown.
		Try
			'Verificar si existe la serie de cancelación
			Dim TipoComprobanteInfo As New CLS_TipoComprobanteInfo
			TipoComprobanteInfo.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasEmitidas

			'Obtener las series
			Dim TipoComprobanteDAO As New CLS_TipoComprobanteDAO
			' The first FacturasEmitidas type returned supplies the series' OperationType. If
			' there is none, no series is created and no error is raised.
			Dim TipoComprobanteTable As List(Of CLS_TipoComprobanteInfo) = TipoComprobanteDAO.FindBy(TipoComprobanteInfo)

			If TipoComprobanteTable IsNot Nothing AndAlso TipoComprobanteTable.Count > 0 Then

				'Obtener información del tipo de comprobante para el envío a guardata
				'Preparar los datos de la serieinfo para crear la serie.
				TipoComprobanteInfo = TipoComprobanteTable(0)

				Dim SerieInfo As New CLS_SerieInfo
				SerieInfo.Rfc = String.Empty
				' The series is created inactive with folios 1 to 1000000 and one folio range with
				' the same bounds.
				SerieInfo.Serie = "CANC"
				SerieInfo.ApprovalNumber = 1234
				SerieInfo.ApprovalYear = DateAndTime.Now.Year
				SerieInfo.FirstFolio = 1
				SerieInfo.LastFolio = 1000000
				SerieInfo.SerialKey = "ABCD"
				SerieInfo.Active = False
				SerieInfo.OperationType = CType(TipoComprobanteInfo.Id, TypeCFD)
				Dim FoliosInfo As New CLS_FoliosInfo
				FoliosInfo.ApprovalNumber = SerieInfo.ApprovalNumber
				FoliosInfo.ApprovalYear = SerieInfo.ApprovalYear
				FoliosInfo.FirstFolio = SerieInfo.FirstFolio
				FoliosInfo.LastFolio = SerieInfo.LastFolio
				FoliosInfo.SerialKey = "ABCD"
				SerieInfo.Folios.Add(FoliosInfo)

				' Example: series CANC gives the book name eFact_SCANC09, and a non-positive book
				' id means that book does not exist yet.
				Dim SerieBook As String = String.Format("eFact_S{0}09", SerieInfo.Serie)

				Dim BookBAL As New CLS_Book
				Dim BookId As Integer = BookBAL.GetId(SerieBook)

				If BookId <= 0 Then
					Dim SerieBAL As New CLS_SerieBAL
					' When the book is missing, the series is saved; when it exists, CheckFields
					' runs on that book instead, so the series data built above is only used for a
					' new series.
					SerieBAL.Save(SerieInfo, True)
				Else
					'Crear los campos personalizados en el libro de SERIE99 para las operaciones programables
					Dim OperacionBAL As New CLS_OperacionDAO
					OperacionBAL.CheckFields(SerieBook)
				End If
			End If


			'Repetir lo mioms con la serie de la consulta de la cancelación.
			'Verificar si existe la serie de consulta
			TipoComprobanteInfo = New CLS_TipoComprobanteInfo
			' The CONS series repeats the same steps, querying the types again with the same
			' filter, and gives the book eFact_SCONS09.
			TipoComprobanteInfo.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasEmitidas

			'Obtener las series
			TipoComprobanteTable = TipoComprobanteDAO.FindBy(TipoComprobanteInfo)

			If TipoComprobanteTable IsNot Nothing AndAlso TipoComprobanteTable.Count > 0 Then

				'Obtener información del tipo de comprobante para el envio a guardata
				'Preparar los datos de la serieinfo para crear la serie.
				TipoComprobanteInfo = TipoComprobanteTable(0)


				Dim SerieInfo As New CLS_SerieInfo
				SerieInfo.Rfc = String.Empty
				SerieInfo.Serie = "CONS"
				SerieInfo.ApprovalNumber = 1234
				SerieInfo.ApprovalYear = DateAndTime.Now.Year
				SerieInfo.FirstFolio = 1
				SerieInfo.LastFolio = 1000000
				SerieInfo.SerialKey = "ABCD"
				SerieInfo.Active = False
				SerieInfo.OperationType = CType(TipoComprobanteInfo.Id, TypeCFD)

				Dim FoliosInfo As New CLS_FoliosInfo
				FoliosInfo.ApprovalNumber = SerieInfo.ApprovalNumber
				FoliosInfo.ApprovalYear = SerieInfo.ApprovalYear
				FoliosInfo.FirstFolio = SerieInfo.FirstFolio
				FoliosInfo.LastFolio = SerieInfo.LastFolio
				FoliosInfo.SerialKey = "ABCD"
				SerieInfo.Folios.Add(FoliosInfo)

				Dim SerieBook As String = String.Format("eFact_S{0}09", SerieInfo.Serie)

				Dim BookBAL As New CLS_Book
				Dim BookId As Integer = BookBAL.GetId(SerieBook)

				If BookId <= 0 Then
					Dim SerieBAL As New CLS_SerieBAL
					SerieBAL.Save(SerieInfo, True)
				Else
					'Crear los campos personalizados en el libro de SERIE99 para las operaciones programables
					Dim OperacionBAL As New CLS_OperacionDAO
					OperacionBAL.CheckFields(SerieBook)
				End If

			End If

		Catch ex As Exception
			Throw New Exception(String.Format("VerifySeriesCancelacionEmitidas: {0}", ex.Message))
		End Try
	End Function

    ''' <summary>
    ''' Crea las series de cancelación (CANCREC) y de consulta de cancelación (CONSREC) de facturas recibidas si no existen.
    ''' </summary>
    ''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function VerifySeriesCancelacionRecibidas() As Boolean
		' Follows the same steps as VerifySeriesCancelacionEmitidas for FacturasRecibidas types
		' and the CANCREC and CONSREC series, whose books are eFact_SCANCREC09 and
		' eFact_SCONSREC09. It also returns False whenever it does not throw.
		Try
			'Verificar si existe la serie de cancelación
			Dim TipoComprobanteInfo As New CLS_TipoComprobanteInfo
			TipoComprobanteInfo.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasRecibidas

			'Obtener las series
			Dim TipoComprobanteDAO As New CLS_TipoComprobanteDAO
			Dim TipoComprobanteTable As List(Of CLS_TipoComprobanteInfo) = TipoComprobanteDAO.FindBy(TipoComprobanteInfo)

			If TipoComprobanteTable IsNot Nothing AndAlso TipoComprobanteTable.Count > 0 Then

				'Obtener información del tipo de comprobante para el envío a guardata
				'Preparar los datos de la serieinfo para crear la serie.
				TipoComprobanteInfo = TipoComprobanteTable(0)

				Dim SerieInfo As New CLS_SerieInfo
				SerieInfo.Rfc = String.Empty
				SerieInfo.Serie = "CANCREC"
				SerieInfo.ApprovalNumber = 1234
				SerieInfo.ApprovalYear = DateAndTime.Now.Year
				SerieInfo.FirstFolio = 1
				SerieInfo.LastFolio = 1000000
				SerieInfo.SerialKey = "ABCD"
				SerieInfo.Active = False
				SerieInfo.OperationType = CType(TipoComprobanteInfo.Id, TypeCFD)
				Dim FoliosInfo As New CLS_FoliosInfo
				FoliosInfo.ApprovalNumber = SerieInfo.ApprovalNumber
				FoliosInfo.ApprovalYear = SerieInfo.ApprovalYear
				FoliosInfo.FirstFolio = SerieInfo.FirstFolio
				FoliosInfo.LastFolio = SerieInfo.LastFolio
				FoliosInfo.SerialKey = "ABCD"
				SerieInfo.Folios.Add(FoliosInfo)

				Dim SerieBook As String = String.Format("eFact_S{0}09", SerieInfo.Serie)

				Dim BookBAL As New CLS_Book
				Dim BookId As Integer = BookBAL.GetId(SerieBook)

				If BookId <= 0 Then
					Dim SerieBAL As New CLS_SerieBAL
					SerieBAL.Save(SerieInfo, True) 'Por la real creamos también los folios de cancelación
				Else
					'Crear los campos personalizados en el libro de SERIE99 para las operaciones programables
					Dim OperacionBAL As New CLS_OperacionDAO
					OperacionBAL.CheckFields(SerieBook)
				End If
			End If


			'Repetir lo mioms con la serie de la consulta de la cancelación.
			'Verificar si existe la serie de consulta
			TipoComprobanteInfo = New CLS_TipoComprobanteInfo
			' As for CANCREC, the first FacturasRecibidas type returned gives the CONSREC series
			' its OperationType, and without one nothing is created.
			TipoComprobanteInfo.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasRecibidas

			'Obtener las series
			TipoComprobanteTable = TipoComprobanteDAO.FindBy(TipoComprobanteInfo)

			If TipoComprobanteTable IsNot Nothing AndAlso TipoComprobanteTable.Count > 0 Then

				'Obtener información del tipo de comprobante para el envio a guardata
				'Preparar los datos de la serieinfo para crear la serie.
				TipoComprobanteInfo = TipoComprobanteTable(0)

				Dim SerieInfo As New CLS_SerieInfo
				SerieInfo.Rfc = String.Empty
				SerieInfo.Serie = "CONSREC"
				SerieInfo.ApprovalNumber = 1234
				SerieInfo.ApprovalYear = DateAndTime.Now.Year
				SerieInfo.FirstFolio = 1
				SerieInfo.LastFolio = 1000000
				SerieInfo.SerialKey = "ABCD"
				SerieInfo.Active = False
				SerieInfo.OperationType = CType(TipoComprobanteInfo.Id, TypeCFD)

				Dim FoliosInfo As New CLS_FoliosInfo
				FoliosInfo.ApprovalNumber = SerieInfo.ApprovalNumber
				FoliosInfo.ApprovalYear = SerieInfo.ApprovalYear
				FoliosInfo.FirstFolio = SerieInfo.FirstFolio
				FoliosInfo.LastFolio = SerieInfo.LastFolio
				FoliosInfo.SerialKey = "ABCD"
				SerieInfo.Folios.Add(FoliosInfo)

				Dim SerieBook As String = String.Format("eFact_S{0}09", SerieInfo.Serie)

				Dim BookBAL As New CLS_Book
				Dim BookId As Integer = BookBAL.GetId(SerieBook)

				If BookId <= 0 Then
					Dim SerieBAL As New CLS_SerieBAL
					SerieBAL.Save(SerieInfo, True)
				Else
					'Crear los campos personalizados en el libro de SERIE99 para las operaciones programables
					Dim OperacionBAL As New CLS_OperacionDAO
					OperacionBAL.CheckFields(SerieBook)
				End If

			End If

		Catch ex As Exception
			Throw New Exception(String.Format("VerifySeriesCancelacionRecibidas: {0}", ex.Message))
		End Try
	End Function

#End Region


End Class
End Namespace
