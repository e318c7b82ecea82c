Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace BusinessLayer

    Partial Public Class CLS_FacturasCancelacion_BAL

        ''' <summary>Procedimiento que lista las solicitudes de cancelación que aún esperan respuesta.</summary>
        Public Const StoredProcedureCancelacionesPendientes As String = "usp_CancelacionesPendientes"
        ''' <summary>Reporte del sistema que corre ese procedimiento.</summary>
        Public Const ReportCancelacionesPendientes As String = "Cancelaciones Pendientes"

        ''' <summary>
        ''' Crea (o rehace) el procedimiento de las solicitudes pendientes sobre la tabla del libro eFactCancelacion:
        ''' las de estatus que no es final (Finales).
        ''' </summary>
        Public Sub CreateStoredProcedureCancelacionesPendientes()
            Dim connection As String = If(String.IsNullOrEmpty(ConnectionString), LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            Dim table As String = CLS_CoreSql.HeaderTableName(connection, BookName)
            Dim finalStatus As String = String.Join(", ", Finales.Select(Function(s) "'" & CInt(s).ToString() & "'"))
            Dim exists As Boolean = CInt(CLS_CoreSql.Scalar(connection, "SELECT COUNT(*) FROM sysobjects WHERE name = @p0 AND xtype = 'P'", StoredProcedureCancelacionesPendientes)) > 0
            CLS_CoreSql.Execute(connection, If(exists, "ALTER", "CREATE") & " PROCEDURE " & StoredProcedureCancelacionesPendientes & " AS" & vbCrLf &
                                "SELECT NUM_DOC AS Id, Tipo, RFCEmisor, RFCReceptor, EmailEmisor, EmailReceptor, UUID, FolioSerie, FolioNumber, TipoComprobante, " &
                                "FechaEmision, Total, EstatusCancelacion, FechaSolicitud FROM " & table &
                                " WHERE NUM_DOC > 0 AND EstatusCancelacion NOT IN (" & finalStatus & ") ORDER BY FechaSolicitud")
        End Sub

        ''' <summary>
        ''' El reporte del sistema "Cancelaciones Pendientes" (dbCONF_REPORTES), que corre el procedimiento; se crea si no existe.
        ''' </summary>
        Public Shared Function GetOrCreateReportCancelacionesPendientes() As CLS_ReportInfo
            Dim reportBAL As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL()
            Dim report As CLS_ReportInfo = reportBAL.GetReport(ReportCancelacionesPendientes)
            If report Is Nothing Then
                report = New CLS_ReportInfo With {.Name = ReportCancelacionesPendientes, .Description = "Solicitudes de cancelación que esperan respuesta",
                                                  .ReportType = CLS_ReportInfo.eReportType.Estadistico, .StoredProcedure = StoredProcedureCancelacionesPendientes,
                                                  .ActualizarPorChk = True}
                report.Id = reportBAL.Save(report, New List(Of CLS_ReportQuestionInfo)())
            End If
            Return report
        End Function

    End Class

End Namespace
