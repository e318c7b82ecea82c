Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace LORVAVEX.MINETRA.WinForms.eBook

    ''' <summary>
    ''' Runs the subsets (chains of processes) of the books. A process is a stored procedure of the
    ''' system database; its Parameters ("@Name=value;…") and, for a document, @NUM_DOC are passed to it.
    ''' </summary>
    Public Class CLS_eBookElement

        ''' <summary>
        ''' Runs the processes of the subset in their order, for the document NumDoc (0: none), and
        ''' shows the rows of the last one that returns rows when ShowResult is set. Returns those rows.
        ''' </summary>
        Public Function ExecuteSubSet(ByVal SubsetId As Integer, ByVal NumDoc As Integer, ByVal ShowResult As Boolean) As DataTable
            Dim Result As DataTable = RunSubSet(SubsetId, NumDoc)
            If ShowResult AndAlso Result IsNot Nothing Then
                Using Screen As New Forms.xEBC560013(SubsetId, Result)
                    Screen.ShowDialog()
                End Using
            End If
            Return Result
        End Function

        ''' <summary>The rows of the last process of the subset that returns rows (Nothing when none does).</summary>
        Friend Shared Function RunSubSet(ByVal SubsetId As Integer, ByVal NumDoc As Integer) As DataTable
            Dim Result As DataTable = Nothing
            For Each Process As CLS_SubsetProcessInfo In New CLS_SubSet().GetSubsetProcessList(SubsetId)
                Dim Rows As DataTable = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(Process.Process.Trim(), ProcessParameters(Process, NumDoc), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
                If Rows IsNot Nothing AndAlso Rows.Columns.Count > 0 Then Result = Rows
            Next
            Return Result
        End Function

        Private Shared Function ProcessParameters(ByVal Process As CLS_SubsetProcessInfo, ByVal NumDoc As Integer) As Hashtable
            Dim Parameters As New Hashtable()
            For Each Pair As String In If(Process.Parameters, String.Empty).Split(";"c)
                Dim Separator As Integer = Pair.IndexOf("="c)
                If Separator > 0 Then Parameters(Pair.Substring(0, Separator).Trim()) = Pair.Substring(Separator + 1).Trim()
            Next
            If NumDoc > 0 Then Parameters("@NUM_DOC") = NumDoc
            Return Parameters
        End Function

    End Class

End Namespace
