Namespace DataLayer

    ''' <summary>
    ''' Las sentencias de los reportes básicos de Facturak (CLS_BasicReportsBAL) y los procedimientos que ejecutan. Los
    ''' comprobantes emitidos están en un libro por mes (eFact_Cfds&lt;año&gt;&lt;mes&gt;): cada sentencia une los libros
    ''' activos al crearse, de modo que cambia, y el reporte se vuelve a guardar, cuando se abre un libro nuevo.
    ''' </summary>
    Public Class CLS_BasicReportsDAO

        Private Const ColumnasComprobante As String = "NUM_DOC, FolioSeries, FolioNumber, UUID, InvoiceDate, ReceptorRFC, ReceptorName, SubTotal, IVA, Total, Moneda, IsCancelled"

        Private Shared ReadOnly Property Connection As String
            Get
                Return LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
            End Get
        End Property

        ''' <summary>Los comprobantes de todos los libros activos (ninguno cuando no hay libros) como una tabla derivada C.</summary>
        Private Shared Function Comprobantes() As String
            Dim tablas = CfdiTables(Connection)
            Dim union As String = If(tablas.Count = 0,
                String.Format("SELECT {0} FROM dbconf_bloq WHERE 1 = 0", String.Join(", ", ColumnasComprobante.Split(","c).Select(Function(c) "NULL AS " & c.Trim()))),
                String.Join(" UNION ALL ", tablas.Select(Function(t) String.Format("SELECT {0} FROM {1} WHERE NUM_DOC > 0", ColumnasComprobante, t))))
            Return String.Format("({0}) C", union)
        End Function

        ''' <summary>Consecutivo de facturas: los folios de cada serie emitidos entre las fechas, con su estado.</summary>
        Public Shared Function GetBasicReportInvoicesConsecutiveScript() As String
            Return "SELECT C.FolioSeries, C.FolioNumber, C.InvoiceDate, C.UUID, C.ReceptorRFC, C.ReceptorName, C.Total, " &
                   "CASE WHEN C.IsCancelled = 1 THEN 'CANCELADA' ELSE 'ACTIVA' END AS Estatus FROM " & Comprobantes() &
                   " WHERE C.InvoiceDate >= @FECHAINICIAL AND C.InvoiceDate <= @FECHAFINAL ORDER BY C.FolioSeries, C.InvoiceDate, C.NUM_DOC"
        End Function

        ''' <summary>Las facturas generadas entre las fechas.</summary>
        Public Shared Function GetBasicReportScript() As String
            Return "SELECT C.* FROM " & Comprobantes() & " WHERE C.InvoiceDate >= @PINITIALDATE AND C.InvoiceDate <= @PFINALDATE ORDER BY C.InvoiceDate, C.NUM_DOC"
        End Function

        ''' <summary>Las facturas de un cliente (RFC) entre las fechas.</summary>
        Public Shared Function GetBasicReportByClientScript() As String
            Return "SELECT C.* FROM " & Comprobantes() & " WHERE C.InvoiceDate >= @PINITIALDATE AND C.InvoiceDate <= @PFINALDATE AND C.ReceptorRFC = @PRFCCLIENTE ORDER BY C.InvoiceDate, C.NUM_DOC"
        End Function

        ''' <summary>Los clientes de mayor facturación activa entre las fechas: número de facturas y totales, de mayor a menor.</summary>
        Public Shared Function GetBasicReportByClienteMayorScript() As String
            Return "SELECT C.ReceptorRFC, MAX(C.ReceptorName) AS ReceptorName, COUNT(*) AS Facturas, SUM(C.SubTotal) AS SubTotal, SUM(C.IVA) AS IVA, SUM(C.Total) AS Total FROM " &
                   Comprobantes() & " WHERE C.InvoiceDate >= @PINITIALDATE AND C.InvoiceDate <= @PFINALDATE AND ISNULL(C.IsCancelled, 0) = 0 GROUP BY C.ReceptorRFC ORDER BY SUM(C.Total) DESC"
        End Function

        ''' <summary>Las facturas activas (no canceladas) entre las fechas, fuente de los cubos.</summary>
        Public Shared Function GetBasicReportCFDsActvs() As String
            Return "SELECT C.* FROM " & Comprobantes() & " WHERE C.InvoiceDate >= @PINITIALDATE AND C.InvoiceDate <= @PFINALDATE AND ISNULL(C.IsCancelled, 0) = 0 ORDER BY C.InvoiceDate, C.NUM_DOC"
        End Function

        ''' <summary>
        ''' Los productos facturados a un cliente entre las fechas: los renglones de la operación (libro OperationBookId,
        ''' documento OperationId) de cada comprobante activo.
        ''' </summary>
        Public Shared Function GetBasicReportProdByClientScript() As String
            Dim selects As New List(Of String)
            For Each tabla In CfdiTables(Connection)
                For Each libro As DataRow In QueryTable(Connection, String.Format("SELECT DISTINCT m.CVE_BLOQ, m.TAB_DET FROM {0} c INNER JOIN dbmaestra m ON m.CVE_BLOQ = c.OperationBookId WHERE c.NUM_DOC > 0", tabla)).Rows
                    selects.Add(String.Format("SELECT C.ReceptorRFC, C.ReceptorName, C.FolioSeries, C.FolioNumber, C.InvoiceDate, D.Codigo, D.Descripcion, D.Importe " &
                                              "FROM {0} C INNER JOIN {1} D ON D.NUM_DOC = C.OperationId WHERE C.NUM_DOC > 0 AND C.OperationBookId = {2} AND ISNULL(C.IsCancelled, 0) = 0 " &
                                              "AND C.InvoiceDate >= @FECHA_I AND C.InvoiceDate <= @FECHA_F AND C.ReceptorRFC = @RFC", tabla, libro("TAB_DET").ToString().Trim(), CInt(libro("CVE_BLOQ"))))
                Next
            Next
            If selects.Count = 0 Then Return "SELECT NULL AS ReceptorRFC, NULL AS ReceptorName, NULL AS FolioSeries, NULL AS FolioNumber, NULL AS InvoiceDate, NULL AS Codigo, NULL AS Descripcion, NULL AS Importe FROM dbconf_bloq WHERE 1 = 0"
            Return String.Join(" UNION ALL ", selects)
        End Function

        Private Shared Function ExisteProcedimiento(ByVal Nombre As String) As Boolean
            Return CInt(Scalar(Connection, "SELECT COUNT(*) FROM sysobjects WHERE name = @p0 AND xtype = 'P'", Nombre)) > 0
        End Function

        ''' <summary>Crea SP_Fctrk_GetResultFile (acuse de validación de un comprobante recibido) cuando no existe.</summary>
        Public Shared Sub VerifiySPGetResultFile()
            If ExisteProcedimiento("SP_Fctrk_GetResultFile") Then Return
            Execute(Connection, String.Format("CREATE PROCEDURE SP_Fctrk_GetResultFile @RFCEMISOR NVARCHAR(13), @UUID NVARCHAR(50), @CERTIFICADO NVARCHAR(50), @SUBTOTAL FLOAT, @IVA FLOAT AS " &
                                              "SELECT R.*, CASE WHEN R.NUM_DOC IS NULL THEN 'NO ENCONTRADO' WHEN R.SubTotal = @SUBTOTAL AND R.IVA = @IVA THEN 'VALIDO' ELSE 'DIFERENCIAS' END AS Resultado " &
                                              "FROM {0} R WHERE R.NUM_DOC > 0 AND R.EmisorRFC = @RFCEMISOR AND R.UUID = @UUID AND (@CERTIFICADO = '' OR R.CertificateSerialNumber = @CERTIFICADO)",
                                              HeaderTableName(Connection, "eFact_ReceivedCFD")))
        End Sub

        ''' <summary>Crea SP_Fctrk_GetImportResult (acuse de los comprobantes recibidos importados) cuando no existe.</summary>
        Public Shared Sub VerifiySPGetImportResult()
            If ExisteProcedimiento("SP_Fctrk_GetImportResult") Then Return
            Execute(Connection, String.Format("CREATE PROCEDURE SP_Fctrk_GetImportResult @RFCEMISOR NVARCHAR(13), @UUID NVARCHAR(50) AS " &
                                              "SELECT R.* FROM {0} R WHERE R.NUM_DOC > 0 AND R.EmisorRFC = @RFCEMISOR AND (@UUID = '' OR R.UUID = @UUID)",
                                              HeaderTableName(Connection, "eFact_ReceivedCFD")))
        End Sub

        ''' <summary>Si existe SP_Fctrk_GetCFDI, que la empresa puede haber modificado.</summary>
        Public Function VerifyGetCFDIProcedure() As Boolean
            Return ExisteProcedimiento("SP_Fctrk_GetCFDI")
        End Function

        ''' <summary>Si existe SP_Fctrk_GetCFDIRecibido, que la empresa puede haber modificado.</summary>
        Public Function VerifyGetCFDIRecibidoProcedure() As Boolean
            Return ExisteProcedimiento("SP_Fctrk_GetCFDIRecibido")
        End Function

    End Class

End Namespace
