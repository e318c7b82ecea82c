Imports LORVAVEX.MINETRA.Satelites.CancelaNET.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Partial Public Class CLS_Cancelacion_BAL

    ''' <summary>
    ''' One cycle of the cancellation monitor, on the settings of CancelacionConfig&lt;ProjectId&gt;.xml: for each project
    ''' of its RFCs, the engine (CLS_CancelacionCFDI) asks the PAC for the customers' answers (requests of AfterHour hours
    ''' or more) and for the suppliers' requests to answer, as the settings ask, updates the CFDIs' status and completes the
    ''' requests' data from the received CFDIs; the administrators and the monitor's e-mail get the summary of the requests
    ''' still to answer, or the notice of the error. The engine's log goes to Mensajes; False when a step failed.
    ''' </summary>
    Public Function MonitorearCancelaciones(ByVal Mensajes As List(Of String)) As Boolean
        Dim Correcto As Boolean = True
        Dim CancelacionConfigInfo As CLS_CancelacionConfig_Info = LoadXMLConfig()
        For Each Proyecto As CancelacionConfigProjectsConfig In CancelacionConfigInfo.ProjectsConfig
            Try
                ChangeConfig99Connection(Proyecto.ProjectId)
                Dim CancelacionCFDI As New CLS_CancelacionCFDI()
                With CancelacionConfigInfo.GeneralConfig
                    If .SearchForClientCancellation Then Correcto = CancelacionCFDI.ConsultarRespuestasPendientesDeClientes(.AfterHour, Mensajes) AndAlso Correcto
                    If .SearchForSupplierCancellation Then Correcto = CancelacionCFDI.ConsultarRespuestasPendientesAProveedores(Mensajes) AndAlso Correcto
                    CancelacionCFDI.AutoCompletarInformacionComprobantes()
                    LastConsultedUUIDs = CancelacionCFDI.LastConsultedUUIDs
                    Dim Pendientes As DataTable = New CLS_FacturasCancelacion_BAL().GetCancelacionesPendientes(CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor, True)
                    NotificarResumenCancelacionAdministrador(Pendientes)
                    If Not String.IsNullOrWhiteSpace(.AdminEmail) Then NotificarResumenCancelacionResponsables(.AdminEmail, Pendientes)
                End With
            Catch ex As Exception
                Correcto = False
                Mensajes.Add(String.Format("{0} - {1}: {2}", Now.ToString("HH:mm:ss:fff"), Proyecto.RFC, ex.Message))
                Try
                    NotificarErrorAdministradores(ex.Message)
                    If Not String.IsNullOrWhiteSpace(CancelacionConfigInfo.GeneralConfig.AdminEmail) Then NotificarErrorResponsables(CancelacionConfigInfo.GeneralConfig.AdminEmail)
                Catch exCorreo As Exception
                    Mensajes.Add(exCorreo.Message)
                End Try
            End Try
        Next
        Return Correcto
    End Function

End Class
