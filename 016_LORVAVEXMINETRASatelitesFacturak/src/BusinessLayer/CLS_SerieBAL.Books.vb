Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    Partial Public Class CLS_SerieBAL

        ''' <summary>Estructura del libro de series (efact_Folios).</summary>
        Public Function GetSeriesBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            ' CLS_EntityBook is typed by CLS_SerieRow and bound to the book name from
            ' CLS_SerieDAO. The structure it yields for AssemblyName carries the caption "Series y
            ' control de folios".
            Return New CLS_EntityBook(Of CLS_SerieRow)(CLS_SerieDAO.BookName).GetStructure(AssemblyName, "Series y control de folios")
        End Function

        ''' <summary>Campos del libro de series, con los nombres de sus columnas.</summary>
        Private Class CLS_SerieRow
            ''' <summary>
            ''' Property names must match the column names of the series book, because the structure
            ''' is read from them.
            ''' </summary>
            Public Property Series As String
            Public Property OperationType As Integer
            Public Property RFC As String
            Public Property BookId As Integer
            Public Property Active As Integer
            Public Property ApprovalNumber As Integer
            Public Property ApprovalYear As Integer
            Public Property FirstFolio As Integer
            Public Property LastFolio As Integer
            Public Property NextFolio As Integer
            Public Property SerialKey As String
            Public Property XmlFolios As String
            ''' <summary>
            ''' OmitirFactura, IsRetencion and Active are Integer columns here, although
            ''' CLS_SerieInfo holds them as Boolean. The folio columns are Integer here, while
            ''' CLS_SerieInfo uses Long.
            ''' </summary>
            Public Property OmitirFactura As Integer
            Public Property IsRetencion As Integer
            Public Property TimbraFactura As String
        End Class

    End Class

End Namespace
