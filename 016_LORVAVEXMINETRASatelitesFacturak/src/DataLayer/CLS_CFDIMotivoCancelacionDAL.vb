Namespace DataLayer

    ''' <summary>Los motivos de cancelación del SAT de CLS_CFDIMotivoCancelacionBAL, con la clave en Id y la descripción en Title.</summary>
    Public Class CLS_CFDIMotivoCancelacionDAL

        Public Function GetSimpleHelpTable() As DataTable
            Dim table As DataTable = New Business.CLS_CFDIMotivoCancelacionBAL().GetSimpleHelpTable()
            table.Columns("Clave").ColumnName = "Id"
            table.Columns("Descripcion").ColumnName = "Title"
            Return table
        End Function

    End Class

End Namespace
