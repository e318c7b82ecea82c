' Lists pre-invoices in GridView1 with check-mark selection, and turns selected rows into CFD
' documents that are printed and mailed. Forma_Load sets the shared state the handlers rely on:
' GeneralConfig, ImportInterface, PreFactPorUser and the chk selection helper. It also decides
' which toolbar buttons appear, from ImportProcessPrefacturas, the interface type and the named
' subset configurations. Each handler reads the ID and Serie columns of the selected rows, loads
' the series and then the operation, builds or edits the document, then clears the selection and
' calls RefreshData. ImportInterface is loaded only when ImportProcessPrefacturas is 2, so the
' handlers that read it depend on that branch having run.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraReports.UI
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.PROCNASA.[GLOBAL]

Partial Public Class xFEC500213
    Inherits XtraForm
    ''' <summary>
    ''' Guard flag for EditarAddendas_ItemClick: the handler runs only while it is True, and it is
    ''' cleared for the length of one edit, so clicks during an edit are ignored.
    ''' </summary>
    Private lock_Editar As Boolean
    ''' <summary>
    ''' Check-mark selection over GridView1, created in Forma_Load after RefreshData; every handler
    ''' reads selected rows through it, so none can run before the form has loaded.
    ''' </summary>
    Private chk As GridCheckMarksSelection
    Dim CLS_GeneralConfigBAL As CLS_GeneralConfigBAL
    Dim GeneralConfig As CLS_GeneralConfigInfo
    ''' <summary>
    ''' Import-interface settings, loaded only when ImportProcessPrefacturas is 2; they drive
    ''' printing, the multi-company path and the per-user caption.
    ''' </summary>
    Dim ImportInterface As CLS_GalbedexOnQInfo
    ''' <summary>
    ''' When True, the form caption gets the current user's initials appended in Forma_Load.
    ''' </summary>
    Dim PreFactPorUser As Boolean
    Private Sub Forma_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' The configuration is loaded once at start-up; btnProcesarFacturasXML_ItemClick
            ' reloads it so its date-prompt setting is current.
            GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion
            If Not GeneralConfig Is Nothing Then
                ' Values 2, 3 and 4 are tested one at a time, so only one of these button groups
                ' is shown for any given setting.
                If GeneralConfig.ImportProcessPrefacturas = 2 Then
                    BarButtonItem17.Enabled = True
                    BarButtonItem17.Visibility = BarItemVisibility.Always
                    Dim CLS_GalbedexOnQBAL As New CLS_GalbedexOnQBAL
                    ImportInterface = CLS_GalbedexOnQBAL.LoadGeneralConfiguracion
                    PreFactPorUser = ImportInterface.PreFactPorUser

                    ' Column count minus one gives the last index; with 5 columns the loop sets
                    ' indexes 0 to 4 to filter by "contains".
                    Dim ColumnLast As Integer = Convert.ToInt32(GridView1.Columns.Count) - 1
                    For I = 0 To ColumnLast
                        GridView1.Columns(I).OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains

                    Next
                    If PreFactPorUser Then
                        Me.Text &= " " & gUsuario.Iniciales
                    End If

                    ' Interface type 4 swaps the import button for the pre-invoice processing
                    ' button, the same one that setting 4 shows below.
                    If ImportInterface.TipoInterfaz = 4 Then
                        BarButtonItem17.Enabled = False
                        BarButtonItem17.Visibility = BarItemVisibility.Never
                        btnProcesarPrefacturas.Enabled = True
                        btnProcesarPrefacturas.Visibility = BarItemVisibility.Always
                    End If

                End If

                If GeneralConfig.ImportProcessPrefacturas = 3 Then
                    btnImportarFacturasXML.Enabled = True
                    btnImportarFacturasXML.Visibility = BarItemVisibility.Always
                End If
                If GeneralConfig.ImportProcessPrefacturas = 4 Then
                    btnProcesarPrefacturas.Enabled = True
                    btnProcesarPrefacturas.Visibility = BarItemVisibility.Always
                End If
            End If

            ' Layout, voucher types and data are loaded before chk is created, so the selection
            ' helper attaches to a grid that already holds rows.
            InitDevexpressLayout()
            LoadTipoComprobante()
            RefreshData()

            chk = New GridCheckMarksSelection(GridView1)
            ' GridControl1 stays hidden and is shown with the progress panel only while a batch
            ' runs.
            GridControl1.Visible = False
            AdjustLayout()
            BarStaticItem1.Caption = "Versión: " & My.Application.Info.Version.ToString()
            ' Restores the user's saved grid layout; the FormClosing handler saves it with
            ' SaveDevexpressLayout.
            RestoreDevexpressLayout(Me, GridView1)
            Dim _SubSet As New CLS_SubSet
            ' These buttons are only ever shown here, and only when a subset configuration with
            ' that name exists; if it is missing they keep the visibility set in the designer.
            If Not IsNothing(_SubSet.GetSubSetConfiguration("CIFRAS CONTROL")) Then
                btnProcesarCifrasControlPF.Visibility = BarItemVisibility.Always
            End If
            If Not IsNothing(_SubSet.GetSubSetConfiguration("PERSONAL DE APOYO")) Then
                btnAdendas.Visibility = BarItemVisibility.Always
            End If
        Catch ex As Exception
            ' Any load failure is reported in one message, and the remaining set-up steps after
            ' the failing line are skipped.
            MessageBox.Show(String.Format("Error del Sistema. Información adicional: {0}", ex.Message))
        End Try

    End Sub

    Private Sub FacturasCFD_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim result As Boolean = SaveDevexpressLayout(Me, GridView1)
    End Sub

    Private Sub BarButtonItem17_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As DevExpress.XtraBars.ItemClickEventArgs)
        Dim xfrm As Object
        ' The CFD 3.3 setting picks the form version; xfrm is late-bound, so both forms must
        ' expose SetImportGalbedexOnQ.
        If gGeneralConfig.CFDVersion = eCFDVersion.xCFD33 Then
            xfrm = New xFEC500214_33()
        Else
            xfrm = New xFEC500214()
        End If

        ' Passes the import settings loaded in Forma_Load; if ImportProcessPrefacturas was not 2,
        ' this is Nothing.
        xfrm.SetImportGalbedexOnQ = ImportInterface

        xfrm.ShowDialog()

        ' Selection is cleared only when the grid has rows, then the data is reloaded so changes
        ' from the dialog show up.
        If GridView1.RowCount > 0 Then
            chk.ClearSelection()
        End If
        RefreshData()

    End Sub

    Private Sub btnImportarFacturasXML_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As DevExpress.XtraBars.ItemClickEventArgs)

        Try

            ' Exactly one selected row is required; zero or several only show a message.
            If chk.SelectedCount > 0 Then

                If chk.SelectedCount > 1 Then
                    MessageBox.Show("Solo se puede seleccionar una factura a la vez...")

                Else

                    ' Option Strict Off lets the Object cell convert to Integer implicitly; if the
                    ' row is not a DataRowView the indexing fails and the Catch below reports it.
                    Dim idOperacion As Integer = TryCast(chk.GetSelectedRow(0), System.Data.DataRowView)("ID")
                    Dim serie As String = TryCast(chk.GetSelectedRow(0), System.Data.DataRowView)("Serie")


                    Dim dSerie As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(serie)

                    Dim util As CLS_OperacionInfo = (New CLS_OperacionBAL).GetOperacion(dSerie, idOperacion)

                    ' The editor opens only when the series is tied to a book (BookId greater than
                    ' 0) and the operation was found for that series and ID.
                    If dSerie.BookId > 0 And Not util Is Nothing Then
                        Dim xfrm As Object
                        ' Same version choice as BarButtonItem17_ItemClick; both editor forms are
                        ' late-bound and must accept SetOperacionCFD and SetProcess.
                        If gGeneralConfig.CFDVersion = eCFDVersion.xCFD33 Then
                            xfrm = New xFEC500211_33()
                        Else
                            xfrm = New xFEC500211()

                        End If

                        xfrm.SetOperacionCFD = util
                        ' The process tag tells the editor form the operation comes from the XML
                        ' import path.
                        xfrm.SetProcess = "DEL XML"

                        xfrm.ShowDialog()

                        chk.ClearSelection()
                        RefreshData()
                    Else
                        MessageBox.Show("Serie no configurada para integración con Minetra")
                    End If

                End If
            Else
                MessageBox.Show("Seleccione una factura..")
            End If

        Catch ex As Exception
            MessageBox.Show("Error al importar la factura " & ex.Message)
        End Try


    End Sub

    Private Sub btnProcesarFacturasXML_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As DevExpress.XtraBars.ItemClickEventArgs)

        Try


            Dim DeliveryDate As Date
            Dim fecha As xFEC520010
            Dim result As DialogResult

            ' Exit Sub inside the Try still runs the Finally block, so the grid is refreshed and
            ' the selection cleared even on these early exits.
            If chk.SelectedCount = 0 Then
                MessageBox.Show("Seleccione al menos una factura...")
                Exit Sub
            End If

            If chk.SelectedCount > 1 Then
                MessageBox.Show("Solo se puede seleccionar una factura a la vez...")
                Exit Sub
            End If

            GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion
            ' When the setting asks for a date, the user picks it in xFEC520010; cancelling leaves
            ' result other than OK, so nothing is generated.
            If GeneralConfig.MostrarFhaGenerarCFD Then
                fecha = New xFEC520010()
                result = fecha.ShowDialog(Me)
                DeliveryDate = fecha.SelectedDate
                fecha.Dispose()
            Else
                ' 1 is the numeric value of DialogResult.OK, and Option Strict Off allows the
                ' assignment, so with no prompt processing always goes ahead and uses the current
                ' time.
                result = 1
                DeliveryDate = Date.Now
            End If

            Dim imprimir As Boolean = False
            Dim result2 As Integer = ImportInterface.ImprimirFactura
            ' Si always prints, No asks the user, Opcional never prints; any other value leaves
            ' imprimir False. The flag only reaches GeneraNotaCredito.
            Select Case result2

                Case CLS_GalbedexOnQInfo.eImprimirFactura.Si
                    imprimir = True
                Case CLS_GalbedexOnQInfo.eImprimirFactura.No
                    If MsgBox("¿Imprimir factura? ", MsgBoxStyle.YesNo, "eFacturas") = MsgBoxResult.Yes Then
                        imprimir = True
                    End If
                Case CLS_GalbedexOnQInfo.eImprimirFactura.Opcional
                    imprimir = False

            End Select


            If result = DialogResult.OK Then
                GridControl1.Visible = True
                GridControl1.BringToFront()
                Me.ProgressPanel1.Reset()
                ' The progress maximum is the selected count, but rows skipped for an omitted
                ' series or an incomplete receptor never step it.
                Me.ProgressPanel1.MaxValue = chk.SelectedCount

                ' DoEvents repaints the overlay and progress panel before the loop, which runs on
                ' the UI thread.
                Application.DoEvents()

                Dim dSerie As CLS_SerieInfo
                Dim dSerieBAL As CLS_SerieBAL
                Dim dOperacion As CLS_OperacionBAL
                Dim dUtil As CLS_OperacionInfo

                Dim dSerieOnAccept As CLS_SerieInfo
                Dim dOperacionOnAccept As CLS_OperacionBAL
                Dim dUtilOnAccept As CLS_OperacionInfo

                Dim dSerieOnReject As CLS_SerieInfo
                Dim dOperacionOnReject As CLS_OperacionBAL
                Dim dUtilOnReject As CLS_OperacionInfo
                Dim aTipoComprobante As CLS_TipoComprobanteInfo
                Dim dTipoComprobante As CLS_TipoComprobanteBAL

                Dim comprobante As CLS_ComprobanteInfo
                Dim dComprobante As CLS_ComprobanteBAL

                Dim idOper As Integer
                Dim serieFact As String

                Dim opc As Integer

                Dim Idx As Integer
                Dim options As List(Of CLS_DatabaseConnectionInfo)

                Dim dconnection As CLS_DatabaseConnection = New CLS_DatabaseConnection

                options = Nothing
                ' Connection entries are loaded only in multi-company mode; the loop below needs
                ' at least two, the first for accept and the second for reject.
                If ImportInterface.FacturaMasDeUnaRazonSocial Then
                    options = dconnection.FindBy(New CLS_DatabaseConnectionInfo() With {.ProgramName = "eFacturas", .ProgramSectionName = "Inicio"})
                End If

                dSerieOnAccept = Nothing
                dSerieOnReject = Nothing

                ' Each selected row is processed on its own; an exception in any row leaves the
                ' loop and skips the rows after it.
                For Idx = 0 To chk.SelectedCount - 1
                    idOper = TryCast(chk.GetSelectedRow(Idx), System.Data.DataRowView)("ID")
                    serieFact = TryCast(chk.GetSelectedRow(Idx), System.Data.DataRowView)("Serie")


                    dOperacion = New CLS_OperacionBAL
                    dSerieBAL = New CLS_SerieBAL
                    dTipoComprobante = New CLS_TipoComprobanteBAL

                    dSerie = dSerieBAL.GetSeriesBySerie(serieFact)
                    ' Rows whose series is excluded from collection only get a message, and
                    ' nothing is generated for them.
                    If dSerie.OmitirFactura Then
                        MessageBox.Show("La serie no se esta Incluyendo en la Cobranza, Se elimina de la Prefactura")
                    Else


                        aTipoComprobante = dTipoComprobante.GetTipoComprobante(dSerie.OperationType)
                        dUtil = dOperacion.GetOperacion(dSerie, idOper)

                        dUtil.InvoiceDate = DeliveryDate
                        dUtil.TipoComprobante = aTipoComprobante

                        ' All four receptor fields must be non-empty before a document is built;
                        ' otherwise the operation ID is reported and the row is skipped.
                        If Not String.IsNullOrEmpty(dUtil.Receptor.Rfc) AndAlso Not String.IsNullOrEmpty(dUtil.Receptor.RazonSocial) AndAlso
                       Not String.IsNullOrEmpty(dUtil.Receptor.DomicilioFical.Municipio) AndAlso
                       Not String.IsNullOrEmpty(dUtil.Receptor.DomicilioFical.Estado) Then

                            If Not ImportInterface.FacturaMasDeUnaRazonSocial Then

                                comprobante = New CLS_ComprobanteInfo
                                ' The addenda is chosen by receptor RFC, operation type and order
                                ' number, and passed into the document builder.
                                Dim addenda As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(dUtil.Receptor.Rfc, dUtil.TipoComprobante.TipoOperacion, dUtil.NumeroOrden)
                                comprobante = dOperacion.CreateCfdWithLorvavexLibrary2(dUtil, addenda)

                                dComprobante = New CLS_ComprobanteBAL

                                ' A positive result from printing and mailing marks the row as
                                ' integrated (EstadoIntegracion = 1), and a message is shown for
                                ' each such row.
                                opc = dComprobante.PrintAndSendByMail(comprobante, True, True)

                                ' A non-zero ExtraNumerico8 also produces a credit note, using the
                                ' print choice made above.
                                If dUtil.ExtraNumerico8 <> 0 Then
                                    dComprobante.GeneraNotaCredito(dUtil, imprimir, ImportInterface)
                                End If
                                If opc > 0 Then
                                    TryCast(chk.GetSelectedRow(Idx), System.Data.DataRowView)("EstadoIntegracion") = 1
                                    MessageBox.Show("Facturas importadas...", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                End If
                            Else
                                ' Fewer than two connection entries throws, which ends the whole
                                ' batch through the Catch below.
                                If Not options Is Nothing AndAlso options.Count > 1 Then

                                    ' The accept series is read from options(0) and the reject
                                    ' series from options(1), both looked up by the folio series of
                                    ' the primary operation.
                                    dSerieOnAccept = (New CLS_SerieBAL With {.ConnectionString = dconnection.GetConnectionString(options(0))}).GetSeriesBySerie(dUtil.FolioSerie)
                                    dSerieOnReject = (New CLS_SerieBAL With {.ConnectionString = dconnection.GetConnectionString(options(1))}).GetSeriesBySerie(dUtil.FolioSerie)

                                    dOperacionOnAccept = New CLS_OperacionBAL With {.ConnectionString = dconnection.GetConnectionString(options(0))}
                                    ' The accept-side operation is matched to the primary one by
                                    ' control number in the first database; it is processed only
                                    ' if found with a positive Id.
                                    dUtilOnAccept = dOperacionOnAccept.GetOperacionByNumeroControl(dSerieOnAccept, dUtil)
                                    If Not dUtilOnAccept Is Nothing AndAlso dUtilOnAccept.Id > 0 Then
                                        dUtilOnAccept.InvoiceDate = DeliveryDate
                                        dUtilOnAccept.TipoComprobante = aTipoComprobante

                                        ' The addenda is chosen from the primary operation's
                                        ' receptor and order data, not from the accept-side copy.
                                        Dim addendaOnAccept As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(dUtil.Receptor.Rfc, dUtil.TipoComprobante.TipoOperacion, dUtil.NumeroOrden)
                                        Dim comprobanteOnAccept As CLS_ComprobanteInfo = dOperacionOnAccept.CreateCfdWithLorvavexLibrary2(dUtilOnAccept, addendaOnAccept)

                                        Dim dComprobanteOnAccept As New CLS_ComprobanteBAL With {.ConnectionString = dconnection.GetConnectionString(options(0))}
                                        dComprobanteOnAccept.PrintAndSendByMail(comprobanteOnAccept, True, True)

                                    End If

                                    dOperacionOnReject = New CLS_OperacionBAL With {.ConnectionString = dconnection.GetConnectionString(options(1))}
                                    dUtilOnReject = dOperacionOnReject.GetOperacionByNumeroControl(dSerieOnReject, dUtil)

                                    If Not dUtilOnReject Is Nothing AndAlso dUtilOnReject.Id > 0 Then
                                        dUtilOnReject.InvoiceDate = DeliveryDate
                                        dUtilOnReject.TipoComprobante = aTipoComprobante

                                        ' The reject-side document is built with no addenda
                                        ' argument, unlike the primary and accept documents.
                                        Dim comprobanteOnReject As CLS_ComprobanteInfo = dOperacionOnReject.CreateCfdWithLorvavexLibrary2(dUtilOnReject)

                                        ' The reject document is saved through the second
                                        ' configured connection, options(1), the same one its series
                                        ' and operation come from.
                                        Dim dComprobanteOnReject As New CLS_ComprobanteBAL With {.ConnectionString = dconnection.GetConnectionString(options(1))}
                                        dComprobanteOnReject.PrintAndSendByMail(comprobanteOnReject, True, True)

                                    End If

                                    ' The primary operation is marked generated after both sides
                                    ' are attempted, even when neither the accept nor the reject
                                    ' operation was found.
                                    dUtil.IsGenerated = True
                                    dOperacion.UpdateStatusGenerado(dUtil)
                                Else
                                    Throw New Exception("No se encontró configuración multi-base-de-datos")
                                End If
                            End If

                            ' The progress step happens only for rows that passed the receptor
                            ' check.
                            Me.ProgressPanel1.PerformStep()
                            Application.DoEvents()
                        Else
                            MessageBox.Show(String.Format("El receptor de la prefactura {0} no tiene definido la razón social o el RFC", idOper), "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If

                    End If

                Next

            End If
        Catch ex As Exception
            ' If() substitutes an empty string when the exception message is Nothing.
            MessageBox.Show(If(ex.Message, String.Empty))
        Finally
            ' Runs on every exit path, including the early Exit Sub calls and exceptions: it
            ' reloads data, hides the overlay and clears the selection.
            RefreshData()
            GridControl1.Visible = False
            chk.ClearSelection()
        End Try
    End Sub

    Private Sub Forma_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        AdjustLayout()
    End Sub

    Private Sub EditarAddendas_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As DevExpress.XtraBars.ItemClickEventArgs)
        If lock_Editar Then
            lock_Editar = False
            Cursor = Cursors.WaitCursor
            Try
                ' Return inside the Try still runs the Finally block, which restores the guard
                ' flag and the cursor.
                If (chk Is Nothing OrElse chk.SelectedCount <= 0) Then Return
                Dim idOperacion As Integer = TryCast(chk.GetSelectedRow(0), System.Data.DataRowView)("ID")
                Dim serie As String = TryCast(chk.GetSelectedRow(0), System.Data.DataRowView)("Serie")
                Dim dSerie As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(serie)
                ' The voucher type must be attached to the operation before SelectAddenda reads
                ' TipoComprobante.TipoOperacion.
                Dim aTipoComprobante As CLS_TipoComprobanteInfo = (New CLS_TipoComprobanteBAL).GetTipoComprobante(dSerie.OperationType)
                Dim dUtil As CLS_OperacionInfo = (New CLS_OperacionBAL).GetOperacion(dSerie, idOperacion)
                dUtil.TipoComprobante = aTipoComprobante
                Dim AddendaInfo = CLS_Addenda.SelectAddenda(dUtil.Receptor.Rfc, dUtil.TipoComprobante.TipoOperacion, dUtil.NumeroOrden)
                ' Opens the addenda editor for the operation with the addenda chosen by RFC,
                ' operation type and order number.
                CLS_Addenda.PerformAddendaEditForm(dUtil, AddendaInfo)
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error editando la Addenda: {0}", ex.Message))
            Finally
                chk.ClearSelection()
                lock_Editar = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub btnProcesarCifrasControlPF_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            Dim dOperacion As New CLS_OperacionBAL
            Dim dSerie As New CLS_SerieBAL
            Dim dTipoComprobante As New CLS_TipoComprobanteBAL
            GridControl1.Visible = True
            GridControl1.BringToFront()
            Me.ProgressPanel1.Reset()
            ' The maximum is the selected count, but only the first selected row is previewed, so
            ' the panel steps at most once.
            Me.ProgressPanel1.MaxValue = chk.SelectedCount
            Application.DoEvents()
            If chk.SelectedCount > 0 Then
                ' The ID is read as a string and converted with CInt when the operation is loaded.
                Dim idOperacion As String = TryCast(chk.GetSelectedRow(0), System.Data.DataRowView)("ID")
                Dim serie As String = TryCast(chk.GetSelectedRow(0), System.Data.DataRowView)("Serie")
                Dim serieFact = dSerie.GetSeriesBySerie(serie)
                Dim aTipoComprobante = dTipoComprobante.GetTipoComprobante(serieFact.OperationType)
                Dim dUtil = dOperacion.GetOperacion(serieFact, CInt(idOperacion))
                ' The preview uses the current time as invoice date, with no date prompt.
                dUtil.InvoiceDate = DateTime.Now
                dUtil.TipoComprobante = aTipoComprobante

                ' Shows the preview selector for the control totals of this operation, series and
                ' voucher type.
                CLS_FacturaPreview.ShowPreviewSelector(dUtil, serieFact, aTipoComprobante)
                Me.ProgressPanel1.PerformStep()
                Application.DoEvents()
            End If
            GridControl1.Visible = False
            chk.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error procesando las Cifras de Control del Comprobante: {0}", ex.Message))
        Finally
            ' Hiding the overlay and clearing the selection are repeated here so they also happen
            ' when the preview throws.
            GridControl1.Visible = False
            chk.ClearSelection()
        End Try
    End Sub

    Private Sub BarButtonItem18_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' Shows the grid's built-in find panel for searching the listed rows.
            Me.GridView1.ShowFindPanel()
        Catch ex As Exception
            MessageBox.Show("Error al abrir la barra de búsqueda " & ex.Message)
        End Try

    End Sub


End Class
