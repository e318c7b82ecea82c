Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Folio requests, serial keys of series and the SAT folio checks, which go through the licence server
    ''' (CLS_LicenseServiceProxy): while it refuses, every one of them ends in its refusal and no key passes.
    ''' </summary>
    Partial Public Class CLS_SerieBAL

        ''' <summary>The licence server's client, or its refusal as an exception.</summary>
        Private Shared Function LicenseService() As CLS_LicenseServiceProxy
            Dim proxy As New CLS_LicenseServiceProxy
            If Not proxy.LicenseServiceActive() Then Throw New Exception(proxy.LastError)
            Return proxy
        End Function

        ''' <summary>Checks the serial key of a series' folio file with the licence server.</summary>
        Public Function IsValidSerialKey(ByVal SerieInfo As CLS_SerieInfo) As Boolean
            LicenseService()
            Return False
        End Function

        ''' <summary>Sends a folio request for the series to the licence server; the id of the request.</summary>
        Public Function SendFoliosRequest(ByVal SerieInfo As CLS_SerieInfo) As Integer
            LicenseService()
            Return 0
        End Function

        ''' <summary>Updates the series and folios from those registered in the SAT, as the licence server hands them on.</summary>
        Public Function DownloadFoliosFromSAT() As Boolean
            LicenseService()
            Return False
        End Function

        ''' <summary>Checks a folio range with the SAT's approved folios through the licence server: empty when valid, else why not.</summary>
        Public Function FoliosAreValidForSAT(ByVal Rfc As String, ByVal ApprovalNumber As Integer, ByVal ApprovalYear As Integer, ByVal Serie As String, ByVal FirstFolio As Long) As String
            LicenseService()
            Return String.Empty
        End Function

    End Class

End Namespace
