' A DevExpress form that lists pending operations and lets the user act on a checked grid row:
' open the cancel dialog, un-mark its book document, edit its addenda or preview it for printing.
' On load it applies user permissions to the menu items, fills the voucher-type combo, reads the
' pending-operations table into mListOperaciones and binds the grid through a DataView that keeps
' only rows with Estatus = 0. Each row handler reads the IDCFDI and SERIE columns of the first
' checked row, resolves the serie and then the operation through the business classes, and clears
' the check marks when it finishes. The interface connection string in cnxTALVIZO is built lazily,
' once, the first time a document is un-marked.
Imports CFDLib.v4
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Public Class xFEC500011

#Region "Variables privadas"

    ''' <summary>
    ''' Re-entrancy guard for the addenda handler: it is set to False while that handler runs, so a
    ''' second click during the work is ignored.
    ''' </summary>
    Private mEnableFormProcessing As Boolean = True
    Private mGridCheckMarksSelection As GridCheckMarksSelection
    ''' <summary>
    ''' Full pending-operations table from the last LoadInfo; PerformRefreshData only filters it and
    ''' never reloads it.
    ''' </summary>
    Private mListOperaciones As DataTable
    ''' <summary>
    ''' Indexed 0 to 4 by LoadPermisos, one entry per menu item; it stays Nothing if the lookup
    ''' fails.
    ''' </summary>
    Private lPermisos As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
    Private oDBServerInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo
    ''' <summary>
    ''' Stays empty until VerifyInterfaseConnection fills it; once it is non-empty it is reused for
    ''' the rest of the form's life.
    ''' </summary>
    Private cnxTALVIZO As String = String.Empty

#End Region

#Region "Constructores"

    Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Eventos"

    Private Sub xFEC500011_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadPermisos()
        LoadInfo()

        ' The check-mark helper is created after LoadInfo, so every handler that reads the
        ' selection depends on Load having completed.
        mGridCheckMarksSelection = New GridCheckMarksSelection(grdOperaciones)
        ProgressX1.Visible = False

        CenterPogressControlToClient()

        bsiVersion.Caption = "Versión: " & My.Application.Info.Version.ToString

        ' Paired with SaveDevexpressLayout in FormClosing, so grid layout changes persist between
        ' sessions.
        RestoreDevexpressLayout(Me, grdOperaciones)
    End Sub

    Private Sub xFEC500011_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveDevexpressLayout(Me, grdOperaciones)
    End Sub

    Private Sub btnInsert_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnInsert.ItemClick
        ' Only an OK result clears the check marks and re-reads the table from the business layer;
        ' any other result leaves the grid unchanged.
        If (PerformMenuNuevaOperacionClick(String.Empty, String.Empty) = DialogResult.OK) Then
            mGridCheckMarksSelection.ClearSelection()
            LoadInfo()
        End If
    End Sub

    Private Sub miDeleteOperacion_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles miDeleteOperacion.ItemClick
        Try
            ' Exactly one checked row is required. Zero or more than one shows a message and does
            ' nothing else.
            If (mGridCheckMarksSelection.SelectedCount > 0) Then
                If (mGridCheckMarksSelection.SelectedCount > 1) Then
                    MessageBox.Show("Solo puede marcar un registro a la vez")
                Else
                    ' If the selected row is not a DataRowView, TryCast yields Nothing, indexing
                    ' it throws, and the Catch below reports the error.
                    Dim lID As Integer = TryCast(mGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("IDCFDI")
                    Dim lSerie As String = TryCast(mGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("SERIE")
                    Dim lSerieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(lSerie)
                    Dim lOperacionInfo As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(lSerieInfo, lID)

                    ' The cancel dialog opens only when the serie has a book configured (BookId
                    ' above zero) and the operation lookup returned an object.
                    If (lSerieInfo.BookId > 0 And Not lOperacionInfo Is Nothing) Then
                        Dim frmOperacionesCancel As New xFEC500012
                        frmOperacionesCancel.OperationInfo = lOperacionInfo

                        frmOperacionesCancel.ShowDialog()
                    Else
                        MessageBox.Show("No se ha configurado el libro de operaciones en la configuración del sistema o la operación Seleccionada ya esta cancelada.")
                    End If
                End If
            Else
                MessageBox.Show("Debe marcar al menos un registro del grid para cancelarlo")
            End If
        Catch ex As Exception
            MessageBox.Show("Error al intentar eliminar la operación: " & ex.Message)
        End Try
    End Sub

    Private Sub miCancelarDocumento_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCancelarDocumento.ItemClick
        Try
            If (mGridCheckMarksSelection.SelectedCount = 0) Then
                MessageBox.Show("Debe marcar al menos un renglón.")
            Else
                If (mGridCheckMarksSelection.SelectedCount > 1) Then
                    MessageBox.Show("No se puede desmarcar mas de un documento a la vez")
                Else
                    Dim lID As Integer = TryCast(mGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("IDCFDI")
                    Dim lSerie As String = TryCast(mGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("SERIE")
                    Dim lSerieInfo As CLS_SerieInfo = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(lSerie)
                    Dim lOperacionInfo As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(lSerieInfo, lID)

                    ' When no operation is found, the handler ends without a message.
                    If (Not lOperacionInfo Is Nothing) Then
                        Dim lEdiID As Integer = lOperacionInfo.BookId
                        ' The book is loaded from the operation's BookId, not the serie's, and the
                        ' document is then positioned on the operation Id.
                        Dim lEdiInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(lEdiID)
                        Dim lDocumento As New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(lEdiInfo)

                        lDocumento.SetNumDocto(lOperacionInfo.Id)
                        ' Assumes SetNumDocto left at least one header row in dtEnc; otherwise the
                        ' index throws and the Catch reports it. The flag is saved to the book
                        ' before the interface is updated, so a failed interface update leaves the
                        ' book change in place.
                        lDocumento.dtEnc.Rows(0)("DesGenerado") = 1
                        lDocumento.Save()

                        ' Ensures cnxTALVIZO is set before the interface DAO is built with it.
                        VerifyInterfaseConnection()
                        ' The folio sent to the interface is the NoControl value of the header row
                        ' that was just saved.
                        Dim Folio As String = lDocumento.dtEnc.Rows(0)("NoControl")
                        Dim DAOInterfase As New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Interfaces.CLS_GenericSQLInterfaseDAO(cnxTALVIZO)

                        ' Only a return value of exactly 1 counts as success and triggers the grid
                        ' refresh; any other value shows the administrator message.
                        If DAOInterfase.UpdateEdiciones(Folio, lSerie) = 1 Then
                            MessageBox.Show("El documento fue desmarcado.")
                            mGridCheckMarksSelection.ClearSelection()
                            PerformRefreshData()
                        Else
                            MessageBox.Show("Ocurrió un problema al desmarcar el documento, consulte con el administrador del sistema.")
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Ocurrió un problema al desmarcar el documento: " & ex.Message)
        End Try
    End Sub

    Private Sub btnExportExcel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim lResulFilename As String = CLS_Excel.ExportAndOpenExcelFile(grdOperaciones)
    End Sub

    Private Sub xFEC500011_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.Resize
        CenterPogressControlToClient()
    End Sub

    Private Sub miEditAddenda_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles miEditAddenda.ItemClick
        ' While the flag is False, a repeated click returns at once; the Finally block always
        ' restores the flag and the cursor.
        If (mEnableFormProcessing) Then
            mEnableFormProcessing = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If ((Not mGridCheckMarksSelection Is Nothing) AndAlso (mGridCheckMarksSelection.SelectedCount > 0)) Then
                    ' Only the first checked row is used, even if several rows are checked.
                    Dim lOperacionID As Integer = TryCast(mGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("IDCFDI")
                    Dim lSerie As String = TryCast(mGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("SERIE")
                    Dim lSerieInfo As CLS_SerieInfo = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(lSerie)
                    Dim lTipoComprobanteInfo As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(lSerieInfo.OperationType)
                    Dim lOperacionInfo As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(lSerieInfo, lOperacionID)

                    lOperacionInfo.TipoComprobante = lTipoComprobanteInfo

                    ' The addenda is looked up by the receptor RFC, the voucher operation type
                    ' converted to an integer and then to a string (for example, an enum value of
                    ' 3 becomes "3"), and the order number.
                    Dim lAddendaInfo As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(lOperacionInfo.Receptor.Rfc, CStr(CInt(lOperacionInfo.TipoComprobante.TipoOperacion)), lOperacionInfo.NumeroOrden)

                    Call CLS_Addenda.PerformAddendaEditForm(lOperacionInfo, lAddendaInfo)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al ver los detalles {0}", ex.Message))
            Finally
                mGridCheckMarksSelection.ClearSelection()
                mEnableFormProcessing = True
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub btnPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPrint.ItemClick
        Try
            Dim oOperationBAL As New CLS_OperacionBAL
            Dim oSerieBAL As New BusinessLayer.CLS_SerieBAL
            Dim oTipoComprobanteBAL As New CLS_TipoComprobanteBAL

            ProgressX1.Visible = True
            ProgressX1.BringToFront()
            ProgressX1.Reset()
            ' The maximum is the number of checked rows, but only the first row is previewed, so
            ' the bar advances a single step.
            ProgressX1.MaxValue = mGridCheckMarksSelection.SelectedCount
            Application.DoEvents()

            If (mGridCheckMarksSelection.SelectedCount > 0) Then
                Dim lOperacionID As String = TryCast(mGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("IDCFDI")
                Dim lSerie As String = TryCast(mGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("SERIE")
                Dim lSerieInfo As CLS_SerieInfo = oSerieBAL.GetSeriesBySerie(lSerie)
                Dim lTipoComprobanteInfo As CLS_TipoComprobanteInfo = oTipoComprobanteBAL.GetTipoComprobante(lSerieInfo.OperationType)
                Dim lOperacionInfo As CLS_OperacionInfo = oOperationBAL.GetOperacion(lSerieInfo, lOperacionID)

                ' The invoice date is set to the current time on the in-memory operation before
                ' the preview, so the preview shows today's date.
                lOperacionInfo.InvoiceDate = Now
                lOperacionInfo.TipoComprobante = lTipoComprobanteInfo

                Call CLS_FacturaPreview.ShowPreviewSelector(lOperacionInfo, lSerieInfo, lTipoComprobanteInfo)

                ProgressX1.PerformStep()
                Application.DoEvents()
            End If

            ProgressX1.Visible = False
            mGridCheckMarksSelection.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message))
        Finally
            ' Repeated in Finally so the progress control is hidden and the marks cleared even
            ' when the preview throws.
            ProgressX1.Visible = False
            mGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    Private Sub bbiExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiExit.ItemClick
        Me.Close()
    End Sub

#End Region

#Region "Metodos"

    Private Sub LoadPermisos()
        Try
            Dim lPermisosBAL As New BusinessLayer.CLS_PermissionBAL
            Dim lPermisos As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS = lPermisosBAL.GetUserPermissionsOverFacturak

            Me.lPermisos = lPermisos

            If (Not Me.lPermisos Is Nothing) Then
                ' Each menu item takes its enabled state from a fixed permission index. When the
                ' permissions object is Nothing, the items keep their designer state.
                btnInsert.Enabled = Me.lPermisos(0)
                miDeleteOperacion.Enabled = Me.lPermisos(1)
                btnPrint.Enabled = Me.lPermisos(2)
                miEditAddenda.Enabled = Me.lPermisos(3)
                miCancelarDocumento.Enabled = Me.lPermisos(4)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al obtener los permisos del sistema: {0}", ex.Message))
        End Try
    End Sub

    Private Sub LoadInfo()
        Try
            Dim oTipoComprobanteBAL As CLS_TipoComprobanteBAL = New CLS_TipoComprobanteBAL
            Dim lTiposComprobanteList As List(Of CLS_TipoComprobanteInfo) = oTipoComprobanteBAL.GetTiposComprobante

            ' BeginUpdate and EndUpdate batch the combo changes so the editor redraws once after
            ' the list is rebuilt.
            With cboRegions.Properties.Items
                .BeginUpdate()
                .Clear()
                For Each lTipoComprobanteInfo As CLS_TipoComprobanteInfo In lTiposComprobanteList
                    .Add(lTipoComprobanteInfo.Descripcion)
                Next
                .EndUpdate()
            End With

            Dim lSerieBAL As New BusinessLayer.CLS_SerieBAL
            lSerieBAL.GetSeries()

            Dim lOperacionBAL As New CLS_OperacionBAL

            ' Empty filter arguments; the result replaces the cached table and is then bound
            ' through PerformRefreshData.
            mListOperaciones = lOperacionBAL.GetOperacionesPendientesTable(String.Empty, Nothing)
            PerformRefreshData()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PerformRefreshData()
        Try
            ' Se elimina la fuente de datos para que el grid pinte más rapido
            grdOperaciones.DataSource = Nothing
            Application.DoEvents()

            ' A new DataView over the same cached table is built on each refresh, so only rows
            ' with Estatus = 0 reach the grid.
            Dim lDataview As New DataView(mListOperaciones)
            lDataview.RowFilter = "Estatus = 0"
            grdOperaciones.DataSource = lDataview
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al obtener las Operaciones existentes: {0}", ex.Message))
        End Try
    End Sub

    Private Sub CenterPogressControlToClient()
        ' The divisions are floating point and are rounded when assigned to the integer Top. For
        ' example, a client height of 401 and a control height of 50 give 200.5 - 25 = 175.5,
        ' which rounds to 176.
        ProgressX1.Top = Me.ClientSize.Height / 2 - ProgressX1.Height / 2
        ProgressX1.Left = Me.ClientSize.Width / 2 - ProgressX1.Width / 2
    End Sub

    Sub VerifyInterfaseConnection()
        Try
            ' Built only while the string is empty. The connection string is stored before it is
            ' verified, so a failed verification still leaves it set and it is not rebuilt later.
            If (String.IsNullOrEmpty(cnxTALVIZO)) Then
                Dim oCAT_DatabaseConnection As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_DatabaseConnection
                Me.oDBServerInfo = oCAT_DatabaseConnection.GetEntityObject("TALVIZO_PRD", "TALVIZO")
                Me.cnxTALVIZO = oCAT_DatabaseConnection.GetConnectionString(Me.oDBServerInfo)

                LORVAVEX.PROCNASA.DataAccess.SqlHelper.VerifyDatabaseConnection(cnxTALVIZO)
            End If
        Catch ex As Exception
            ' Exceptions are shown and swallowed, so the caller continues with whatever cnxTALVIZO
            ' holds at that point.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region

End Class
