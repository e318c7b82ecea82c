Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityLayer

''' <summary>
''' Solicitudes de cancelación (libro eFactCancelacion de la instalación): una solicitud en proceso sigue
''' pendiente; al quedar cancelada deja de estarlo y toma su fecha de cancelación.
''' </summary>
Public Class CancelacionTests

    Private ReadOnly m_Connection As String = Settings.Value("SystemConnectionString")

    <Fact>
    Public Sub UnaSolicitudEnProcesoSiguePendienteHastaQuedarCancelada()
        Dim bal As New CLS_FacturasCancelacion_BAL With {.ConnectionString = m_Connection}
        Dim uuid As String = Guid.NewGuid().ToString().ToUpper()
        bal.Save(New CLS_FacturasCancelacion_Info With {.Tipo = CLS_FacturasCancelacion_Info.eTipoCancelacion.Cliente, .UUID = uuid, .RFCEmisor = "EKU9003173C9",
                                                        .RFCReceptor = "URE180429TM6", .Total = 5000, .EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso})

        Dim pendientes As DataTable = bal.GetCancelacionesPendientes(CLS_FacturasCancelacion_Info.eTipoCancelacion.Cliente, True)
        Assert.Equal(1, pendientes.Select(String.Format("UUID = '{0}'", uuid)).Length)

        Dim solicitud As CLS_FacturasCancelacion_Info = bal.GetCancelacionInfo(uuid)
        solicitud.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoConAceptacion
        bal.UpdateEstatusCancelacion(solicitud)

        Assert.Empty(bal.GetCancelacionesPendientes(CLS_FacturasCancelacion_Info.eTipoCancelacion.Cliente, True).Select(String.Format("UUID = '{0}'", uuid)))
        Dim cancelada As CLS_FacturasCancelacion_Info = bal.GetCancelacionInfo(uuid)
        Assert.Equal(CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoConAceptacion, cancelada.EstatusCancelacion)
        Assert.NotEqual(Date.MinValue, cancelada.FechaCancelacion)
        ' Un proveedor no ve las solicitudes de los clientes.
        Assert.Empty(bal.GetCancelacionesPendientes(CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor, False).Select(String.Format("UUID = '{0}'", uuid)))
    End Sub

    ''' <summary>Una solicitud nueva no toma el número de una que el libro borró (su número hecho negativo).</summary>
    <Fact>
    Public Sub UnaSolicitudNuevaNoTomaElNumeroDeUnaBorrada()
        Dim bal As New CLS_FacturasCancelacion_BAL With {.ConnectionString = m_Connection}
        Dim nueva = Function() bal.Save(New CLS_FacturasCancelacion_Info With {.UUID = Guid.NewGuid().ToString().ToUpper()})
        Dim borrada As Integer = nueva()
        Dim documento As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(
            New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book With {.ConnectionString = m_Connection}.GetBook(CLS_FacturasCancelacion_BAL.BookName)) With {.ConnectionString = m_Connection}
        documento.SetNumDocto(borrada)
        documento.Delete()
        Assert.True(nueva() > borrada)
    End Sub

End Class
