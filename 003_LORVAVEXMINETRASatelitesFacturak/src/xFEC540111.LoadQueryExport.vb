' Lists the comprobantes issued for a chosen ejercicio and serie in a DevExpress grid whose rows
' the user can check and export as XML, PDF or Excel. Load runs once: it attaches the checkmark
' selection to the grid view, loads the shared general configuration and the filter controls, and
' creates the CLS_Invoices helper that restores the layout and later does the exports. The refresh
' handler validates the filters and chooses a business-layer query by CFD version, project lookup
' and wParameter. It then drops rows whose TipoComprobante matches a payment series, fetches the
' related payment comprobantes, adds cancellation text columns and binds a two-table DataSet.
' Every long handler shares bEnableEvents as a busy flag, so a click or selection change that
' arrives while another handler runs is ignored.
Imports LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Partial Public Class xFEC540111
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Properties"

    ''' <summary>
    ''' Created only in Load and used to restore and save the grid layout and to run every XML/PDF
    ''' export; it stays Nothing until Load reaches that step, which is why FormClosing checks it
    ''' first.
    ''' </summary>
    Dim oCLS_CFD_CloseGridColumnSelector As CLS_Invoices
    ''' <summary>
    ''' Empty means the refresh asks for all comprobantes; any other text switches to the
    ''' WithOperation queries. It starts as String.Empty because the refresh calls Trim on it.
    ''' </summary>
    Dim wParameter As String = String.Empty
    ''' <summary>
    ''' Passed only to the v3.3 WithOperation queries, together with wParameter and a database or
    ''' project name.
    ''' </summary>
    Dim wOperation As String

    Private mIsReciboNet As Boolean
    ''' <summary>
    ''' Chooses the window caption in Load and in the refresh ("PAGO RECIBO NETO" or "VENTA PAGO
    ''' RECIBO NETO" when True, "COMPROBANTES" otherwise).
    ''' </summary>
    Property IsReciboNet As Boolean
        Get
            Return mIsReciboNet
        End Get
        Set(value As Boolean)
            mIsReciboNet = value
        End Set
    End Property

    ''' <summary>
    ''' Tracks the checked rows of gvwProductosExistencias; the export handlers hand it to the
    ''' helper, and the refresh clears it in its Finally so checks never survive a reload.
    ''' </summary>
    Dim _mGridCheckMarksSelections As WinForms.Common.GridCheckMarksSelection

    Private mViewSeries As String
    Public Property ViewSeries() As String
        Get
            Return Me.mViewSeries
        End Get
        Set(ByVal value As String)
            Me.mViewSeries = value
        End Set
    End Property

    Private mFieldOperation As String
    Public Property FieldOperation() As String
        Get
            Return Me.mFieldOperation
        End Get
        Set(ByVal value As String)
            Me.mFieldOperation = value
        End Set
    End Property
#End Region

#Region "Form Methods"

    ''' <summary>
    ''' Called when the form is loaded
    '''  - Loads form components
    '''  - Sets column filters
    '''  - Restores user layout for the form
    ''' </summary>
    Private Sub xFEC540111_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bStart makes the body run only on the first Load. Clearing bEnableEvents keeps handlers
        ' such as the refresh, which also handles cboAnos.SelectedIndexChanged, from querying
        ' while the combos are filled and cboAnos.Text is reset below.
        If Me.bStart Then
            Me.bStart = False
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor

                ' FORM VARIABLES
                Me.FormNameBarStaticItem.Caption = MyBase.Name
                Try

                    ' SHOWS THE FIND PANEL
                    Me.gvwProductosExistencias.ShowFindPanel()

                    ' Built before the helper and the filters because the refresh and export
                    ' handlers read it. If Load fails before this line, it stays Nothing.
                    _mGridCheckMarksSelections = New WinForms.Common.GridCheckMarksSelection(Me.gvwProductosExistencias)
                    ' gGeneralConfig is shared state loaded on first need; the refresh repeats the
                    ' same check, so whichever runs first loads it.
                    If gGeneralConfig Is Nothing Then
                        Dim oCLS_GeneralConfig26BAL As New CLS_GeneralConfigBAL
                        gGeneralConfig = oCLS_GeneralConfig26BAL.LoadGeneralConfiguracion
                    End If

                    ' CHARGE FILTERING COMPONENTS: COMBO BOXES, DATE FORMATS, ETC
                    Me.LoadPeriods()
                    ' Fill the ejercicio, CFDI type and status filters before the default
                    ' ejercicio and the empty serie are assigned, so those defaults land on
                    ' populated controls.
                    Me.LoadEjercicios()
                    Me.LoadTipoCfdi()
                    Me.LoadEstatusCfdi()

                    ' SET DEFAULT VALUE FOR EJERCICIO
                    Me.spnNumero.Value = 2019D

                    ' SET DEFAULT VALUE FOR SERIE
                    Me.cboAnos.Text = String.Empty

                    ' Seteamos por omision que se haga filtro normal por texto libre
                    For i As Integer = 0 To System.Convert.ToInt32(Me.gvwProductosExistencias.Columns.Count) - 1
                        ' Every column's auto-filter row matches by substring, so typing "12" in a
                        ' column keeps a value such as "A120" instead of only values starting with
                        ' "12".
                        Me.gvwProductosExistencias.Columns(i).OptionsFilter.AutoFilterCondition = Global.DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
                    Next

                    ' CREATE AN ISTANCE OF THE OF THE FORMS AND COMPONENTS HELPER CLASS
                    Me.oCLS_CFD_CloseGridColumnSelector = New CLS_Invoices()

                    ' FROM THIS POINT ON, THE HELPER CLASS WILL BE USED IN CHARGING AND RESTORING THE 
                    ' LAYOUT OF THE FORM CONTROLS AND GRIDVIEWS TO THEIR PROPER USER SETTINGS

                    ' CALL THE FORM SETTINGS RESTORER METHOD
                    Me.oCLS_CFD_CloseGridColumnSelector.RestoreDevexpressLayout(Me, Me.gvwProductosExistencias)

                    ' The caption here has no serie; the refresh later rebuilds it with the
                    ' selected serie text appended.
                    Me.Text = IIf(Me.IsReciboNet, "PAGO RECIBO NETO", "COMPROBANTES")

                    ' The button for viewing stored PDFs shows only when the configuration says
                    ' PDFs are saved in the database. gGeneralConfig is loaded above, so it is not
                    ' Nothing here.
                    barbtmVerPDF.Visibility = IIf(gGeneralConfig.SavePDFInDB = True, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)
                Catch ex As Exception
                    MessageBox.Show(String.Format("No se pudo cargar la ventana de facturas.{0}Favor de reintentar.", ex.Message))
                Finally
                    ' Runs after success or failure, so events are re-enabled and the cursor
                    ' restored even when Load shows its error message.
                    MyBase.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called when the form is closing
    '''  - Calls the form to save the users layout settings
    ''' </summary>
    Private Sub xFEC540111_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' CALL THE FORM SETTINGS SAVER METHOD
        If Me.oCLS_CFD_CloseGridColumnSelector IsNot Nothing Then
            ' Saves the same view that Load restored, so the user's column layout persists between
            ' sessions. The check skips saving when Load never created the helper.
            Me.oCLS_CFD_CloseGridColumnSelector.SaveDevexpressLayout(Me, Me.gvwProductosExistencias)
        End If
    End Sub

#End Region

#Region "GridView Events"

    ''' <summary>
    ''' Called before the style is applied to the row 
    ''' - Applies style if the  comprobante is canceled
    ''' </summary>
    Private Sub gridView_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)
        ' Colours cancelled rows salmon. Rows whose Industria equals SolicitateCancelar get
        ' orange-to-yellow, which marks a requested but not yet completed cancellation.
        Dim grd As GridView = CType(sender, GridView)
        ' IF THE GRID IS THE MASTER GRID AND NOT A RELATIONAL DETAIL GRID
        If e.RowHandle >= 0 Then

            ' The Canceled check comes first, so a cancelled row keeps the salmon style whatever
            ' its Industria value. Negative row handles belong to group and other special rows and
            ' are skipped above.
            If CType(grd.GetRowCellValue(e.RowHandle, grd.Columns("Canceled")), Boolean) Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            Else
                ' Industria can hold DBNull, and converting DBNull to Integer would throw, so null
                ' rows keep the default appearance.
                If Not IsDBNull(grd.GetRowCellValue(e.RowHandle, grd.Columns("Industria"))) Then
                    If CType(grd.GetRowCellValue(e.RowHandle, grd.Columns("Industria")), Integer) = CLS_ComprobanteInfo.eEstatusCancelacion.SolicitateCancelar Then
                        e.Appearance.BackColor = Color.FromArgb(255, 200, 100)
                        e.Appearance.BackColor2 = Color.LightYellow
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same salmon style as above, but keyed on the CanceladoSINF column, which the refresh fills
    ''' from the Industria status.
    ''' </summary>
    Private Sub gridViewReceptor_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)
        Dim grd As GridView = CType(sender, GridView)
        ' IF THE GRID IS THE MASTER GRID AND NOT A RELATIONAL DETAIL GRID
        If e.RowHandle >= 0 Then

            If CType(grd.GetRowCellValue(e.RowHandle, grd.Columns("CanceladoSINF")), Boolean) Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub
#End Region

#Region "Bar Button Events"

    Private Sub barbtmExportarDeEtsXML_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' The busy flag makes a second click ignored while an export or refresh is still running.
        ' The Finally resets it whether the export succeeds or throws.
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Me.SetProgramMessage("Exportando archivos XML a partir de código xml almacenado por ets desde CloudUP...")

                ' The helper reads the checked rows from the selection object and receives the
                ' form as well, unlike ExportXML below, which receives only the selection.
                Me.oCLS_CFD_CloseGridColumnSelector.ShowXML(Me._mGridCheckMarksSelections, Me)

            Catch ex As Exception
                MessageBox.Show(String.Format("No fue posible generar los archivos XML.{0}Favor de revisar la configuración.", ex.Message))
            Finally
                MyBase.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub barbtmExportarDeEtsPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Me.SetProgramMessage("Exportando archivos PDF...")

                ' Same pattern as the XML variant: checked rows plus the form go to the helper,
                ' and any exception becomes one message box.
                Me.oCLS_CFD_CloseGridColumnSelector.ShowPDF(Me._mGridCheckMarksSelections, Me)

            Catch ex As Exception
                MessageBox.Show(String.Format("No fue posible generar los archivos PDF.{0}Favor de revisar la configuración.", ex.Message))
            Finally
                MyBase.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub barbtmExportarRPTViewXLSX_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles stiGeneralEXCEL.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Me.SetProgramMessage("Generando archivo de excel...")

                ' Exports from the grid view rather than the DataSet, so what goes to Excel
                ' follows the view's current grid.
                ExportAndOpenExcelFile(Me.gvwProductosExistencias)

            Catch ex As Exception
                MessageBox.Show(String.Format("No fue posible exportar el archvio de excel.{0}Favor de revisar la configuración.", ex.Message))
            Finally
                MyBase.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Wired to both the filter button and the serie combo, so choosing a serie reloads
    ''' immediately. The guard stops a second reload when one is already running.
    ''' </summary>
    Private Sub barbtmActualizar_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProductosExistenciasFiltro.Click, cboAnos.SelectedIndexChanged
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                ' The wait form is shown only if not already up, and the Finally closes it only if
                ' visible, so early exits never leave it open.
                If Not Me.SplashScreenManager1.IsSplashFormVisible Then
                    Me.SplashScreenManager1.ShowWaitForm()
                End If
                Me.SplashScreenManager1.SetWaitFormDescription("Generando vista...")

                ' CREATES AN INSTANCE OF THE G3 LAYER TO GET INFORMATION FROM 
                ' THE BACK-END
                Dim oCLS_ComprobanteBAL As New CLS_ComprobanteBAL

                ' The spin editor holds a Decimal; it is converted to an Integer ejercicio, for
                ' example 2019D becomes 2019.
                Dim wEjercicio As Integer = System.Convert.ToInt32(Me.spnNumero.Value)

                ' The query uses ShortString_ of the combo text, while the caption below uses the
                ' full combo text.
                Dim wSerie As String = Me.ShortString_(Me.cboAnos.Text)

                ' The caption is updated before validation, so it changes even when a check below
                ' rejects the filters.
                Me.Text = String.Format("{0} {1}",
                                        IIf(Me.IsReciboNet, "VENTA PAGO RECIBO NETO", "COMPROBANTES"),
                                        Me.cboAnos.Text)

                ' Ejercicios menores al 2009 no se pueden seleccionar
                If wEjercicio <= 2008 Then
                    ' 2008 and earlier are rejected, 2009 is accepted. Exit Sub inside the Try
                    ' still runs the Finally, which restores the flag, cursor and wait form.
                    MessageBox.Show("Favor de seleccionar un ejercicio mayor o igual al 2009.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' An empty or whitespace-only serie stops the reload with a message, leaving the
                ' grid as it was.
                If String.IsNullOrWhiteSpace(wSerie) Then
                    MessageBox.Show("Favor elegir una serie.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If gGeneralConfig Is Nothing Then
                    Dim oCLS_GeneralConfig26BAL As New CLS_GeneralConfigBAL
                    gGeneralConfig = oCLS_GeneralConfig26BAL.LoadGeneralConfiguracion
                End If

                Dim oCLS_ProjectInfo33 As New CLS_ProjectInfo
                ' The project info is looked up only when FindProjectSinfGuardata returns no name.
                ' When a name is found, the lookup is skipped and oCLS_ProjectInfo33 keeps the
                ' instance created at its declaration.
                Dim bSINFProjectName As String = FindProjectSinfGuardata("SINF_Facturak")
                If String.IsNullOrWhiteSpace(bSINFProjectName) Then

                    ' An IdSINFProject of 0 is replaced with the global ProjectCode, and the
                    ' change is written into the shared configuration, so later refreshes reuse
                    ' it.
                    If gGeneralConfig.IdSINFProject = 0 Then
                        gGeneralConfig.IdSINFProject = CInt(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.ProjectCode)
                    End If

                    Dim oCHK_NETBAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                    ' LicenseServiceActive is called on the proxy before any project lookup, and
                    ' the same proxy serves as the fallback below.
                    oCHK_NETBAL.LicenseServiceActive()

                    ' The project is first looked up by id through CLS_Project; only when that
                    ' returns Nothing is the license proxy asked for it.
                    oCLS_ProjectInfo33 = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(gGeneralConfig.IdSINFProject)
                    If oCLS_ProjectInfo33 Is Nothing Then
                        oCLS_ProjectInfo33 = oCHK_NETBAL.GetProject(gGeneralConfig.IdSINFProject)
                    End If
                End If

                ' CALL THE BUSSINESS LAYER METHOD THAT RETRIVES INFORMATION FROM SERVER
                Dim wDataTable As DataTable

                ' Revisamos si requerimos regresar todo o por operacion_CodOperacion.Para ese caso.
                If String.IsNullOrEmpty(wParameter.Trim) Then
                    ' No se reqiere CodOperacion.regresamos todo.
                    If gGeneralConfig.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.v3_3 Then
                        ' Decision for v3.3: a project with Id > 0 queries by its EbookDatabase;
                        ' otherwise a found project name is passed instead; with neither, the
                        ' plain query by ejercicio and serie runs.
                        If oCLS_ProjectInfo33 IsNot Nothing AndAlso oCLS_ProjectInfo33.Id > 0 Then
                            ' Buscamos por proyecto SINF_FACTURAK
                            wDataTable = oCLS_ComprobanteBAL.GetComprobantesEmitidosTable33(wEjercicio, wSerie, oCLS_ProjectInfo33.EbookDatabase)
                        Else
                            If Not String.IsNullOrWhiteSpace(bSINFProjectName) Then
                                wDataTable = oCLS_ComprobanteBAL.GetComprobantesEmitidosTable33(wEjercicio, wSerie, bSINFProjectName)
                            Else
                                wDataTable = oCLS_ComprobanteBAL.GetComprobantesEmitidosTable(wEjercicio, wSerie)
                            End If
                        End If
                    Else
                        ' Versions other than v3.3 always use the plain query, whatever the
                        ' project lookup found.
                        wDataTable = oCLS_ComprobanteBAL.GetComprobantesEmitidosTable(wEjercicio, wSerie)
                    End If
                Else
                    ' Si se reqiere CodOperacion.regresamos este grupo
                    If gGeneralConfig.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.v3_3 Then
                        ' Same ladder as the unfiltered branch, with wParameter and wOperation
                        ' added to the v3.3 calls.
                        If oCLS_ProjectInfo33 IsNot Nothing AndAlso oCLS_ProjectInfo33.Id > 0 Then
                            ' Buscamos por proyecto SINF_FACTURAK
                            wDataTable = oCLS_ComprobanteBAL.GetComprobantesEmitidosWithOperationTable33(wEjercicio, wSerie, wParameter, wOperation, oCLS_ProjectInfo33.EbookDatabase)
                        Else
                            If Not String.IsNullOrWhiteSpace(bSINFProjectName) Then
                                wDataTable = oCLS_ComprobanteBAL.GetComprobantesEmitidosWithOperationTable33(wEjercicio, wSerie, wParameter, wOperation, bSINFProjectName)
                            Else
                                ' This non-project variant and the non-v3.3 one below receive
                                ' wParameter but not wOperation.
                                wDataTable = oCLS_ComprobanteBAL.GetComprobantesEmitidosWithOperationTable(wEjercicio, wSerie, wParameter)
                            End If
                        End If
                    Else
                        wDataTable = oCLS_ComprobanteBAL.GetComprobantesEmitidosWithOperationTable(wEjercicio, wSerie, wParameter)
                    End If
                End If

                Me.SplashScreenManager1.SetWaitFormDescription("Generando vista de rentas...")
                ' FILL THE GRID WITH RENTA ASSOCED DATA
                Dim wFoundFlag As Boolean = False

                ' A Nothing result leaves the previous data source bound; the Finally still clears
                ' the checked rows.
                If Not wDataTable Is Nothing Then

                    Dim oCBS_SerieBAL As New CLS_SerieBAL
                    ' Rows of this series table are matched against each comprobante's
                    ' TipoComprobante to choose which comprobantes are removed from the list.
                    Dim oDataTableSeriesPAG As DataTable = oCBS_SerieBAL.GetSeriesPAG

                    ' FIND IF THE COMPROBANTE IDCOMPROBANTES ARE ALREADY IN THE RENTAS DATATABLE.
                    ' IF ALREADY IN THERE, IGNORE THE COMPROBANTE. OTHERWISE, ADD IT AS A NEW COMPROBANTE PAGO TO THE LIST.
                    Dim oListDeleted As New List(Of DataRow)
                    Dim wUUIDRefs As String = String.Empty
                    ' For each comprobante, the series are scanned until one has a SerieFacturak
                    ' equal to its TipoComprobante. Such rows are queued for removal and left out
                    ' of the reference list; all others are added to it.
                    For Each oDataRowCOMP As DataRow In wDataTable.Rows
                        For Each oDataRowRENT As DataRow In oDataTableSeriesPAG.Rows
                            If oDataRowCOMP("TipoComprobante").ToString = oDataRowRENT("SerieFacturak").ToString Then
                                oListDeleted.Add(oDataRowCOMP)
                                wFoundFlag = True
                                Exit For
                            Else
                                wFoundFlag = False
                            End If
                        Next
                        If Not wFoundFlag Then
                            If String.IsNullOrEmpty(wUUIDRefs) Then
                                ' IDs are quoted and joined with '^'. For example, kept IDs 10 and
                                ' 11 give "'10'^'11'": the first has no separator and each later
                                ' one is prefixed with it.
                                wUUIDRefs = String.Format("'{0}'", oDataRowCOMP("IDComprobante").ToString)
                            Else
                                wUUIDRefs &= String.Format("^'{0}'", oDataRowCOMP("IDComprobante").ToString)
                            End If
                        End If
                    Next

                    Dim oCLS_RecepcionPagosBAL As New Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
                    ' Fetches the emitted payment comprobantes for the built list. When every row
                    ' was removed, the list passed is String.Empty.
                    Dim wDataTableRENT As DataTable = oCLS_RecepcionPagosBAL.GetComprobantesByUUIDs(wUUIDRefs, CLS_ComprobanteInfo.eCFDDirection.Emitido)

                    ' SINCE THE ADO DATATABLE DOESN'T SUPPORT DATAROW REMOVAL DURING INTERACTION WITH A FOR EACH
                    ' THE ROW OBJECT TO REMOVE HAS TO BE STORED IN A COLLECTION FOR DEFERRED REMOVAL
                    For Each oDataRow As DataRow In oListDeleted
                        ' Removal happens after the list is built, so removed rows never appear in
                        ' the payment query.
                        wDataTable.Rows.Remove(oDataRow)
                    Next

                    ' A child table without columns still gets a Decimal IDComprobante, because
                    ' the relation below needs that column, and the related columns must have
                    ' matching types.
                    If wDataTableRENT.Columns.Count = 0 Then
                        wDataTableRENT.Columns.Add("IDComprobante", Type.GetType("System.Decimal"))
                    End If

                    If wDataTable.Columns.Contains("Industria") Then
                        ' CanceladoSINF is added as a String column holding the status text
                        ' derived from Industria; rows whose Industria is DBNull keep a null
                        ' value.
                        If Not wDataTable.Columns.Contains("CanceladoSINF") Then wDataTable.Columns.Add("CanceladoSINF", GetType(String))
                        For Each oRow As DataRow In wDataTable.Rows
                            If Not IsDBNull(oRow("Industria")) Then
                                oRow("CanceladoSINF") = CLS_CancelacionCFDI.GetEstatusCancelacion(oRow("Industria"))
                            End If
                        Next
                    End If

                    ' The list's "Estatus de cancelación" column: the text of each comprobante's cancellation status.
                    If wDataTable.Columns.Contains(ColumnasConsulta.CancelacionEstatus) Then
                        ' The text column is added only if missing, then filled by casting each
                        ' stored code to eEstatusCancelacion; DBNull codes are left empty.
                        If Not wDataTable.Columns.Contains(ColumnasConsulta.EstatusCancelacion) Then wDataTable.Columns.Add(ColumnasConsulta.EstatusCancelacion, GetType(String))
                        For Each oRow As DataRow In wDataTable.Rows
                            If Not IsDBNull(oRow(ColumnasConsulta.CancelacionEstatus)) Then
                                oRow(ColumnasConsulta.EstatusCancelacion) = CLS_CancelacionCFDI.GetEstatusCancelacion(CType(oRow(ColumnasConsulta.CancelacionEstatus), CLS_ComprobanteInfo.eEstatusCancelacion))
                            End If
                        Next
                    End If

                    ' The parent name is used below to pick the table bound to the grid; the child
                    ' name identifies the related payment rows.
                    wDataTable.TableName = "Comprobantes"
                    wDataTableRENT.TableName = "ComprobantesPAG"

                    ' CREAMOS UN DATASET CON 2 TABLAS (COMPROBANTE-MOVIMIENTOS)
                    Dim oDataSet As DataSet = New DataSet("Relaciones")

                    ' FILL THE TABLES COLLECTION
                    oDataSet.Tables.Add(wDataTable)
                    ' The tables come fresh from this refresh, so each joins only this new
                    ' DataSet. The relation is built without constraints, so repeated parent IDs
                    ' and child rows without a parent are allowed.
                    oDataSet.Tables.Add(wDataTableRENT)
                    ' CREATES A RELATION BETWEEN THE TMP_TABLE AND TOP RECORDS
                    Dim oDataRelation As DataRelation = New DataRelation("Relacion", wDataTable.Columns("IDComprobante"), wDataTableRENT.Columns("IDComprobante"), False)

                    ' ADD THE DRRELATION OBTECT TO RELATIONS COLLECTIONS OF THE DATASET
                    oDataSet.Relations.Add(oDataRelation)

                    ' RENEWS THE DATASOURCE S FOR THE DEVEXPRESS GRID
                    Me.grdEncabezado.DataSource = oDataSet.Tables("Comprobantes")

                End If

            Catch ex As Exception
                ' Unlike the other handlers' messages, this one puts a line break between the text
                ' and the exception message.
                MessageBox.Show(String.Format("No fue posible actualizar los comprobantes.{0}{1}", Environment.NewLine, ex.Message))
            Finally
                ' Cleared on every path, including validation exits, so no stale check marks refer
                ' to rows of an earlier result.
                Me._mGridCheckMarksSelections.ClearSelection()

                MyBase.SetProgramMessage(String.Empty)
                If Me.SplashScreenManager1.IsSplashFormVisible Then
                    Me.SplashScreenManager1.CloseWaitForm()
                End If
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The find panel opens without the busy flag, so it works even while another handler runs.
    ''' </summary>
    Private Sub barbtmFind_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try

            ' SHOWS THE FIND PANEL
            Me.gvwProductosExistencias.ShowFindPanel()

        Catch ex As Exception
            MessageBox.Show("Se genero un error al cargar" & ex.Message)
        End Try
    End Sub

    Private Sub barbtmExportarXML_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles stiGeneralXML.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Me.SetProgramMessage("Exportando archivos XML...")

                ' Only the checkmark selection is passed here, whereas the ShowXML variant also
                ' receives the form.
                Me.oCLS_CFD_CloseGridColumnSelector.ExportXML(Me._mGridCheckMarksSelections)

            Catch ex As Exception
                MessageBox.Show(String.Format("No fue posible generar los archivos XML.{0}Favor de revisar la configuración.", ex.Message))
            Finally
                MyBase.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub barbtmExportarPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles stiGeneralPDF.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Me.SetProgramMessage("Creando reportes PDF de los comprobantes seleccionados...")

                ' Builds PDF reports for the checked comprobantes through the same helper;
                ' failures become one message box and the Finally restores the form state.
                Me.oCLS_CFD_CloseGridColumnSelector.ExportPDF(Me._mGridCheckMarksSelections)

            Catch ex As Exception
                MessageBox.Show(String.Format("No fue posible generar los archivos PDF.{0}Favor de revisar la configuración.", ex.Message))
            Finally
                MyBase.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

#End Region

#Region "Bar Button Variables"

    Private gcClienteViewProveedor As DevExpress.XtraGrid.Columns.GridColumn
    Private gcNombreSatViewProveedor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents barbtmExportarPDF As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The row styling and the derived cancellation columns in this file work through column names,
    ''' not through these field references.
    ''' </summary>
    Friend WithEvents gcCancelado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcEstatusCancelacion As DevExpress.XtraGrid.Columns.GridColumn

#End Region


End Class
