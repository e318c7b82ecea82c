' Lists vouchers in a DevExpress grid and runs actions on them from toolbar buttons. Load reads
' user permissions to enable buttons, binds a filtered and sorted DataView to the grid, hides
' columns based on the general configuration, sets up check-box and lookup editors, restores a
' saved grid layout, and finally creates the CLS_Invoices object that the buttons call. The
' guarded action handlers share the bEnableEvents flag so that one action cannot start while
' another is running. ViewSeries must be set before the form loads for it to narrow the first
' listing.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks

Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Public Class xFEC550010

    ''' <summary>
    ''' Built over GridView2 in Load and passed to CLS_Invoices for preview and copy, so those
    ''' actions work on the rows checked in the grid.
    ''' </summary>
    Private GridToExcel As WinForms.Common.GridCheckMarksSelection
    ''' <summary>
    ''' Stays Nothing if the permission call fails or returns Nothing; in that case the buttons keep
    ''' their designer Enabled state.
    ''' </summary>
    Private Permisos As CLS_PERMISOS

    Private bIsReciboNET As Boolean
    Private sInformeViewOperation As String
    Private sInformeViewSeries As String

    ''' <summary>
    ''' Created as the last step of Load, so the toolbar handlers that call it can only run once
    ''' Load has finished.
    ''' </summary>
    Dim Facturas As CLS_Invoices

#Region " Propiedades "
    ''' <summary>
    ''' Read by BarButtonItem13, which skips the edit dialog when it is True, and by
    ''' VerificarEsReciboNET for the window title.
    ''' </summary>
    Public Property IsReciboNET() As Boolean
        Get
            Return bIsReciboNET
        End Get
        Set(ByVal value As Boolean)
            bIsReciboNET = value
        End Set
    End Property
    Public Property ViewOperation() As String
        Get
            Return sInformeViewOperation
        End Get
        Set(ByVal value As String)
            sInformeViewOperation = value
        End Set
    End Property
    ''' <summary>
    ''' Read by LoadListaComprobantes to add a series condition to the row filter; empty or Nothing
    ''' adds none.
    ''' </summary>
    Public Property ViewSeries() As String
        Get
            Return sInformeViewSeries
        End Get
        Set(ByVal value As String)
            sInformeViewSeries = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Steps run in order. The columns are configured before RestoreDevexpressLayout, so a saved
    ''' layout file is applied on top of them. ConfigureGridControles shows its errors in a message
    ''' box, so a failure there does not stop Load.
    ''' </summary>
    Private Sub xFEC550010_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Obtenemos los Permisos
        SetPermissionsByUser()
        'Cargamos la lista de comprobantes
        LoadListaComprobantes()
        'Obtenemos la Configuración General
        GetGeneralConfig()
        'Creamos el objeto GridToExcel para exportar el grid a excel
        GridToExcel = New GridCheckMarksSelection(GridView2)

        'Ahora el FindPanel
        GridView2.ShowFindPanel()
        'Ahora Configuramos el Tipo de Comprobante
        ConfigureGridFormatos()
        'Ahora cargamos los motivos de cancelacion
        ConfigureGridControles()
        'TituloProgramaStaticItem
        FormNameBarStaticItem.Caption = MyBase.Name
        'Ahora recuperemos la configuración del Devexpress
        Me.RestoreDevexpressLayout(Me, GridView2)

        ' Created after the layout restore, so an exception thrown earlier in Load leaves it
        ' Nothing.
        Facturas = New CLS_Invoices
    End Sub
    ''' <summary>
    ''' Shows a preview of the invoices selected through GridToExcel.
    ''' </summary>
    Private Sub BarButtonItem4_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        ' Returns at once while another guarded action is running. The Finally block restores the
        ' flag and the cursor even when the preview throws.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Facturas.PrintPreview(GridToExcel)
            Catch ex As Exception
                MessageBox.Show(String.Format("No es posible mostrar la vista preliminar del comprobante:{0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the xFEC600010 dialog modally and then reloads the list so the grid shows any changes.
    ''' </summary>
    Private Sub BarButtonItem13_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem13.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' In ReciboNET mode no dialog opens, but the list is still reloaded.
                If Not IsReciboNET Then
                    Dim Edicion As New xFEC600010
                    Edicion.ShowDialog()
                End If
                LoadListaComprobantes()
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al imprimir el comprobante: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the operation for the checked rows through CLS_Invoices and reports progress in
    ''' ProgressControl. It follows the same guard and cleanup pattern as the other handlers.
    ''' </summary>
    Private Sub BarButtonItem5_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Facturas.CopyOperation(GridToExcel, ProgressControl)
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al imprimir el comprobante: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Exports the whole GridView2 to an Excel file and opens it.
    ''' </summary>
    Private Sub BarButtonItem7_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                CLS_Excel.ExportAndOpenExcelFile(GridView2)
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al Exportar el documento a Excel: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Shades cancelled rows. A nonzero Cancelado counts as cancelled, so a Boolean True, which
    ''' CInt turns into -1, gets the salmon-to-seashell colours.
    ''' </summary>
    Private Sub GridView2_RowStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView2.RowStyle
        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        ' Negative handles are group rows and other special rows, which have no Cancelado cell to
        ' read.
        If e.RowHandle >= 0 Then
            If CInt(View.GetRowCellValue(e.RowHandle, View.Columns("Cancelado"))) <> 0 Then
                e.Appearance.BackColor = System.Drawing.Color.Salmon
                e.Appearance.BackColor2 = System.Drawing.Color.SeaShell
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the handlers above, these two do not use the bEnableEvents guard.
    ''' </summary>
    Private Sub BarButtonItem8_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem8.ItemClick
        GridView2.ShowPrintPreview()
    End Sub
    Private Sub BarButtonItem9_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem9.ItemClick
        GridView2.ShowFindPanel()
    End Sub

#Region " Métodos Personalizados "
    Private Sub SetPermissionsByUser()
        'Obtenemos los permisos del Usuario
        Try
            Dim BAL As New BusinessLayer.CLS_PermissionBAL
            Permisos = BAL.GetUserPermissionsOverFacturak()

            ' Index 10 controls the preview button and index 15 the copy button.
            If Permisos IsNot Nothing Then
                'Asignamos los permisos
                BarButtonItem4.Enabled = Permisos(10)
                BarButtonItem5.Enabled = Permisos(15)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al leer los permisos del usuario en Facturak: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Hides the comprobante book and stamping date columns when the stored CFD version is cfdv30.
    ''' </summary>
    Private Sub GetGeneralConfig()
        Try
            Dim GeneralConfigurationInfo As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo = New BusinessLayer.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            If Not GeneralConfigurationInfo Is Nothing Then
                ' Only a configuration with a positive Id is used; otherwise the columns keep
                ' their current visibility.
                If GeneralConfigurationInfo.Id > 0 Then
                    If GeneralConfigurationInfo.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.cfdv30 Then
                        grcComprobanteBook.Visible = False
                        grcFechaTimbrado.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al leer los permisos del usuario en Facturak: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid from a new query each time, so Load and BarButtonItem13 both get fresh
    ''' data.
    ''' </summary>
    Private Sub LoadListaComprobantes()
        Try
            'Cargamos la lista de comprobantes.
            Dim dt_Comprobantes As DataTable = New CLS_ComprobanteBAL().GetComprobantesCanceladosTableSS()
            Dim dvComprobantes As New DataView(dt_Comprobantes)
            ' Keeps rows with CFDICancelado True, plus non-CFDI rows with CBBActivo True. Quotes
            ' in ViewSeries are doubled, so a series O'B is matched as 'O''B'. In VB, Nothing =
            ' String.Empty is True, so an unset ViewSeries adds no series condition.
            dvComprobantes.RowFilter = "(CFDICancelado = True or (CFDI = False and CBBActivo = True))" & IIf(Not ViewSeries = String.Empty, String.Format("and ComprobanteBILLSERIE='{0}'", Replace(ViewSeries, "'", "''")), String.Empty)
            ' Newest ComprobanteId first. Rows with the same Id are ordered by series, then folio.
            dvComprobantes.Sort = "ComprobanteId desc,CFDISerie asc, CFDIFolio asc"

            GridControl.DataSource = dvComprobantes
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Builds a report object from the voucher, company, series, voucher type and operation. Any
    ''' failure shows its message and returns Nothing.
    ''' </summary>
    Private Function GetComprobanteInfo(ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal pSerie As String) As CLS_InformeInfo
        'Iniciamos con NOTHING
        Dim Informe As CLS_InformeInfo = Nothing

        Try
            'Ahora obtenemos los datos
            Dim CBL As New BusinessLayer.CLS_ComprobanteBAL
            Dim OBL As New CLS_OperacionBAL
            Dim CIBL As New CLS_CompaniaBAL
            Dim SBL As New BusinessLayer.CLS_SerieBAL
            Dim TCBL As New CLS_TipoComprobanteBAL

            'Ahora obtenemos los datos del Comprobante
            Dim ComprobanteInfo As New CLS_ComprobanteInfo
            ComprobanteInfo.Id = ComprobanteId
            ComprobanteInfo.ComprobanteBookId = ComprobanteBookId

            ' The lookup uses both Id and ComprobanteBookId; the returned object replaces the one
            ' built here.
            ComprobanteInfo = CBL.GetComprobante(ComprobanteInfo)

            Dim CompaniaInfo As CLS_CompaniaInfo = CIBL.GetCompaniaInfo
            'Ahora obtenemos las Series
            Dim SerieInfo As CLS_SerieInfo
            Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo
            Dim OperacionInfo As CLS_OperacionInfo

            SerieInfo = SBL.GetSeriesBySerie(pSerie)
            TipoComprobanteInfo = TCBL.GetTipoComprobante(ComprobanteInfo.OperationType)
            ' The operation depends on the series from pSerie, not the series stored on the
            ' voucher.
            OperacionInfo = OBL.GetOperacion(SerieInfo, ComprobanteInfo.OperationId)

            'Ahora Asignamos los datos al Objeto Informe
            Informe = New CLS_InformeInfo With {.Compania = CompaniaInfo, .Comprobante = ComprobanteInfo, .Operacion = OperacionInfo, .TipoComprobante = TipoComprobanteInfo}
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        'Retornamos el Valor Obtenido
        Return Informe
    End Function

    ''' <summary>
    ''' Looks for the layout file in TempDirectory, named after the form in lower case. For example,
    ''' form xFEC550010 gives TempDirectory &amp; "xfec550010.xml". No separator is added, so
    ''' TempDirectory must end with one.
    ''' </summary>
    Public Function RestoreDevexpressLayout(ByVal ParentForm As Form, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView) As Boolean
        'Ahora Restauramos o leemos los Datos
        Try
            Dim LayOutFile As String = String.Format("{0}{1}.xml", gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
            'Verificamos el archivo
            If IO.File.Exists(LayOutFile) Then
                gv.RestoreLayoutFromXml(LayOutFile)
                Return True
            Else
                ' If an exception is thrown, the message box shows and the function ends without
                ' Return, so it yields the Boolean default False.
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Error al restaurar el calor layout: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Adds two check editors that show custom images when checked: a cross for Cancelado and a CFD
    ''' icon for CFDI. Both columns must exist in GridView2. Nothing here catches exceptions, so an
    ''' error goes straight out to Load.
    ''' </summary>
    Private Sub ConfigureGridFormatos()
        'Creamos un checkedit
        Dim tCheckCancelado As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = TryCast(Me.GridControl.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)

        'Ahora configuramos la imagen
        tCheckCancelado.PictureChecked = My.Resources.cross
        tCheckCancelado.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16

        'Ahora asignamos la columna
        With Me.GridView2.Columns("Cancelado")
            .ColumnEdit = tCheckCancelado
            ' Turns a Nothing caption into an empty string and leaves any other caption as it is.
            .Caption = If(.Caption, String.Empty)
        End With

        ''Este radio es para lo de la timbrada
        Dim tCheckTimbrada As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = _
        TryCast(Me.GridControl.RepositoryItems.Add("CheckEdit"), _
        DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)

        'Ahora configuramos la imagen
        tCheckTimbrada.PictureChecked = My.Resources.cfd_32
        tCheckTimbrada.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16

        'Ahora asignamos la columna
        With Me.GridView2.Columns("CFDI")
            .ColumnEdit = tCheckTimbrada
            .Caption = If(.Caption, String.Empty)
        End With
    End Sub

    ''' <summary>
    ''' Changes the title only in ReciboNET mode; otherwise the designer title stays.
    ''' </summary>
    Private Sub VerificarEsReciboNET()
        If IsReciboNET Then
            Me.Text = "Recibos NET de Facturas Impresas"
        End If
    End Sub
    Private Sub ConfigureGridControles()
        Try
            'Cargamos los Motivos de Cancelacion
            Me.RepositoryItemButtonEdit1.ValueMember = "Id"
            Me.RepositoryItemButtonEdit1.DisplayMember = "Title"

            Dim FacDAL As New DataLayer.CLS_CFDIMotivoCancelacionDAL
            Me.RepositoryItemButtonEdit1.DataSource = FacDAL.GetSimpleHelpTable()
        Catch ex As Exception
            ' Like the other setup methods, this one shows a message box.
            MessageBox.Show(String.Format("Ocurrió el siguiente error al leer el archivo de ayuda para pedidos:{0}", ex.Message))
        End Try
    End Sub

#End Region


End Class
