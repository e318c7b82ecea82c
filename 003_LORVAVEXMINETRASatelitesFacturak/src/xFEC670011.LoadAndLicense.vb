' Loads the general configuration screen once, on the form's first activation. Editor lists are
' filled from payment series rows, enum names and accounting stored procedures. A configuration
' object is then loaded, or created when none exists, and its values are bound or copied into the
' editors. The bStart and bEnableEvents flags guard this one-time load, and the Finally block
' restores them. RegistrarLicencia looks up the current project locally, then through the license
' service, shows a serial-key dialog, and registers a valid key remotely and then locally.
Imports DevExpress.XtraEditors
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.CoreFoundation
Imports Prop = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms

Partial Public Class xFEC670011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Const"
#End Region

#Region "Variables"
    Private popSerial As SpinEdit
    ''' <summary>
    ''' Target of the data bindings added on activation, so edits in bound editors write back to its
    ''' properties; controls filled by direct assignment or SelectedIndex are not linked to it.
    ''' </summary>
    Private Config As Prop
    ''' <summary>
    ''' Holds CFDIEnProduccion as loaded, captured before the user can edit the bound production
    ''' editor.
    ''' </summary>
    Private ProduccionEstadoInicial As Boolean

    ''' <summary>
    ''' Backing fields for Project and LicenseServiceProxy, both assigned inside RegistrarLicencia.
    ''' </summary>
    Private pProject As CHK_NET.EntityObjects.CLS_ProjectInfo
    Private pLicenseServiceProxy As CHK_NET.BusinessLayer.CLS_LicenseServiceProxy
#End Region

#Region "Events"
    ''' <summary>
    ''' Activated fires every time the form regains focus. The bStart check limits the load to the
    ''' first time. Clearing bEnableEvents while editors are filled lets handlers that check it
    ''' ignore these programmatic changes.
    ''' </summary>
    Private Sub xFEC670011_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                FormNameBarStaticItem.Caption = Me.Name

                If IsValidaNet Then Me.Text = NET.LBL_CONFIGURACION_GENERAL_VALIDANETCFDI
                If IsRecibonet Then Me.Text = NET.LBL_CONFIGURACION_GENERAL_RECIBONETCFDI

                Try
                    Dim SerieList As DataTable = (New BusinessLayer.CLS_SerieBAL).GetSeriesPAG

                    Dim dr As DataRow
                    For Each dr In SerieList.Rows
                        ' Each row contributes the value of the column named by SerieStr.
                        Me.slcSeriePAG.Properties.Items.Add(dr(SerieStr))
                    Next

                    ' The item texts are the enum names, so the later SelectedItem =
                    ' Config.CFDVersion.ToString matches one of these two entries.
                    Me.cmbVersionCFD.Properties.Items.Add(Prop.eCFDVersion.CUATRO.ToString)
                    Me.cmbVersionCFD.Properties.Items.Add(Prop.eCFDVersion.CINCO.ToString)

                    ' Enum.GetNames orders names by underlying value, so item index equals enum
                    ' value only when the values run 0, 1, 2… This is what the SelectedIndex
                    ' assignment further down depends on.
                    Dim eImportProcess() As String = [Enum].GetNames(GetType(Prop.eImportProcessPrefacturas))
                    If eImportProcess IsNot Nothing Then
                        If eImportProcess.Length > 0 Then
                            For i As Integer = 0 To eImportProcess.Length - 1
                                Dim val As String = eImportProcess(i)
                                Me.cmbImportProcessPrefacturas.Properties.Items.Add(val)
                            Next
                        End If
                    End If

                    Dim strPSECFDI() As String = [Enum].GetNames(GetType(Prop.ePSECFDI))
                    If strPSECFDI IsNot Nothing Then
                        If strPSECFDI.Length > 0 Then
                            ' Both PSECFDI combos receive the same names in the same order, so
                            ' each stored enum value maps to the same position in either combo.
                            For Each val As String In strPSECFDI
                                Me.cmbPSECFDI.Properties.Items.Add(val)
                                Me.cmbPSECFDIConsultas.Properties.Items.Add(val)
                            Next
                        End If
                    End If

                    Dim strFeedBackProcess() As String = [Enum].GetNames(GetType(Prop.eFeedBackProcessValNet))
                    For Each val As String In strFeedBackProcess
                        Me.cmbValNetFeedBackProcess.Properties.Items.Add(val)
                    Next

                    'Load Configuration
                    Dim bal As New CLS_GeneralConfigBAL
                    Config = bal.LoadGeneralConfiguracion
                    ' A fresh default object gives every binding below a non-null data source.
                    If Config Is Nothing Then Config = New Prop

                    CLS_View.GetSimpleHelpTable()

                    ' Codigos de Retencion
                    Dim nameTableInfo As CLS_BookInfo = (New CLS_Book).GetBook(NameMACB_COD_RET_Y_PAG)
                    ' When the retention-code book is not found, slcCodRetAClientes gets no list
                    ' source, but its EditValue binding is still added later.
                    If nameTableInfo IsNot Nothing Then
                        Dim idTemplate As Int32 = nameTableInfo.TemplateId
                        Dim dt As DataTable = CLS_View.GetSimpleHelpTable(nameTableInfo.Id)

                        With Me.slcCodRetAClientes.Properties

                            .DataSource = dt
                            ' Column 0 holds the value written to the config, and column 1 holds
                            ' the text the user sees.
                            .DisplayMember = dt.Columns(1).ColumnName
                            .ValueMember = dt.Columns(0).ColumnName

                        End With
                    End If

                    'setup combos
                    Me.cmbVersionCFD.SelectedItem = Config.CFDVersion.ToString
                    ' Selected by position, so this assumes the enum's value equals its index in
                    ' the list filled above.
                    Me.cmbImportProcessPrefacturas.SelectedIndex = Config.ImportProcessPrefacturas
                    'Funciones Fiscales ELECTRONICAS
                    Me.spnAutorizacionSAT.DataBindings.Add(P_Value, Config, P_AutorizacionSAT)
                    Me.slKeyPass.DataBindings.Add(P_Value, Config, P_LlavePriv)

                    Me.cmbPSECFDI.SelectedIndex = CInt(Config.PSECFDI)
                    Me.cmbPSECFDIConsultas.SelectedIndex = CInt(Config.PSECFDIconsultas)
                    Me.sleCFDIEnProduccion.DataBindings.Add(P_Value, Config, P_CFDIEnProduccion)
                    'Facturak Electrónico'
                    Me.slcRutaArchivos.DataBindings.Add(P_Text, Config, P_DirectorioLayers)
                    Me.slcRutaPDF.DataBindings.Add(P_Text, Config, P_DirectorioImprimibles)
                    Me.slcRutaAutorizados.DataBindings.Add(P_Text, Config, P_DirectorioAsignadas)
                    Me.slcRutaRechazados.DataBindings.Add(P_Text, Config, P_DirectorioRechazadas)
                    Me.slcRutasTimbradas.DataBindings.Add(P_Checked, Config, P_DirectorioTimbradas)
                    Me.slcFiscalPrintTemplate.DataBindings.Add(P_Value, Config, P_FiscalPrintTemplate)
                    'Formatos de Impresión'
                    Me.spdFacturakFormato.DataBindings.Add(P_Value, Config, P_FormatoImpresion)
                    Me.spdFormatoTimbrado.DataBindings.Add(P_Value, Config, P_FormatoTimbrado)
                    Me.sdFacturakLogo1.DataBindings.Add(P_Checked, Config, P_PathLogo1)
                    'Publicacion de Archivos'
                    Me.sdPathEspecial.DataBindings.Add(P_Text, Config, P_PathDir3)
                    Me.cbxAutoSendAcuse.Checked = Config.IsAutoSendAcuse
                    Me.cbxAutoSendCFDFac.Checked = Config.SeEnviaAlGenerar
                    Me.cbAutoPrint.Checked = Config.SeImprimeAlGenerar
                    Me.cbxCierreDiario.Checked = Config.CierreDiarioActivo
                    Me.spinTraAutorizadas.Text = Config.IdProjectHistorial
                    Me.cbxNamesOriginal.Checked = Config.ConservaNombreOriginal
                    Me.cbxSendCC.Checked = Config.SeEnviaCC
                    Me.cbxAppendTaxAlways.Checked = Config.AppendTaxAlways
                    Me.slcLicenciasActivas.DataBindings.Add(P_Value, Config, P_LicenciasAct)
                    Dim CurrentNow As Date = Now

                    ' Shows layoutControlItem1 when the system clock's year is 2012 or later.
                    ' Otherwise it keeps its designer visibility.
                    If CurrentNow.Year >= 2012 Then
                        Me.layoutControlItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    End If
                    Me.btMigrarComprobantes.DataBindings.Add(P_Text, Config, P_RelationMassive)
                    Me.slcModoOperacionTimbrado.DataBindings.Add(P_Value, Config, P_ModoTimbrado)
                    Me.sleGLNEmisor.DataBindings.Add(P_Value, Config, P_GLNEmisor)
                    Me.slcNumProveedor.DataBindings.Add(P_Value, Config, P_NumProveedor)
                    Me.slcRutaAddenda.DataBindings.Add(P_Text, Config, P_RutaAddenda)
                    Me.slcRutaCancelados.DataBindings.Add(P_Text, Config, P_RutaCancelados)
                    Me.slcCodRetAClientes.DataBindings.Add(P_EditValue, Config, P_CodRetAClientes)
                    Me.slcCodRetAProveedores.DataBindings.Add(P_EditValue, Config, P_CodRetAProveedores)
                    Me.slcCodPagAClientes.DataBindings.Add(P_EditValue, Config, P_CodPagAClientes)
                    'PacUsuario
                    Me.slcPaCSIdUsuario.DataBindings.Add(P_Value, Config, P_IdUsuario)
                    Me.slcPaCContrasena.DataBindings.Add(P_Value, Config, P_Contrasena)
                    Me.slcPaCUrl.DataBindings.Add(P_Value, Config, P_PaCUrl)
                    ''Proveedor Timbrado
                    Me.slcProveedorTimbrado.DataBindings.Add(P_Text, Config, P_pTimbrado)
                    ' Checked when the timbrado provider editor holds any text at this point, and
                    ' unchecked when empty. It is set once and is not bound.
                    Me.chkEstatusCanVal.Checked = IIf(Me.slcProveedorTimbrado.Text <> String.Empty, True, False)
                    ''VALNET
                    Me.cmbValNetFeedBackProcess.SelectedIndex = CInt(Config.FeedBackProcess)
                    'Importar Comprobantes
                    Dim lstAccProc As New List(Of CLS_ProceduresDbInfo)
                    lstAccProc = New CLS_ProceduresDbBAL().GetEntityLists(eBOOK.DBStoreProcedures.ACCOUNTING_PROCEDURES)
                    ' The blank first item occupies index 0, so procedure names start at index 1.
                    ' For example, a stored ValInterna of "2" selects the second procedure.
                    cbxValInterna.Properties.Items.Add(String.Empty)
                    For Each iter As CLS_ProceduresDbInfo In lstAccProc
                        cbxValInterna.Properties.Items.Add(iter.Name)
                    Next

                    ' An empty ValInterna leaves the combo unselected. A value CInt cannot convert
                    ' throws and jumps to the Catch, skipping every step below.
                    If Config.ValInterna <> String.Empty Then
                        Me.cbxValInterna.SelectedIndex = CInt(Config.ValInterna)
                    End If

                    Me.sdRutasEnvio.DataBindings.Add(P_Value, Config, P_MigrateSourcePath)
                    Me.txtFileFormatNames.DataBindings.Add(P_EditValue, Config, P_MigrateFilenames)
                    'chkWOR1501
                    chkWOR1501.DataBindings.Add(P_Text, Config, P_UseFolioCancelados)
                    'Segunda version comprobacion'
                    If Config.CFDVersion = Prop.eCFDVersion.CUATRO Or Config.CFDVersion = Prop.eCFDVersion.CINCO Then
                        sleGLNEmisor.Enabled = True
                    End If
                    ' The "PAG" default is written into Config itself, not only into the editor.
                    If String.IsNullOrEmpty(Config.SeriePAGDefault) Then Config.SeriePAGDefault = "PAG"
                    Me.btleSeriePAG.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.slcSeriePAG.Text = Config.SeriePAGDefault
                    'Correo CCP '
                    If String.IsNullOrEmpty(Config.TipoPagoClientes) Then Config.TipoPagoClientes = Prop.eTipoClientePago.CLIENTE_A
                    Dim strPTP() As String = [Enum].GetNames(GetType(Prop.eTipoClientePago))
                    If strPTP IsNot Nothing Then
                        If strPTP.Length > 0 Then
                            For Each val As String In strPTP
                                Me.slTipoClientePago.Properties.Items.Add(val)
                            Next
                        End If
                    End If
                    Me.slTipoClientePago.SelectedIndex = CInt(Config.TipoPagoClientes)
                    Me.scpCorreosPago.Text = Config.CorreosPago

                    'bloqueando campo importante en satelites bandera de produccion
                    ProduccionEstadoInicial = Config.CFDIEnProduccion

                    ' In the Recibonet mode, a configuration already in production has its
                    ' production editor locked, so this screen cannot switch it off.
                    If IsRecibonet Then
                        If Config.CFDIEnProduccion Then Me.sleCFDIEnProduccion.Enabled = False
                    End If

                Catch ex As Exception
                    ' Any exception ends the load at the failing step. Editors after that step
                    ' keep their designer state, and the message is formatted with the exception
                    ' text.
                    MessageBox.Show(String.Format(MSG_ERROR_LOAD_GENERAL_CONFIGURATION, ex.Message))
                Finally
                    ' Runs on success and failure alike: it clears the status text, re-enables
                    ' events and restores the cursor set before the Try.
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End Try
            End If
        End If
    End Sub
#End Region

#Region "Properties"
    Public Property Project() As CHK_NET.EntityObjects.CLS_ProjectInfo
        Get
            Return Me.pProject
        End Get
        Set(ByVal Value As CHK_NET.EntityObjects.CLS_ProjectInfo)
            Me.pProject = Value
        End Set
    End Property

    Public Property LicenseServiceProxy() As CHK_NET.BusinessLayer.CLS_LicenseServiceProxy
        Get
            Return Me.pLicenseServiceProxy
        End Get
        Set(ByVal Value As CHK_NET.BusinessLayer.CLS_LicenseServiceProxy)
            Me.pLicenseServiceProxy = Value
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns True when a project is found and the dialog closes with OK, even if no valid key was
    ''' entered and nothing was registered. Returns False when the dialog is cancelled, no project
    ''' is found, or any step throws.
    ''' </summary>
    Private Function RegistrarLicencia() As Boolean
        Try
            ' A new proxy replaces any previous one on every call, and LicenseServiceActive is
            ' called on it before the project lookup.
            Me.LicenseServiceProxy = New CLS_LicenseServiceProxy
            LicenseServiceProxy.LicenseServiceActive()
            Dim projectBal As New CLS_Project
            ' Tries the local project record first and asks the license service only when that
            ' returns Nothing.
            Me.Project = projectBal.GetProjectFromSys(CInt([GLOBAL].CONFIG.ProjectCode))
            If Project Is Nothing Then
                Me.Project = LicenseServiceProxy.GetProject(CInt([GLOBAL].CONFIG.ProjectCode))
            End If

            If Project IsNot Nothing Then
                Dim serialKey As String = String.Empty
                ' Using disposes the dialog on every exit path, including the early Return False.
                ' The title is formatted with PROGRAM_CODE.
                Using frmSerial As New xCNC250010 With {.LicenseServiceProxy = LicenseServiceProxy, .Text = String.Format(LBL_TITULO_REGISTRO_SERIAL, PROGRAM_CODE)}
                    frmSerial.InstructionsLabelControl.Text = LBL_INSTRUCCIONES_REGISTRO_SERIAL
                    frmSerial.ValidateSatelliteSerialKeyXtraUserControl1.ProgramCode = PROGRAM_CODE
                    frmSerial.ValidateSatelliteSerialKeyXtraUserControl1.ProductUrl = PRODUCT_URL
                    frmSerial.LimitarDemo = True
                    ' Any result other than OK returns False right away; the Finally block still
                    ' clears the message and cursor.
                    If frmSerial.ShowDialog(MyBase.FindForm()) = DialogResult.OK Then
                        ' An OK result whose key fails validation leaves serialKey empty, so the
                        ' registration block below is skipped.
                        If frmSerial.ValidateSatelliteSerialKeyXtraUserControl1.IsValid Then
                            serialKey = frmSerial.SerialKey
                        End If
                    Else
                        Return False
                    End If
                End Using

                MyBase.SetProgramMessage(MSG_REGISTRANDO_SERIAL)
                If Not String.IsNullOrEmpty(serialKey) Then
                    If LicenseServiceProxy Is Nothing Then
                        LicenseServiceProxy = New CLS_LicenseServiceProxy
                        LicenseServiceProxy.LicenseServiceActive()
                    End If
                    ' The key is registered with the service first and then locally. If the
                    ' service call throws, the local registration never runs and the function
                    ' returns False.
                    LicenseServiceProxy.RegisterSatelliteSerialKey(Project.Id, PROGRAM_CODE, serialKey)
                    Call New CLS_SatelliteBAL().RegisterSatelliteSerialKey(PROGRAM_CODE, serialKey)
                End If
                Return True
            End If

            ' Reached only when both lookups return Nothing; the function then falls through to
            ' its default False.
            MessageBox.Show(MSG_PROYECTO_NO_ENCONTRADO)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Clears the MSG_REGISTRANDO_SERIAL text shown before registration, on every exit
            ' path.
            MyBase.SetProgramMessage(String.Empty)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            bEnableEvents = True
        End Try
    End Function
#End Region
End Class
