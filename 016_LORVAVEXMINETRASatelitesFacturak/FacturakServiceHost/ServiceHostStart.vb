''' <summary>
''' Start of Facturak's web service (FacturakService.svc): serves FacturakServiceProxy at the endpoint of the .config
''' (basicHttpBinding) with the project's databases of the .config, until the process is ended.
''' </summary>
Module ServiceHostStart

    Sub Main()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        Dim host As New ServiceHost(GetType(LORVAVEX.MINETRA.Satelites.Facturak.FacturakServiceProxy))
        host.Open()
        Console.WriteLine("FacturakService: {0}", String.Join(" ", host.Description.Endpoints.Select(Function(e) e.Address.Uri.ToString())))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
