' Lists pending operations held in a DataTable, shows only the rows whose Timbrado is 0, and lets
' the user tick rows through a check-mark selection on the grid. Actions run on the ticked rows:
' generating CFDs, printing through an eBook preview, editing addendas, previewing, and exporting
' to Excel. Load applies permissions, fills the comprobante type combo, warns about series close
' to their last folio, loads the table, and restores the saved grid layout; closing saves that
' layout again. Most actions read Folio and Serie from the selected rows, then resolve the series,
' the comprobante type and the operation through the business layer. They finish by clearing the
' selection, and some also rebind the grid so that stamped rows drop out of the list.
Option Explicit On


#Region " Importaciones "
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entities

Imports DevExpress
Imports DevExpress.XtraEditors

Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.Satelites.Facturak.Mappers
Imports LORVAVEX.MINETRA.WinForms
#End Region

Public Class xFEC500010

    ''' <summary>
    ''' Reentrancy flag for the addenda edit handler. It is set to False while that handler runs and
    ''' set back to True in its Finally block, so a second click during the work is ignored.
    ''' </summary>
    Private mGrantScreen As Boolean = True
    ''' <summary>
    ''' Check-mark selection over GridView1, created in Load. Every action reads its rows through
    ''' GetSelectedRow and resets it with ClearSelection.
    ''' </summary>
    Private mGridSelection As GridCheckMarksSelection

    ''' <summary>
    ''' Pending operations loaded by ConfigureGrid. CargarFacturaBles binds a Timbrado = 0 view of
    ''' this table, and CFD generation marks rows here, so stamped rows disappear when the view is
    ''' rebuilt.
    ''' </summary>
    Dim mDtblArticulos As DataTable
    ''' <summary>
    ''' Flags returned by the permission layer, indexed 0 to 4 onto the toolbar buttons in
    ''' CargaPermisos.
    ''' </summary>
    Dim permisosPantalla As CLS_PERMISOS

    Public Sub New()

        ' Llamada necesaria para diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Evento para cargar el formulario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Validated</remarks>
    Private Sub xFEC500010_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Permissions are applied before the grid is filled. If the lookup returns Nothing, the
        ' buttons keep their designer Enabled state.
        CargaPermisos()

        ConfigureGrid()

        ' Grid multiseleccion
        mGridSelection = New GridCheckMarksSelection(Me.GridView1)

        ' Ocultar progress control
        Me.ProgressControl1.Visible = False

        ' Centrar el control Progress
        PosicionaControlProgreso()

        'cargar en la barra de estatus del formulario la version
        Me.BarStaticItem3.Caption = "Versión " & My.Application.Info.Version.ToString

        'activamos los filtros de busqueda automatica en el grid
        Dim i As Integer = 0
        ' Sets Contains matching on each grid column's auto-filter row, so typing part of a value
        ' finds any row that contains it. This runs before the saved layout is restored.
        While i <= CInt(GridView1.Columns.Count) - 1
            Me.GridView1.Columns(i).OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
            i += 1
        End While

        ' Restaurar configuración del grid
        RestoreDevexpressLayout(Me, Me.GridView1)

    End Sub

    Private Sub xFEC500010_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Saves the layout that Load restores with RestoreDevexpressLayout, so column settings
        ' persist between sessions.
        SaveDevexpressLayout(Me, Me.GridView1)
        Return

    End Sub

    Private Sub btnModificar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick

        ' After the new-operation action, ConfigureGrid runs again. That re-queries the pending
        ' table and repeats the series folio warnings, rather than only rebinding the grid.
        PerformMenuNuevaOperacionClick(String.Empty, String.Empty)

        mGridSelection.ClearSelection()

        'carga el listado
        Me.ConfigureGrid()

    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnImprimir.ItemClick

        Try
            Dim selected As Integer
            Dim serie As String

            ' Only the first ticked row is used; any other ticked rows are ignored.
            If mGridSelection.SelectedCount > 0 Then

                selected = CType(mGridSelection.GetSelectedRow(0), DataRowView)("Folio")
                serie = CType(mGridSelection.GetSelectedRow(0), DataRowView)("Serie")

                Dim dSerie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(serie)

                Call New CLS_OperacionBAL().GetOperacion(dSerie, selected)

                ' The preview opens only when the series has a BookId greater than 0. Otherwise
                ' nothing is shown and the selection is kept.
                If dSerie.BookId > 0 Then

                    Dim xpreview As New LORVAVEX.MINETRA.WinForms.eBook.xEBC110014
                    xpreview.BookId = dSerie.BookId
                    xpreview.DocumentNumber = selected
                    xpreview.OnlyOneDocument = True
                    ' The preview is modal and is disposed after it closes. The grid is then
                    ' reloaded from the business layer through ConfigureGrid.
                    xpreview.ShowDialog()
                    xpreview.Dispose()

                    mGridSelection.ClearSelection()
                    'carga el listado
                    Me.ConfigureGrid()

                End If

            End If
        Catch objException As Exception

            MessageBox.Show(objException.Message & String.Empty)

        End Try

    End Sub

    ''' <summary>
    ''' Generación de comprobante fiscal digital
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Validated</remarks>
    Private Sub BarButtonItemGenerarCFD_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnVistaPrevia.ItemClick

        Try
            ' The null check covers a click that arrives before Load has created the selection.
            If Me.mGridSelection IsNot Nothing AndAlso Me.mGridSelection.SelectedCount > 0 Then

                Dim _OperacionBAL As New CLS_OperacionBAL
                Dim _SerieBAL As New CLS_SerieBAL
                Dim _TipoComprobanteBAL As New CLS_TipoComprobanteBAL
                Dim dtFecha As DateTime
                Dim dlgFecha As xFEC520010
                Dim dlgRes As System.Windows.Forms.DialogResult

                'Ayuda a capturar la fecha para generar los archivos de timbre
                'esta ventanita aparece si el archivo fue configurado para mostrar
                'la fecha de generacion del cfd
                Dim bMostrarFecha As Boolean = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion.MostrarFhaGenerarCFD()
                ' A general configuration setting decides whether the user picks the CFD date.
                ' Without the dialog, the result is treated as OK and the current time is used.
                If bMostrarFecha Then

                    dlgFecha = New xFEC520010()
                    dlgRes = dlgFecha.ShowDialog(Me)
                    ' SelectedDate is read even when the dialog is cancelled, but the date is used
                    ' only when the result is OK.
                    dtFecha = dlgFecha.SelectedDate()
                    dlgFecha.Dispose()
                Else
                    dlgRes = System.Windows.Forms.DialogResult.OK
                    dtFecha = System.DateTime.Now()
                End If

                If (dlgRes = System.Windows.Forms.DialogResult.OK) Then

                    ' Mostrar controles de progreso
                    Me.ProgressControl1.Visible = True
                    Me.ProgressControl1.BringToFront()

                    ' Inicializar progress control
                    Me.ProgressControl1.Reset()
                    ' The maximum is the number of ticked rows, and each row performs one step.
                    ' For example, 5 rows means 5 steps, whether each CFD succeeds or fails.
                    Me.ProgressControl1.MaxValue = Me.mGridSelection.SelectedCount
                    ' DoEvents lets the progress control paint before the generation loop blocks
                    ' the UI thread.
                    Application.DoEvents()
                    ' Ciclo que genera los CFDs
                    Dim iFolio As Integer
                    Dim sSerieOp As String
                    Dim dSerie As CLS_SerieInfo
                    Dim dOperacion As CLS_OperacionInfo
                    Dim iResult As Int32

                    'se selecciona el tipo de comprobante para obtener el codigo de tipo y el certificado
                    Dim dTcomprobante As CLS_TipoComprobanteInfo

                    ' Each row resolves its own series, comprobante type and operation. The chosen
                    ' date replaces the operation's InvoiceDate before the CFD is created. An
                    ' exception in any row jumps to the Catch block and skips the remaining rows;
                    ' rows already marked stay marked in the in-memory table.
                    For i As Integer = 0 To Me.mGridSelection.SelectedCount - 1

                        iFolio = CType(Me.mGridSelection.GetSelectedRow(i), DataRowView)("Folio")
                        sSerieOp = CType(Me.mGridSelection.GetSelectedRow(i), DataRowView)("Serie")

                        ' Instanciar serie
                        dSerie = _SerieBAL.GetSeriesBySerie(sSerieOp)
                        dTcomprobante = _TipoComprobanteBAL.GetTipoComprobante(dSerie.OperationType)

                        ' Cargar la operación
                        dOperacion = _OperacionBAL.GetOperacion(dSerie, iFolio)
                        dOperacion.InvoiceDate = dtFecha

                        dOperacion.TipoComprobante = dTcomprobante
                        ' The addenda is chosen from the receptor RFC, the comprobante type's
                        ' TipoOperacion and the operation's order number.
                        Dim dAddenda As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(dOperacion.Receptor.Rfc, dOperacion.TipoComprobante.TipoOperacion, dOperacion.NumeroOrden)

                        ' Generación del CFD
                        iResult = _OperacionBAL.CreateCfdWithLorvavexLibrary(dOperacion, dAddenda)

                        ' generación del cfd
                        If iResult > 0 Then

                            ' A positive result marks the row as stamped in the underlying
                            ' DataTable. The Timbrado = 0 filter then hides it once
                            ' CargarFacturaBles rebinds the grid. A result of 0 or less leaves the
                            ' row visible for another attempt.
                            CType(Me.mGridSelection.GetSelectedRow(i), DataRowView)("Timbrado") = 1

                        End If

                        ' Incrementar el barrote de progreso
                        Me.ProgressControl1.PerformStep()

                        ' Refrescar el progress control
                        Application.DoEvents()

                    Next

                    ' Ocultar control de progreso
                    Me.ProgressControl1.Visible = False

                    'Actualizar la vista del grid
                    mGridSelection.ClearSelection()

                    ' This rebinds from the in-memory table instead of re-querying, so the
                    ' Timbrado marks set in the loop decide which rows remain.
                    Me.CargarFacturaBles()

                    MessageBox.Show(Strings.TRANSACCION_FINALIZADA, TITULO_AVISO, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

                End If
            Else
                MessageBox.Show(NO_HAY_FACTURAS_SELECCIONADAS)
            End If

        Catch objException As Exception

            MessageBox.Show(objException.Message & String.Empty)

        Finally
            ' Ocultar control de progreso
            Me.ProgressControl1.Visible = False

            ' Desmarcar del grid
            Me.mGridSelection.ClearSelection()

        End Try

    End Sub

    Private Sub btnPdfLorvavexJasperRep_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnModificarFactura.ItemClick

        ' Exports the rows and columns of GridView1 to an Excel file and opens it.
        Dim filename As String = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(GridView1)

    End Sub

    ''' <summary>
    ''' Handles the form's Resize event, so the progress control stays centred as the window changes
    ''' size.
    ''' </summary>
    Private Sub NavBar1_StyleChanged(sender As Object, e As EventArgs) Handles Me.Resize

        ' Reposicionar el progress control
        PosicionaControlProgreso()

    End Sub

    Private Sub BarSubItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCerrar.ItemClick

        Dim selected As Integer
        Dim serie As String

        If mGrantScreen Then

            mGrantScreen = False

            Me.Cursor = Cursors.WaitCursor

            Try
                ' Only the first ticked row is edited. The addenda is resolved the same way as
                ' during CFD generation, then handed to the addenda edit form together with the
                ' operation.
                If mGridSelection IsNot Nothing AndAlso mGridSelection.SelectedCount > 0 Then

                    selected = CType(mGridSelection.GetSelectedRow(0), DataRowView)("Folio")
                    serie = CType(mGridSelection.GetSelectedRow(0), DataRowView)("Serie")

                    Dim dSerie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(serie)
                    Dim dTcomprobante As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(dSerie.OperationType)
                    Dim dOperacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(dSerie, selected)
                    dOperacion.TipoComprobante = dTcomprobante
                    Dim dAddenda As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(dOperacion.Receptor.Rfc, dOperacion.TipoComprobante.TipoOperacion, dOperacion.NumeroOrden)
                    CLS_Addenda.PerformAddendaEditForm(dOperacion, dAddenda)

                Else

                    MessageBox.Show(Strings.NO_SE_SELECCIONARON_ELEMENTOS)

                End If
            Catch objException As Exception

                ' The exception message is inserted into the CORRECION_CFD_TIMBRADO format.
                MessageBox.Show(String.Format(CORRECION_CFD_TIMBRADO, objException.Message))

            Finally
                mGridSelection.ClearSelection()
                mGrantScreen = True

                Me.Cursor = Cursors.Default
            End Try

        End If

    End Sub

    Private Sub btnVistaPrevia_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMarcarImportacion.ItemClick

        Try

            Dim _OperacionBAL As New CLS_OperacionBAL
            Dim _SerieBAL As New CLS_SerieBAL
            Dim _TipoComprobanteBAL As New CLS_TipoComprobanteBAL

            ' Mostrar controles de progreso
            Me.ProgressControl1.Visible = True
            Me.ProgressControl1.BringToFront()

            ' Inicializar progress control
            Me.ProgressControl1.Reset()
            ' The progress maximum is the number of ticked rows, but only the first row is
            ' previewed, so the bar takes a single step.
            Me.ProgressControl1.MaxValue = Me.mGridSelection.SelectedCount
            Application.DoEvents()


            If Me.mGridSelection.SelectedCount > 0 Then

                Dim iFolio As String = CType(Me.mGridSelection.GetSelectedRow(0), DataRowView)("Folio")
                Dim sSerieOp As String = CType(Me.mGridSelection.GetSelectedRow(0), DataRowView)("Serie")

                'se selecciona el tipo de comprobante para obtener el tipo
                Dim dSerie As CLS_SerieInfo = _SerieBAL.GetSeriesBySerie(sSerieOp)
                Dim dTcomprobante As CLS_TipoComprobanteInfo = _TipoComprobanteBAL.GetTipoComprobante(dSerie.OperationType)
                Dim dOperacion As CLS_OperacionInfo = _OperacionBAL.GetOperacion(dSerie, CInt(iFolio))

                ' The preview uses the current time as the invoice date and does not ask the user
                ' for a date.
                dOperacion.InvoiceDate = Now

                dOperacion.TipoComprobante = dTcomprobante

                ' Shows the preview selector for the loaded operation, its series and its
                ' comprobante type.
                CLS_FacturaPreview.ShowPreviewSelector(dOperacion, dSerie, dTcomprobante)

                ' Incrementar el barrote de progreso
                Me.ProgressControl1.PerformStep()

                ' Refrescar el progress control
                Application.DoEvents()

            Else

                ' Reached when nothing is ticked. The Finally block still hides the progress
                ' control that was shown above.
                MessageBox.Show(Strings.SELECCIONADAS_MAYOR_1)

            End If

            ' Ocultar control de progreso
            Me.ProgressControl1.Visible = False

            mGridSelection.ClearSelection()

        Catch objException As Exception
            MessageBox.Show(String.Format(CFD_DIGITAL_NO_GENERADO, objException.Message))
        Finally

            ' Ocultar control de progreso
            Me.ProgressControl1.Visible = False

            mGridSelection.ClearSelection()

        End Try

    End Sub

    Private Sub btnFind_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick

        Try
            Me.GridView1.ShowFindPanel()
        Catch ex As Exception
            MessageBox.Show(COMPLETAR_ACCION & ex.Message)
        End Try

    End Sub

    Private Sub btnCancelar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnXmlCfdi.ItemClick

        Me.Close()

    End Sub

    Private Sub CargaPermisos()

        Dim _PermissionBAL As New CLS_PermissionBAL

        Try

            ' The button mapping is positional: index 0 enables BarButtonItem1, 1 btnImprimir, 2
            ' btnMarcarImportacion, 3 btnCerrar and 4 btnVistaPrevia.
            permisosPantalla = _PermissionBAL.GetUserPermissionsOverFacturak

            If Not permisosPantalla Is Nothing Then

                Me.BarButtonItem1.Enabled = permisosPantalla(0)
                Me.btnImprimir.Enabled = permisosPantalla(1)

                Me.btnMarcarImportacion.Enabled = permisosPantalla(2)
                Me.btnCerrar.Enabled = permisosPantalla(3)
                Me.btnVistaPrevia.Enabled = permisosPantalla(4)

            End If

        Catch objException As Exception
            ' Failures are reported with the NO_USER_LOGIN format, and the buttons keep their
            ' current state.
            MessageBox.Show(String.Format(NO_USER_LOGIN, objException.Message))
        End Try

    End Sub

    Private Sub ConfigureGrid()

        Dim liTipoComprobante As DevExpress.XtraEditors.Controls.ComboBoxItemCollection

        Try

            Dim _TipoComprobanteBAL As New CLS_TipoComprobanteBAL
            Dim listado As List(Of CLS_TipoComprobanteInfo) = _TipoComprobanteBAL.GetTiposComprobante()

            ' The combo lists comprobante type descriptions only. BeginUpdate and EndUpdate batch
            ' the Clear and Add calls into one refresh.
            liTipoComprobante = Me.cbFacturables.Properties.Items

            liTipoComprobante.BeginUpdate()
            liTipoComprobante.Clear()

            For Each item As CLS_TipoComprobanteInfo In listado
                liTipoComprobante.Add(item.Descripcion)
            Next item

            liTipoComprobante.EndUpdate()

            ' MODIFICACION 12-MARZO-2010

            Dim _SerieBAL As New CLS_SerieBAL
            Dim listadoSerie As List(Of CLS_SerieInfo) = _SerieBAL.GetSeries

            Dim dSerie As CLS_SerieInfo
            Dim iFolioDisponibles As Integer

            For Each itemSerie In listadoSerie

                ' Each series is reloaded by Id to get its full record, including LastFolio and
                ' NextFolio.
                dSerie = _SerieBAL.GetSerie(itemSerie.Id)

                ' The threshold is 90% of LastFolio, rounded by CInt. For example, LastFolio 1000
                ' gives 1000 - 100 = 900. When NextFolio is 901, the warning reports 100 folios
                ' left.
                iFolioDisponibles = CInt((dSerie.LastFolio * 0.1) * (-1) + dSerie.LastFolio)

                ' The warning fires only on exact equality, so it appears while the last used
                ' folio sits at the threshold and not on the folios after it.
                If iFolioDisponibles = dSerie.NextFolio - 1 Then
                    System.Windows.Forms.MessageBox.Show(String.Format(TIMBRES_DISPONIBLES_AGOTADOS, dSerie.Serie.ToString.Trim, (dSerie.LastFolio - iFolioDisponibles)), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Next itemSerie

            ' FIN MODIFICACION 12-MARZO-2010

            'obtener nuevo objeto de negocio para generar una tabla de valores sin mapeos (dataTable)
            Dim _operacionBAL As New CLS_OperacionBAL()
            ' Loads the pending operations with an empty string and Nothing as arguments. If
            ' anything above throws, this load is skipped and the previous table stays bound.
            mDtblArticulos = _operacionBAL.GetOperacionesPendientesTable(String.Empty, Nothing)

            Call CargarFacturaBles()

        Catch objException As Exception

            MessageBox.Show(objException.Message)

        End Try


    End Sub

    Private Sub CargarFacturaBles()

        Try
            ' Clearing DataSource and calling DoEvents before binding a new DataView forces the
            ' grid to drop its old view and repaint.
            Me.GridFacturas.DataSource = Nothing
            System.Windows.Forms.Application.DoEvents()

            Dim dtv As New DataView(Me.mDtblArticulos)
            ' Only unstamped rows are shown. Rows set to Timbrado 1 during generation are filtered
            ' out here.
            dtv.RowFilter = "Timbrado = 0"
            Me.GridFacturas.DataSource = dtv
            System.Windows.Forms.Application.DoEvents()
        Catch objException As Exception
            MessageBox.Show(String.Format(NOMBRE_MODELO_CFD, objException.Message))
        End Try

    End Sub

    Private Sub PosicionaControlProgreso()

        ' Centrar el progress control
        Me.ProgressControl1.Top = CInt((Me.ClientSize.Height / 2) - (Me.ProgressControl1.Height / 2))
        ' Centres the control in the client area. For example, a client height of 600 and a
        ' control height of 100 give Top = 300 - 50 = 250. CInt rounds halves to even.
        Me.ProgressControl1.Left = CInt((Me.ClientSize.Width / 2) - (Me.ProgressControl1.Width / 2))

    End Sub

    Private Sub btnPdfLorvavex_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPdfCfdi.ItemClick

        Process.Start(String.Empty)

    End Sub

End Class
