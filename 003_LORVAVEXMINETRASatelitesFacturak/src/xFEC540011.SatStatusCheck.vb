' Checks the tax authority (SAT) status of each CFDI receipt selected in the grid and updates the
' local records, the Guardata status and the cancellation requests to match. VerificarEstatusSAT
' drives the work: for each selected row it loads the receipt, reads the total from its stored
' XML, and queries the status. Depending on the answer, it either marks the receipt as cancelled
' (asking for a cancellation month inside the working period) or clears its cancellation flags. It
' then persists the receipt and calls ActualizaEnGuardata and ActualizaEstatusCancelacion. The
' remaining methods set ribbon item visibility and enablement from global configuration and user
' permissions, and map receipt type names to numeric codes.
Imports System.Deployment.Application
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Xml.XPath
Imports LORVAVEX.ConsoFL
Imports DevExpress.XtraEditors
Imports LORVAVEX.MASFwkInt
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataAccessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.Satelites.Facturak.Security
Imports System.ServiceModel
Imports LORVAVEX.FACTURAK.WS
Imports System.Security.Cryptography.Xml
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraSplashScreen

Partial Public Class xFEC540011
    Inherits eBookGeneralRibbonForm
    ''' <summary>
    ''' Supplies the checked grid rows that VerificarEstatusSAT walks by position, from 0 to
    ''' SelectedCount - 1.
    ''' </summary>
    Private _Selection As GridCheckMarksSelection
    ''' <summary>
    ''' Positional permission flags loaded by ValidarPermisos; the indexes used there decide which
    ''' ribbon items are enabled.
    ''' </summary>
    Private _permisos As CLS_PERMISOS
    ''' <summary>
    ''' Copied onto the receipt by ActualizaEnGuardata right after its one-argument overload
    ''' returns.
    ''' </summary>
    Private IsCancelledInGuardata As Boolean
    ''' <summary>
    ''' Set only when the global configuration has a positive Guardata project id; otherwise it
    ''' keeps its previous value.
    ''' </summary>
    Private mIdGuardataProject As Integer


    Private Sub VerificarEstatusSAT()
        ' The wait form is created hidden and is shown or closed per receipt. The two False
        ' arguments turn off DevExpress fade-in and fade-out.
        Dim mSplashManager = New SplashScreenManager(Me, GetType(WaitForm1), False, False)
        Try
            Dim mComprobanteBAL As CLS_ComprobanteBAL
            Dim mComprobante As CLS_ComprobanteInfo = Nothing


            Dim mEstatusSAT As CLS_CfdiStatusInfo
            Dim mLstQRValues As List(Of String)

            Dim mAnisAno As Integer
            Dim mAnioMes As Integer

            Dim mFolioSeries As String
            Dim mFolioNumber As String

            Dim mUUID As String


            Dim mAnioCancelacion As Integer
            Dim mMesCancelacion As Integer
            Dim mCancelledOnSAT As DateTime

            Dim mCont As Integer

            ' Counts receipts whose SAT Estado is exactly "Cancelado".
            Dim mCanceladasEnSAT As Integer = 0
            ' Counts receipts already flagged IsCancelled locally before the query, whatever SAT
            ' answers.
            Dim mCanceladasEnSATConBase64 As Integer = 0
            ' Counts receipts SAT reports as "NO ENCONTRADO".
            Dim mNoValidoEnSAT As Integer = 0

            Dim mTotal As Decimal

            Dim mDoc As XmlDocument
            Dim mDs As DataSet
            Dim mReader As XmlNodeReader
            Dim mDtSource As DataTable


            ' Re-shows the wait form on each pass because it is closed at the end of each
            ' processed receipt and before any dialog.
            For mCont = 0 To Me._Selection.SelectedCount - 1
                If mSplashManager.IsSplashFormVisible = False Then
                    mSplashManager.ShowWaitForm()
                End If
                mSplashManager.SetWaitFormCaption("Guardatas - Facturak")

                ' The receipt is looked up by the row's UUID column, the same key
                ' ActualizaEnGuardata later uses to reload it.
                mFolioSeries = TryCast(Me._Selection.GetSelectedRow(mCont), DataRowView).Item("UUID").ToString

                mComprobanteBAL = New CLS_ComprobanteBAL
                mComprobante = New CLS_ComprobanteInfo

                mComprobante = mComprobanteBAL.GetComprobante(mFolioSeries)

                ' A missing receipt or one with Id 0 is skipped silently and is not counted in any
                ' total.
                If Not mComprobante Is Nothing Then
                    If mComprobante.Id > 0 Then
                        mSplashManager.SetWaitFormDescription(String.Format("Obteniendo informacion fiscal. Comprobante fiscal {0}{1}", mComprobante.FolioSeries, mComprobante.FolioNumber))

                        If mComprobante.IsCancelled = True Then
                            mCanceladasEnSATConBase64 = mCanceladasEnSATConBase64 + 1
                        End If

                        mDoc = New XmlDocument
                        mDs = New DataSet

                        ' ReadXml turns the CFDI root element's attributes into columns of the
                        ' first table, so "Total" is read from row 0. A missing or non-numeric
                        ' Total throws and ends the whole run through the Catch block.
                        mDoc.LoadXml(mComprobante.CFDXML)
                        mReader = New XmlNodeReader(mDoc)

                        mDs.ReadXml(mReader)

                        mDtSource = New DataTable

                        mTotal = CType((mDs.Tables(0).Rows(0).Item("Total").ToString), Decimal)

                        ' The status query needs the emitter RFC, the receiver RFC, the total and
                        ' the UUID together. A Nothing result skips the receipt without updating
                        ' anything.
                        mEstatusSAT = CLS_ComprobanteBAL.GetCfdiStatus(mComprobante.EmisorRFC,
                                                                       mComprobante.ReceptorRFC,
                                                                       mTotal,
                                                                       mComprobante.UUID)

                        If Not mEstatusSAT Is Nothing Then
                            mComprobante.FechaActualizacionSAT = DateTime.Now
                            ' This is an exact, case-sensitive match against the enum name
                            ' "Cancelado", unlike the trimmed, upper-cased "NO ENCONTRADO" test
                            ' below.
                            If mEstatusSAT.Estado = CLS_ComprobanteInfo.eEstatusCancelacion.Cancelado.ToString Then
                                mCanceladasEnSAT = mCanceladasEnSAT + 1
                            End If
                            Dim mEsCancelableValueString As String = mEstatusSAT.EsCancelable

                            ' VB string equality treats Nothing as equal to String.Empty, so a
                            ' missing value also maps to NE.
                            If mEstatusSAT.EsCancelable = String.Empty Then
                                mComprobante.EsCancelable = CLS_ComprobanteInfo.eEsCancelable.NE
                            Else
                                Dim mEsCancelableValue As CLS_ComprobanteInfo.eEsCancelable = CLS_CancelacionCFDI.GetEnumEsCancelable(mEsCancelableValueString)
                                mComprobante.EsCancelable = mEsCancelableValue
                            End If

                            If mEstatusSAT.EstatusCancelacion = String.Empty Then
                                mComprobante.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.NE
                            Else
                                Dim mEstatusCancelacion As CLS_ComprobanteInfo.eEstatusCancelacion = CLS_CancelacionCFDI.GetEnumEstatusCancelacion(mEstatusSAT.EstatusCancelacion)
                                mComprobante.EstatusCancelacion = mEstatusCancelacion
                            End If


                            ' The fields set above are saved only in this branch and in the "NO
                            ' ENCONTRADO" branch; for any other Estado they stay in memory.
                            If mEstatusSAT.Estado = CLS_ComprobanteInfo.eEstatusCancelacion.Cancelado.ToString Then
                                mComprobante.isCancelledSAT = True
                                mComprobante.IsCancelled = True

                                ' An existing local cancellation date is kept; only an unset one
                                ' is filled with the current time.
                                If mComprobante.CancelledOn = Nothing Then
                                    mComprobante.CancelledOn = DateTime.Now
                                End If

                                ' The user is asked for a SAT cancellation month only when none is
                                ' recorded. The wait form is closed first so the input box is not
                                ' hidden behind it.
                                If mComprobante.CancelledOnSAT = Nothing Then

                                    If mSplashManager.IsSplashFormVisible Then
                                        mSplashManager.CloseWaitForm()
                                    End If

                                    Dim mConfigProyectoBAl As New CLS_ProjectVariableBAL
                                    ' Variable "201" holds the working month and "200" the working
                                    ' year, as the comparison below shows.
                                    mAnioMes = mConfigProyectoBAl.GetProjectVariable("F", "F", "201").NumeroValue
                                    mAnisAno = mConfigProyectoBAl.GetProjectVariable("F", "F", "200").NumeroValue

                                    Dim mFechaCancelacion As XtraInputBoxArgs
                                    mFechaCancelacion = New XtraInputBoxArgs
                                    mFechaCancelacion.AllowHtmlText = DevExpress.Utils.DefaultBoolean.[True]
                                    mFechaCancelacion.Caption = "Eliminación de Comprobante Fiscal - Facturak"
                                    mFechaCancelacion.DefaultButtonIndex = 0

                                    AddHandler mFechaCancelacion.Showing, AddressOf xtraInputBox_Showing

                                    Dim mRepositoryItemDateEdit As DevExpress.XtraEditors.DateEdit = New DevExpress.XtraEditors.DateEdit
                                    mRepositoryItemDateEdit.Properties.Mask.EditMask = "MM/yyyy"

                                    mFechaCancelacion.Editor = mRepositoryItemDateEdit
                                    mFechaCancelacion.DefaultResponse = DateTime.Now
                                    Dim mIsValidDate As Boolean = False

                                    ' The outer loop re-prompts until a date is accepted or the
                                    ' box is dismissed. Dismissing it returns Nothing, which
                                    ' converts to the default DateTime and exits with no date
                                    ' stored.
                                    While mIsValidDate = False
                                        mFechaCancelacion.Prompt = String.Format("Comprobante fiscal: {0}-{1} est cancelado en SAT. Proporcione la fecha de cancelación (mm/yyyy)", mComprobante.FolioSeries, mComprobante.FolioNumber, mAnisAno, mAnioMes)
                                        mCancelledOnSAT = CType(DevExpress.XtraEditors.XtraInputBox.Show(mFechaCancelacion), DateTime)

                                        If mCancelledOnSAT = Nothing Then
                                            Exit While
                                        Else
                                            While mIsValidDate = False
                                                ' Only year and month are compared. For example,
                                                ' with working month 5, an entry of 06/yyyy fails.
                                                If mCancelledOnSAT.Year <> mAnisAno OrElse mCancelledOnSAT.Month <> mAnioMes Then
                                                    Dim result As DialogResult

                                                    Dim mOptionsQuestions As New XtraMessageBoxArgs
                                                    mOptionsQuestions.Caption = "Validación de fecha - Facturak"
                                                    mOptionsQuestions.Text = "La fecha de cancelación no corresponde al año y mes de trabajo ¿Desea proporcionar una nueva fecha?"
                                                    mOptionsQuestions.Buttons = {DialogResult.Yes, DialogResult.No}
                                                    result = XtraMessageBox.Show(mOptionsQuestions)

                                                    ' Yes opens the period form, reloads the working
                                                    ' year and month, and rechecks the same entered date
                                                    ' against them. No leaves the inner loop with the
                                                    ' date still invalid, so the outer loop prompts
                                                    ' again.
                                                    If result = DialogResult.Yes Then
                                                        MandarLlamarEBD220010("")
                                                        mAnioMes = mConfigProyectoBAl.GetProjectVariable("F", "F", "201").NumeroValue
                                                        mAnisAno = mConfigProyectoBAl.GetProjectVariable("F", "F", "200").NumeroValue

                                                    Else
                                                        Exit While
                                                    End If
                                                Else
                                                    mIsValidDate = True
                                                End If
                                            End While
                                        End If
                                    End While

                                    If mIsValidDate Then
                                        mComprobante.CancelledOnSAT = mCancelledOnSAT

                                    End If

                                End If

                                ' A positive row count from the save triggers the Guardata update.
                                ' That update reloads mComprobante by reference, so the checks
                                ' below read the stored record.
                                If mComprobanteBAL.SetComprobanteEmitidoVigente(mComprobante) > 0 Then
                                    ActualizaEnGuardata(mComprobanteBAL, mComprobante)
                                End If

                                If mComprobante.EstatusCancelacion <> CLS_ComprobanteInfo.eEstatusCancelacion.NE Then
                                    ActualizaEstatusCancelacion(mComprobante)
                                End If

                                ' Automatic accounting runs only when enabled globally and a SAT
                                ' cancellation date exists, so dismissing the date prompt skips
                                ' it. The wait form may have been closed for the prompt, so it is
                                ' shown again.
                                If gGeneralConfig.CxCContabilizaAutomatica AndAlso mComprobante.isCancelledSAT AndAlso mComprobante.CancelledOnSAT <> Nothing Then

                                    If mSplashManager.IsSplashFormVisible = False Then
                                        mSplashManager.ShowWaitForm()
                                    End If

                                    mSplashManager.SetWaitFormCaption("Guardatas - Facturak")
                                    mSplashManager.SetWaitFormDescription(String.Format("Ejecutando contabilización automática de documento cancelado. Comprobante fiscal {0}{1}", mComprobante.FolioSeries, mComprobante.FolioNumber))

                                    Dim mCancelacionCFDIBal As CLS_CancelacionCFDI
                                    mCancelacionCFDIBal = New CLS_CancelacionCFDI


                                    mCancelacionCFDIBal.ContabilizarCancelacion(mComprobante.FolioSeries, mComprobante.FolioNumber)

                                End If

                            ElseIf mEstatusSAT.Estado.Trim.ToUpper.Equals("NO ENCONTRADO") Then
                                ' A receipt SAT cannot find is treated as not cancelled: both
                                ' flags are cleared before saving.
                                mNoValidoEnSAT = mNoValidoEnSAT + 1
                                If mComprobante.isCancelledSAT OrElse mComprobante.IsCancelled Then
                                    mComprobante.isCancelledSAT = False
                                    mComprobante.IsCancelled = False
                                End If

                                If mComprobanteBAL.SetComprobanteEmitidoVigente(mComprobante) > 0 Then
                                    ActualizaEnGuardata(mComprobanteBAL, mComprobante)
                                End If

                                If mComprobante.EstatusCancelacion <> CLS_ComprobanteInfo.eEstatusCancelacion.NE Then
                                    ActualizaEstatusCancelacion(mComprobante)
                                End If
                            End If

                            ' Closing the wait form here lets the next receipt, or the final
                            ' summary, start with no wait form on screen.
                            If mSplashManager.IsSplashFormVisible Then
                                mSplashManager.CloseWaitForm()
                            End If
                        End If

                    End If
                End If
            Next
            ' The summary shows all three counters, including zeros when nothing matched.
            MessageBox.Show("Comprobantes Cancelados: " & mCanceladasEnSAT.ToString & vbCrLf & "Comprobantes Cancelados con Base64: " & mCanceladasEnSATConBase64.ToString & vbCrLf & "Comprobantes No Encontrados en SAT: " & mNoValidoEnSAT.ToString, "Proceso terminado - Facturak", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Any failure aborts the remaining receipts. Receipts already saved in earlier passes
            ' stay saved.
            Throw New Exception(String.Format("Ocurrió un error: {0}", ex.Message))
        Finally
            ' Runs on both success and error so the wait form never stays open.
            If mSplashManager.IsSplashFormVisible Then
                mSplashManager.CloseWaitForm()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The receipt is passed ByRef, so reloading it by UUID replaces the caller's object with the
    ''' freshly saved record. The Guardata result is then written back through
    ''' SetEstatusDeComprobanteRespectoAGuardata.
    ''' </summary>
    Private Sub ActualizaEnGuardata(ByRef pComprobanteBAL As CLS_ComprobanteBAL, ByRef pComprobante As CLS_ComprobanteInfo)
        Try
            pComprobante = pComprobanteBAL.GetComprobante(pComprobante.UUID)

            ActualizaEnGuardata(pComprobante)

            pComprobante.IsCancelledInGuardata = IsCancelledInGuardata

            pComprobanteBAL.SetEstatusDeComprobanteRespectoAGuardata(pComprobante)
        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Copies the receipt's SAT statuses onto its cancellation request, found by UUID; when no
    ''' request exists, nothing is written. Estatus is reset to EMITIDOVIGENTE on each call and
    ''' becomes CANCELADO, with FechaCancelacion set to now, only when IsCancelled accepts the new
    ''' EstatusCancelacion.
    ''' </summary>
    Private Sub ActualizaEstatusCancelacion(pComprobante As CLS_ComprobanteInfo)
        Try
            Dim mFacturasCancelacionBal As CLS_FacturasCancelacion_BAL
            Dim mFacturasCancelacionInfo As EntityLayer.CLS_FacturasCancelacion_Info
            mFacturasCancelacionBal = New CLS_FacturasCancelacion_BAL

            mFacturasCancelacionInfo = mFacturasCancelacionBal.GetCancelacionInfo(pComprobante.UUID)

            If Not mFacturasCancelacionInfo Is Nothing Then
                mFacturasCancelacionInfo.EstatusCancelacion = pComprobante.EstatusCancelacion
                mFacturasCancelacionInfo.EsCancelable = pComprobante.EsCancelable

                Dim mIsCancelled As Boolean = CLS_CancelacionCFDI.IsCancelled(mFacturasCancelacionInfo.EstatusCancelacion)

                mFacturasCancelacionInfo.Estatus = "EMITIDOVIGENTE"

                If mIsCancelled Then
                    mFacturasCancelacionInfo.FechaCancelacion = Now
                    mFacturasCancelacionInfo.Estatus = "CANCELADO"
                End If

                mFacturasCancelacionBal.UpdateEstatusCancelacion(mFacturasCancelacionInfo)
            End If


        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Gives the input box the form's icon and relabels its Cancel and OK buttons before display.
    ''' </summary>
    Private Sub xtraInputBox_Showing(sender As Object, e As XtraMessageShowingArgs)
        With e
            .Form.Icon = Me.Icon

            e.Buttons(DialogResult.Cancel).Text = "Ocultar"
            e.Buttons(DialogResult.OK).Text = "Guardar"
        End With
    End Sub

    ''' <summary>
    ''' Tries the accounting systems "CG", "RE" and "CPBG" in that order and uses the first one
    ''' found. Its Clave is overwritten with "F" before it is handed to the modal form. Returns True
    ''' even when none is found and no form opens; returns False only after showing an error
    ''' message.
    ''' </summary>
    Private Function MandarLlamarEBD220010(ByVal pTipoProceso As Object) As Boolean
        Try
            Dim AccountingSystemBal As CLS_AccountingSystemBAL
            AccountingSystemBal = New CLS_AccountingSystemBAL
            Dim mAccountingSystemInfo As CLS_AccountingSystemInfo
            mAccountingSystemInfo = AccountingSystemBal.GetEntityObjects("CG")
            If mAccountingSystemInfo Is Nothing Then
                mAccountingSystemInfo = AccountingSystemBal.GetEntityObjects("RE")
            End If
            If mAccountingSystemInfo Is Nothing Then
                mAccountingSystemInfo = AccountingSystemBal.GetEntityObjects("CPBG")
            End If
            If mAccountingSystemInfo IsNot Nothing Then
                'SETEAREMOS EL PROGRAM NAME A F.
                mAccountingSystemInfo.Clave = "F"

                Dim mfrm As xEBD220010
                mfrm = New xEBD220010
                mfrm.AccountingSystemInfo = mAccountingSystemInfo
                mfrm.ProgramName = "F"
                mfrm.SectionName = "F"
                mfrm.TipoDeProceso = pTipoProceso
                mfrm.ShowDialog()
                mfrm.Dispose()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("Error al tratar de llamar la forma de consulta de Libros Contables." & ex.Message)
            Return False
        End Try
    End Function

    Private Sub CarpetaProyecto(pRfc As String, pRazonSocial As String)
        Dim frmProceso As SplashScreenManager = New SplashScreenManager(Me, GetType(WaitForm1), False, False)
        Dim mGuardatas As New CLS_CancelacionCFDI

    End Sub

    ''' <summary>
    ''' Matches the type name case-insensitively, without trimming, and returns 0 for any unknown
    ''' name. For example, "Egreso" becomes 2, while " ingreso" with a leading space becomes 0. A
    ''' Nothing argument throws on ToLower.
    ''' </summary>
    Private Function GetComproante(ftype As String) As Integer
        Dim fCadena As String
        Dim fPath As String
        Dim mTipoComp As Integer
        fCadena = ftype.ToLower()
        Select Case fCadena
            Case "ingreso"
                mTipoComp = 1
            Case "egreso"
                mTipoComp = 2
            Case "traslado"
                mTipoComp = 3
            Case "nomina"
                mTipoComp = 4
            Case "honorarios"
                mTipoComp = 5
            Case "arrendamiento"
                mTipoComp = 6
            Case "pago de salarios"
                mTipoComp = 7
            Case "pago de dividendos"
                mTipoComp = 8
            Case "pago de intereses"
                mTipoComp = 9
            Case "pago de donativos"
                mTipoComp = 10
            Case "pago fonacot"
                mTipoComp = 11
                'Nuevo tipo de comprobante de pagos (CFDI versión 4.0)
            Case "pagos"
                mTipoComp = 12
            Case Else
                mTipoComp = 0
        End Select
        Return mTipoComp
    End Function

    ''' <summary>
    ''' Each ribbon item's Enabled state comes from a fixed index in the permission list. When no
    ''' permissions are returned, the items keep their current state. Errors are shown to the user
    ''' rather than thrown.
    ''' </summary>
    Private Sub ValidarPermisos()
        Try
            Dim mPermissionBAL As New CLS_PermissionBAL
            _permisos = mPermissionBAL.GetUserPermissionsOverFacturak()

            If _permisos IsNot Nothing Then
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQa.Enabled = _permisos(10)
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQb.Enabled = _permisos(11)
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQc.Enabled = _permisos(15)
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQd.Enabled = _permisos(16)
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQe.Enabled = _permisos(13)
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQi.Enabled = _permisos(14)
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQg.Enabled = _permisos(17)
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQv.Enabled = _permisos(18)
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQw.Enabled = _permisos(21)
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQx.Enabled = _permisos(22)
                m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQy.Enabled = _permisos(23)

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al verificar los permisos. {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Order matters here. Version 2 hides Qd, Qe and Qg. A positive Guardata project id then shows
    ''' Qd again, or else hides Qw. The digitalizer block finally sets Qe either way, so Qe's
    ''' visibility depends only on IsDigitalizadorFacturak. Nothing changes when no configuration is
    ''' loaded or its Id is not positive.
    ''' </summary>
    Private Sub SetVisualControls()
        Try
            If gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.Id > 0 Then
                If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version_2 Then  'En Versión 2, se ocultan todas las operaciones con problemas en el código. (Migradas a versión 3.3)
                    m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQe.Visible = False
                    m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQg.Visible = False
                    m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQd.Visible = False
                End If

                If gGeneralConfig.IdGuardataProject > 0 Then
                    mIdGuardataProject = gGeneralConfig.IdGuardataProject
                    m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQd.Visible = True
                Else
                    m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQw.Visible = False
                End If

                If gGeneralConfig.IsDigitalizadorFacturak Then
                    m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQe.Visible = True
                    m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQq.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQe.Visible = False
                    m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQq.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error: {0}", ex.Message))
        End Try
    End Sub

End Class
