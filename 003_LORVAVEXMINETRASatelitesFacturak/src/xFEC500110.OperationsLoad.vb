' Shows a grid of pending operations whose status is either 'Enviando a Facturas Fijas' or
' 'Enviado a Facturas Fijas', and lets the user link or send them to fixed invoices.
' LoadOperationFields reads extra columns from the general configuration, adds them to the grid
' and builds _GeneratedFieldsList. UpdateOperations passes that list to
' GetOperacionesPendientesTable to fill _Operations, so configured columns appear in the query
' only if LoadOperationFields ran first. UpdateDataSource then binds a filtered view of
' _Operations. LoadPermissions and LoadEjercicio set the button states and the working month and
' year, and the ribbon handlers reload the grid through UpdateOperations or send checked rows.
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.BookDeAyudas
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.AssemblyStructures
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms
Imports LORVAVEX.PROCNASA.Classes

Partial Public Class xFEC500110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region " Private members "

    Private WithEvents _ProgressBarControl As XtraProgressControl
    Private _WorkingGrid As GridCheckMarksSelection
    ''' <summary>
    ''' Unfiltered table of pending operations from the last UpdateOperations call. UpdateDataSource
    ''' only layers a DataView over it, so filtering never needs a new query.
    ''' </summary>
    Private _Operations As DataTable
    ''' <summary>
    ''' Filled by LoadPermissions. Positions 0 to 4 map, in order, to the five ribbon buttons it
    ''' enables.
    ''' </summary>
    Private _Permission As CLS_PERMISOS
    Private _Operation As CLS_Invoices
    ''' <summary>
    ''' Comma-separated "[source] as [alias]" list for the pending-operations query. In the shown
    ''' code it is only ever appended to, by LoadOperationFields.
    ''' </summary>
    Private _GeneratedFieldsList As String
    Private _RecepcionPagos As CLS_RecepcionPagos
    ''' <summary>
    ''' Working month and year set by LoadEjercicio, from stored project variables or from the
    ''' clock.
    ''' </summary>
    Private _CurrentMonth As Integer
    Private _CurrentYear As Integer

#End Region
#Region " Event Handlers "

    ''' <summary>
    ''' Works only when exactly one row is checked in Marcador. With none, it shows a hint. With
    ''' several, it shows a hint and clears the checks so the user starts over.
    ''' </summary>
    Private Sub LinkFacturasFijas_Click(sender As Object, e As ItemClickEventArgs)
        Try
            If Marcador.SelectedCount = 0 Then
                MessageBox.Show(My.Resources.eFac500110vb_LinkFacturasFijas_ClickingSelPreFacTxt, My.Resources.MinetraAvisoCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf Marcador.SelectedCount > 1 Then
                MessageBox.Show(String.Format(My.Resources.eFac500110vb_LinkFacturasFijas_ClickJustOnePreFac, My.Resources.eFac500110vb_LinkFacturasFijas_ClickButtonSynchronizeTransactions), My.Resources.MinetraAvisoCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Marcador.ClearSelection()
                Exit Sub
            ElseIf Marcador.SelectedCount > 0 Then

                ' The id is read as Double and later narrowed with CInt, so a stored 12.0 becomes
                ' operation 12. The Serie_Fecha text is resolved to its series record first,
                ' because GetOperacion needs the series as well as the id.
                Dim id As Double = CType(TryCast(Marcador.GetSelectedRow(0), DataRowView).Item(My.Resources.field_id), Double)
                Dim serie As String = CType(TryCast(Marcador.GetSelectedRow(0), DataRowView).Item(My.Resources.field_Serie_Fecha), String)
                Dim serieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(serie)
                Dim operacion = New CLS_OperacionBAL().GetOperacion(serieInfo, CInt(id))
                Dim tipocomprobante = New CLS_TipoComprobanteBAL(), TipoComprobanteInfo = New CLS_TipoComprobanteInfo
                ' Operations whose voucher type is a collection (Cobro) are refused with a
                ' message. Every other type falls through to the dialog.
                Select Case tipocomprobante.GetTipoComprobante(serieInfo.OperationType).TipoOperacion
                    Case TipoOperacion.Cobro
                        MessageBox.Show(String.Format(My.Resources.eFac500110vb_PreFacCob), My.Resources.MinetraAvisoCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                End Select

                ' The dialog opens only for a series with a positive BookId. Afterwards, the
                ' checks are cleared and the whole grid is reloaded so status changes made in the
                ' dialog become visible.
                If serieInfo.BookId > 0 Then
                    Dim formFacturasFijas = New xFEC590010 With {.SerieInfo = serieInfo, .OperationId = id}
                    formFacturasFijas.ShowDialog()
                    Marcador.ClearSelection()
                    UpdateOperations()
                End If


            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Each of MES and ANIO falls back to the clock on its own. With a stored MES of 3 and no ANIO,
    ''' the result is month 3 of the current year. CInt rounds NumeroValue to the nearest integer.
    ''' </summary>
    Private Sub LoadEjercicio()

        Try
            Dim variable As CLS_ProjectVariableInfo
            Dim variableBAL As CLS_ProjectVariableBAL = New CLS_ProjectVariableBAL()

            variable = variableBAL.GetProjectVariable("EFC00110", "EFC00110", "MES")
            If variable IsNot Nothing Then
                _CurrentMonth = CInt(variable.NumeroValue)
            Else
                _CurrentMonth = Now.Month
            End If

            variable = variableBAL.GetProjectVariable("EFC00110", "EFC00110", "ANIO")
            If variable IsNot Nothing Then
                _CurrentYear = CInt(variable.NumeroValue)
            Else
                _CurrentYear = Now.Year
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' When GetUserPermissionsOverFacturak returns Nothing, the buttons keep their designer state.
    ''' If the list has fewer than five items, the index access throws and the error is reported in
    ''' a message box.
    ''' </summary>
    Private Sub LoadPermissions()
        Try
            Dim obj As CLS_PermissionBAL = New CLS_PermissionBAL()
            _Permission = obj.GetUserPermissionsOverFacturak
            If _Permission Is Nothing = False Then
                ButtonEnviarAFacturasFijas.Enabled = _Permission.Item(0)
                BarButtonItem2.Enabled = _Permission.Item(1)
                BarButtonItem3.Enabled = _Permission.Item(2)
                BarButtonItem4.Enabled = _Permission.Item(3)
                BarButtonItem5.Enabled = _Permission.Item(4)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.eFac500110vb_LoadPermissionErrorMsg, ex.Message))
            Exit Sub
        End Try
    End Sub
    Private Sub UpdateOperations()
        Try

            Dim _Comptype As List(Of CLS_TipoComprobanteInfo) = New CLS_TipoComprobanteBAL().GetTiposComprobante()

            ' BeginUpdate and EndUpdate wrap the refill so the combo's item list is not redrawn
            ' once per added description.
            With cmbRepositorio.Properties.Items
                .BeginUpdate()
                .Clear()
                For Each _ComprobanteTypeInfo As CLS_TipoComprobanteInfo In _Comptype
                    .Add(_ComprobanteTypeInfo.Descripcion)
                Next
                .EndUpdate()
            End With



            Dim _SerieComprobante As CLS_SerieInfo
            Dim seriesBAL As CLS_SerieBAL = New CLS_SerieBAL()
            Dim LastFolio As Integer
            Dim operation As CLS_OperacionBAL

            Dim series As List(Of CLS_SerieInfo) = seriesBAL.GetSeriesComprobantes()

            ' gGeneralConfig is shared state loaded lazily here, so later calls reuse the first
            ' loaded configuration.
            If IsNothing(gGeneralConfig) Then
                gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            End If

            ' The folio-exhaustion warning runs only when the configured CFD version is neither
            ' 3.3 nor 4.0.
            If gGeneralConfig.CFDVersion <> CLS_GeneralConfigInfo.eCFDVersion.Version33 AndAlso gGeneralConfig.CFDVersion <> CLS_GeneralConfigInfo.eCFDVersion.Version40 Then
                For Each Serie As CLS_SerieInfo In series
                    _SerieComprobante = seriesBAL.GetSerie(Serie.Id)
                    ' This is the last folio minus 10 percent, rounded by CInt to the nearest even
                    ' number on a tie. With LastFolio 1000 it gives 900, and with 1005 it gives
                    ' 904.5, rounded to 904. The warning fires only when NextFolio - 1 equals
                    ' exactly that value. For LastFolio 1000, that means NextFolio 901, and the
                    ' message reports 100 folios.
                    LastFolio = CInt(-(_SerieComprobante.LastFolio * 0.1) + _SerieComprobante.LastFolio)
                    If LastFolio = _SerieComprobante.NextFolio - 1 Then
                        MessageBox.Show(String.Format(My.Resources.eFAC00110_SserieNotAvariableFolio, _SerieComprobante.Serie.ToString.Trim, _SerieComprobante.LastFolio - LastFolio), My.Resources.MinetraAvisoCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Next
            End If


            operation = New CLS_OperacionBAL()
            ' The configured column list travels into the query here. The second argument is
            ' passed as Nothing.
            _Operations = operation.GetOperacionesPendientesTable(_GeneratedFieldsList, Nothing)

            _RecepcionPagos = New CLS_RecepcionPagos With {.ProgramMessageBarStaticItem = ProgramMessageBarStaticItem, .SplashScreenManager1 = SplashScreenManager1}
            UpdateDataSource()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The grid is detached and DoEvents is pumped so it repaints empty before the new view is
    ''' bound, then pumped again after binding.
    ''' </summary>
    Private Sub UpdateDataSource()
        Dim _DataView As DataView
        Try
            xtraGridComprasGenerarFiscales.DataSource = Nothing
            System.Windows.Forms.Application.DoEvents()
            _DataView = New DataView(_Operations)
            ' The status filter is always applied. When ViewSeries is set, Serie_Fecha must also
            ' end with it, because the leading * makes LIKE a suffix match. Single quotes are
            ' doubled for the DataView expression syntax, so A'B becomes Like '*A''B'.
            _DataView.RowFilter = "Estatus in ('Enviando a Facturas Fijas','Enviado a Facturas Fijas')" & IIf(ViewSeries <> String.Empty, String.Format(" and Serie_Fecha Like '*{0}'", Replace(ViewSeries, "'", "''")), String.Empty)
            xtraGridComprasGenerarFiscales.DataSource = _DataView
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.eFac00110_UpdateDataSource, ex.Message))
            Exit Sub
        End Try
    End Sub
    Private Sub CenterProgessBar()
        ' The / operator yields a Double that is rounded into the integer position. A client
        ' height of 600 and a control height of 50 gives Top 275.
        XtraProgressControl1.Top = Me.ClientSize.Height / 2 - XtraProgressControl1.Height / 2
        XtraProgressControl1.Left = Me.ClientSize.Width / 2 - XtraProgressControl1.Width / 2
    End Sub
    Private Sub LoadOperationFields()
        Try
            Dim gConfig As CLS_GeneralConfigInfo = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion
            ' FieldsOperation is expected as source&alias pairs joined by |. For example,
            ' "Total&Importe|Iva&Impuesto" adds two columns and builds "[Total] as [Importe],[Iva]
            ' as [Impuesto]". The comma is skipped only while the list is still empty.
            FieldOperation = gConfig.FieldsOperation
            If FieldOperation <> String.Empty Then
                Dim groupField = FieldOperation.Split("|"c)
                For k = 0 To groupField.Count - 1
                    Dim xColumn As New DevExpress.XtraGrid.Columns.GridColumn
                    ' An entry with no & makes fieldData(1) throw. That ends the loop, and the
                    ' columns added before it are kept.
                    Dim fieldData = groupField(k).Split("&"c)
                    _GeneratedFieldsList &= String.Format("{0}[{1}] as [{2}]", IIf(_GeneratedFieldsList = String.Empty, String.Empty, ","), fieldData(0), fieldData(1))
                    ' The grid column binds to the alias, which is the name the query returns
                    ' through the "as" clause, not the source field name.
                    xColumn.FieldName = fieldData(1)
                    xColumn.Caption = fieldData(1)
                    xColumn.SummaryItem.DisplayFormat = My.Resources.EFAC500110_DisplayFormat_Money
                    xColumn.DisplayFormat.FormatString = My.Resources.EFAC500110_DisplayFormat_Money
                    xColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    gridViewComprasGenerarFiscales.Columns.Add(xColumn)
                Next
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the book structures for the foreign-trade, merchandise and item-description books
    ''' and four help catalogs. It fills the postal code, currency, country and unit-of-measure
    ''' helps, then links the helps to their fields. A wait form shows each step's description until
    ''' CloseForm at the end.
    ''' </summary>
    Private Sub FillBookHelp()
        Dim _chkHelpBookUtils As cceUtils = New cceUtils
        Dim strClientID As String = My.Resources.field_MCCSA_V2
        Dim lMyBooks As List(Of CLS_BookStructure)
        lMyBooks = New List(Of CLS_BookStructure)
        Dim BookEstruct = New CLS_eFacturacion
        Dim helpPais As ccePais
        Dim helpColonias As cceColonias
        Dim helpEstado As cceEstado
        Dim helpFraccionesArancel As cceFraccionArancelaria
        Dim helpIncoterm As cceIncoterm
        Dim helpLocalidades As cceLocalidades
        Dim helpMoneda As cceMoneda
        Dim helpMunicipio As cceMunicipio
        Dim helpCodigoPostal As cceCodigosPostales
        Dim helpUnidadMedida As cceUnidadMedida
        Dim comercioExtBAL As CLS_ComercioExteriorBAL = New CLS_ComercioExteriorBAL
        Dim MercanciaBAL As CLS_MercanciaBAL = New CLS_MercanciaBAL
        Dim PartidaBAL As CLS_DescripcionEspecificaBAL = New CLS_DescripcionEspecificaBAL
        Dim arrFieldshavePais As String()

        ' Every help object is created before the splash appears, because each one is used later
        ' both to fill its book and to get or create its help through GetorCreateHelp.
        helpCodigoPostal = New cceCodigosPostales
        helpColonias = New cceColonias
        helpEstado = New cceEstado
        helpFraccionesArancel = New cceFraccionArancelaria
        helpIncoterm = New cceIncoterm
        helpLocalidades = New cceLocalidades
        helpMoneda = New cceMoneda
        helpMunicipio = New cceMunicipio
        helpPais = New ccePais
        helpUnidadMedida = New cceUnidadMedida

        arrFieldshavePais = {My.Resources.field_domfisc_Estado, My.Resources.eFAC00220_HelpEstados}

        SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)
        SplashScreenManager.Default.SetWaitFormDescription(My.Resources.eFAC220010_RequestBooks)

        lMyBooks.Add(comercioExtBAL.GetBookStructure(strClientID))
        lMyBooks.Add(MercanciaBAL.GetBookStructure(strClientID))
        lMyBooks.Add(PartidaBAL.GetBookStructure(strClientID))
        lMyBooks.Add(helpCodigoPostal.GetBookStructure(strClientID))
        lMyBooks.Add(helpMoneda.GetBookStructure(strClientID))
        lMyBooks.Add(helpPais.GetBookStructure(strClientID))
        lMyBooks.Add(helpUnidadMedida.GetBookStructure(strClientID))
        SplashScreenManager.Default.SetWaitFormDescription(My.Resources.eFAC220010_FillingPostCode)
        helpCodigoPostal.FillHelpBook()

        SplashScreenManager.Default.SetWaitFormDescription(My.Resources.eFAC220010_FillingCurriencies)
        helpMoneda.FillHelpBook()

        SplashScreenManager.Default.SetWaitFormDescription(My.Resources.eFAC220010_FillingCountries)
        helpPais.FillHelpBook()

        SplashScreenManager.Default.SetWaitFormDescription(My.Resources.eFAC220010_FillingUMeasure)
        helpUnidadMedida.FillHelpBook()

        SplashScreenManager.Default.SetWaitFormDescription(My.Resources.eFAC220010_VerifyingLinkHelps)
        ' Each of the two fields in arrFieldshavePais is linked in turn to the country, state,
        ' municipality, colony, locality and postal code helps.
        For Each fieldName In arrFieldshavePais
            _chkHelpBookUtils.VerifyHelpInField(fieldName, My.Resources.field_Pais, helpPais.GetorCreateHelp)
            _chkHelpBookUtils.VerifyHelpInField(fieldName, My.Resources.eFAC00220_HelpEstados, helpEstado.GetorCreateHelp)
            _chkHelpBookUtils.VerifyHelpInField(fieldName, My.Resources.eFAC00220_HelpMunicipio, helpMunicipio.GetorCreateHelp)
            _chkHelpBookUtils.VerifyHelpInField(fieldName, My.Resources.field_Colonia, helpColonias.GetorCreateHelp)
            _chkHelpBookUtils.VerifyHelpInField(fieldName, My.Resources.field_Localidad, helpLocalidades.GetorCreateHelp)
            _chkHelpBookUtils.VerifyHelpInField(fieldName, My.Resources.eFAC220010_CPName, helpCodigoPostal.GetorCreateHelp)
        Next

        ' The merchandise origin-country field is linked to the country help separately, outside
        ' the address-field loop.
        _chkHelpBookUtils.VerifyHelpInField(My.Resources.EFAC220070_CountryOrigenMercancia, My.Resources.field_Pais, helpPais.GetorCreateHelp)
        comercioExtBAL.ChangeHelpMoneda()
        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
    End Sub
    ''' <summary>
    ''' Acts only if at least one detail line has a ClaveUnidad that ValidarProductoRecurrente
    ''' accepts and the user confirms. The scan stops at the first such line, and declining the
    ''' confirmation shows nothing.
    ''' </summary>
    Private Sub SendInvoice(ByVal invoiceInfo As CLS_ComprobanteInfo, ByVal operation As CLS_OperacionInfo)
        Try
            Dim tieneProdRecurrente As Boolean = False
            Dim productoBal As CLS_ProductoBAL = New CLS_ProductoBAL

            For Each detail As CLS_OperacionDetalleInfo In operation.Detalle
                If productoBal.ValidarProductoRecurrente(detail.ClaveUnidad) Then
                    tieneProdRecurrente = True
                    Exit For
                End If
            Next

            If tieneProdRecurrente AndAlso MessageBox.Show(My.Resources.f5003016_MensajeDeconfirmacionXProdRecurrentes, My.Resources.MinetraAvisoCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                Dim hour As String
                Dim parFechaTimbrado As Date

                Dim ListaPreguntas As List(Of CLS_ReportQuestionInfo)
                ListaPreguntas = New List(Of CLS_ReportQuestionInfo)

                ' A single mandatory question asks for the payment frequency. It uses the help
                ' attached to the periodicity field to list the choices.
                Dim PreguntaFrecuenciaPago As New CLS_ReportQuestionInfo With {
                    .CompareOperator = ">=",
                    .FilterPrompt = My.Resources.field_FV_FrecuenciaPago,
                    .FieldType = "text",
                    .FilterName = My.Resources.field_FV_FrecuenciaPago,
                    .Obligatorio = True,
                    .HelpId = New CLS_HELP().GetHelpId(My.Resources.field_FF_LK_Periodicidad),
                    .Id = 1
                    }
                ListaPreguntas.Add(PreguntaFrecuenciaPago)
                Dim ParFrecPago As New xEBR230013 With {.Text = My.Resources.field_FV_FrecuenciaPago, .ReportQuestions = ListaPreguntas}
                If ParFrecPago.ShowDialog(ParentForm) = DialogResult.OK Then

                    hour = CType(ParFrecPago.GetAnswers.Item(My.Resources.field_FV_FrecuenciaPago), String)
                    parFechaTimbrado = DateAndTime.Now

                    ' The answer sets the next stamping date from now: monthly adds 1 month,
                    ' quarterly 3, semiannual 6 and annual 1 year. Per-payment sets Nothing, which
                    ' is Date.MinValue. An answer that matches no case keeps the current time.
                    ' AddMonths clamps the day, so January 31 plus one month becomes the last day
                    ' of February.
                    Select Case hour
                        Case My.Resources.field_Mensual
                            parFechaTimbrado = parFechaTimbrado.AddMonths(1)

                        Case My.Resources.field_Anual
                            parFechaTimbrado = parFechaTimbrado.AddYears(1)

                        Case My.Resources.field_Every_Pay
                            parFechaTimbrado = Nothing

                        Case My.Resources.field_Trimestral
                            parFechaTimbrado = parFechaTimbrado.AddMonths(3)

                        Case My.Resources.field_Semestral
                            parFechaTimbrado = parFechaTimbrado.AddMonths(6)
                    End Select


                    ' The success message shows only when SendOperationToFacturasFijas returns
                    ' True. A False result ends silently.
                    If New CLS_ComprobanteBAL().SendOperationToFacturasFijas(invoiceInfo.Id, invoiceInfo.ComprobanteBookId, invoiceInfo.FolioSeries, parFechaTimbrado, hour) Then
                        MessageBox.Show(My.Resources.eFAC00110_SendToFacturasFijas, My.Resources.MinetraAvisoCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    MessageBox.Show(My.Resources.eFAC00110_CancelSendToFacturasFijas, My.Resources.MinetraAvisoCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

        Catch ex As Exception
            ' The failure is rethrown with its message wrapped in a resource text, so the caller
            ' decides how to present it.
            Throw (New Exception(String.Format(My.Resources.eFAC00110_SendToFFAException, ex.Message)))
        End Try
    End Sub

    Private Sub Operations_Click(sender As Object, e As ItemClickEventArgs) Handles ButtonEnviarAFacturasFijas.ItemClick
        ' bEnableEvents blocks re-entry while a send is in progress. The Finally block restores
        ' it, the cursor and the status text on every path, including the early Return after
        ' success.
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try

                ' The confirmation names the focused row's operation and series. The send itself
                ' acts on the rows checked in Marcador.
                If MessageBox.Show(String.Format(My.Resources.EFAC500110_ConfirmationAuthorizedPreFac, gridViewComprasGenerarFiscales.GetFocusedRowCellValue(CN_ID_OPERACION), gridViewComprasGenerarFiscales.GetFocusedRowCellValue(CN_SERIE)), My.Resources.MinetraConfirmationCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    SetProgramMessage(My.Resources.eFAC500210_Sincronizando_a_FacturasFijas)
                    ' When SendPreFacToFacturasFijas returns False, no message is shown and only
                    ' the Finally cleanup runs.
                    If mInvoices.SendPreFacToFacturasFijas(Marcador) Then
                        MessageBox.Show(My.Resources.EFAC500110_OKAuthorizedPreFac, My.Resources.MinetraAvisoCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.EFAC500110_SyncronizeError, ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

#End Region

End Class
