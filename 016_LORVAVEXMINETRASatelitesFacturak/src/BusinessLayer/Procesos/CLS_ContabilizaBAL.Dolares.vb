Namespace BusinessLayer.Procesos.DorlaTix

    Partial Public Class CLS_ContabilizaBAL

        ''' <summary>
        ''' La cuenta contable en moneda extranjera del cliente de ese RFC y nombre comercial: la columna
        ''' CveCtaContableMonedaExtranjera de su documento del libro eClient; vacía cuando no hay cliente o cuenta.
        ''' </summary>
        Public Function ObtenClienteCveCtaContableMonedaExtranjera(ByVal Rfc As String, ByVal NombreComercial As String) As String
            Dim cliente = GetClient(Rfc, NombreComercial)
            If cliente Is Nothing Then Return String.Empty
            Dim documento As New CLS_Book_Document(New CLS_Book With {.ConnectionString = ConnectionString}.GetBook("eClient")) With {.ConnectionString = ConnectionString}
            documento.SetNumDocto(cliente.Id)
            If documento.dtEnc Is Nothing OrElse documento.dtEnc.Rows.Count = 0 OrElse Not documento.dtEnc.Columns.Contains("CveCtaContableMonedaExtranjera") Then Return String.Empty
            Return documento.dtEnc.Rows(0)("CveCtaContableMonedaExtranjera").ToString().Trim()
        End Function

        ''' <summary>
        ''' Nombre de la cuenta en dólares que falta para contabilizar al cliente (la suya en moneda extranjera, o la
        ''' complementaria o la de utilidad/pérdida cambiaria de eConfigGral); vacío cuando están todas.
        ''' </summary>
        Public Function ValidaCuentasConfiguradasDolares(ByVal Rfc As String, ByVal NombreComercial As String) As String
            If String.IsNullOrEmpty(ObtenClienteCveCtaContableMonedaExtranjera(Rfc, NombreComercial)) Then Return "cuenta contable en moneda extranjera"
            Dim configuracion As New CLS_Book_Document(New CLS_Book With {.ConnectionString = ConnectionString}.GetBook("eConfigGral")) With {.ConnectionString = ConnectionString}
            configuracion.SetNumDocto(1)
            For Each campo In {"CveCtaDolaresComplem", "CveCtaUtilidadPerdidaDolares"}
                If configuracion.dtEnc Is Nothing OrElse configuracion.dtEnc.Rows.Count = 0 OrElse Not configuracion.dtEnc.Columns.Contains(campo) OrElse
                   String.IsNullOrWhiteSpace(configuracion.dtEnc.Rows(0)(campo).ToString()) Then Return campo
            Next
            Return String.Empty
        End Function

    End Class

End Namespace
