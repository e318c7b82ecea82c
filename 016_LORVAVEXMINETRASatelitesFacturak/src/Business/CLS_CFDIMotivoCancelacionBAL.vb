Namespace Business

    ''' <summary>El catálogo de motivos de cancelación de CFDI del SAT (c_MotivoCancelacion).</summary>
    Public Class CLS_CFDIMotivoCancelacionBAL

        ''' <summary>Los motivos, con sus columnas Clave y Descripcion, para la ayuda de la pantalla de cancelación.</summary>
        Public Function GetSimpleHelpTable() As DataTable
            Dim Table As New DataTable("MotivosCancelacion")
            Table.Columns.Add("Clave")
            Table.Columns.Add("Descripcion")
            For Each Motivo In {({"01", "Comprobante emitido con errores con relación"}), ({"02", "Comprobante emitido con errores sin relación"}),
                                ({"03", "No se llevó a cabo la operación"}), ({"04", "Operación nominativa relacionada en una factura global"})}
                Table.Rows.Add(Motivo(0), Motivo(1))
            Next
            Return Table
        End Function

    End Class

End Namespace
