Imports System.Collections.Specialized
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms

''' <summary>
''' The start of ValidaNET: ValidaNET &lt;user&gt; &lt;password&gt; &lt;code&gt; [extra…]. The code is that of a
''' [CODE] caption of MainForm, or the name of a MOD_General routine that has none; with no code, MainForm (which
''' signs the user in itself).
''' </summary>
Public Module ValidaNETStart

    ''' <summary>
    ''' The product and version that MainForm shows in its status bar.
    ''' </summary>
    Public ReadOnly Property SateliteProductName As String = "ValidaNET"
    Public ReadOnly Property SateliteProductVersion As String = My.Application.Info.Version.ToString()

    ''' <summary>
    ''' Loads the configuration, signs in the user of the command line (a wrong one ends the start before MainForm,
    ''' whose sign-in on opening is then this user's) and, when a code is given, runs the code's job; True when MainForm is to open.
    ''' </summary>
    Public Function Start(ByVal e As ApplicationServices.StartupEventArgs) As Boolean
        [GLOBAL].CONFIG.Read()
        Dim Code As String = If(e.CommandLine.Count > 2, e.CommandLine(2).Trim(), String.Empty)
        Dim Usuario As New CLS_USUARIO With {.Login = If(e.CommandLine.Count > 0, e.CommandLine(0).Trim(), String.Empty), .Password = If(e.CommandLine.Count > 1, e.CommandLine(1).Trim(), String.Empty)}
        If Usuario.Login = "" AndAlso Code = "" Then Return True
        If Not login_(Usuario) Then
            If String.IsNullOrEmpty(Usuario.Login) Then Return False
            Throw New Exception("Usuario o contraseña incorrectos.")
        End If
        If Code = "" Then Return True
        RunOption(Code, e)
        Return False
    End Function

    ''' <summary>
    ''' Runs the job of the code, with the arguments after it as its option parameters.
    ''' </summary>
    Public Sub RunOption(ByVal Code As String, ByVal e As ApplicationServices.StartupEventArgs)
        Dim OptionParameters As New StringCollection()
        For i As Integer = 3 To e.CommandLine.Count - 1
            OptionParameters.Add(e.CommandLine(i))
        Next
        Dim Parameter = Function(Index As Integer) If(OptionParameters.Count > Index, OptionParameters(Index), String.Empty)
        Select Case Code
            Case "A" : PerformMenuFacturasRecibidasClick(Nothing)
            Case "CEA" : PerformReceivedInvoices(Nothing, "14")
            Case "CEA2" : PerformReceivedInvoices2(Nothing)
            Case "63" : Call New xFEC630010().ShowDialog()
            Case "63.12" : Call New xFEC630012().ShowDialog()
            Case "xFEC610013" : Call New xFEC610013() With {.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibidos}.ShowDialog()
            Case "61", "CDA" : PerformImportCfd(Nothing)
            Case "AAK" : PerformMenuGeneralConfigClick(Nothing)
            Case "AAK1" : PerformMenuGeneralvALIDANETConfigClick(Nothing)
            Case "ACI" : performAsistenteValidanet(Nothing)
            Case "AAL" : Call New xFEC790010().ShowDialog()
            Case "AAJ", "RI", "70" : PerformReglasDeImpresionClick(Nothing)
            Case "AAJ2" : PerformReordenarReglasDeImpresionClick(Nothing)
            Case "FI", "71" : Call New xFEC830010().PerformFormatosDeImpresion(Nothing)
            Case "BBA" : PerformMenuProveedoresClick()
            Case "DCV", "C" : ExecuteValidaNETChk()
            Case "82" : Call New xFEC820010().ShowDialog()
            Case "82.01" : Call New xFEC820110() With {.SourceDataFrom = xFEC820110.TypeSource.MONI}.ShowDialog()
            Case "82.04" : Call New xFEC820210() With {.SourceDataFrom = xFEC820210.TypeSource.ValidaNET}.ShowDialog()
            Case "DJ" : PerformParamValidaNET("DJ")
            Case "PerformMenuCompaniaClick" : PerformMenuCompaniaClick(e)
            Case "PerformValidaContraSATClick" : PerformValidaContraSATClick(e)
            Case "PerformMenuCorreoTemplateClick" : PerformMenuCorreoTemplateClick(Nothing, e)
            Case "perfromMailTemplateRulers" : perfromMailTemplateRulers()
            Case "PerformMenuFormatoImpresionClick" : PerformMenuFormatoImpresionClick(Nothing)
            Case "PerformConfigReceivedInvoices" : PerformConfigReceivedInvoices(Nothing)
            Case "ShowPagosRecibidos" : ShowPagosRecibidos()
            Case "PerformPreviewDataFactRecibidas" : PerformPreviewDataFactRecibidas(Parameter(0))
            Case "VerXMLFact" : VerXMLFact(Parameter(0))
            Case "VisualizarRECPAG" : VisualizarRECPAG(Parameter(0))
            Case "ExportLinealRECPAG" : ExportLinealRECPAG(Parameter(0))
            Case "VisualizarXMLPagosREC" : VisualizarXMLPagosREC(Parameter(0))
            Case "ExportarXMLRECPAG" : ExportarXMLRECPAG(Parameter(0))
            Case "ExportarPDFRECPAG" : ExportarPDFRECPAG(Parameter(0))
            Case "Import2GuartadaRECPAG" : Import2GuartadaRECPAG(Parameter(0))
            Case "PerformDownloadCertificates" : PerformDownloadCertificates()
            Case "PerformBitacoraCFDI" : PerformBitacoraCFDI()
            Case "PerformSuppliersImport" : PerformSuppliersImport(OptionParameters)
            Case "PerformImportCfdII" : PerformImportCfdII(Nothing, Parameter(0))
            Case "PerformReceiveCFDsClick" : PerformReceiveCFDsClick(Nothing, Parameter(0) = "1", Parameter(1))
            Case "PerformImportCfd2" : PerformImportCfd2(Nothing, CLS_ComprobanteInfo.eCFDDirection.Recibidos, Parameter(0) = "1", If(IsNumeric(Parameter(1)), CInt(Parameter(1)), 1))
            Case "PerformNotifyPendingCFD" : PerformNotifyPendingCFD()
            Case "PerformSendReceivedReports" : PerformSendReceivedReports(OptionParameters, CType(Val(Parameter(1)), Facturak.DataLayer.CLS_ReceivedComprobanteDAO.TipoReporteRecibidos))
            Case "ChangeConfig99Connection" : ChangeConfig99Connection(CInt(Val(Parameter(0))))
            Case Else : Throw New Exception(String.Format("La opción {0} no existe en ValidaNET.", Code))
        End Select
    End Sub

End Module
