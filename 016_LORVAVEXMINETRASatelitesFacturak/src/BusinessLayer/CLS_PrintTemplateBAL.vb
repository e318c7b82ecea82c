Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>Formatos de impresión (libro eFactPrintTemplates: descripción, nombre y tipo del reporte).</summary>
    Partial Public Class CLS_PrintTemplateBAL

        Public Const BookName As String = "eFactPrintTemplates"

        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_PrintTemplateInfo)(BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>El formato con ese Id; Nothing si no existe.</summary>
        Public Function GetPrintTemplate(ByVal Id As Integer) As CLS_PrintTemplateInfo
            Return m_Book.GetAll("NUM_DOC = @p0", Id).FirstOrDefault()
        End Function

    End Class

End Namespace
