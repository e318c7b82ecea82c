' Lists rows from the vFec_ReciboNomina view for a chosen branch and turns the checked rows into
' invoices. On load the branch editor is filled. The search button then builds a DataSet from the
' view and the Doc_Enc rows of the xFEC500610 stored procedure, and sums each receipt's ImporteDev
' into a DifImporteTotal column. The import button reads that column from each checked row, saves
' an operation through CLS_OperacionBAL, patches the book header and due date, and then searches
' again. All handlers share the bEnableEvents flag, so one handler cannot run while another is in
' progress.
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.WinForms.Common
Imports System.Linq
Imports System.Text
Imports System.Collections.Generic
Imports System.Data
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.EVRERA.DataAccess

Namespace Forms
Public Class xFEC500610

    ''' <summary>
    ''' Check-box selection over GridControl1. It stays Nothing until the first search binds the
    ''' grid, and later searches reuse it.
    ''' </summary>
    Private m_oGridCheckMarksSelection As GridCheckMarksSelection

    ''' <summary>
    ''' Holds the view table, the Doc_Enc table and the relation between them. It is replaced on
    ''' each search.
    ''' </summary>
    Private dsMain As System.Data.DataSet

    Private Sub xFEC500610_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bStart makes the body run only on the first Load.
        If bStart Then
            bStart = False

            Cursor = Cursors.WaitCursor
            FormNameBarStaticItem.Caption = Me.Name

            ' Clearing bEnableEvents while the branches load blocks the click handlers, and
            ' Finally sets it back even if loading fails.
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    LoadSucursales()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    SetProgramMessage(String.Empty)
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End If
    End Sub

    Private Sub xFEC500610_buscarClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BuscarBarButtonItem1.ItemClick

        ' The click is ignored while another handler holds bEnableEvents. Finally restores the
        ' flag so a failed search does not lock the buttons.
        If bEnableEvents Then
            bEnableEvents = False
            Try
                SetProgramMessage("Consultando Información...")
                Buscar()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                SetProgramMessage(String.Empty)
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub xFEC500610_importarClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportarBarButtonItem1.ItemClick
        Dim aRow As DataRow
        Dim strMessage As String
        Dim i As Integer
        Dim intCant As Integer
        Dim dblSubTotal As Decimal
        Dim SerieInfo As CLS_SerieInfo
        Dim SucursalInfo As CLS_SurcursalInfo
        Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo

        If bEnableEvents Then
            bEnableEvents = False
            Try
                ' The selection is Nothing before the first search, so importing without a search
                ' falls through to the message in the Else branch.
                If m_oGridCheckMarksSelection IsNot Nothing AndAlso m_oGridCheckMarksSelection.SelectedCount > 0 Then

                    ' Branch, series and voucher type are fetched once by fixed ids and shared by
                    ' every invoice in the batch. SerieInfo also supplies the book used after
                    ' saving.
                    SucursalInfo = New BusinessLayer.CLS_SucursalBAL().GetSucursal(1)
                    SerieInfo = New BusinessLayer.CLS_SerieBAL().GetSerie(2)
                    TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(1)

                    strMessage = String.Empty
                    intCant = 0

                    ' Each checked row is handled on its own. A failure is appended to strMessage
                    ' and the loop moves on to the next row.
                    For i = 0 To (m_oGridCheckMarksSelection.SelectedCount - 1)
                        ' The grid is bound to a DataSet table, so each selected item is a
                        ' DataRowView whose Row holds the receipt columns.
                        aRow = CType(m_oGridCheckMarksSelection.GetSelectedRow(i), DataRowView).Row
                        ' DifImporteTotal exists only after Buscar has run. A receipt with no
                        ' matching Doc_Enc rows holds DBNull here. It is listed among the errors
                        ' and skipped, so the rest of the batch goes on.
                        If IsDBNull(aRow("DifImporteTotal")) Then
                            strMessage &= String.Format("Id: {0} ({1})" + vbNewLine, aRow("IdCliente"), "DifImporteTotal")
                            Continue For
                        End If
                        dblSubTotal = aRow("DifImporteTotal")

                        'Crear Operación
                        Dim iId As Integer
                        Dim lstReceptores As List(Of CLS_ClienteInfo)
                        Dim dblTasa As Decimal
                        Dim nId_FActura As Integer

                        iId = aRow("IdCliente")
                        dblTasa = aRow("TasaIva")
                        ' The receipt's client is looked up by id. If none is found, the row is
                        ' skipped with no message and is not counted.
                        lstReceptores = New BusinessLayer.CLS_ClienteBAL().FindBy(New CLS_ClienteInfo With {.Id = iId})

                        If lstReceptores IsNot Nothing AndAlso lstReceptores.Count > 0 Then
                            Dim oFacturaInfo As New CLS_OperacionInfo
                            With oFacturaInfo
                                .ExpedidoEn = SucursalInfo
                                .FormaPago = "Efectivo"
                                ' The tax is the subtotal times the rate read as a percent. A
                                ' subtotal of 1000 at TasaIva 16 gives 1000 * 0.16 = 160, so
                                ' TotalIva is 160 and TotalImporte is 1160.
                                .Impuestos.Add(New BusinessLayer.CLS_ImpuestoInfo With
                               {
                                   .Tasa = dblTasa,
                                   .Importe = dblSubTotal * (dblTasa / 100)
                               })
                                .MetodoPago = "Carta de Crédito"
                                .Moneda = "MXN"
                                .Paridad = 1
                                .Receptor = lstReceptores(0)
                                .Serie = SerieInfo
                                .Subtotal = dblSubTotal
                                .TasaIva = dblTasa
                                .TipoComprobante = TipoComprobanteInfo
                                .TotalIva = .Impuestos(0).Importe
                                .TotalImporte = .Subtotal + .TotalIva


                                ' A single detail line carries the whole subtotal with quantity 1,
                                ' so Importe and ValorUnitario are equal.
                                .Detalle.Add(New CLS_OperacionDetalleInfo With
                               {
                                   .Cantidad = 1,
                                   .Descripcion = "Anticipo de sueldo",
                                   .Identificacion = "Anticipo de Sueldo",
                                   .Importe = dblSubTotal,
                                   .Unidades = "MXN",
                                   .ValorUnitario = dblSubTotal
                               })

                            End With

                            Dim CLS_OperacionBAL As New BusinessLayer.CLS_OperacionBAL
                            Try
                                ' Save returns the new document number. Only a positive value
                                ' counts as a success; zero or less leaves the row uncounted and
                                ' adds no message.
                                nId_FActura = CLS_OperacionBAL.Save(SerieInfo, oFacturaInfo)

                                If nId_FActura > 0 Then
                                    Dim oBook As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document
                                    ' The book named by the series is loaded and positioned on the
                                    ' new document so its header row can be edited.
                                    oBook = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book().GetBook(SerieInfo.BookId))

                                    oBook.SetNumDocto(nId_FActura)
                                    ' Header fields are copied from the receipt row only when a
                                    ' header row exists, but oBook.Save runs either way.
                                    If oBook.dtEnc IsNot Nothing AndAlso oBook.dtEnc.Rows.Count > 0 Then
                                        oBook.dtEnc.Rows(0)("Fecha") = aRow("Fecha")
                                        oBook.dtEnc.Rows(0)("Descripcion") = aRow("Descripcion").ToString.Trim
                                        oBook.dtEnc.Rows(0)("IdCliente") = iId
                                        oBook.dtEnc.Rows(0)("RazonSocial") = aRow("Recibe").ToString.Trim
                                        oBook.dtEnc.Rows(0)("RefClienteRfc") = lstReceptores(0).Rfc

                                    End If
                                    oBook.Save()

                                    ' The due date is written straight to Doc_Enc as yyyy-MM-dd,
                                    ' taken from the same date editor used for @FechaIni. The
                                    ' NumDocto filter uses the first column of the receipt row.
                                    SqlHelper.ExecuteNonQuery(String.Format("Update Doc_Enc Set FechaVto='{0}' Where NumDocto={1}",
                                                         Format(VersionBarEditItem1.EditValue, "yyyy-MM-dd"), aRow(0)),
                                                         LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)

                                    intCant += 1
                                End If
                            Catch ex2 As Exception
                                ' A failure in the save, the book update or the due-date update
                                ' lands here. This handler does nothing to undo steps that already
                                ' ran for that row, so an invoice can exist even when its row is
                                ' listed as an error.
                                strMessage &= String.Format("Id: {0} ({1})" + vbNewLine, iId, ex2.Message)
                            End Try

                        End If

                    Next

                    Dim strResultMsg As String
                    ' The summary always gives the success count and appends the collected per-row
                    ' errors only when there are any.
                    strResultMsg = String.Format("Se generaron {0} facturas exitosamente.", intCant)

                    If Not String.IsNullOrEmpty(strMessage) Then
                        strResultMsg &= String.Format(vbNewLine + vbNewLine + "{0}: {1}", "Se generaron los siguientes errores", strMessage)
                    End If

                    MessageBox.Show(strResultMsg, "Proceso Completado", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    'Limpiar Seleccion 
                    m_oGridCheckMarksSelection.ClearSelection()
                    ' Reloading rebinds the grid and recomputes DifImporteTotal, so rows just
                    ' invoiced show their new sums.
                    Buscar()
                Else
                    MessageBox.Show("Debe seleccionar los documentos a importar.")
                End If

                SetProgramMessage("Proceso Completado!")

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                SetProgramMessage(String.Empty)
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub Buscar()
        Try
            ' Both editors must have a value, and each check returns before any query runs.
            If NoEditar_SucursalBarEditItem.EditValue Is Nothing Then
                MessageBox.Show("Seleccionar sucursal.")
                Return
            End If
            If VersionBarEditItem1.EditValue Is Nothing Then
                MessageBox.Show("Seleccionar fecha Inicial")
                Return
            End If

            If Not NoEditar_SucursalBarEditItem.EditValue Is Nothing Then
                SetProgramMessage("Buscando..")

                ' A new DataSet each time drops the previous tables and relation. Adding a second
                ' table named xFEC500610 to the same set would fail.
                Me.dsMain = New DataSet("xFEC500610")

                Dim CommandText As New StringBuilder("Select * From vFec_ReciboNomina ")
                CommandText.AppendLine()
                CommandText.AppendLine("Where 1=1")
                ' IdSucursal is filtered by the branch editor's value, which LoadSucursales takes
                ' from the first column of Fec_Sucursal.
                CommandText.AppendLine(String.Format("And IdSucursal = {0}", NoEditar_SucursalBarEditItem.EditValue))

                Dim dtMain As DataTable = SqlHelper.ExecuteDatatable(CommandText.ToString, CONFIG.SystemConnectionString)
                dtMain.TableName = "xFEC500610"
                Me.dsMain.Tables.Add(dtMain)

                'Tabla Secundaria
                Dim params As New Hashtable
                ' The procedure parameters come from the bar editors: @FechaIni from the date
                ' editor and @FechaFin from the branch editor.
                params.Add("@FechaIni", VersionBarEditItem1.EditValue)
                params.Add("@FechaFin", NoEditar_SucursalBarEditItem.EditValue)
                Dim dtDefEnc As DataTable = SqlHelper.GetTableFromStoredProcedure("xFEC500610", params, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                dtDefEnc.TableName = "Doc_Enc"
                ' The relation that follows links the first column of the view to the first column
                ' of the procedure result. By default it adds a unique constraint on the parent
                ' column and a foreign key on the child, so duplicate receipt keys, or Doc_Enc
                ' rows without a matching receipt, make the Add throw into the Catch below.
                Me.dsMain.Tables.Add(dtDefEnc)

                'Relaciones
                Me.dsMain.Relations.Add(New DataRelation("Doc_Enc", dtMain.Columns(0), dtDefEnc.Columns(0)))

                'Restar dev anbticipos
                dtMain.Columns.Add("DifImporteTotal", GetType(Decimal))
                'Calcular Diferencia 
                For Each rowEnc As DataRow In dtMain.Rows
                    ' Sums ImporteDev over the Doc_Enc rows whose NumDocto equals this receipt's
                    ' first column. Two rows of 100 and 50 give 150. With no matching rows,
                    ' Compute yields DBNull, which the import loop checks for.
                    rowEnc("DifImporteTotal") = dtDefEnc.Compute("Sum(ImporteDev)", String.Format("NumDocto={0}", rowEnc(dtMain.Columns(0))))
                Next

                ' Binding the DataSet with DataMember set to the view table shows the receipts at
                ' the top level of the grid.
                GridControl1.DataSource = Me.dsMain
                GridControl1.DataMember = "xFEC500610"
                GridControl1.RefreshDataSource()
                GridView1.BestFitColumns()

                ' The selection helper is created once, on the first successful search. Later
                ' searches only clear the checks so stale row indexes are not reused.
                If m_oGridCheckMarksSelection Is Nothing Then
                    m_oGridCheckMarksSelection = New GridCheckMarksSelection(Me.GridControl1)
                Else
                    m_oGridCheckMarksSelection.ClearSelection()
                End If
            End If
        Catch ex As Exception
            ' Errors are shown here and not rethrown, so callers such as the import handler carry
            ' on after a failed reload.
            MessageBox.Show(String.Format("Error al consultar datos {0}", ex.Message))
        End Try
    End Sub

    Private Sub LoadSucursales()
        Try
            SetProgramMessage("Leyendo Sucursales")

            Dim CommandText As New StringBuilder("SELECT dbo.Fec_Sucursal.* FROM dbo.Fec_Sucursal")
            CommandText.AppendLine()

            Dim dtSucursales As DataTable = SqlHelper.ExecuteDatatable(CommandText.ToString, CONFIG.SystemConnectionString)

            ' If the query returns Nothing, the editor's list is left unbound.
            If dtSucursales IsNot Nothing Then
                With NoEditar_SucursalRepositoryItemButtonEdit
                    .DataSource = dtSucursales
                    ' The first column is both displayed and stored, so EditValue holds that
                    ' column's value, and Buscar puts it into the IdSucursal filter.
                    .DisplayMember = dtSucursales.Columns(0).ColumnName
                    .ValueMember = dtSucursales.Columns(0).ColumnName
                End With
            End If

        Catch ex As Exception
            ' The error is shown and not rethrown, so the form still finishes loading.
            MessageBox.Show(String.Format("Error al Leer Sucursales: {0}", ex.Message))
        End Try
    End Sub

End Class
End Namespace
