Partial Public Class xFEC1140010

    ' Origin recorded with the payments this screen sends to Guardata.
    Private Const CFDIWINFORM_NAME As String = "Facturak"

End Class
