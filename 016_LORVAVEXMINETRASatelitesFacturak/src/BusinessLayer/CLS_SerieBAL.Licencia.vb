Imports LORVAVEX.MINETRA.CoreFoundation.MinetraLicenseService

Namespace BusinessLayer

    ''' <summary>
    ''' Folio requests, serial keys of series and the SAT folio checks, each sent as its own request to the licence server
    ''' (MinetraLicenseService): what comes back is its answer, and its refusal is the call's exception (for the SAT folio
    ''' check, the reason the folios are not valid).
    ''' </summary>
    Partial Public Class CLS_SerieBAL

        ''' <summary>One request to the licence server.</summary>
        Private Shared Function Ask(Of T)(ByVal Request As Func(Of Service, T)) As T
            Using Licencias As New Service()
                Return Request(Licencias)
            End Using
        End Function

        ''' <summary>Checks the serial key of a series' folio file with the licence server.</summary>
        Public Function IsValidSerialKey(ByVal SerieInfo As CLS_SerieInfo) As Boolean
            Return Ask(Function(s) s.IsValidSerialKey(SerieInfo.Rfc, SerieInfo.Serie, SerieInfo.SerialKey))
        End Function

        ''' <summary>Sends a folio request for the series to the licence server; the id of the request.</summary>
        Public Function SendFoliosRequest(ByVal SerieInfo As CLS_SerieInfo) As Integer
            Return Ask(Function(s) s.SendFoliosRequest(SerieInfo.Rfc, SerieInfo.Serie, SerieInfo.FirstFolio, SerieInfo.LastFolio))
        End Function

        ''' <summary>Updates the series and folios from those registered in the SAT, as the licence server hands them on.</summary>
        Public Function DownloadFoliosFromSAT() As Boolean
            Return Ask(Function(s) s.DownloadFoliosFromSAT())
        End Function

        ''' <summary>Checks a folio range with the SAT's approved folios through the licence server: empty when valid, else why not.</summary>
        Public Function FoliosAreValidForSAT(ByVal Rfc As String, ByVal ApprovalNumber As Integer, ByVal ApprovalYear As Integer, ByVal Serie As String, ByVal FirstFolio As Long) As String
            Try
                Return Ask(Function(s) s.FoliosAreValidForSAT(Rfc, ApprovalNumber, ApprovalYear, Serie, FirstFolio))
            Catch ex As Web.Services.Protocols.SoapException
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
