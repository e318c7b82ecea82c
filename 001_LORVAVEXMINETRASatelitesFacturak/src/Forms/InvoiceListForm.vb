' Lists pending invoice cancellation requests in a DevExpress grid and lets the user view an
' invoice, view its cancellation acknowledgement, or accept or reject the selected requests. On
' load, loadOptions uses TipoPendiente to pick which ribbon group is shown and whether the grid
' gets requests with Tipo 0 (getPendientesRespuesta) or Tipo 1 (getPendientesResponder). Both
' fetches find the requests table from its book name, read the distinct comprobante/operation book
' pairs it names, run one join query per pair and merge the results into a single table. Accept
' and reject collect the selected rows' UUIDs and require each to exist in the received CFDs'
' book. Only then do they open ResponseForm and reload the list.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports DevExpress.XtraEditors

Namespace Forms
Public Class InvoiceListForm

    ''' <summary>
    ''' loadOptions replaces this with a new empty table on every load, while the grid is bound
    ''' directly to the table returned by the fetch.
    ''' </summary>
    Public dtFacturas As DataTable
    ''' <summary>
    ''' 0 selects the Facturak group and Tipo 0 requests, and any other value selects the ValidaNet
    ''' group and Tipo 1 requests; it must be set before Load, because loadOptions reads it there.
    ''' </summary>
    Private _TipoPendiente As Integer
    Public Property TipoPendiente() As Integer
        Get
            Return _TipoPendiente
        End Get
        Set(value As Integer)
            _TipoPendiente = value
        End Set
    End Property
    ''' <summary>
    ''' The screen that answers the requests of the selected UUIDs (accepting them when True), as the program that opens
    ''' the list gives it; without one the buttons only check the invoices.
    ''' </summary>
    Public Property ResponseForm As Func(Of List(Of String), Boolean, Form)
    ''' <summary>
    ''' Every query in the form runs on this connection; New fills it from the global system config,
    ''' and a caller can replace it before Load, where the first queries run.
    ''' </summary>
    Private _ConnectionString As String
    Public Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
        Set(value As String)
            _ConnectionString = value
        End Set
    End Property

    Public Sub New()
        ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        InitializeComponent()
    End Sub
    Private Sub InvoiceListForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        loadOptions()
    End Sub
    Private Sub ActualizarFacturasBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ActualizarFacturasBarButtonItem.ItemClick
        Try

        Catch ex As Exception
            MessageBox.Show(String.Format("ActualizarFacturasBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub VerFacturaVNBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerFacturaVNBarButtonItem.ItemClick
        Try
            getFactura()
        Catch ex As Exception
            MessageBox.Show(String.Format("VerFacturaVNBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub VerFacturaFKBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerFacturaFKBarButtonItem.ItemClick
        Try
            getFactura()
        Catch ex As Exception
            MessageBox.Show(String.Format("VerFacturaFKBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The check is all-or-nothing: the first UUID not found in the received CFDs' book shows the
    ''' message and ends the handler, so no response dialog opens for any of the selected rows.
    ''' </summary>
    Private Sub AceptarCancelacionVNBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AceptarCancelacionVNBarButtonItem.ItemClick
        Try
            Dim datosOrden As String()
            datosOrden = getRowUUID()

            If datosOrden IsNot Nothing Then
                Dim dtVerificaUUID As DataTable
                For Each dato As String In datosOrden
                    dtVerificaUUID = getVerifyUUID(dato)
                    ' getVerifyUUID names its column "total"; DataTable falls back to a
                    ' case-insensitive column lookup, so "Total" finds it. A count of 0 means the
                    ' UUID is absent.
                    If dtVerificaUUID.Rows(0)("Total") <= 0 Then
                        MessageBox.Show("Alguno de los comprobantes no se encuentra en ValidaNet. Favor de realizar la cancelación en el portal del SAT.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Sub
                    Else

                        Console.WriteLine(dato)
                    End If
                Next
                ' In a single-line If, every statement after Then depends on the condition, so the
                ' list is reloaded only when ResponseForm exists and its modal dialog has closed;
                ' True asks it to accept.
                If ResponseForm IsNot Nothing Then ResponseForm(datosOrden.ToList(), True).ShowDialog(Me) : loadOptions()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("AceptarCancelacionVNBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub RechazarCancelacionVNBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RechazarCancelacionVNBarButtonItem.ItemClick
        Try
            Dim datosOrden As String()
            datosOrden = getRowUUID()

            If datosOrden IsNot Nothing Then
                Dim dtVerificaUUID As DataTable
                For Each dato As String In datosOrden
                    dtVerificaUUID = getVerifyUUID(dato)
                    If dtVerificaUUID.Rows(0)("Total") <= 0 Then
                        MessageBox.Show("Alguno de los comprobantes no se encuentra en ValidaNet. Favor de realizar la cancelación en el portal del SAT.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Sub
                    Else

                        Console.WriteLine(dato)
                    End If
                Next
                ' Same flow as accepting, but False asks ResponseForm to reject the requests.
                If ResponseForm IsNot Nothing Then ResponseForm(datosOrden.ToList(), False).ShowDialog(Me) : loadOptions()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("RechazarCancelacionVNBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BuscarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BuscarBarButtonItem.ItemClick
        Try

        Catch ex As Exception
            MessageBox.Show(String.Format("BuscarBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub VisualizarAcuseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VisualizarAcuseBarButtonItem.ItemClick
        Try

            If FacturasGridView.SelectedRowsCount <= 0 Then
                MessageBox.Show("No se ha seleccionado ninguna factura para visualizar el acuse cancelado", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ' The no-argument getAcuseCancelado reads the focused row, so the one selected row is
            ' expected to be the focused one.
            If FacturasGridView.SelectedRowsCount = 1 Then
                getAcuseCancelado()
            Else
                MessageBox.Show("Debe seleccionar solo una factura para visualizar el acuse cancelado", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("VisualizarAcuseBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on Load and again after a response dialog closes; errors from the fetches, already
    ''' prefixed with their method name, end up in this message box rather than propagating.
    ''' </summary>
    Public Sub loadOptions()
        Try
            If TipoPendiente = 0 Then
                FacturakRibbonPageGroup.Visible = True
                ValidaNetRibbonPageGroup.Visible = False
            Else
                FacturakRibbonPageGroup.Visible = False
                ValidaNetRibbonPageGroup.Visible = True
            End If
            dtFacturas = New DataTable
            If TipoPendiente = 0 Then
                FacturasGridControl.DataSource = getPendientesRespuesta()
            Else
                FacturasGridControl.DataSource = getPendientesResponder()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("loadOptions: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Returns Tipo 0 requests joined to their comprobante and operation rows, one query per book
    ''' pair, merged into one table. With no requests it returns an empty table with no columns.
    ''' </summary>
    Public Function getPendientesRespuesta() As DataTable

        Try

            Dim dbENC221 As String = getTablaSolicitudes()
            Dim dtPendientesRespuesta As New DataTable
            Dim sCommand As String

            For Each Libros As DataRow In getLibrosSolicitudes(dbENC221).Rows
                ' For example, a pair row with ComprobanteBookId 156 and OperacionBookId 206 joins
                ' dbENC156 on ComprobanteId and dbENC206 on OperacionId.
                Dim dbENC156 As String = "dbENC" & CInt(Libros("ComprobanteBookId"))
                Dim dbENC206 As String = "dbENC" & CInt(Libros("OperacionBookId"))
                ' The query ends inside its WHERE clause on purpose, because
                ' getSolicitudesDeLibros appends "and" conditions that restrict it to this pair.
                sCommand = String.Format("select * from {0} " & _
                                         "inner Join {1} on {1}.NUM_DOC = {0}.ComprobanteId " & _
                                         "inner Join {2} on {2}.NUM_DOC = {0}.OperacionId " & _
                                         "where {0}.NUM_DOC > 0 and {0}.Tipo = 0", dbENC221, dbENC156, dbENC206)

                ' MissingSchemaAction.Add lets a pair whose joined tables bring new columns add
                ' them to the result. Rows merged earlier get DBNull in those columns.
                dtPendientesRespuesta.Merge(getSolicitudesDeLibros(sCommand, dbENC221, Libros), False, MissingSchemaAction.Add)
            Next

            Return dtPendientesRespuesta

        Catch ex As Exception
            Throw New Exception(String.Format("getPendientesRespuesta: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Same construction as getPendientesRespuesta but keeps Tipo 1 requests; loadOptions uses it
    ''' whenever TipoPendiente is not 0.
    ''' </summary>
    Public Function getPendientesResponder() As DataTable

        Try

            Dim dbENC221 As String = getTablaSolicitudes()
            Dim dtPendientesRespuesta As New DataTable
            Dim sCommand As String

            For Each Libros As DataRow In getLibrosSolicitudes(dbENC221).Rows
                Dim dbENC156 As String = "dbENC" & CInt(Libros("ComprobanteBookId"))
                Dim dbENC206 As String = "dbENC" & CInt(Libros("OperacionBookId"))
                sCommand = String.Format("select * from {0} " & _
                                         "inner Join {1} on {1}.NUM_DOC = {0}.ComprobanteId " & _
                                         "inner Join {2} on {2}.NUM_DOC = {0}.OperacionId " & _
                                         "where {0}.NUM_DOC > 0 and {0}.Tipo = 1", dbENC221, dbENC156, dbENC206)

                dtPendientesRespuesta.Merge(getSolicitudesDeLibros(sCommand, dbENC221, Libros), False, MissingSchemaAction.Add)
            Next

            Return dtPendientesRespuesta

        Catch ex As Exception
            Throw New Exception(String.Format("getPendientesResponder: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Searches every book pair for requests whose comprobante row has NUM_DOC equal to
    ''' ComprobanteID, formatted into the query as a quoted literal. It returns the first merged
    ''' row's AcuseCancelado, or String.Empty when no row matches or the value is DBNull; the return
    ''' type is Object.
    ''' </summary>
    Public Function getAcuseCancelado(ByVal ComprobanteID As Integer)
        Try

            Dim dbENC221 As String = getTablaSolicitudes()
            Dim dtAcuseCancelado As New DataTable
            Dim sCommand As String

            For Each Libros As DataRow In getLibrosSolicitudes(dbENC221).Rows
                Dim dbENC156 As String = "dbENC" & CInt(Libros("ComprobanteBookId"))
                ' Only the comprobante table is joined here, so the operation book of each pair
                ' matters only through the filter that getSolicitudesDeLibros appends.
                sCommand = String.Format("select * from {0} " &
                                         "inner Join {1} on {1}.NUM_DOC = {0}.ComprobanteId " &
                                         "where {0}.NUM_DOC > 0 and {1}.NUM_DOC = '{2}'", dbENC221, dbENC156, ComprobanteID)

                dtAcuseCancelado.Merge(getSolicitudesDeLibros(sCommand, dbENC221, Libros), False, MissingSchemaAction.Add)
            Next

            If dtAcuseCancelado IsNot Nothing And dtAcuseCancelado.Rows.Count > 0 Then
                If dtAcuseCancelado.Rows(0)("AcuseCancelado") IsNot DBNull.Value Then
                    Return dtAcuseCancelado.Rows(0)("AcuseCancelado")
                Else
                    Return String.Empty
                End If

            Else
                Return String.Empty
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("getAcuseCancelado: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>The table of the cancellation requests' book (eFactCancelacion), looked up by its name.</summary>
    Private Function getTablaSolicitudes() As String
        ' CLS_Book resolves the book name to its numeric id, and the table name is that id after
        ' the "dbENC" prefix; for example, id 221 gives "dbENC221".
        Return "dbENC" & New CoreFoundation.eBook.BusinessLayer.CLS_Book().GetId(CLS_FacturasCancelacion_BAL.BookName)
    End Function

    ''' <summary>
    ''' The comprobante and operation books that the requests name (ComprobanteBookId, OperacionBookId): the lists join each
    ''' pair's tables (dbENC&lt;book id&gt;).
    ''' </summary>
    Private Function getLibrosSolicitudes(ByVal dbENC221 As String) As DataTable
        ' DISTINCT leaves one row per book pair, so three requests on (156, 206) and one on (157,
        ' 207) give two rows and therefore two list queries. Rows with a zero book id or NUM_DOC
        ' not above 0 are skipped.
        Return PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("select distinct ComprobanteBookId, OperacionBookId from {0} " &
                                                                            "where NUM_DOC > 0 and ComprobanteBookId > 0 and OperacionBookId > 0", dbENC221), ConnectionString)
    End Function

    ''' <summary>The rows of the list's query (Consulta, on the requests' table dbENC221) of the requests of one pair of books (Libros) alone.</summary>
    Private Function getSolicitudesDeLibros(ByVal Consulta As String, ByVal dbENC221 As String, ByVal Libros As DataRow) As DataTable
        ' Table names cannot be parameters, so they are formatted into the text, while the pair's
        ' book ids are bound through the Hashtable. Consulta must end in a WHERE clause for the
        ' appended "and" to be valid.
        Return New CoreFoundation.eBook.DataLayer.CLS_BaseDataObject With {.ConnectionString = ConnectionString}.ExecuteDatatable(
            String.Format("{0} and {1}.ComprobanteBookId = @ComprobanteBookId and {1}.OperacionBookId = @OperacionBookId", Consulta, dbENC221),
            New Hashtable From {{"@ComprobanteBookId", Libros("ComprobanteBookId")}, {"@OperacionBookId", Libros("OperacionBookId")}})
    End Function

    ''' <summary>
    ''' Returns a one-row table whose "total" column counts received CFDs with this UUID; the
    ''' callers treat a count of zero or less as "not in ValidaNet".
    ''' </summary>
    Public Function getVerifyUUID(ByVal UUID As String)
        Try

            ' The received CFDs' book (ValidaNET), whose UUIDs the answers need.
            Dim dbENC148 As String = "dbENC" & New CoreFoundation.eBook.BusinessLayer.CLS_Book().GetId(DataLayer.CLS_ReceivedComprobanteDAO.BookName)
            Dim dtVerificaUUID As DataTable
            Dim sCommand As String

            ' Doubling each single quote keeps a quote inside the UUID from ending the SQL string
            ' literal.
            sCommand = String.Format("select count(*) as total from {0} where UUID = '{1}' ", dbENC148, Replace(UUID, "'", "''"))

            dtVerificaUUID = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sCommand, ConnectionString)

            Return dtVerificaUUID

        Catch ex As Exception
            Throw New Exception(String.Format("getVerifyUUID: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Loads the full comprobante of the focused row through CLS_ComprobanteBAL and shows its
    ''' acknowledgement in a modal viewer owned by ParentForm. Errors are shown here rather than
    ''' rethrown, and the return value is always Nothing.
    ''' </summary>
    Public Function getAcuseCancelado()
        Try
            Dim oComprobante As New CLS_ComprobanteInfo
            Dim oComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL

            Dim Id As Integer
            Dim ComprobanteBookId As Integer
            Dim FolioSeries As String

            ' The three keys come from the focused row, not from the selection list, and are
            ' assigned to Integer and String through implicit conversion.
            Id = FacturasGridView.GetRowCellValue(FacturasGridView.FocusedRowHandle, "ComprobanteId")
            ComprobanteBookId = FacturasGridView.GetRowCellValue(FacturasGridView.FocusedRowHandle, "ComprobanteBookId")
            FolioSeries = FacturasGridView.GetRowCellValue(FacturasGridView.FocusedRowHandle, "FolioSeries")

            oComprobante.Id = Id
            oComprobante.ComprobanteBookId = ComprobanteBookId
            oComprobante.FolioSeries = FolioSeries

            oComprobante = oComprobanteBAL.GetComprobante(oComprobante)

            ' A comprobante whose AcuseCancelado is Nothing gets a notice instead of the viewer.
            If oComprobante.AcuseCancelado IsNot Nothing Then
                Using oVisorAcuseCancelado As New AcuseViewerForm(oComprobante)
                    oVisorAcuseCancelado.ShowDialog(Me.ParentForm)
                End Using
            Else
                MessageBox.Show("El comprobante seleccionado no tiene Acuse de Cancelación", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("getAcuseCancelado: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Opens InvoiceViewerForm for the focused row's comprobante only when exactly one row is
    ''' selected; both view buttons call it. It shows every outcome itself and always returns
    ''' Nothing.
    ''' </summary>
    Public Function getFactura()
        Try

            If FacturasGridView.SelectedRowsCount <= 0 Then
                MessageBox.Show("No se ha seleccionado ninguna factura para visualizar.", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Function
            End If

            If FacturasGridView.SelectedRowsCount = 1 Then

                ' CInt and CStr throw on a DBNull cell, and the Catch below turns that into a
                ' message box.
                Dim id As Integer = CInt(FacturasGridView.GetRowCellValue(FacturasGridView.FocusedRowHandle, "ComprobanteId"))
                Dim cmbId As Integer = CInt(FacturasGridView.GetRowCellValue(FacturasGridView.FocusedRowHandle, "ComprobanteBookId"))
                Dim fsr As String = CStr(FacturasGridView.GetRowCellValue(FacturasGridView.FocusedRowHandle, "FolioSeries"))
                Dim oComprobante As New CLS_ComprobanteInfo
                Dim oComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL


                oComprobante.Id = id
                oComprobante.ComprobanteBookId = cmbId
                oComprobante.FolioSeries = fsr
                ' GetComprobante is given only Id, ComprobanteBookId and FolioSeries, and its
                ' result replaces the local object before the viewer is built.
                oComprobante = oComprobanteBAL.GetComprobante(oComprobante)

                Using oVisorFacturas As New InvoiceViewerForm(oComprobante)
                    oVisorFacturas.ShowDialog(Me)
                End Using
            Else
                MessageBox.Show("Debe seleccionar solo una factura para visualizar", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("getFactura: {0}", ex.Message), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns one UUID per selected row, in the order of GetSelectedRows, in an array sized to
    ''' SelectedRowsCount. With no selection, or after an error the Catch reports, it returns
    ''' Nothing, which the accept and reject handlers check for.
    ''' </summary>
    Public Function getRowUUID() As String()
        Try

            If FacturasGridView.SelectedRowsCount > 0 Then
                ' VB array bounds are inclusive, so the upper bound of count - 1 gives exactly one
                ' slot per selected row; for example, 3 rows give indexes 0 to 2.
                Dim UUID(FacturasGridView.SelectedRowsCount - 1) As String
                Dim intIncrement As Integer = 0
                For Each rowHandle As Integer In FacturasGridView.GetSelectedRows
                    UUID(intIncrement) = FacturasGridView.GetRowCellValue(rowHandle, "UUID")

                    intIncrement = intIncrement + 1

                Next
                Return UUID

            Else
                MessageBox.Show("No se ha seleccionado ninguna factura", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("getRowSelected: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
End Namespace
