Namespace BusinessLayer

    ''' <summary>The SAT payment methods of the catalogue book eFact_MetodoPago.</summary>
    Public Class CLS_CFDIMetodoPagoBAL

        ''' <summary>True when the catalogue holds a payment method of that key (PUE, PPD); False with no catalogue book.</summary>
        Public Function ExisteEnCatalogo(ByVal Clave As String) As Boolean
            If String.IsNullOrEmpty(New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA().GetHeaderTableName(CLS_CatalogosDAO.m_BookNamePrefixMetodoPago)) Then Return False
            Dim Table As DataTable = New CLS_CatalogosDAO().GetMetodosPagoTable()
            Return Table.Columns.Contains("Clave") AndAlso Table.Rows.Cast(Of DataRow)().Any(Function(r) String.Equals(r("Clave").ToString().Trim(), Clave, StringComparison.OrdinalIgnoreCase))
        End Function

    End Class

End Namespace
