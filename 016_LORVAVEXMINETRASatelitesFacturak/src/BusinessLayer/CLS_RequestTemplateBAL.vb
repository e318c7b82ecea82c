Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace EntityObjects

    ''' <summary>
    ''' Una solicitud de plantilla (layout) al servicio de Facturak: tipo (1 uso, 2 receptor), régimen (1 el tipo de comprobante,
    ''' 2 la plantilla de impresión que recibe el layout), el Id de ese tipo o plantilla (Date_DSC) y el estatus que da el servicio.
    ''' </summary>
    Public Class CLS_RequestTemplateInfo
        Public Property Id_RequestTemplate As Integer
        Public Property Selected As Boolean
        Public Property TRec As Integer
        Public Property Regimen As Integer
        Public Property Date_DSC As Integer
        Public Property estatus As Integer
    End Class

End Namespace

Namespace BusinessLayer

    ''' <summary>Las solicitudes de plantillas (libro eFact_RequestTemplate).</summary>
    Public Class CLS_RequestTemplateBAL

        Public Const BookName As String = "eFact_RequestTemplate"

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>Las solicitudes, con las columnas de la pantalla (Id_RequestTemplate es su NUM_DOC); Selected y estatus empiezan en falso y 0.</summary>
        Public Function GetRequestTable() As DataTable
            Dim result As New DataTable(BookName)
            For Each p In GetType(EntityObjects.CLS_RequestTemplateInfo).GetProperties()
                result.Columns.Add(p.Name, p.PropertyType)
            Next
            Dim table As String = HeaderTableName(ConnectionString, BookName)
            If String.IsNullOrEmpty(table) Then Return result
            For Each row As DataRow In QueryTable(ConnectionString, String.Format("select NUM_DOC, TRec, Regimen, Date_DSC from {0} where NUM_DOC > 0 order by NUM_DOC", table)).Rows
                result.Rows.Add(row("NUM_DOC"), False, CInt(Val(row("TRec").ToString())), CInt(Val(row("Regimen").ToString())), CInt(Val(row("Date_DSC").ToString())), 0)
            Next
            Return result
        End Function

    End Class

End Namespace
