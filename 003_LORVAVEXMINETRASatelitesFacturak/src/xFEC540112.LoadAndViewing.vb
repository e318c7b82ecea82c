' Lists the vouchers issued in a chosen year and month in a DevExpress grid, where the user can
' view the XML or PDF of checked rows or export the grid to Excel. Load runs once to prepare the
' grid, the check-mark selection, the filters and the saved layout. The load button then queries
' the business layer, post-processes the rows and binds a master table related to a detail table
' of linked vouchers. Every handler uses the shared bEnableEvents flag as a reentrancy guard and
' restores it, the cursor and the status message in Finally. mInvoices is created in Load and
' serves the layout and the viewers, so those actions rely on Load having run.
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Partial Public Class xFEC540112
    Inherits eBookGeneralRibbonForm

    Friend WithEvents clmFolio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents clmUUID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents bbtnViewXML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnViewPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents clmEstatusCancelacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents clmFechaCancelacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents bbtnExportToExcel As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Check-box selection over GridView1; the XML, PDF and Excel actions read it, and every data
    ''' load clears it because the bound rows change.
    ''' </summary>
    Private mCheckMarks As GridCheckMarksSelection
    ''' <summary>
    ''' Created near the end of Load; it restores and saves the grid layout and opens XML or PDF
    ''' files. It stays Nothing if Load fails before that point, which is why FormClosing tests it.
    ''' </summary>
    Private mInvoices As CLS_Invoices
    ''' <summary>
    ''' Series filter for the load query: when blank, LoadData_Click uses the plain queries,
    ''' otherwise the WithOperation variants; it is trimmed before that test, so it must not be
    ''' Nothing at load time.
    ''' </summary>
    Private mOperationSeries As String
    ''' <summary>
    ''' Passed to the version 3.3 WithOperation queries alongside mOperationSeries and ignored by
    ''' the older query variants.
    ''' </summary>
    Private mOperationField As String
    ''' <summary>
    ''' Backing field for IsReciboNet; it decides the window title in Load and in LoadData_Click.
    ''' </summary>
    Private mIsReciboNet As Boolean
    Private mViewSeries As String
    Private mFieldOperation As String

    ''' <summary>
    ''' Set this before the form loads, because Load reads it once to build the title.
    ''' </summary>
    Public Property IsReciboNet() As Boolean
        Get
            Return mIsReciboNet
        End Get
        Set(ByVal value As Boolean)
            mIsReciboNet = value
        End Set
    End Property

    Public Property ViewSeries() As String
        Get
            Return mViewSeries
        End Get
        Set(ByVal value As String)
            mViewSeries = value
        End Set
    End Property

    Public Property FieldOperation() As String
        Get
            Return mFieldOperation
        End Get
        Set(ByVal value As String)
            mFieldOperation = value
        End Set
    End Property

    Private Sub xFEC540401_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bStart makes this body run only on the first Load, and bEnableEvents blocks other
        ' handlers while it runs; both are shared with the base form.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                FormNameBarStaticItem.Caption = MyBase.Name
                Try
                    GridView1.ShowFindPanel()
                    mCheckMarks = New GridCheckMarksSelection(GridView1)
                    ' The general configuration is global and is loaded lazily here and again in
                    ' LoadData_Click, so whichever runs first fills it.
                    If gGeneralConfig Is Nothing Then
                        '//BAL: Cargar la Configuración General de la base de datos
                        Dim mgncBal As New CLS_GeneralConfigBAL
                        gGeneralConfig = mgncBal.LoadGeneralConfiguracion()
                    End If
                    ' These four steps run before the year, month and column settings below, so
                    ' those values are applied after the layout and filter setup.
                    LoadLayout()
                    LoadSeriesComprobantes()
                    ConfigureGrids()
                    ConfigureFilters()
                    '//Poner la fecha mas actual
                    SpinEdit1.Value = Year(Now)
                    ' An empty culture name gives the invariant culture, so the month name comes
                    ' from the invariant calendar (month 3 gives "March") and is only title-cased
                    ' with the current culture; MonthNumber must accept this text later.
                    Dim mDateFormat As System.Globalization.DateTimeFormatInfo = New System.Globalization.CultureInfo("", False).DateTimeFormat
                    ComboBoxEdit1.Text = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(mDateFormat.GetMonthName(Month(Now)))
                    '//Activar Columnas
                    For columnaIndex As Integer = 0 To System.Convert.ToInt32(GridView1.Columns.Count) - 1
                        ' Makes every column's auto-filter row match substrings instead of
                        ' prefixes.
                        GridView1.Columns(columnaIndex).OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
                    Next
                    mInvoices = New CLS_Invoices
                    ' The saved layout is applied after the filter conditions above, so a stored
                    ' layout can override them.
                    mInvoices.RestoreDevexpressLayout(Me, GridView1)
                    Me.Text = IIf(mIsReciboNet, "Recibos de Nómina Personal", "Facturas Electrónicas y Recepción de Pagos")
                    ' The save-voucher button is shown only when the configuration stores PDFs in
                    ' the database.
                    bbtnSaveVoucher.Visibility = IIf(gGeneralConfig.SavePDFInDB, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)
                Catch ex As Exception
                    ' Any error during setup is reported once; Finally still re-enables events, so
                    ' the form stays usable with partial setup.
                    MessageBox.Show(String.Format("No se pudo cargar la forma, motivo:{0}", ex.Message))
                Finally
                    MyBase.SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    Private Sub xFEC540401_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mInvoices IsNot Nothing Then
            ' Persists the user's column layout so RestoreDevexpressLayout in Load can bring it
            ' back next time.
            mInvoices.SaveDevexpressLayout(Me, GridView1)
        End If
    End Sub

    ''' <summary>
    ''' Colours the emitted-voucher rows: cancelled rows are salmon, and rows whose cancellation
    ''' status is Pendiente are orange, with the first branch winning. Negative row handles are
    ''' skipped because they are not data rows, and a DBNull status is checked before CInt so it
    ''' does not throw.
    ''' </summary>
    Private Sub gvwComprobantes_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)
        Dim mView As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If e.RowHandle >= 0 Then
            If CBool(mView.GetRowCellValue(e.RowHandle, mView.Columns(FN_CANCELADO))) Then
                e.Appearance.BackColor = System.Drawing.Color.Salmon
                e.Appearance.BackColor2 = System.Drawing.Color.SeaShell
            ElseIf Not IsDBNull(mView.GetRowCellValue(e.RowHandle, mView.Columns(FN_CLS_ESTATUS_CANCELACION))) AndAlso CInt(mView.GetRowCellValue(e.RowHandle, mView.Columns(FN_CLS_ESTATUS_CANCELACION))) = eStatusConcepto.Pendiente Then
                e.Appearance.BackColor = System.Drawing.Color.FromArgb(255, 200, 100)
                e.Appearance.BackColor2 = System.Drawing.Color.LightYellow
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same cancelled-row colouring for the payments view, keyed on the FN_CANCELADO1 column and
    ''' with no pending state.
    ''' </summary>
    Private Sub gvwComprobantesPagos_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)
        Dim mView As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If e.RowHandle >= 0 Then
            If CBool(mView.GetRowCellValue(e.RowHandle, mView.Columns(FN_CANCELADO1))) Then
                e.Appearance.BackColor = System.Drawing.Color.Salmon
                e.Appearance.BackColor2 = System.Drawing.Color.SeaShell
            End If
        End If
    End Sub

    Private Sub bbtnViewXML_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Comenzando proceso...")
                ' ShowXML receives the check-mark selection and the form, so which rows are shown
                ' depends on what the user has checked.
                mInvoices.ShowXML(mCheckMarks, Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("Se produjo el siguiente error al visualizar el XML: {0}", ex.Message))
            Finally
                MyBase.SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub bbtnViewPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Comenzando proceso...")
                ' Same pattern as the XML viewer, delegating to ShowPDF with the current
                ' check-mark selection.
                mInvoices.ShowPDF(mCheckMarks, Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("Se produjo el siguiente error al visualizar el PDF: {0}", ex.Message))
            Finally
                MyBase.SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub bbtnToExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Export runs only when the grid has rows and at least one row is checked;
                ' otherwise the click silently does nothing. The whole GridView1 is passed, not
                ' only the checked rows.
                If GridView1.RowCount > 0 AndAlso mCheckMarks.SelectedCount > 0 Then
                    SetProgramMessage("Exportando a Excel...")
                    CLS_Excel.ExportAndOpenExcelFile(GridView1)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("No se pudo exportar el reporte a Excel, motivo:{0}", ex.Message))
            Finally
                MyBase.SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Builds the grid data for the chosen year and month in order: validate input, resolve the
    ''' project database, pick one of six query calls, adjust and filter rows, fetch linked
    ''' vouchers, then bind a master-detail DataSet.
    ''' </summary>
    Private Sub LoadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Dim mFechaAño As Integer = Nothing
        Dim mFechaMes As String = Nothing
        Dim mProject As CLS_ProjectInfo = Nothing
        Dim mDatabaseProject As String = Nothing
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' The wait form is shown only if it is not already up; Finally closes it on every
                ' exit path, including the validation exits.
                If SplashScreenManager1.IsSplashFormVisible = False Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                '//Cargando los comprobantes emitidos
                SplashScreenManager1.SetWaitFormDescription("Cargando Comprobantes Emitidos...")
                Dim mSerieBal As CLS_ComprobanteBAL = New CLS_ComprobanteBAL()
                mFechaAño = Convert.ToInt32(SpinEdit1.Value)
                ' MonthNumber turns the combo text back into a month number; the result is held as
                ' a String and compared numerically below.
                mFechaMes = Me.MonthNumber(ComboBoxEdit1.Text)
                ' Placeholder {1} comes first, so the title reads month then kind, for example
                ' "March Facturas Electrónicas y Recepción de Pagos...".
                Me.Text = String.Format("{1} {0}...", IIf(mIsReciboNet, "Recibos de Nómina Personal", "Facturas Electrónicas y Recepción de Pagos"), ComboBoxEdit1.Text)

                ' Years up to 2008 are rejected. Exit Sub inside Try still runs Finally, so the
                ' flag, cursor and wait form are restored.
                If mFechaAño <= 2008 Then
                    MessageBox.Show("El año debe ser superior a 2008" _
                                    , Minetra.ContentMessage.MSG_MINETRA _
                                    , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                If mFechaMes <= 0 Then
                    MessageBox.Show("El mes debe ser mayor a 0" _
                                        , Minetra.ContentMessage.MSG_MINETRA _
                                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If gGeneralConfig Is Nothing Then
                    '//BAL: Cargar la Configuración General de la base de datos
                    Dim mgncBal As New CLS_GeneralConfigBAL
                    gGeneralConfig = mgncBal.LoadGeneralConfiguracion()
                End If

                mProject = New CLS_ProjectInfo
                ' A project code found here is used directly as the database name for the version
                ' 3.3 queries, and the project lookup below is skipped.
                mDatabaseProject = FindProjectSinfGuardata("ProjectCode")
                If String.IsNullOrWhiteSpace(mDatabaseProject) Then
                    ' With no stored project id, it falls back to the ProjectCode from the global
                    ' configuration before the lookup.
                    If gGeneralConfig.IdSINFProject = Nothing Then
                        gGeneralConfig.IdSINFProject = CInt(LORVAVEX.EVRERA.GLOBAL.CONFIG.ProjectCode)
                    End If
                    ' The license service is activated before the lookups; if the local lookup
                    ' returns Nothing, the license proxy is asked for the same id.
                    Dim mCLP As New CLS_LicenseServiceProxy : mCLP.LicenseServiceActive()
                    mProject = New CLS_Project().GetProjectFromSys(gGeneralConfig.IdSINFProject)
                    If mProject Is Nothing Then mProject = mCLP.GetProject(gGeneralConfig.IdSINFProject)
                End If

                Dim mTable As DataTable
                ' Query choice: a blank operation series uses the plain queries, a non-blank one
                ' uses the WithOperation queries. Under CFD 3.3 the database comes first from a
                ' project with Id > 0, then from mDatabaseProject, and otherwise the older non-3.3
                ' query is used.
                If String.IsNullOrEmpty(mOperationSeries.Trim()) Then
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.ThirdThreeVersion Then
                        '//Cargar la consulta de resolviendo con el campo "Series"
                        If mProject IsNot Nothing AndAlso mProject.Id > 0 Then
                            mTable = mSerieBal.GetComprobantesEmitidosTable33(mFechaAño,
                                                                              mFechaMes,
                                                                              mProject.EbookDatabase)
                        ElseIf Not String.IsNullOrWhiteSpace(mDatabaseProject) Then
                            mTable = mSerieBal.GetComprobantesEmitidosTable33(mFechaAño,
                                                                              mFechaMes,
                                                                              mDatabaseProject)
                        Else
                            mTable = mSerieBal.GetComprobantesEmitidosTable(mFechaAño,
                                                                   mFechaMes)
                        End If
                    Else
                        mTable = mSerieBal.GetComprobantesEmitidosTable(mFechaAño,
                                                                   mFechaMes)
                    End If
                Else
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.ThirdThreeVersion Then
                        '//Cargar la consulta de resolviendo con el campo "Series"
                        If mProject IsNot Nothing AndAlso mProject.Id > 0 Then
                            mTable = mSerieBal.GetComprobantesEmitidosWithOperationTable33(mFechaAño,
                                                                                           mFechaMes,
                                                                                           mOperationSeries,
                                                                                           mOperationField,
                                                                                           mProject.EbookDatabase)
                        ElseIf Not String.IsNullOrWhiteSpace(mDatabaseProject) Then
                            mTable = mSerieBal.GetComprobantesEmitidosWithOperationTable33(mFechaAño,
                                                                                           mFechaMes,
                                                                                           mOperationSeries,
                                                                                           mOperationField,
                                                                                           mDatabaseProject)
                        Else
                            mTable = mSerieBal.GetComprobantesEmitidosWithOperationTable(mFechaAño,
                                                                           mFechaMes,
                                                                           mOperationSeries)
                        End If
                    Else
                        mTable = mSerieBal.GetComprobantesEmitidosWithOperationTable(mFechaAño,
                                                                   mFechaMes,
                                                                   mOperationSeries)
                    End If
                End If

                SplashScreenManager1.SetWaitFormDescription("Cargando Comprobantes no registrados...")
                Dim mRemove As Boolean = False
                ' Post-processing runs only when a query returned a table; otherwise the grid
                ' keeps its previous data source.
                If mTable IsNot Nothing Then
                    '//Obtener las series PAG
                    Dim mSeriesPAGs As DataTable = New CLS_SerieBAL().GetSeriesPAG()
                    Dim mAllRowToDelete As New List(Of DataRow)
                    Dim mUUIDs As String = String.Empty
                    '//Comprobantes de egreso, marcar los valores negativos
                    For Each mRow As DataRow In mTable.Rows
                        ' Egreso vouchers get negative amounts, so an importe of 116 becomes -116
                        ' and sums net out against income. The VALOR16 and VALOR0 columns are
                        ' negated the same way.
                        If Not IsDBNull(mRow.Item(FN_CLS_CONCEPTOS_TIPOCOMPROBANTE)) AndAlso mRow.Item(FN_CLS_CONCEPTOS_TIPOCOMPROBANTE).ToString = CLS_ComprobanteInfo.FT_TIPO_COMPROBANTE_EGRESO Then
                            mRow.Item(FN_CLS_CONCEPTOS_IMPORTE) = Convert.ToDouble(mRow.Item(FN_CLS_CONCEPTOS_IMPORTE).ToString) * -1
                            mRow.Item(FN_CLS_VALOR16) = Convert.ToDouble(mRow.Item(FN_CLS_VALOR16).ToString) * -1
                            mRow.Item(FN_CLS_VALOR0) = Convert.ToDouble(mRow.Item(FN_CLS_VALOR0).ToString) * -1
                        End If
                        '//Eliminar series PAG
                        For Each mRowPAG As DataRow In mSeriesPAGs.Rows
                            If mRow.Item(FN_CLS_CONCEPTOS_TIPOCOMPROBANTE).ToString = mRowPAG.Item(FN_CLS_SERIES_TIPO_COMPROBANTE).ToString Then
                                mAllRowToDelete.Add(mRow)
                                mRemove = True
                                Exit For
                            Else
                                ' mRemove is overwritten on each inner pass, so after Exit For it
                                ' is True, and otherwise it holds the result of the last PAG row
                                ' compared. With no PAG series it stays at its previous value.
                                mRemove = False
                            End If
                        Next

                        '//Validar si es una Factura que no haya sido registrada para incluir los pagos
                        If Not mRemove Then
                            ' The UUIDs of the kept rows are built as a quoted, comma-separated
                            ' list, for example 'A1', 'B2', which is handed to the linked-voucher
                            ' query.
                            If String.IsNullOrEmpty(mUUIDs) Then
                                mUUIDs = String.Format("'{0}'", mRow.Item(FN_CLS_CONCEPTOS_FOLIOCFD).ToString)
                            Else
                                mUUIDs += String.Format(", '{0}'", mRow.Item(FN_CLS_CONCEPTOS_FOLIOCFD).ToString)
                            End If
                        End If
                    Next
                    ' Fetches the issued vouchers linked to the kept UUIDs; this table becomes the
                    ' detail side of the relation.
                    Dim mComprobanteTable As DataTable = New Complementos.CLS_RecepcionPagosBAL().GetComprobantesByUUIDs(mUUIDs, CLS_ComprobanteInfo.eCFDDirection.Emitido)
                    For Each mRow As DataRow In mAllRowToDelete
                        mTable.Rows.Remove(mRow)
                    Next
                    ' If the detail query returned a table with no columns, a FOLIOCFD string
                    ' column is added so the DataRelation below can still be built.
                    If mComprobanteTable.Columns.Count = 0 Then
                        mComprobanteTable.Columns.Add(FN_CLS_CONCEPTOS_FOLIOCFD, Type.GetType(TYPE_STRING))
                    End If
                    '//Comprobantes Cancelados
                    If mTable.Columns.Contains(FN_CLS_ESTATUS_CANCELACION) Then
                        If Not mTable.Columns.Contains(FN_TEXT_ESTATUS_CANCELACION) Then
                            mTable.Columns.Add(FN_TEXT_ESTATUS_CANCELACION,
                                               GetType(System.String))
                        End If
                        For Each mCancelacionRow As DataRow In mTable.Rows
                            If Not IsDBNull(mCancelacionRow.Item(FN_CLS_ESTATUS_CANCELACION)) Then
                                mCancelacionRow.Item(FN_TEXT_ESTATUS_CANCELACION) = CLS_CancelacionCFDI.GetEstatusCancelacion(CType(mCancelacionRow.Item(FN_CLS_ESTATUS_CANCELACION),
                                                                                                                                 CLS_ComprobanteInfo.eEstatusCancelacion))
                            End If
                        Next
                    End If

                    ' These table names identify the master and detail tables inside the DataSet,
                    ' and the grid binds to the master by name.
                    mTable.TableName = TABLE_NAME_CONCEPTOS
                    mComprobanteTable.TableName = FN_CLS_COMPROBANTES

                    Dim mDataSet As DataSet = New DataSet("DataSet")
                    mDataSet.Tables.Add(mTable)
                    mDataSet.Tables.Add(mComprobanteTable)
                    ' Relates master to detail on FOLIOCFD. The last argument False creates no
                    ' constraints, so detail rows without a matching master, or duplicate master
                    ' values, do not throw.
                    Dim mRelation As Object = New DataRelation("Comprobantes",
                                                     mTable.Columns(FN_CLS_CONCEPTOS_FOLIOCFD),
                                                     mComprobanteTable.Columns(FN_CLS_CONCEPTOS_FOLIOCFD),
                                                     False)
                    mDataSet.Relations.Add(CType(mRelation, DataRelation))
                    ' Binding the master table from a DataSet that holds the relation lets the
                    ' grid reach the linked vouchers as detail rows.
                    GridControl1.DataSource = mDataSet.Tables(TABLE_NAME_CONCEPTOS)
                End If

            Catch ex As Exception
            Finally
                ' Clears the check marks because they pointed at rows of the previous data source.
                mCheckMarks.ClearSelection()
                MyBase.SetProgramMessage(String.Empty)
                If SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.CloseWaitForm()
                End If
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
#End Region

End Class
