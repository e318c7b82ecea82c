''' <summary>
''' Tables of the validation results report (ValidationResultsXtraReport): ValidateCFDs, one row per validated file
''' with its address and the checks made on its issuer's data.
''' </summary>
Partial Public Class dsPredefinedTables
    Inherits DataSet

    Public Sub New()
        MyBase.New("dsPredefinedTables")
        Tables.Add(New ValidateCFDsDataTable())
    End Sub

    Public ReadOnly Property ValidateCFDs As ValidateCFDsDataTable
        Get
            Return CType(Tables("ValidateCFDs"), ValidateCFDsDataTable)
        End Get
    End Property

    Public Class ValidateCFDsDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("ValidateCFDs")
            Columns.Add("FileName", GetType(String))
            Columns.Add("Direccion", GetType(String))
            For Each Check As String In {"EFirma", "Calle", "NoExterior", "NoInterior", "ApellidoPaterno", "ApellidoMaterno", "ApellidoPaternoSIsManual"}
                Columns.Add(Check, GetType(Boolean))
            Next
        End Sub

    End Class

End Class
