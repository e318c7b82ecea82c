Namespace EntityObjects

    ''' <summary>The issuing company as the electronic-biller configuration shows it.</summary>
    Public Class CLS_EnterprisesInfo
        Public Property RFC As String = String.Empty
    End Class

    ''' <summary>A series of the electronic biller: its prefix and current folio.</summary>
    Public Class CLS_ItemInfo
        Public Property Prefix As String = String.Empty
        Public Property CurrentFolio As Integer
    End Class

    ''' <summary>The seal certificate of the electronic biller: its number and the RFC it belongs to.</summary>
    Public Class CLS_CertificateInfo
        Public Property NoCertificado As String = String.Empty
        Public Property RFC As String = String.Empty
    End Class

End Namespace
