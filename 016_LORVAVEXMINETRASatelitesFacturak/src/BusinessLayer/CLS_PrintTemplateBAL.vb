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

        ''' <summary>
        ''' El nombre del archivo del reporte publicado (adjunto FE05 del formato) que queda en el directorio temporal; vacío
        ''' cuando el formato no tiene reporte adjunto.
        ''' </summary>
        Public Function LookForRPTPublished(ByVal PrintTemplateInfo As CLS_PrintTemplateInfo) As String
            Dim attach As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_FileAttach() With {.ConnectionString = ConnectionString}
            Dim info As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo = attach.GetFileAttach("FE05", PrintTemplateInfo.Id, False)
            If info Is Nothing OrElse String.IsNullOrEmpty(info.FileName) Then Return String.Empty
            IO.Directory.CreateDirectory(gSystemConfig.TempDirectory)
            Dim location As String = IO.Path.Combine(gSystemConfig.TempDirectory, info.FileName)
            If Not IO.File.Exists(location) OrElse (info.FileSize > 0 AndAlso New IO.FileInfo(location).Length <> info.FileSize) Then
                LORVAVEX.PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(location, attach.GetFileData(info.Id))
            End If
            Return info.FileName
        End Function

        ''' <summary>Guarda en el formato su reporte, con su nombre y tipo (agrega al libro la columna del reporte cuando le falta).</summary>
        Public Function SaveReportLayout(ByVal PrintTemplateInfo As CLS_PrintTemplateInfo, ByVal Report As String) As Integer
            PrintTemplateInfo.Report = Report
            Dim table As String = m_Book.TableName()
            If String.IsNullOrEmpty(table) Then Return 0
            If Not QueryTable(ConnectionString, String.Format("select * from {0} where 1 = 0", table)).Columns.Contains("Report") Then
                Execute(ConnectionString, String.Format("alter table {0} add Report nvarchar(max) null", table))
            End If
            Return Execute(ConnectionString, String.Format("update {0} set Report = @p0, ReportName = @p1, ReportType = @p2 where NUM_DOC = @p3", table), Report, PrintTemplateInfo.ReportName, PrintTemplateInfo.ReportType, PrintTemplateInfo.Id)
        End Function

    End Class

End Namespace
