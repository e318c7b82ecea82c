Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Graba el registro de gComprobanteENC en la base de Guardata de la unidad de trabajo dada (o en la de ConnectionString)
        ''' y crea el libro la primera vez; devuelve su Id.
        ''' </summary>
        Public Function Save(ByVal Info As Entity.CLS_gComprobanteInfo, ByVal Access As Object) As Integer
            Dim connection As String = If(TypeOf Access Is LORVAVEX.PROCNASA.DataAccess.CLS_SqlCommandWithTransaction, CType(Access, LORVAVEX.PROCNASA.DataAccess.CLS_SqlCommandWithTransaction).ConnectionString, ConnectionString)
            Info.Id = New CLS_EntityBook(Of Entity.CLS_gComprobanteInfo)("gComprobanteENC") With {.ConnectionString = connection}.SaveCreatingBook(Info, Info.Id, "Comprobantes de Guardata", "Informacion")
            Return Info.Id
        End Function

        ''' <summary>Los UUID (columna UUID) de los comprobantes emitidos cancelados, de todos los libros de comprobantes.</summary>
        Public Function GetAllUUIDCancelled() As DataTable
            Dim result As New DataTable
            result.Columns.Add("UUID", GetType(String))
            For Each table As String In CfdiTables(ConnectionString)
                For Each row As DataRow In QueryTable(ConnectionString, String.Format("select UUID from {0} where NUM_DOC > 0 and IsCancelled = 1 and isnull(UUID, '') <> ''", table)).Rows
                    result.Rows.Add(row("UUID").ToString())
                Next
            Next
            Return result
        End Function

        ''' <summary>Regresa al estado de pago inicial (EstadoPagado 0) el comprobante de ese número de documento.</summary>
        Public Function SetEstatusIni(ByVal ComprobanteId As Integer) As Integer
            Dim count As Integer = 0
            For Each table As String In CfdiTables(ConnectionString)
                count += Execute(ConnectionString, String.Format("update {0} set EstadoPagado = 0 where NUM_DOC = @p0", table), ComprobanteId)
            Next
            Return count
        End Function

    End Class

End Namespace
