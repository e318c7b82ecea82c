' Lists pending operations in a grid and sends ribbon menu actions on the one checked row to modal
' dialogs. cargarSeries gathers the ids of series tied to non-internal voucher types and queries
' pending operations into dtb_list_. It passes strOperation into that query, and
' loadFieldsGeneralConfig builds strOperation, so the order of those two calls decides whether the
' extra fields are requested. cargarInformacionSeq then shows dtb_list_ through a filtered
' DataView, and the date-change handler calls cargarSeries again after its dialog closes.
' SetPermissions enables the menu items per user, and importarCatalogos verifies and fills the
' foreign trade catalog books behind a wait form.
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.BookDeAyudas
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.AssemblyStructures
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA.Classes
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSplashScreen

Partial Public Class xFEC501010
    Inherits eBookGeneralRibbonForm

    Private WithEvents pgcProgress As XtraProgressControl

    Private _gridChecks As GridCheckMarksSelection

    ''' <summary>
    ''' Pending operations loaded by cargarSeries; cargarInformacionSeq wraps it in a new DataView
    ''' on each refresh, so changing the serie filter does not query the database again.
    ''' </summary>
    Dim dtb_list_ As DataTable

    ''' <summary>
    ''' Set by SetPermissions; if the lookup returns Nothing, the menu items keep whatever Enabled
    ''' state they already had.
    ''' </summary>
    Dim permisos As CLS_PERMISOS

    'Variables para la creación dinámica de columnas con campos en General Config

    Private strOperation As String

    ''' <summary>
    ''' Built again on each cargarSeries call and given the status bar item and the splash manager
    ''' of this form.
    ''' </summary>
    Private Recepcionpagos_ As CLS_RecepcionPagos

    ''' <summary>
    ''' Filled by SetProjectVariables from a numeric project variable stored under the book name.
    ''' </summary>
    Private intBookPositionDocument As Integer

    Private intBookPositionSerie As Integer

    ''' <summary>
    ''' Opens xFEC960010 for the Id of the single checked row; zero checked rows only shows a
    ''' message, and more than one also clears every check so the user starts over.
    ''' </summary>
    Private Sub mnu_change_batch_both_operation_methods_Click(a As Object, b As ItemClickEventArgs) Handles mnu_change_batch_serie_methods_.ItemClick
        Try
            '-- Verifica que se haya seleccionado algo
            If checkMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Por favor selecciona una capítulo para modificar la(s) serie(s) de operación(es).", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '-- Verifica que se haya seleccionado una sola fila
            If checkMarksSelection.SelectedCount > 1 Then
                MessageBox.Show("Por favor selecciona solamente una operación para modificar la serie.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                checkMarksSelection.ClearSelection()
                Exit Sub
            End If
            ' The row must be a DataRowView; otherwise TryCast yields Nothing, and the resulting
            ' exception is caught below and shown as a message.
            Dim intOductioId As Integer = TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView).Item("Id")

            ' The returned value is discarded; only the effect of loading the book by
            ' CLS_INEBAL.BookName matters before the dialog opens.
            Call (New CLS_Book).GetBook(CLS_INEBAL.BookName)

            ' Using disposes the modal form once ShowDialog returns.
            Using frm As New xFEC960010
                frm.OperationID = intOductioId
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same single-row rule as the other handlers, then looks up the serie by the row's
    ''' Serie text and the operation by that serie and Id, so the cancel dialog receives the
    ''' operation's BookId.
    ''' </summary>
    Private Sub CancelarOperacion_Click(a As Object, b As ItemClickEventArgs) Handles mnu_operations_cancel_.ItemClick
        Try

            '-- Verifica que se haya seleccionado algo
            If checkMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Por favor selecciona una capítulo para modificar la(s) serie(s) de operación(es).", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '-- Verifica que se haya seleccionado una sola fila
            If checkMarksSelection.SelectedCount > 1 Then
                MessageBox.Show("Por favor selecciona solamente una operación para modificar la serie.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                checkMarksSelection.ClearSelection()
                Exit Sub
            End If


            Dim intOductioId As Integer = TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView).Item("Id")
            Dim strSerie As String = TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView).Item("Serie")
            ' If no serie matches the text, the later property accesses fail, and the Catch shows
            ' the error.
            Dim objSerie As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(strSerie)

            Dim objTipoComprobanteBAL As New CLS_TipoComprobanteBAL
            Dim objTipoComprobante As CLS_TipoComprobanteInfo

            objTipoComprobante = objTipoComprobanteBAL.GetTipoComprobante(objSerie.OperationType)

            ' GetOperacion needs the serie as well as the Id to find the operation; BookId passed
            ' below comes from this result.
            Dim objOperacion As CLS_OperacionInfo = (New CLS_OperacionBAL).GetOperacion(objSerie, intOductioId)
            objOperacion.TipoComprobante = objTipoComprobante

            Using frm As New xFEC1020010
                frm.OperationID = intOductioId
                frm.BookID = objOperacion.BookId
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub

    ''' <summary>
    ''' Reads two numeric project variables, both under the invoicing book name, into the position
    ''' fields; any failure goes back to the caller instead of being shown here.
    ''' </summary>
    Private Sub SetProjectVariables()
        Try

            Dim projectVariableBAL As New CLS_ProjectVariableBAL
            Dim projectVariable As CLS_ProjectVariableInfo

            projectVariable = projectVariableBAL.GetProjectVariable(eFacturasCore.CLS_Book.BOOK_NAME, eFacturasCore.CLS_Book.BOOK_NAME, CLS_General.BookDocumentPosition)
            intBookPositionDocument = CInt(projectVariable.NumeroValue)

            projectVariable = projectVariableBAL.GetProjectVariable(eFacturasCore.CLS_Book.BOOK_NAME, eFacturasCore.CLS_Book.BOOK_NAME, CLS_General.BookSeriesPosition)
            intBookPositionSerie = CInt(projectVariable.NumeroValue)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Each menu item's Enabled flag mirrors one permission entry; errors are only shown, so the
    ''' form stays open with menus unchanged.
    ''' </summary>
    Private Sub SetPermissions()
        Try
            Dim permisosBAL As New CLS_PermissionBAL
            permisos = permisosBAL.GetUserPermissionsOverFacturak

            If (Not permisos Is Nothing) Then
                mnu_change_batch_serie_methods_.Enabled = permisos.Item(CLS_PERMISOS.ePermisos.CambioMasivoSeriePermiso)
                mnu_change_operation_serie_method_.Enabled = permisos.Item(CLS_PERMISOS.ePermisos.CambioSeriePermiso)
                mnu_operations_cancel_.Enabled = permisos.Item(CLS_PERMISOS.ePermisos.CancelarOperacionPermiso)
                mnu_change_operation_fecha_expedicion_method_.Enabled = permisos.Item(CLS_PERMISOS.ePermisos.CambioFechaExpedicion)
                Recepcion_pagos_.Enabled = permisos.Item(CLS_PERMISOS.ePermisos.ReccepcionPagos)
            End If
        Catch ex As Exception
            MessageBox.Show($"Error {ex.Message}")
        End Try

    End Sub

    ''' <summary>
    ''' Refills the voucher-type combo, may warn about running out of folios, reloads the pending
    ''' operations and refreshes the grid; every error ends in a message box.
    ''' </summary>
    Private Sub cargarSeries()
        Try

            Dim objTipoComprobanteBAL As New CLS_TipoComprobanteBAL
            Dim lstTipoComprobante As List(Of CLS_TipoComprobanteInfo) = objTipoComprobanteBAL.GetTiposComprobante()
            Dim ItemsComboSerie As ComboBoxItemCollection = Me.ComboBoxEdit1.Properties.Items
            ' BeginUpdate/EndUpdate batch the Clear and the Adds, so the combo redraws once at the
            ' end.
            ItemsComboSerie.BeginUpdate()
            ItemsComboSerie.Clear()
            For Each Item As CLS_TipoComprobanteInfo In lstTipoComprobante
                ItemsComboSerie.Add(Item.Descripcion)
            Next
            ItemsComboSerie.EndUpdate()

            Dim objSerieBAL As New CLS_SerieBAL
            Dim lstSerie As List(Of CLS_SerieInfo) = objSerieBAL.GetSeriesComprobantes

            ' gGeneralConfig is loaded only when still Nothing, then reused by later calls.
            If IsNothing(gGeneralConfig) Then
                gGeneralConfig = (New CLS_GeneralConfigBAL).LoadGeneralConfiguracion()
            End If

            ' The folio warning is checked only when the configured CFD version is not CFDI_33.
            If gGeneralConfig.CFDVersion <> CLS_GeneralConfigInfo.eCFDVersion.CFDI_33 Then
                For Each objseriecfd As CLS_SerieInfo In lstSerie
                    Dim objserie As CLS_SerieInfo
                    objserie = objSerieBAL.GetSerie(objseriecfd.Id)
                    Dim lngfolioaviso As Integer
                    ' Threshold is 90% of LastFolio, converted to Integer by rounding: LastFolio
                    ' 1000 gives 1000 - 100 = 900; LastFolio 1005 gives 904.5, which rounds to
                    ' even, 904.
                    lngfolioaviso = -(objserie.LastFolio * 0.1) + objserie.LastFolio
                    ' An equality test, so the warning appears only while the last used folio
                    ' (NextFolio - 1) is exactly the threshold, not on every load after it.
                    If (lngfolioaviso = (objserie.NextFolio - 1)) Then
                        ' The {1} count is LastFolio minus the threshold, for example 1000 - 900 =
                        ' 100.
                        MessageBox.Show(String.Format("Quedan menos de {1} folios para la Serie {0}, contacte al proveedor del sistema para solicitar un nuevo CSD.", objserie.Serie.ToString.Trim, objserie.LastFolio - lngfolioaviso), "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Next
            End If

            ' A serie's id is kept when its OperationType equals the Id of a voucher type that is
            ' not internal; series with no match or an internal type are left out, so their
            ' operations are never loaded.
            Dim listaAdd As New List(Of Integer)
            For Each objserie As CLS_SerieInfo In lstSerie
                For Each objTipo As CLS_TipoComprobanteInfo In lstTipoComprobante
                    If (Not objTipo.TipoOperacion = CLS_TipoComprobanteBAL.TipoOperacion.OperacionesInternas) AndAlso (objserie.OperationType = objTipo.Id) Then
                        listaAdd.Add(objserie.Id)
                    End If
                Next
            Next

            Dim objOperacionBAL As New CLS_OperacionBAL()
            ' strOperation carries the extra field expressions built by loadFieldsGeneralConfig;
            ' listaAdd limits the query to the series kept above.
            dtb_list_ = objOperacionBAL.GetOperacionesPendientesTable(strOperation, listaAdd)


            Recepcionpagos_ = New CLS_RecepcionPagos With
            {
            .ProgramMessageBarStaticItem = ProgramMessageBarStaticItem,
            .SplashScreenManager1 = SplashScreenManager1
            }



            cargarInformacionSeq()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to a filtered view of dtb_list_; detaching first and calling DoEvents lets
    ''' the grid repaint between the two steps.
    ''' </summary>
    Private Sub cargarInformacionSeq()
        Try
            GridControl.DataSource = Nothing
            Application.DoEvents()

            Dim dv As New DataView(dtb_list_)
            ' Rows with Mostrar = 1 are hidden, and a non-empty ViewSeries adds a substring match
            ' with quotes doubled: "A'B" becomes "Serie like '%A''B%'".
            dv.RowFilter = "Mostrar <> 1" & IIf(ViewSeries <> String.Empty, String.Format(" AND Serie like '%{0}%'", Replace(ViewSeries, "'", "''")), String.Empty)
            GridControl.DataSource = dv
            Application.DoEvents()

        Catch ex As Exception
            MessageBox.Show($"No fue posible actualizar la información {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Centers the progress control in the client area: client 800x600 and control 200x50 give Top
    ''' 300 - 25 = 275 and Left 400 - 100 = 300.
    ''' </summary>
    Private Sub ShowProgressControlEvent()
        Dim centerOfClient As Size = Me.ClientSize()
        XtraProgressControl.Top = centerOfClient.Height / 2 - XtraProgressControl.Height / 2
        XtraProgressControl.Left = centerOfClient.Width / 2 - XtraProgressControl.Width / 2
    End Sub


    ''' <summary>
    ''' FieldsOperation holds "expression&amp;name" pairs joined by "|"; each pair becomes a grid
    ''' column called name and a "[name] = expression" item in strOperation.
    ''' </summary>
    Private Sub loadFieldsGeneralConfig()
        Try

            Dim objGeneralConfigBal As New CLS_GeneralConfigBAL
            Dim objPropiedades As CLS_GeneralConfigInfo = objGeneralConfigBal.LoadGeneralConfiguracion

            Me.FieldOperation = objPropiedades.FieldsOperation
            'Verifica que el GeneralConfig tenga algun valor.
            If FieldOperation <> String.Empty Then


                ' Example: "SUM(x)&Total|y&Neto" adds columns Total and Neto and makes
                ' strOperation "[Total] = SUM(x), [Neto] = y".
                Dim campos() As String = FieldOperation.Split("|")
                Dim intCount As Integer = campos.Count - 1

                Dim gcngCampo As GridColumn

                For indexCampo As Integer = 0 To intCount
                    gcngCampo = New GridColumn

                    ' A segment with no "&" raises an index error that the empty Catch below
                    ' swallows; columns added before it stay in the grid.
                    Dim campoInfo As String() = campos(indexCampo).Split("&")

                    ' strOperation is only appended to, never reset here, so it keeps earlier
                    ' content across calls; a comma goes between items once it is non-empty.
                    strOperation &= String.Format("{0}[{2}] = {1}", IIf(strOperation = String.Empty, String.Empty, ", "), campoInfo(0), campoInfo(1))

                    gcngCampo.FieldName = campoInfo(1)
                    gcngCampo.Caption = campoInfo(1)
                    ' Both the summary and the cell text use two decimals with group separators.
                    gcngCampo.SummaryItem.DisplayFormat = "{0:n2}"
                    gcngCampo.DisplayFormat.FormatString = "{0:n2}"
                    gcngCampo.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    GridView.Columns.Add(gcngCampo)
                Next

            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Verifies the structures of 13 foreign trade tables in BD_COMERCIO_EXTERIOR, fills 10 SAT
    ''' catalog help books, links those helps to fields and updates the currency help, all behind a
    ''' wait form.
    ''' </summary>
    Private Sub importarCatalogos()
        Dim Importar As New cceUtils
        Dim BookName As String = "BD_COMERCIO_EXTERIOR"
        Dim ListBooks As New List(Of CLS_BookStructure)
        Dim infoBook As New AssemblyStructures.CLS_eFacturacion
        Dim cceComercioExterior As New CLS_ComercioExteriorBAL
        Dim cceMercancia As New CLS_MercanciaBAL
        Dim cceDescripcionEspecifica As New CLS_DescripcionEspecificaBAL
        Dim cceCodigosPostales As New cceCodigosPostales
        Dim cceColonias As New cceColonias
        Dim cceEstados As New cceEstado
        Dim cceFraccion As New cceFraccionArancelaria
        Dim cceIncoterm As New cceIncoterm
        Dim cceLocalidades As New cceLocalidades
        Dim cceMoneda As New cceMoneda
        Dim cceMunicipio As New cceMunicipio
        Dim ccePais As New ccePais
        Dim cceUnidad As New cceUnidadMedida
        Dim strCatalogos As String() = New String() {"TODOS", "EXPORTACION"}
        Dim strCatalgo As String

        ' The wait form opens before the Try, so the Finally closes it whether the import ends
        ' normally or with an exception; exceptions are not caught here and reach the caller.
        SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)
        Try
        SplashScreenManager.Default.SetWaitFormDescription("Generando tablas referentes al libro: BD_COMERCIO_EXTERIOR")

        ListBooks.Add(cceComercioExterior.GetBookStructure(BookName))
        ListBooks.Add(cceMercancia.GetBookStructure(BookName))
        ListBooks.Add(cceDescripcionEspecifica.GetBookStructure(BookName))
        ListBooks.Add(cceCodigosPostales.GetBookStructure(BookName))
        ListBooks.Add(cceColonias.GetBookStructure(BookName))
        ListBooks.Add(cceEstados.GetBookStructure(BookName))
        ListBooks.Add(cceFraccion.GetBookStructure(BookName))
        ListBooks.Add(cceIncoterm.GetBookStructure(BookName))
        ListBooks.Add(cceLocalidades.GetBookStructure(BookName))
        ListBooks.Add(cceMoneda.GetBookStructure(BookName))
        ListBooks.Add(cceMunicipio.GetBookStructure(BookName))
        ListBooks.Add(ccePais.GetBookStructure(BookName))
        ListBooks.Add(cceUnidad.GetBookStructure(BookName))

        ' Structure verification runs before any FillHelpBook call, and each step updates the wait
        ' form text first.
        infoBook.VerifyStruct(ListBooks, SplashScreenManager.Default)
        SplashScreenManager.Default.SetWaitFormDescription("Importando Catálogo:  Códigos Postales del SAT")
        cceCodigosPostales.FillHelpBook()
        SplashScreenManager.Default.SetWaitFormDescription("Importando Catálogo:  Colonias del SAT")
        cceColonias.FillHelpBook()
        SplashScreenManager.Default.SetWaitFormDescription("Importando Catálogo:  Estados del SAT")
        cceEstados.FillHelpBook()
        SplashScreenManager.Default.SetWaitFormDescription("Importando Catálogo:  Fracción Arancelaria del SAT")
        cceFraccion.FillHelpBook()
        SplashScreenManager.Default.SetWaitFormDescription("Importando Catálogo:  Incoterm del SAT")
        cceIncoterm.FillHelpBook()
        SplashScreenManager.Default.SetWaitFormDescription("Importando Catálogo:  Localidades del SAT")
        cceLocalidades.FillHelpBook()
        SplashScreenManager.Default.SetWaitFormDescription("Importando Catálogo:  Moneda del SAT")
        cceMoneda.FillHelpBook()
        SplashScreenManager.Default.SetWaitFormDescription("Importando Catálogo:  Municipios del SAT")
        cceMunicipio.FillHelpBook()
        SplashScreenManager.Default.SetWaitFormDescription("Importando Catálogo:  Países del SAT")
        ccePais.FillHelpBook()
        SplashScreenManager.Default.SetWaitFormDescription("Importando Catálogo:  Unidad de Medida del SAT")
        cceUnidad.FillHelpBook()
        SplashScreenManager.Default.SetWaitFormDescription("Indexando Catálogo de Moneda...")

        For Each strCatalgo In strCatalogos
            Importar.VerifyHelpInField(strCatalgo, "ccePais", ccePais.GetorCreateHelp)
            Importar.VerifyHelpInField(strCatalgo, "cceEstado", cceEstados.GetorCreateHelp)
            Importar.VerifyHelpInField(strCatalgo, "cceMunicipio", cceMunicipio.GetorCreateHelp)
            Importar.VerifyHelpInField(strCatalgo, "cceColonia", cceColonias.GetorCreateHelp)
            Importar.VerifyHelpInField(strCatalgo, "cceLocalidad", cceLocalidades.GetorCreateHelp)
            Importar.VerifyHelpInField(strCatalgo, "cceCodigoPostal", cceCodigosPostales.GetorCreateHelp)
        Next

        ' BD_COMPLEMENTOS gets only the country help.
        Importar.VerifyHelpInField("BD_COMPLEMENTOS", "ccePais", ccePais.GetorCreateHelp)
        cceComercioExterior.ChangeHelpMoneda()
        Finally
            SplashScreenManager.CloseForm()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the issue-date dialog for the single checked operation, using the same selection rule
    ''' as the other handlers, then reloads the whole list.
    ''' </summary>
    Private Sub change_fecha_expedicion_Click(sender As Object, e As ItemClickEventArgs) Handles mnu_change_operation_fecha_expedicion_method_.ItemClick
        Try
            '-- Verifica que se haya seleccionado algo
            If checkMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Por favor selecciona una capítulo para modificar las fecha(s) de expedición.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '-- Verifica que se haya seleccionado una sola fila
            If checkMarksSelection.SelectedCount > 1 Then
                MessageBox.Show("Por favor selecciona solamente una capítulo para modificar la(s) fecha(s) de expedición.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                checkMarksSelection.ClearSelection()
                Exit Sub
            End If

            If checkMarksSelection.SelectedCount > 0 Then
                Dim intOductioId As Double = TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView).Item("Id")
                Dim strSerie As String = TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView).Item("Serie")
                Dim objSerie As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(strSerie)
                Dim objOperacion As CLS_OperacionInfo = (New CLS_OperacionBAL).GetOperacion(objSerie, intOductioId)

                Dim objTipoComprobanteBAL As New CLS_TipoComprobanteBAL
                Dim objTipoComprobante As New CLS_TipoComprobanteInfo

                ' Operations whose voucher type has TipoOperacion Ninguna cannot have their issue
                ' date changed.
                If objTipoComprobanteBAL.GetTipoComprobante(objSerie.OperationType).TipoOperacion = CLS_TipoComprobanteBAL.TipoOperacion.Ninguna Then
                    MessageBox.Show($"No es posible modificar la fecha de expedicion  a esta operación.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' When the serie has no BookId above zero, nothing happens and no message is
                ' shown.
                If objSerie.BookId > 0 Then
                    Using frm As New xFEC590010 With {
                      .SerieInfo = objSerie,
                      .OperationId = intOductioId
                  }
                        frm.ShowDialog()
                    End Using
                    ' After the dialog, the checks are cleared and cargarSeries queries the data
                    ' again, which also runs the folio warning check once more.
                    checkMarksSelection.ClearSelection()
                    cargarSeries()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
