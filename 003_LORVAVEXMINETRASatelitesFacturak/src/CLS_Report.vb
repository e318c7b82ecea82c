' The report runner of the eBook screens (LORVAVEX.MINETRA.WinForms.eBook), built with Facturak's screens, which
' reference the report engine.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Namespace Global.LORVAVEX.MINETRA.WinForms.eBook

    ''' <summary>
    ''' Runs the system's reports (dbCONF_REPORTES): their layout file, the answers to their questions as parameters and,
    ''' when the report has an SQL statement, its rows.
    ''' </summary>
    Public Class CLS_Report

        ''' <summary>The report of the layout file, each entry of Parameters set as the parameter of its name.</summary>
        Public Shared Function LoadRPT(ByVal FileName As String, ByVal Parameters As Hashtable, Optional ByVal ConnectionString As String = Nothing) As ReportDocument
            Dim Report As New ReportDocument
            Report.Load(FileName)
            If Parameters IsNot Nothing Then
                For Each Entry As DictionaryEntry In Parameters
                    Report.SetParameterValue(CStr(Entry.Key), Entry.Value)
                Next
            End If
            Return Report
        End Function

        ''' <summary>Runs the report ReportId with the answers of its questions, in order, and shows it.</summary>
        Public Sub PerformReport(ByVal ReportId As Integer, ByVal Parameters As ArrayList, ByVal Copies As Integer)
            Dim FileName As String = Path.Combine(Path.GetTempPath(), String.Format("Reporte_{0}_{1:yyyyMMddHHmmss}.pdf", ReportId, Date.Now))
            Export(New CLS_ReportBAL().GetReport(ReportId), Parameters, FileName)
            Process.Start(FileName)
        End Sub

        ''' <summary>Runs the report of that name with the answers of its questions, in order, into the PDF file FileName.</summary>
        Public Sub ExportReportToPDF(ByVal ReportName As String, ByVal Parameters As ArrayList, ByVal FileName As String)
            Export(New CLS_ReportBAL().GetReport(ReportName), Parameters, FileName)
        End Sub

        Private Shared Sub Export(ByVal Info As CLS_ReportInfo, ByVal Parameters As ArrayList, ByVal FileName As String)
            If Info Is Nothing Then Throw New ArgumentException("El reporte no existe.")
            Dim BAL As New CLS_ReportBAL
            Dim Layout As String = BAL.GetRPTFilePath(Path.Combine(Path.GetTempPath(), "Reportes"), Info.Id)
            If String.IsNullOrEmpty(Layout) Then Throw New FileNotFoundException(String.Format("El reporte {0} no tiene formato.", Info.Name))
            Dim Answers As New Hashtable
            Dim Questions As List(Of CLS_ReportQuestionInfo) = BAL.GetQuestions(Info.Id)
            For Index As Integer = 0 To If(Parameters Is Nothing, 0, Parameters.Count) - 1
                Answers(If(Index < Questions.Count, Questions(Index).FilterName, "@p" & Index)) = Parameters(Index)
            Next
            Using Report As ReportDocument = LoadRPT(Layout, Answers)
                If Not String.IsNullOrEmpty(Info.SQLStatement) Then
                    Dim Values As New Hashtable
                    For Index As Integer = 0 To If(Parameters Is Nothing, 0, Parameters.Count) - 1
                        Values("@p" & Index) = Parameters(Index)
                    Next
                    Report.SetDataSource(New CLS_BaseDataObject With {.ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}.ExecuteDatatable(Info.SQLStatement, Values))
                End If
                Report.ExportToDisk(ExportFormatType.PortableDocFormat, FileName)
            End Using
        End Sub

    End Class

End Namespace
