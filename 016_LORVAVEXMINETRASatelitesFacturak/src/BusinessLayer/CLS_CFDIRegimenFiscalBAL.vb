Namespace BusinessLayer

    ''' <summary>The issuing companies with their fiscal regime (book eFact_CompanyInfo), for the choice of the issuer.</summary>
    Public Class CLS_CFDIRegimenFiscalBAL

        ''' <summary>RFC, name and fiscal regime of each company.</summary>
        Public Function GetData() As DataTable
            Dim Table As DataTable = New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset(CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL.BookName).HeaderTable
            For Each Column In {"Rfc", "RazonSocial", "RegimenFiscal"}
                If Not Table.Columns.Contains(Column) Then Table.Columns.Add(Column)
            Next
            Return Table.DefaultView.ToTable(False, "Rfc", "RazonSocial", "RegimenFiscal")
        End Function

    End Class

End Namespace
