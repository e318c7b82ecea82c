Namespace LORVAVEX.PROCNASA.BusinessLayer

    ''' <summary>
    ''' Reading of XML documents.
    ''' </summary>
    Public Class CLS_Xml

        ''' <summary>
        ''' The text of the XML file (in the encoding that its declaration names), or an empty string with the reason
        ''' in ErrorMessage when it can't be read as XML.
        ''' </summary>
        Public Shared Function GetXMLString(ByVal FileName As String, ByRef ErrorMessage As String) As String
            Try
                Dim Document As New System.Xml.XmlDocument()
                Document.Load(FileName)
                ErrorMessage = String.Empty
                Return Document.OuterXml
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return String.Empty
            End Try
        End Function

    End Class

End Namespace
