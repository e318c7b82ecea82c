' Partial form code that reads the general configuration and user permissions to decide which
' ribbon buttons are enabled or visible, and builds extra grid columns together with matching SQL
' fragments from a configured field list. It also resolves a connection to the Guardata project,
' either from the project list or through the license service, and pushes a voucher there by
' updating an existing record or starting an import or cancellation. Results of that push are left
' in form-level flags for other code to read. A separate function asks the SAT consultation
' service whether a voucher is still current. The configuration and permission routines report
' failures in a message box.
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data.SqlClient
Imports System.Linq
Imports System.ServiceModel
Imports CrystalDecisions.Shared
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL
Imports System.Runtime.InteropServices
Imports LORVAVEX.PROCNASA.Presentation
Imports LORVAVEX.CFDLib
Imports LORVAVEX.CFDLib.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.Eventos
Imports LORVAVEX.MINETRA.CoreFoundation.Cepia.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.ConsultaCFDI
Imports DevExpress.Utils
Imports LORVAVEX.MINETRA.CoreFoundation.Guardata.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Guardata.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation

Partial Public Class xFEC540110
    Inherits eBookGeneralRibbonForm

#Region "Variables"
    ''' <summary>
    ''' Permission object whose integer-indexed entries switch individual buttons on or off in
    ''' LoadPermissionsToScreen.
    ''' </summary>
    Private gPermisoFacturak As CLS_PERMISOS
    ''' <summary>
    ''' SQL select-list fragment that SetgMaestraFieldsOperation appends to, one piece per
    ''' configured field. Appending, not assigning, means a second call repeats every column.
    ''' </summary>
    Private gSql As String
    ''' <summary>
    ''' Companion fragment that selects an empty string under each configured field's alias, so a
    ''' summary query keeps the same column names as gSql.
    ''' </summary>
    Private gSumSql As String
    ''' <summary>
    ''' Set by ActualizaEnGuardata: True when the voucher it handled was treated as cancelled by
    ''' SAT. It is reset to False at the start of each call.
    ''' </summary>
    Private isCancelled As Boolean
    ''' <summary>
    ''' Becomes True only after ActualizaEnGuardata finishes a Guardata update, import or
    ''' cancellation without an exception. It is reset to False at the start of each call.
    ''' </summary>
    Private insertInGuardata As Boolean
    ''' <summary>
    ''' Guardata project id copied from the configuration in InitialSettings; it stays 0 when no
    ''' project is configured.
    ''' </summary>
    Private idProyectoGuardata As Integer
#End Region

#Region "Methods"

#Region "Functions"

    ''' <summary>
    ''' Returns Nothing for any value other than SINF or GUARDATA, for an empty or missing project
    ''' list, when no project matches, or when anything throws. The catch swallows every error.
    ''' </summary>
    Public Function FindProjectSinfGuardata(ByVal Proyecto As String) As String
        Dim cadenaConexion As String = Nothing

        Try
            Dim ListOfProjects = New CLS_Project().DeserializeProjects()

            If ListOfProjects IsNot Nothing Then
                If ListOfProjects.Count > 0 Then
                    ' The two cases return different things. SINF gives only the project's
                    ' database name, while GUARDATA gives a full connection string built from
                    ' server, user, password and database.
                    Select Case Proyecto
                        Case Constans.SINF
                            For Each item As CLS_ProjectInfo In ListOfProjects
                                ' A configured project id of 0 means "not set", so the current
                                ' project's code is used instead. The loop does not stop at a
                                ' match, so if ids repeat, the last match wins.
                                If gGeneralConfig.IdSINFProject = 0 Then
                                    If item.Id = CONFIG.ProjectCode Then
                                        cadenaConexion = item.EbookDatabase
                                    End If
                                Else
                                    If item.Id = gGeneralConfig.IdSINFProject Then
                                        cadenaConexion = item.EbookDatabase
                                    End If
                                End If
                            Next
                        Case Constans.GUARDATA
                            For Each value As CLS_ProjectInfo In ListOfProjects
                                If gGeneralConfig.IdGuardataProject = 0 Then
                                    If value.Id = CONFIG.ProjectCode Then
                                        cadenaConexion = SqlHelper.BuildSQLConnectionString(value.EbookServer, value.EbookUser, value.EbookPassword, value.EbookDatabase)
                                    End If
                                Else
                                    If value.Id = gGeneralConfig.IdGuardataProject Then
                                        cadenaConexion = SqlHelper.BuildSQLConnectionString(value.EbookServer, value.EbookUser, value.EbookPassword, value.EbookDatabase)
                                    End If
                                End If
                            Next
                    End Select
                End If
            End If
        Catch
        End Try

        Return cadenaConexion
    End Function

    ''' <summary>
    ''' Matches the lower-cased input against fixed strings and gives 1 to 12, or 0 for anything
    ''' unmatched. Two strings both map to 2. The input must not be Nothing, because ToLower is
    ''' called on it directly.
    ''' </summary>
    Private Function ObtenerNumero(ByVal valor As String) As Integer
        Dim numero As Integer

        Select Case valor.ToLower()
            Case "<valor1>"
                numero = 1
            Case "<valor2>", "<valor2b>"
                numero = 2
            Case "<valor3>"
                numero = 3
            Case "<valor4>"
                numero = 4
            Case "<valor5>"
                numero = 5
            Case "<valor6>"
                numero = 6
            Case "<valor7>"
                numero = 7
            Case "<valor8>"
                numero = 8
            Case "<valor9>"
                numero = 9
            Case "<valor10>"
                numero = 10
            Case "<valor11>"
                numero = 11
            Case "<valor12>"
                numero = 12
            Case Else
                numero = 0
        End Select

        Return numero
    End Function

#End Region

#Region "Sub's"

#Region "Config"

    ''' <summary>
    ''' Asks the permission layer for the current user's Facturak rights and copies selected entries
    ''' onto buttons. If no rights object comes back, the buttons keep their designer state.
    ''' </summary>
    Private Sub LoadPermissionsToScreen()
        Try
            Dim mPermisosBAL As New CLS_PermissionBAL
            gPermisoFacturak = mPermisosBAL.GetUserPermissionsOverFacturak()
            If Not gPermisoFacturak Is Nothing Then
                'Factura Electrónica
                btnHtmlRecepcionImportacion.Enabled = gPermisoFacturak(10)
                btnCancelarSAT.Enabled = gPermisoFacturak(11)
                btnPDF.Enabled = gPermisoFacturak(15)
                btnExcel.Enabled = gPermisoFacturak(16)
                btnXMLAcuseCancelacion.Enabled = gPermisoFacturak(13)
                btnSerieFolio.Enabled = gPermisoFacturak(14)
                btnActualizarE.Enabled = gPermisoFacturak(17)

                btnOperationSALES.Enabled = gPermisoFacturak(18)
            End If
        Catch ex As System.Exception
            MessageBox.Show(String.Format(Constans.DialogMessage.AccessFail, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Nothing changes unless a configuration with a positive Id is loaded. The final visibility of
    ''' btnDigitalizacionCFD comes from the digitizer flag further down, because both of its
    ''' branches set it after the CFD-version check.
    ''' </summary>
    Private Sub InitialSettings()
        Try
            If Not gGeneralConfig Is Nothing AndAlso gGeneralConfig.Id > 0 Then
                If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Todas Then
                    btnDigitalizacionCFD.Visible = False
                    btnActualizarE.Visible = False
                    btnSerieFolio.Visible = False
                End If

                ' Storing the project id here is what later code sees in idProyectoGuardata.
                ' Without a Guardata project, the create-supplier button is hidden instead.
                If gGeneralConfig.IdGuardataProject > 0 Then
                    idProyectoGuardata = gGeneralConfig.IdGuardataProject
                    btnSuplidoresEnGuardata.Visible = True
                Else
                    btnCrearSuplidor.Visible = False
                End If

                If gGeneralConfig.IsDigitalizadorFacturak Then
                    btnDigitalizacionCFD.Visible = True
                    btnRecepcionImportacion.Visibility = BarItemVisibility.Always
                Else
                    btnDigitalizacionCFD.Visible = False
                    btnRecepcionImportacion.Visibility = BarItemVisibility.Never
                End If

            End If
        Catch ex As System.Exception
            MessageBox.Show(String.Format(Constans.DialogMessage.AccessFail, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Parses the configuration's field list, entries separated by "|", each written as column or
    ''' column&amp;Caption. Each entry extends gSql and gSumSql and adds a grid column with a
    ''' two-decimal format.
    ''' </summary>
    Private Sub SetgMaestraFieldsOperation()
        Try
            FieldOperation = gGeneralConfig.FieldsOperation

            If FieldOperation <> String.Empty Then
                Dim columnsSeparated As String() = FieldOperation.Split("|"c)
                Dim fieldStr As String()
                Dim column As GridColumn
                Dim pivot As Integer

                ' Worked example: with gSql empty, "Total&Importe|Folio" first appends " ,
                ' f.Total AS [Importe]" to gSql and ",'' AS [Importe]" to gSumSql. Folio then
                ' appends " , m. f.Folio " and ",'' AS [Folio]", because gSql is no longer empty.
                For pivot = 0 To columnsSeparated.Count - 1
                    column = New GridColumn
                    fieldStr = columnsSeparated(pivot).Split("&"c)

                    If fieldStr IsNot Nothing Then
                        If fieldStr.Length > 0 Then
                            Dim col As String = String.Empty
                            Dim text As String = String.Empty

                            col = fieldStr(0).Trim
                            If fieldStr.Length > 1 Then
                                text = fieldStr(1).Trim
                            End If

                            ' Entries with a blank column name are skipped, so no SQL and no grid
                            ' column are produced for them.
                            If Not String.IsNullOrEmpty(col) Then
                                If fieldStr.Length > 1 Then
                                    gSql += String.Format(" , {0} f.{1} AS [{2}]", IIf(gSql = String.Empty, String.Empty, "m."), col, text)
                                    gSumSql += String.Format(",'' AS [{0}]", text)
                                Else
                                    gSql += String.Format(" , {0} f.{1} ", IIf(gSql = String.Empty, String.Empty, "m."), col)
                                    gSumSql += String.Format(",'' AS [{0}]", col)
                                End If

                                ' The grid binds to the alias when a caption was given, matching
                                ' the AS [...] name in the SQL. Otherwise it binds to the raw
                                ' column name, and the caption stays empty.
                                column.FieldName = If(String.IsNullOrEmpty(text), col, text)
                                column.Caption = text

                                column.SummaryItem.DisplayFormat = "{0:#.00}"
                                column.DisplayFormat.FormatString = "{0:#.00}"
                                column.DisplayFormat.FormatType = FormatType.Custom
                                Vista1.Columns.Add(column)
                            End If
                        End If
                    End If
                Next
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Hides both file-transfer buttons when GetBook finds no book for the "GEXFD" code; when it is
    ''' found, their visibility is left alone.
    ''' </summary>
    Private Sub validateGestXpressLicense()
        Try
            Dim bookBL As New CLS_Book()
            Dim gestxpress As CLS_BookInfo = bookBL.GetBook("GEXFD")
            If gestxpress Is Nothing Then
                tbbTransferirArchivosComprimidos.Visible = False
                tbbTransferirArchivos.Visible = False
            End If
        Catch ex As System.Exception
            MessageBox.Show(String.Format(Constans.DialogMessage.AccessFail, ex.Message))
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Función que actualiza los comprobantes en Guardata.
    ''' </summary>
    ''' <param name="ComprobanteInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ActualizaEnGuardata(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As Integer
        '************************************************************************
        '        Clave de FunctionReturnType --- Descripción de errores
        '************************************************************************
        ' 0    Operación exitosa
        '************************************************************************

        isCancelled = False
        insertInGuardata = False
        ' Loads the configuration afresh into a local variable for the checks below, while the
        ' fallback lookups read MOD_General.gGeneralConfig explicitly.
        Dim gGeneralConfig As CLS_GeneralConfigInfo = (New CLS_GeneralConfigBAL()).LoadGeneralConfiguracion()

        If gGeneralConfig IsNot Nothing Then
            ' When no Guardata project is configured or automatic sending is off, no branch
            ' returns a value, so the Integer default 0 comes back and both flags stay False.
            If gGeneralConfig.IdGuardataProject > 0 AndAlso gGeneralConfig.IsAutomaticSending2Guardata Then
                Dim item As New CLS_ProjectInfo
                Dim _CadenaConexionGuardata As String = Nothing

                ' The project list is tried first. If it yields no connection string, the license
                ' service is activated, and the project is looked up in the system data and then
                ' in the license service. If both come back empty, the function returns 0 without
                ' touching Guardata.
                _CadenaConexionGuardata = FindProjectSinfGuardata(Constans.GUARDATA)
                If String.IsNullOrWhiteSpace(_CadenaConexionGuardata) Then
                    Dim licenseServiceBAL As New CLS_LicenseServiceProxy()
                    licenseServiceBAL.LicenseServiceActive()
                    item = New CLS_Project().GetProjectFromSys(MOD_General.gGeneralConfig.IdGuardataProject)
                    If item Is Nothing Then
                        item = licenseServiceBAL.GetProject(MOD_General.gGeneralConfig.IdGuardataProject)
                    End If
                    If item Is Nothing Then
                        Return 0
                    End If
                    _CadenaConexionGuardata = SqlHelper.BuildSQLConnectionString(item.EbookServer, item.EbookUser, item.EbookPassword, item.EbookDatabase)
                End If

                Dim CLS_Interface2Guardata As New CLS_Interface2Guardata
                ' Starts at 0 and is returned as is after the import or cancellation calls, which
                ' receive it as an argument.
                Dim FunctionReturnType As Integer = 0

                Try
                    Dim gMaestraBal As New CLS_gMaestraBAL
                    Dim gMaestraInfo As New CLS_gMaestraInfo
                    ' The voucher is matched in Guardata by its UUID. A positive ID means a record
                    ' already exists, and it is updated in place rather than imported again.
                    gMaestraInfo = gMaestraBal.GetEntityObjectsByUUID(ComprobanteInfo.UUID, _CadenaConexionGuardata)
                    If gMaestraInfo IsNot Nothing AndAlso gMaestraInfo.ID > 0 Then
                        ' An existing record is marked cancelled, or cleared and marked validated,
                        ' according to the SAT cancellation flag. It is then saved and logged, and
                        ' the two cases use different log titles.
                        If ComprobanteInfo.isCancelledSAT Then
                            gMaestraInfo.Cancelado = True
                            gMaestraInfo.Informacion = "Factura Cancelada por el proveedor"
                            gMaestraBal.Save(gMaestraInfo, Nothing, Nothing, _CadenaConexionGuardata)
                            CLS_BitacoraBAL.PushBitacora(Constans.BitacoraOperaciones, String.Format("Se actualizaron los datos del comprobante {0}-{1}.", gMaestraInfo.Serie, gMaestraInfo.Folio), String.Empty, 0, "Actualización de datos", gMaestraInfo.Origen, String.Empty)
                            isCancelled = True
                        Else
                            gMaestraInfo.Cancelado = False
                            gMaestraInfo.Informacion = "Validada"
                            gMaestraBal.Save(gMaestraInfo, Nothing, Nothing, _CadenaConexionGuardata)
                            CLS_BitacoraBAL.PushBitacora(Constans.BitacoraOperaciones, String.Format("Se actualizaron los datos del comprobante {0}-{1}.", gMaestraInfo.Serie, gMaestraInfo.Folio), String.Empty, 0, "Comprobante validado", gMaestraInfo.Origen, String.Empty)
                            isCancelled = False
                        End If
                    ElseIf ComprobanteInfo.isCancelledSAT Then
                        CLS_Interface2Guardata.StartCancelacion(ComprobanteInfo.UUID, _CadenaConexionGuardata, WaitForm1DevEx1, "0", FunctionReturnType)
                        isCancelled = True
                    Else
                        CLS_Interface2Guardata.StartImportation(ComprobanteInfo.UUID, _CadenaConexionGuardata, WaitForm1DevEx1, "0", FunctionReturnType)
                        isCancelled = False
                    End If

                    ' This line is reached only if every step above ran without throwing. On an
                    ' exception the message is shown, insertInGuardata stays False, and the
                    ' current FunctionReturnType is still returned.
                    insertInGuardata = True
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
                Return FunctionReturnType
            End If
        End If
    End Function

    ''' <summary>
    ''' Función que verifica si el comprobanteInfo cuenta con la misma cabecera que el comprobanteInfoSat
    ''' </summary>
    ''' <param name="ComprobanteInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EsVigenteAnteSAT(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As Boolean
        Dim code As Boolean = False
        Try
            ' Returns True only when the tax authority answers "VIGENTE". Any other state, an
            ' empty answer or any failed call (swallowed below) all give False.
            Using SAT As New ConsultaCFDI.ConsultaCFDIServiceClient
                ' Query parameters carry the issuer RFC, the receiver RFC, the total and the UUID.
                Dim Query As String = "?re={0}&rr={1}&tt={2}&id={3}"
                ' The total is sent with six decimals, so a Total of 1160.5 becomes "1160.500000".
                ' The issuer RFC passes through ReemplazarParaXML before use, and the UUID is
                ' trimmed.
                Dim decimalValue As Decimal = Convert.ToDecimal(ComprobanteInfo.Total)
                Query = String.Format(Query, ComprobanteInfo.EmisorRFC.ReemplazarParaXML("<buscar>", "<reemplazo>"), ComprobanteInfo.ReceptorRfc, decimalValue.ToString("#0.000000"), ComprobanteInfo.UUID.ToString.Trim)
                'Se consulta con el servicio de SAT
                Dim Acuse As ConsultaCFDI.Acuse = SAT.Consulta(Query)
                'Si hay respuesta
                If Not Acuse Is Nothing Then
                    ' Trimming and upper-casing the answer lets " vigente " also count as current.
                    ' The Using block disposes the service client even when the call throws.
                    If Acuse.Estado.Trim.ToUpper = "VIGENTE" Then
                        code = True
                    Else
                        code = False
                    End If
                End If
            End Using
        Catch
        End Try
        Return code
    End Function

#End Region
#End Region

End Class
