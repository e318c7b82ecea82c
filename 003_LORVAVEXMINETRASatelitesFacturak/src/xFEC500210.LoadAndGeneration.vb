' Drives a DevExpress form that lists commercial operations in a grid with check-box selection,
' and generates, prints or edits the addenda of the checked ones. Load reads the general
' configuration to choose which import buttons appear. It then builds the toolbar and filter,
' loads the rows, attaches the check-mark selection and restores the saved grid layout, which
' FormClosing saves again. Every button handler reads the checked rows from that shared selection
' as DataRowView, using NumControl and the series-folio column, and then clears it. Generation
' loads the operation through business-layer classes, builds a comprobante and passes it to
' CLS_ComprobanteBAL to print and mail, on one or two database connections depending on
' configuration.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataAccessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.EVRERA
Imports CLS_ComprobanteInfo = LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Facturak.Cfdi4.CLS_ComprobanteInfo

Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents RibbonItem As BarLargeButtonItem
    Friend WithEvents BarLargeButtonItem1 As BarLargeButtonItem
    Friend WithEvents RibbonItem1 As BarButtonItem
    ''' <summary>
    ''' Re-entry guard for btnEditAddenda_ItemClick: that handler does work only while this is True,
    ''' sets it False for the duration, and sets it True again in its Finally block.
    ''' </summary>
    Dim bActivado As Boolean
    ''' <summary>
    ''' Created once in Load, after the first CargaDatos, and shared by every handler;
    ''' GetSelectedRow(0) is the first checked row.
    ''' </summary>
    Private grdCheckMarksSel As GridCheckMarksSelection
    Private _GeneralConfigBAL As CLS_GeneralConfigBAL
    Private _GeneralConfigInfo As CLS_GeneralConfigInfo
    ''' <summary>
    ''' Assigned only in Load's ImportProcessPrefacturas = 2 branch; its ImprimirFactura and
    ''' FacturaMasDeUnaRazonSocial values decide how btnGenerar_ItemClick prints and which databases
    ''' it uses.
    ''' </summary>
    Private _GalbedexOnQInfo As CLS_GalbedexOnQInfo
    ''' <summary>
    ''' Copied from PreFactPorUser; the only effect in this file is appending the user's initials to
    ''' the window title.
    ''' </summary>
    Private bCtrlLogUser As Boolean
    ''' <summary>
    ''' ViewOperation and ViewSeries are passed unchanged to PerformMenuNuevaOperacionClick when a
    ''' new operation is requested.
    ''' </summary>
    Public ViewOperation As String
    Public ViewSeries As String

    Private _fieldOperation As String
    Public Property FieldOperation As String
        Get
            Return _fieldOperation
        End Get
        Set(value As String)
            _fieldOperation = value
        End Set
    End Property

    ''' <summary>
    ''' Buttons are shown according to ImportProcessPrefacturas. Only the value 2 loads the
    ''' GalbedexOnQ configuration, which the generate handler later reads.
    ''' </summary>
    Private Sub xFacturas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any exception stops the remaining steps and is reported in a message box, so a failure
        ' in the configuration lookups also skips creating the check-mark selection.
        Try
            _GeneralConfigBAL = New CLS_GeneralConfigBAL()
            _GeneralConfigInfo = _GeneralConfigBAL.LoadGeneralConfiguracion()
            If _GeneralConfigInfo IsNot Nothing Then
                ' Worked example: a value of 2 with TipoInterfaz 4 shows btnImportPre, then hides
                ' it and shows btnImportPrev instead, which leaves the same button visible as a
                ' value of 4.
                If _GeneralConfigInfo.ImportProcessPrefacturas = 2 Then
                    btnImportPre.Enabled = True
                    btnImportPre.Visibility = BarItemVisibility.Always
                    Dim GalbedexOnQBAL As New CLS_GalbedexOnQBAL()
                    _GalbedexOnQInfo = GalbedexOnQBAL.LoadGeneralConfiguracion()
                    bCtrlLogUser = _GalbedexOnQInfo.PreFactPorUser

                    ' In this mode each column's auto-filter row matches anywhere in the text, so
                    ' typing "12" also finds "A-0120" and not only values that start with "12".
                    For iSort = 0 To GridView1.Columns.Count - 1
                        GridView1.Columns(iSort).OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
                    Next

                    If bCtrlLogUser Then Me.Text = Me.Text & "          Usuario: " & [GLOBAL].gUsuario.Iniciales

                    If _GalbedexOnQInfo.TipoInterfaz = 4 Then
                        btnImportPre.Enabled = False
                        btnImportPre.Visibility = BarItemVisibility.Never
                        btnImportPrev.Enabled = True
                        btnImportPrev.Visibility = BarItemVisibility.Always
                    End If
                End If
                If _GeneralConfigInfo.ImportProcessPrefacturas = 3 Then
                    btnImportMeta.Enabled = True
                    btnImportMeta.Visibility = BarItemVisibility.Always
                End If

                If _GeneralConfigInfo.ImportProcessPrefacturas = 4 Then
                    btnImportPrev.Enabled = True
                    btnImportPrev.Visibility = BarItemVisibility.Always
                End If
            End If

            ' Rows are loaded before GridCheckMarksSelection is attached to GridView1, and the
            ' selection is cleared so the form opens with nothing checked. GridControl1 stays
            ' hidden and is shown only while generation runs.
            InicializaToolbar()
            EstablishFilterColumn()
            CargaDatos()

            grdCheckMarksSel = New GridCheckMarksSelection(GridView1)
            grdCheckMarksSel.ClearSelection()
            GridControl1.Visible = False

            InicializaInterfaz()

            ' The ribbon caption shows the running assembly's version number.
            RibbonItem1.Caption = "AppName v." & My.Application.Info.Version.ToString()
            ' Restores the grid layout that xFEC500100_FormClosing saves, so column order and
            ' widths persist between sessions.
            RestoreDevexpressLayout(Me, GridView1)

            Dim ssetbal As New CLS_SubSet()
            Dim objSubSet As Object
            ' The addenda button is made visible only when a subset configuration exists for the
            ' addenda key; when none exists, the button keeps its designer visibility.
            objSubSet = ssetbal.GetSubSetConfiguration(CLS_BlobSubsetEFacturasInfo.cAddendas)
            If Not IsNothing(objSubSet) Then
                btnEditAddenda.Visibility = BarItemVisibility.Always
            End If

            objSubSet = Nothing
            objSubSet = ssetbal.GetSubSetConfiguration(CLS_BlobSubsetEFacturasInfo.cRelacionComprobantes)
            If Not IsNothing(objSubSet) Then
                btnDocumentosRelacion.Visibility = BarItemVisibility.Always
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar el formulario: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Check marks refer to rows of the old data, so they are cleared before CargaDatos reloads the
    ''' grid to include the new operation.
    ''' </summary>
    Private Sub btnNumOperacion_ItemClick(sender As Object, e As ItemClickEventArgs)
        If PerformMenuNuevaOperacionClick(ViewOperation, ViewSeries) = DialogResult.OK Then
            If GridView1.RowCount > 0 Then grdCheckMarksSel.ClearSelection()
            CargaDatos()

        End If
    End Sub

    Private Sub btnImpresion_ItemClick(sender As Object, e As ItemClickEventArgs)
        ' The template path is taken only when the print file exists, at least one row is checked,
        ' and the first checked row has an empty TemplateName but a non-empty series-folio. For
        ' example, TemplateName DBNull with series "A" prints by template. Any other combination
        ' prints through PrintCommercialOperations33.
        If System.IO.File.Exists(gFileBlobPrint33) AndAlso grdCheckMarksSel.SelectedCount > 0 Then
            ' This reads the first checked row. A DBNull TemplateName is treated as empty.
            Dim cTemplateName As String = CStr(IIf(IsDBNull(CType(grdCheckMarksSel.GetSelectedRow(0), DataRowView)("TemplateName")), String.Empty, CType(grdCheckMarksSel.GetSelectedRow(0), DataRowView)("TemplateName")))
            Dim serieTemplate As String = CStr(CType(grdCheckMarksSel.GetSelectedRow(0), DataRowView)(CS_FIELDSERIEFOLIO))
            If cTemplateName = String.Empty And serieTemplate <> String.Empty Then
                PrintCfdiByTemplate()
            Else
                PrintCommercialOperations33()
            End If
        Else
            PrintCommercialOperations33()
        End If
    End Sub

    ''' <summary>
    ''' Generation is limited to one checked row, so the loop below runs once. The general
    ''' configuration is reloaded on every click, so changes saved after the form opened take
    ''' effect. When Load did not assign _GalbedexOnQInfo, a blank one is used here.
    ''' </summary>
    Private Sub btnGenerar_ItemClick(sender As Object, e As ItemClickEventArgs)
        Try
            ' The two checks together let exactly one checked row through.
            If grdCheckMarksSel.SelectedCount = 0 Then
                MessageBox.Show("Seleccione una o más facturas para generar.")
                Exit Sub
            End If
            If grdCheckMarksSel.SelectedCount > 1 Then
                MessageBox.Show("Solo se permite la generación individual de facturas!.")
                Exit Sub
            End If
            _GeneralConfigBAL = New CLS_GeneralConfigBAL()
            _GeneralConfigInfo = _GeneralConfigBAL.LoadGeneralConfiguracion()
            Dim oFecha As DialogResult
            Dim dInvoiceDate As Date
            ' When MostrarFhaGenerarCFD is set, the date and the OK/Cancel result come from the
            ' xFEC520010 dialog. Cancelling skips generation, but Finally still clears the
            ' selection and reloads. Otherwise today's date is used and the result is treated as
            ' OK.
            If _GeneralConfigInfo.MostrarFhaGenerarCFD Then
                Dim oFhaGenerar As New xFEC520010
                oFecha = oFhaGenerar.ShowDialog(Me)
                dInvoiceDate = oFhaGenerar.SelectedDate
                oFhaGenerar.Dispose()
            Else
                oFecha = DialogResult.OK
                dInvoiceDate = Date.Now
            End If
            Dim GenerarNotaCredito As Boolean = False
            If _GalbedexOnQInfo Is Nothing Then _GalbedexOnQInfo = New CLS_GalbedexOnQInfo()
            ' Maps ImprimirFactura to the flag passed to PrintAndSendByMail and GeneraNotaCredito:
            ' 0 gives True, 1 asks the user, 2 gives False, and any other value leaves the initial
            ' False.
            Select Case _GalbedexOnQInfo.ImprimirFactura
                Case 0
                    GenerarNotaCredito = True
                Case 1
                    Dim answer = MsgBox("Desea generar en este momento la factura?", MsgBoxStyle.YesNo, APPNAME)
                    GenerarNotaCredito = answer = MsgBoxResult.Yes
                Case 2
                    GenerarNotaCredito = False
            End Select
            If oFecha = DialogResult.OK Then
                GridControl1.Visible = True
                GridControl1.BringToFront()
                ProgressBarControl1.Reset()
                ' MaxValue equals the checked count, which is 1 after the checks above, so a
                ' single PerformStep fills the bar.
                ProgressBarControl1.MaxValue = grdCheckMarksSel.SelectedCount
                ' Lets the progress panel repaint before the long business-layer calls block the
                ' UI thread.
                Application.DoEvents()
                Dim oSerieInfoPre As CLS_SerieInfo = Nothing
                Dim oSerieInfoNot As CLS_SerieInfo = Nothing
                Dim oDatabaseBAL As New CLS_DatabaseConnection()
                Dim oListDatabase As List(Of CLS_DatabaseConnectionInfo) = Nothing
                ' The connection list is fetched only in multi-company mode, and the branch that
                ' uses it needs at least two entries: index 0 for the income company and index 1
                ' for the second one.
                If _GalbedexOnQInfo.FacturaMasDeUnaRazonSocial Then
                    oListDatabase = oDatabaseBAL.FindBy(New CLS_DatabaseConnectionInfo With {
                                                        .ProgramName = APPNAME,
                                                        .ProgramSectionName = CFC_DATABASE_ONLINE
                                                        })
                End If
                Dim row As Integer
                For row = 0 To grdCheckMarksSel.SelectedCount - 1
                    Dim nCtrlNum As Integer = CType(grdCheckMarksSel.GetSelectedRow(row), DataRowView)("NumControl")
                    Dim cmpSeries As String = CType(grdCheckMarksSel.GetSelectedRow(row), DataRowView)(CS_FIELDSERIEFOLIO)
                    ' paso 1 cargar la factura
                    Dim OperacionBAL = New CLS_OperacionBAL
                    Dim SerieBAL = New CLS_SerieBAL
                    Dim ComprobanteBAL = New CLS_TipoComprobanteBAL
                    Dim Operacion As CLS_OperacionInfo
                    Dim oSerieInfo = SerieBAL.GetSeriesBySerie(cmpSeries)
                    ' A series marked OmitirFactura is for internal control only, so the row is
                    ' skipped after a message and nothing is generated.
                    If oSerieInfo.OmitirFactura Then
                        MessageBox.Show("La serie seleccionada para esta operación está marcada para control interno por lo que no se puede imprimir o generar comprobante.")
                    Else
                        Dim oTipoComprobante = ComprobanteBAL.GetTipoComprobante(oSerieInfo.OperationType)
                        Operacion = OperacionBAL.GetOperacion(oSerieInfo, nCtrlNum)
                        Operacion.InvoiceDate = dInvoiceDate
                        Operacion.TipoComprobante = oTipoComprobante
                        ' For income operations, the receptor's previously issued Traslado
                        ' comprobantes (filtered by cFiltroComprobantesEmitidos) are looked up. If
                        ' any exist, answering No leaves the whole handler, and Finally still
                        ' clears and reloads.
                        If oTipoComprobante.TipoOperacion = TipoOperacion.Ingreso Then
                            Dim rfc As String = Operacion.Receptor.Rfc
                            Dim c_ComprobantesEmitidos As New CLS_ComprobanteBAL
                            Dim ComprobantesEmitidos As DataTable = c_ComprobantesEmitidos.GetComprobantesEmitidos33Table(rfc, [GLOBAL].CONFIG.DbSystem, TipoOperacion.Traslado, cFiltroComprobantesEmitidos)
                            If Not IsNothing(ComprobantesEmitidos) AndAlso ComprobantesEmitidos.Rows.Count > 0 Then
                                Dim msgResult As DialogResult = MessageBox.Show(String.Format("El receptor con RFC {0} emitió Facturas de {1} El CFDI exige que se emitan primero las facturas y luego las restrucciones!, ¿Quiere emitir solamente la factura?",
                                                                                               Operacion.Receptor.Rfc, cNOMTRS),
                                                                                              "Emisión de Facturas de Equipo",
                                                                                              MessageBoxButtons.YesNo,
                                                                                              MessageBoxIcon.Question)
                                If msgResult = DialogResult.No Then Exit Sub
                            End If
                        End If
                        Dim NewCfd As New CLS_ComprobanteInfo
                        Dim Addenda As CLS_AddendaInfo
                        ' The addenda is chosen by receptor RFC, operation type as a string and
                        ' order number; the same addenda is reused for the credit note built
                        ' further down.
                        Addenda = CLS_Addenda.SelectAddenda(Operacion.Receptor.Rfc, CType(Operacion.TipoComprobante.TipoOperacion, String), Operacion.NumeroOrden)
                        ' All four receptor fields must be non-empty. If any one is empty, for
                        ' example Municipio, only the informational message naming the control
                        ' number is shown, and no comprobante is built.
                        If Not String.IsNullOrEmpty(Operacion.Receptor.Rfc) AndAlso
                                Not String.IsNullOrEmpty(Operacion.Receptor.RazonSocial) AndAlso
                                Not String.IsNullOrEmpty(Operacion.Receptor.DomicilioFical.Municipio) AndAlso
                                Not String.IsNullOrEmpty(Operacion.Receptor.DomicilioFical.Estado) Then
                            ' Single-company path: the comprobante is built and printed or mailed
                            ' on the system connection. A non-zero ExtraNumerico8 also generates a
                            ' credit note, and a positive result sets NumRelacion to 1 in the grid
                            ' row until the reload in Finally replaces it.
                            If Not _GalbedexOnQInfo.FacturaMasDeUnaRazonSocial Then
                                NewCfd = OperacionBAL.CreateCfdWithLorvavexLibrary2(Operacion, Addenda)
                                Dim cfdBal = New CLS_ComprobanteBAL() With {.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString}
                                Dim rslt = cfdBal.PrintAndSendByMail(NewCfd, GenerarNotaCredito, True)
                                If Operacion.ExtraNumerico8 <> 0 Then cfdBal.GeneraNotaCredito(Operacion, GenerarNotaCredito, _GalbedexOnQInfo)
                                If rslt > 0 Then
                                    CType(grdCheckMarksSel.GetSelectedRow(row), DataRowView)("NumRelacion") = 1
                                End If
                            ElseIf oListDatabase IsNot Nothing AndAlso oListDatabase.Count > 1 Then
                                oSerieInfoPre = New CLS_SerieBAL With {.ConnectionString = oDatabaseBAL.GetConnectionString(oListDatabase(0))}.GetSeriesBySerie(Operacion.FolioSerie)
                                oSerieInfoNot = New CLS_SerieBAL With {.ConnectionString = oDatabaseBAL.GetConnectionString(oListDatabase(1))}.GetSeriesBySerie(Operacion.FolioSerie)
                                Dim vOperacionIngresoBAL As New CLS_OperacionBAL() With {.ConnectionString = oDatabaseBAL.GetConnectionString(oListDatabase(0))}
                                Dim vOperacionIngresoInfo = vOperacionIngresoBAL.GetOperacionByNumeroControl(oSerieInfoPre, Operacion)
                                If Not vOperacionIngresoInfo Is Nothing AndAlso vOperacionIngresoInfo.Id > 0 Then
                                    vOperacionIngresoInfo.InvoiceDate = dInvoiceDate
                                    vOperacionIngresoInfo.TipoComprobante = oTipoComprobante
                                    NewCfd = vOperacionIngresoBAL.CreateCfdWithLorvavexLibrary2(vOperacionIngresoInfo, Addenda)

                                    Dim cfdBal = New CLS_ComprobanteBAL() With {.ConnectionString = oDatabaseBAL.GetConnectionString(oListDatabase(0))}
                                    Dim rslt = cfdBal.PrintAndSendByMail(NewCfd, True, True)
                                End If
                                vOperacionIngresoBAL = New CLS_OperacionBAL() With {.ConnectionString = oDatabaseBAL.GetConnectionString(oListDatabase(1))}
                                Dim vOperacionEgresoInfo = vOperacionIngresoBAL.GetOperacionByNumeroControl(oSerieInfoNot, Operacion)
                                If Not vOperacionEgresoInfo Is Nothing AndAlso vOperacionEgresoInfo.Id > 0 Then
                                    vOperacionEgresoInfo.InvoiceDate = dInvoiceDate
                                    vOperacionEgresoInfo.TipoComprobante = oTipoComprobante
                                    Dim NewCfdEgr As CLS_ComprobanteInfo = vOperacionIngresoBAL.CreateCfdWithLorvavexLibrary2(vOperacionEgresoInfo)
                                    Dim rsltEgr = New CLS_ComprobanteBAL() With {.ConnectionString = oDatabaseBAL.GetConnectionString(oListDatabase(1))}.PrintAndSendByMail(NewCfdEgr, True, True)
                                End If
                                ' The operation in the default database is marked generated after
                                ' both lookups, whether or not either of them found a matching
                                ' operation.
                                Operacion.IsGenerated = True
                                OperacionBAL.UpdateStatusGenerado(Operacion)
                            Else
                                Throw New Exception("No se tenia configurada la multibase")
                            End If
                            ' After either path, an Egreso series whose relation type equals cFE01
                            ' also marks the relation status, builds a credit-note operation from
                            ' NewCfd, generates it, and prints or mails it according to the global
                            ' flags.
                            If New CLS_TipoComprobanteBAL().GetTipoComprobante(oSerieInfo.OperationType).TipoCfd = TypeCFD.Egreso AndAlso
                               Operacion.TipoRelacionCFDIRelacionado = cFE01 Then
                                Dim drBAL As New CLS_DocumentoRelacionBAL()
                                Dim oNotaCreditoInfo As New CLS_OperacionInfo
                                drBAL.SetEstatusRelacion(NewCfd, True)
                                oNotaCreditoInfo = drBAL.CreateNotaByComprobante(NewCfd)
                                Dim NewCfdEgr As CLS_ComprobanteInfo = OperacionBAL.CreateCfdWithLorvavexLibrary2(oNotaCreditoInfo, Addenda)
                                If NewCfdEgr IsNot Nothing Then
                                    Dim cfdBal = New CLS_ComprobanteBAL() With {
                                        .ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
                                    }
                                    ' The second argument follows SeImprimeAlGenerar and the third
                                    ' follows SeEnviaAlGenerar. Example: print only gives (True,
                                    ' False), send only gives (False, True), both give (True,
                                    ' True), and neither skips the call.
                                    If (MOD_General.gGeneralConfig.SeEnviaAlGenerar Or MOD_General.gGeneralConfig.SeImprimeAlGenerar) Then
                                        If MOD_General.gGeneralConfig.SeEnviaAlGenerar And MOD_General.gGeneralConfig.SeImprimeAlGenerar Then
                                            cfdBal.PrintAndSendByMail(NewCfdEgr, True, True)
                                        ElseIf MOD_General.gGeneralConfig.SeEnviaAlGenerar Then
                                            cfdBal.PrintAndSendByMail(NewCfdEgr, False, True)
                                        Else
                                            cfdBal.PrintAndSendByMail(NewCfdEgr, True, False)
                                        End If
                                    End If
                                End If
                            End If
                            ' Advances the bar and repaints before the panel is hidden again for
                            ' this row.
                            ProgressBarControl1.PerformStep()
                            Application.DoEvents()
                            GridControl1.Visible = False
                        Else
                            MessageBox.Show(String.Format("La operación {0} no se puede generar. El CFD no esta completo. Favor de editar la operación.", nCtrlNum), "Nota", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Every error is reported as a plain message. Finally hides the panel, clears the
            ' check marks and reloads the grid on every exit, including the Exit Sub calls inside
            ' Try.
            MessageBox.Show(ex.Message())
        Finally
            GridControl1.Visible = False
            grdCheckMarksSel.ClearSelection()
            CargaDatos()
        End Try
    End Sub

    ''' <summary>
    ''' Each resize re-runs InicializaInterfaz so the layout is recalculated for the new size.
    ''' </summary>
    Private Sub xFacturas_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        InicializaInterfaz()
    End Sub

    Private Sub btnEditAddenda_ItemClick(sender As Object, e As ItemClickEventArgs)
        ' Clicks that arrive while an edit is already in progress are ignored, and the wait cursor
        ' is restored in Finally.
        If Me.bActivado = True Then
            Me.bActivado = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If grdCheckMarksSel IsNot Nothing Then
                    If grdCheckMarksSel.SelectedCount > 0 Then
                        ' Only the first checked row is edited, any other checked rows are
                        ' ignored, and all check marks are cleared afterwards.
                        Dim nCtrlNum As Integer = CType(grdCheckMarksSel.GetSelectedRow(0), DataRowView)("NumControl")
                        Dim cmpSeries As String = CType(grdCheckMarksSel.GetSelectedRow(0), DataRowView)(CS_FIELDSERIEFOLIO)
                        ' paso 1 cargar la factura
                        Dim SerieBAL = New CLS_SerieBAL
                        Dim ComprobanteBAL = New CLS_TipoComprobanteBAL
                        Dim Operacion As CLS_OperacionInfo
                        Dim oSerieInfo = SerieBAL.GetSeriesBySerie(cmpSeries)
                        Dim oTipoComprobanteInfo = ComprobanteBAL.GetTipoComprobante(oSerieInfo.OperationType)
                        Operacion = New CLS_OperacionBAL().GetOperacion(oSerieInfo, nCtrlNum)
                        Operacion.TipoComprobante = oTipoComprobanteInfo
                        ' The addenda is resolved with the same arguments as in generation, so the
                        ' editor opens on the addenda that generation would attach.
                        Dim Addenda = CLS_Addenda.SelectAddenda(Operacion.Receptor.Rfc, CType(Operacion.TipoComprobante.TipoOperacion, String), Operacion.NumeroOrden)
                        CLS_Addenda.PerformAddendaEditForm(Operacion, Addenda)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("No se pudo editar el objeto {0}", ex.Message))
            Finally
                grdCheckMarksSel.ClearSelection()
                bActivado = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Saves the grid layout that Load restores through RestoreDevexpressLayout on the next
    ''' opening.
    ''' </summary>
    Private Sub xFEC500100_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveDevexpressLayout(Me, GridView1)
    End Sub


End Class
