Imports LORVAVEX.PROCNASA.DataAccess

Partial Public Class CLS_ComprobanteDAO
    Inherits CLS_BaseDataObject


    ''' <summary>
    ''' Returns the Descripcion column of the first header-table row whose Clave column equals
    ''' FiltroValor, or an empty string when no row matches.
    ''' </summary>
    Public Function ReplaceByDescripcion(ByVal BookName As String, ByVal Clave As String, ByVal Descripcion As String, ByVal FiltroValor As String) As String
        Dim Maestra As CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
        Dim Query As String
        Dim Dt1 As DataTable

        Maestra = New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}
        Dim TableH As String = " "

        TableH = Maestra.GetHeaderTableName(BookName)
        ' Only rows with num_doc above zero count; FiltroValor has its single quotes doubled, so
        ' O'Brien becomes 'O''Brien', and Nothing becomes ''.
        Query = String.Format("select {2} from {0} where num_doc>0 and {1} = '{3}';", TableH, Clave, Descripcion, If(FiltroValor, "").Replace("'", "''"))
        Dt1 = SqlHelper.ExecuteDatatable(Query, ConnectionString)
        If Not Dt1 Is Nothing AndAlso Dt1.Rows.Count > 0 Then
            ' With several matches, the row the query returns first wins.
            Return Dt1.Rows(0)(Descripcion).ToString
        Else
            Return ""
        End If
    End Function

End Class
