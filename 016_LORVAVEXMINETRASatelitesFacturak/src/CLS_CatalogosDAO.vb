Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Public Class CLS_CatalogosDAO
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Book names that CLS_MAESTRA.GetHeaderTableName resolves to the physical catalog tables read
    ''' below.
    ''' </summary>
    Public Const m_BookNamePrefixFormaPago As String = "eFact_FormaPago"
    Public Const m_BookNamePrefixMetodoPago As String = "eFact_MetodoPago"

    Sub New()

    End Sub

    ''' <summary>
    ''' Returns every row with num_doc &gt; 0 from the eFact_FormaPago book's table. The query runs
    ''' through the inherited ExecuteDatatable, not through SqlHelper with this object's connection
    ''' string.
    ''' </summary>
    Public Function GetFormasPagoTable() As DataTable
        Try
            Dim CMD_String As String
            Dim dt As DataTable

            Dim brl As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            Dim TableOfDocumentos As String
            TableOfDocumentos = brl.GetHeaderTableName(m_BookNamePrefixFormaPago)

            CMD_String = String.Format("select * from {0} where (num_doc>0)", TableOfDocumentos)
            dt = ExecuteDatatable(CMD_String, Nothing, Nothing)
            Return dt
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as GetFormasPagoTable against the eFact_MetodoPago book. Exceptions
    ''' are rethrown with Throw (ex), so they reach the caller with their type and message
    ''' unchanged.
    ''' </summary>
    Public Function GetMetodosPagoTable() As DataTable
        Try
            Dim CMD_String As String
            Dim dt As DataTable

            Dim brl As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            Dim TableOfDocumentos As String
            TableOfDocumentos = brl.GetHeaderTableName(m_BookNamePrefixMetodoPago)

            CMD_String = String.Format("select * from {0} where (num_doc>0)", TableOfDocumentos)
            dt = ExecuteDatatable(CMD_String, Nothing, Nothing)
            Return dt
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

End Class
