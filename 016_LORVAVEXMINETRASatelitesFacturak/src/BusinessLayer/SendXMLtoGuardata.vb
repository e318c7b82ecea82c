Imports LORVAVEX.MINETRA.Satelites.Facturak.Business

Namespace BusinessLayer

    ''' <summary>Manda a Guardata (su índice maestro, en la base de ConnectionString) el XML de un comprobante y su estatus de cancelación.</summary>
    Public Class SendXMLtoGuardata

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        Public Property gGeneralConfig As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo

        ''' <summary>Importa el comprobante del XML a Guardata; True cuando queda en ella (importado ahora o ya antes).</summary>
        Public Function SendXML(ByVal CFDXML As String) As Boolean
            If String.IsNullOrWhiteSpace(CFDXML) Then Return False
            Dim archivo As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
            Try
                IO.File.WriteAllText(archivo, CFDXML, New Text.UTF8Encoding(False))
                Dim rutas As New DataTable
                rutas.Columns.Add("PATH")
                Dim comprobante = CLS_IoXMLBAL.CreategComprobanteObject(rutas.Rows.Add(archivo), 0, Nothing, archivo)
                Call New Business.Guardata.CLS_ImportationBAL(ConnectionString).Start(archivo)
                Return Not String.IsNullOrEmpty(comprobante.UUID) AndAlso New CLS_gMaestraBAL With {.ConnectionString = ConnectionString}.GetEntityObjectsByUUID(comprobante.UUID) IsNot Nothing
            Finally
                IO.File.Delete(archivo)
            End Try
        End Function

        ''' <summary>Anota en Guardata el estatus de cancelación (y su acuse) del comprobante del UUID; False si Guardata no lo tiene.</summary>
        Public Function SendIsEstatusCancelacion(ByVal UUID As String, ByVal AcuseCancelado As String, ByVal IsCancelled As Boolean) As Boolean
            Dim maestraBAL As New CLS_gMaestraBAL With {.ConnectionString = ConnectionString}
            Dim maestra = maestraBAL.GetEntityObjectsByUUID(UUID)
            If maestra Is Nothing Then Return False
            maestra.Cancelado = IsCancelled
            maestra.AcuseCancelado = AcuseCancelado
            maestra.FechaCambioEstatus = Now
            maestraBAL.Save(maestra)
            Return True
        End Function

    End Class

End Namespace
