' Drives the ribbon actions of an invoice form whose grid rows are picked through a check-mark
' selection: export of the picked invoices to PDF or Word, and generation of payment complements
' for them. For payment complements, the picked rows are turned into operations by
' GetComprobantes. Each operation is then checked against its client's accounting account,
' outstanding balance and sales policy folio before a single generation call is dispatched by the
' configured client payment type. The form also hides or disables ribbon items from user
' permissions, server configuration and the presence of the clients book. It builds extra grid
' columns and SQL field lists from a pipe-separated configuration string. Handlers share the
' bEnableEvents flag so a running action cannot start again.
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.PROCNASA.GLOBAL
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors

Partial Public Class xFEC540111
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Atributos"

    Private ColFolio As DevExpress.XtraGrid.Columns.GridColumn
    Private GridControlFirmadas As DevExpress.XtraEditors.PanelControl

    Private mGCFirmadas As GridCheckMarksSelection
    ''' <summary>
    ''' Filled by ApplyPermissions; stays Nothing if loading permissions fails, in which case button
    ''' states are left unchanged.
    ''' </summary>
    Private mDatosPermisos As PROCNASA.Classes.CLS_PERMISOS

    ''' <summary>
    ''' Receives the whole selection object for PDF and Word export rather than a list of ids.
    ''' </summary>
    Private mOperationDAL As CLS_Invoices
    ''' <summary>
    ''' SQL select fragments appended by CreateColumnsFromFields; each call appends to the existing
    ''' text instead of replacing it.
    ''' </summary>
    Private mFields As String
    Private mFieldsTable As String


#End Region

#Region "Eventos"

    Private Sub ExportarPDF_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' The flag blocks re-entry while the export runs; it is restored in Finally so a failed
        ' export does not leave the ribbon dead.
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Generando PDF")
                mOperationDAL.PrintPDF(mGCFirmadas)
            Catch ex As Exception
                MessageBox.Show(String.Format("Ha ocurrido un error al generar al exportar a PDF las facturas. Error: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.[Default]
                ' The selection is cleared even when PDF generation fails, so the user must
                ' re-pick rows; the Word export below keeps the selection.
                mGCFirmadas.ClearSelection()
            End Try
        End If
    End Sub

    Private Sub ExportarWord_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Exportando a Word todas las facturas...")
                mOperationDAL.ExportWord(mGCFirmadas)
            Catch ex As Exception
                MessageBox.Show(String.Format("Ha ocurrido un error al generar al exportar a Word las facturas. Error: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.[Default]
            End Try
        End If
    End Sub

    Private Sub GenerarComplementosPago_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then

            ' License is checked before the flag is lowered, so returning here leaves events
            ' enabled.
            If LicenseExpirated() Then
                ShowMessageBoxLicenseExpirated()
                Return
            End If

            bEnableEvents = False

            Try

                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                SplashScreenManager1.SetWaitFormDescription("Cargando parámetros del sistema...")

                ' Global configuration is loaded once and cached; the secondary connection string
                ' is likewise fetched only while still empty.
                If gGeneralConfig Is Nothing Then
                    Dim GeneralConfigServer As New CLS_GeneralConfigBAL
                    gGeneralConfig = GeneralConfigServer.LoadGeneralConfiguracion
                End If

                If gGeneralConfig IsNot Nothing Then
                    If String.IsNullOrEmpty(gSinfConnectionString) Then
                        GetSinfConnectionString()
                    End If
                Else
                    ' Raised inside the Try, so it reaches the user through the generic message
                    ' box below and closes the wait form in Finally.
                    Throw New Exception("No se ha configurado el Servidor y la Base de Datos para la configuración de los parámetros generales de facturación.")
                End If

                SplashScreenManager1.SetWaitFormDescription("Cargando información del sistema...")

                Dim RecepcionPagos As New CLS_RecepcionPagos
                RecepcionPagos.SplashScreenManager1 = SplashScreenManager1
                RecepcionPagos.ProgramMessageBarStaticItem = Me.ProgramMessageBarStaticItem

                ' Operations come back in selection order, which the email copy at the end of the
                ' loop depends on.
                Dim OperationList As List(Of CLS_OperacionInfo) = GetComprobantes()
                Dim OperationInfo As CLS_OperacionInfo = Nothing

                Dim ClientBAL As New CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client

                For I As Integer = 0 To OperationList.Count - 1

                    Dim Client As New CLS_ClientInfo
                    ' An IDCliente of 0 means the client is looked up by RFC alone; otherwise the
                    ' RFC and id pair is used.
                    If OperationList(I).IDCliente = 0 Then
                        Client = ClientBAL.GetClient(OperationList(I).Receptor.Rfc)
                    Else
                        Client = ClientBAL.GetClient(OperationList(I).Receptor.Rfc, OperationList(I).IDCliente)
                    End If

                    ' Any failing invoice throws and aborts the whole batch, so no complement is
                    ' generated for the invoices that did pass.
                    If Client Is Nothing OrElse String.IsNullOrEmpty(Client.CveCtaContable) Then
                        Throw New Exception(String.Format("No se encontro la relación del cliente {0} contra la contabilidad.", OperationList(I).Receptor.Rfc))
                    End If

                    Dim PolizaServer As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL With {.ConnectionString = gSinfConnectionString}
                    ' Balance comes from the client's accounting account and the invoice folio
                    ' number via the connection string loaded above.
                    Dim TotalValor As Double = System.Convert.ToDouble(PolizaServer.GetSaldoFactura(Client.CveCtaContable, OperationList(I).FolioNumber))

                    ' A missing policy folio or the literal marker "E R R O R" is treated as no
                    ' sales policy having been generated.
                    If String.IsNullOrEmpty(OperationList(I).cxcFolioPoliza) OrElse OperationList(I).cxcFolioPoliza = "E R R O R" Then
                        Throw New Exception(String.Format("No se ha generado póliza de facturación de ventas para la factura con Folio: {0}.", OperationList(I).FolioNumber))
                    End If

                    ' Zero or negative balance means nothing left to collect; e.g. a balance of
                    ' 0.0 stops the batch here.
                    If TotalValor <= 0.0 Then
                        Throw New Exception("La factura no tiene saldo pendiente de cobro.")
                    End If

                    If TryCast(mGCFirmadas.GetSelectedRow(I), System.Data.DataRowView).Item("Email").ToString <> String.Empty Then
                        OperationList(I).Receptor.Email = TryCast(mGCFirmadas.GetSelectedRow(I), System.Data.DataRowView).Item("Email").ToString
                    End If

                Next

                ' With no selected rows the loop above does nothing and this block is skipped, so
                ' nothing happens and no message appears.
                If OperationList IsNot Nothing AndAlso OperationList.Count > 0 Then

                    Dim UploadOperation As Boolean = False

                    ' Generar los complementos
                    Select Case gGeneralConfig.TipoPagoClientes
                        ' Estandar and any unlisted payment type both go through GenerarPago;
                        ' OASIS and Generico use their own routines with different argument lists.
                        Case CLS_GeneralConfigInfo.eTipoClientePago.Estandar
                            UploadOperation = RecepcionPagos.GenerarPago(OperationList, OperationInfo, False, 0, gGeneralConfig.SeEnviaAlGenerar, String.Empty)
                        Case CLS_GeneralConfigInfo.eTipoClientePago.OASIS
                            UploadOperation = RecepcionPagos.GenerarPagoOASIS(OperationList, OperationInfo, False, 0)
                        Case CLS_GeneralConfigInfo.eTipoClientePago.Generico
                            UploadOperation = RecepcionPagos.GenerarPagoHotelGenerico(OperationList, OperationInfo, False, 0, False)
                        Case Else
                            UploadOperation = RecepcionPagos.GenerarPago(OperationList, OperationInfo, False, 0, gGeneralConfig.SeEnviaAlGenerar, String.Empty)
                    End Select

                    If UploadOperation Then
                        ' Events are re-enabled before the refresh click so the refresh does not
                        ' run while the flag is still False.
                        bEnableEvents = True
                        bbiActualizar.PerformClick()
                        If SplashScreenManager1.IsSplashFormVisible Then
                            SplashScreenManager1.CloseWaitForm()
                        End If

                        Dim Folio As String = String.Empty

                        ' The confirmation is shown only when OperationInfo is non-Nothing after
                        ' the generation call; otherwise success is silent apart from the refresh.
                        If OperationInfo IsNot Nothing Then
                            Folio = String.Format("[{0}-{1}]", OperationInfo.FolioSerie, OperationInfo.FolioNumber)
                            MessageBox.Show(String.Format("Se ha generado la póliza de Pagos No. {0} a la factura con folio{1}.", OperationInfo.cxcFolioPoliza, Folio), "Generación de Póliza de complementos de pago", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally

                SetProgramMessage(String.Empty)
                If SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.CloseWaitForm()
                End If
                Cursor = Cursors.[Default]
                bEnableEvents = True

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Builds operations from the selected grid rows. Each row's Serie resolves the series, and its
    ''' Id plus ComprobanteBookId load the comprobante. The comprobante's OperationBookId and
    ''' OperationId then locate the operation.
    ''' </summary>
    Private Function GetComprobantes() As List(Of CLS_OperacionInfo)
        Dim Fila As Integer

        Dim SerieBAL As New CLS_SerieBAL
        Dim ComprobanteBAL As New CLS_ComprobanteBAL
        Dim OperacionDAL As New CLS_OperacionBAL

        Dim SerieInfo As CLS_SerieInfo
        Dim ComprobanteInfo As CLS_ComprobanteInfo
        Dim OperationList As New List(Of CLS_OperacionInfo)

        ' The wait form is shown if not already visible, so this works both alone and from the
        ' payment handler, which has already opened it.
        If Not SplashScreenManager1.IsSplashFormVisible Then
            SplashScreenManager1.ShowWaitForm()
        End If
        SplashScreenManager1.SetWaitFormDescription("Cargando documentos...")

        For Fila = 0 To mGCFirmadas.SelectedCount - 1
            Dim Id As Integer = TryCast(mGCFirmadas.GetSelectedRow(Fila), System.Data.DataRowView).Item("Id")
            Dim ComprobanteBookId As Integer = TryCast(mGCFirmadas.GetSelectedRow(Fila), System.Data.DataRowView).Item("ComprobanteBookId")
            Dim Serie As String = TryCast(mGCFirmadas.GetSelectedRow(Fila), System.Data.DataRowView).Item("Serie").ToString
            SerieInfo = New CLS_SerieInfo
            ComprobanteInfo = New CLS_ComprobanteInfo

            SerieInfo = SerieBAL.GetSeriesBySerie(Serie)
            ComprobanteInfo.Id = Id
            ComprobanteInfo.ComprobanteBookId = ComprobanteBookId

            ' GetComprobante is given a stub holding only the two keys and its result replaces the
            ' stub.
            ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)
            ' Buscamos la operación por el comprobante
            OperationList.Add(OperacionDAL.GetOperacionByComprobante(SerieInfo, ComprobanteInfo.OperationBookId, ComprobanteInfo.OperationId))
        Next

        Return OperationList
    End Function

    ''' <summary>
    ''' Returns a value for "SINF" or "GUARDATA" and Nothing for any other project type, for an
    ''' empty or missing project list, or when any error occurs, since exceptions are swallowed.
    ''' </summary>
    Public Function FindProjectSinfGuardata(ByVal Proyecto As String) As String

        Dim ProjectList As List(Of CLS_ProjectInfo)
        Dim TipoProyecto As String
        Dim EbookDatabase As String = Nothing

        Try

            ' 1. Cargamos todos los proyectos
            Dim ProjectServer As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
            ProjectList = ProjectServer.DeserializeProjects

            If ProjectList IsNot Nothing Then
                If ProjectList.Count > 0 Then
                    TipoProyecto = Proyecto

                    Select Case TipoProyecto
                        Case "SINF"
                            ' Buscamos el proyecto de SINF y obtenemos el nombre de la Base de Datos
                            For Each Project As CLS_ProjectInfo In ProjectList
                                ' A configured project id of 0 means fall back to
                                ' CONFIG.ProjectCode; if several projects match, the last one in
                                ' the list wins.
                                If gGeneralConfig.IdSINFProject = 0 Then
                                    If Project.Id = CONFIG.ProjectCode Then
                                        ' For SINF only the database name is returned, not a full
                                        ' connection string.
                                        EbookDatabase = Project.EbookDatabase
                                    End If
                                Else
                                    If Project.Id = gGeneralConfig.IdSINFProject Then
                                        EbookDatabase = Project.EbookDatabase
                                    End If
                                End If
                            Next
                        Case "GUARDATA"
                            For Each Project As CLS_ProjectInfo In ProjectList
                                If gGeneralConfig.IdGuardataProject = 0 Then
                                    If Project.Id = CONFIG.ProjectCode Then
                                        ' For GUARDATA a full connection string is built from the
                                        ' project's server, user, password and database.
                                        EbookDatabase = SqlHelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
                                    End If
                                Else
                                    If Project.Id = gGeneralConfig.IdGuardataProject Then
                                        EbookDatabase = SqlHelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
                                    End If
                                End If

                            Next
                    End Select

                End If
            End If

        Catch ex As Exception
        End Try

        Return EbookDatabase

    End Function

    Private Sub VistaPrevia_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles stiGeneralPreveiw.ItemClick
        grdEncabezado.ShowPrintPreview()
    End Sub
#End Region

#Region "Métodos"

    Private Function OperationName2Id(ByVal OperationName As String) As Integer
        ' Matching is case-insensitive because the name is lowered first; two names map to 2.
        Select Case OperationName.ToLower
            Case "listaregistropermisos" : Return 1
            Case "registronuevasesion", "nuevasesion" : Return 2
            Case "registroingresosistema" : Return 3
            Case "mostrarintegrantes" : Return 4
            Case "mostrarevaluaciones" : Return 5
            Case "modulocalidad" : Return 6
            Case "criteriosevaluacion" : Return 7
            Case "procesoencuesta" : Return 8
            Case "mostrarencuesta" : Return 9
            Case "informesprogramador" : Return 10
            Case "mostrarconcentradoevaluacion" : Return 11
            Case "reportetiempos" : Return 12
            ' Nothing in an Integer function yields 0, so unknown names return 0.
            Case Else : Return Nothing
        End Select
    End Function

    Private Sub ApplyPermissions()

        Try
            ' Se cargan permisos por Usuario
            Dim PermisosNegocio As New CLS_PermissionBAL
            ' Operation ids 13, 17 and 21 below gate the refresh button and the two option buttons
            ' respectively.
            mDatosPermisos = PermisosNegocio.GetUserPermissionsOverFacturak

            If mDatosPermisos IsNot Nothing Then
                bbiActualizar.Enabled = mDatosPermisos.GetEnableOperation(13)
                bbiOpcionPermiso17.Enabled = mDatosPermisos.GetEnableOperation(17)
                bbiOpcionPermiso21.Enabled = mDatosPermisos.GetEnableOperation(21)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha producido un error al aplicar los permisos. Error: {0}", ex.Message))
        End Try

    End Sub

    Private Sub ApplyServerConfiguration()

        Try
            ' Configuration is applied only when it is loaded with a positive Id; otherwise all
            ' items keep their designer visibility.
            If gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.Id > 0 Then
                If gGeneralConfig.CFDVersion = 0 Then
                    lkpSerieP.Visible = False
                    lkpSerieT.Visible = False
                End If

                ' A zero or negative GUARDATA project id hides the GUARDATA ribbon item entirely.
                If gGeneralConfig.IdGuardataProject <= 0 Then
                    bbiGuardata.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha producido un error al aplicar la configuración del servidor, motivo: {0}", ex.Message))
        End Try

    End Sub

    ' Dinamizar gridcontrol - campos colocados en campo Usuario1 de tabla Operacion separados por "|"
    Private Sub CreateColumnsFromFields()

        Dim ColumnNew As DevExpress.XtraGrid.Columns.GridColumn
        Dim Numcol As Integer

        Try
            ' Format is entries split by "|", each "field" or "field&caption". For example
            ' "Campo1&Titulo|Campo2" gives select parts "IIF([Campo1] IS NULL, '',
            ' convert(varchar(max), [Campo1])) as [Titulo], IIF([Campo2] ...) as [Campo2]". It
            ' gives table parts "RTRIM(DT.Titulo) as 'Titulo', RTRIM(DT.Campo2) as 'Campo2'" and
            ' grid columns bound to Titulo and Campo2.
            FieldOperation = gGeneralConfig.FieldsOperation

            ' Comparison with String.Empty is also true for Nothing in VB, so an unset value
            ' returns early too.
            If FieldOperation = String.Empty Then Return

            Dim FieldArray As String() = FieldOperation.Split("|")

            For Numcol = 0 To FieldArray.Count - 1
                ColumnNew = New DevExpress.XtraGrid.Columns.GridColumn
                Dim ColumnInfo() As String = FieldArray(Numcol).Split("&")
                If ColumnInfo Is Nothing Then Continue For

                If ColumnInfo.Length > 0 Then

                    Dim FieldName As String = String.Empty
                    Dim FieldCaption As String = String.Empty

                    FieldName = ColumnInfo(0).Trim
                    ' Text after a second "&" is ignored; only the first two parts are read.
                    If ColumnInfo.Length > 1 Then FieldCaption = ColumnInfo(1).Trim

                    ' Si existe la columna se crea
                    If Not String.IsNullOrEmpty(FieldName) Then

                        If ColumnInfo.Length > 1 Then
                            ' The IIF prefix inserts ", " only after the first fragment, giving a
                            ' comma-separated list without a leading comma.
                            mFields &= String.Format("{0}IIF([{1}] IS NULL, '', convert(varchar(max), [{1}])) as [{2}]", IIf(mFields = String.Empty, String.Empty, ", "), FieldName, FieldCaption)
                            mFieldsTable &= String.Format("{0}RTRIM(DT.{1}) as '{1}'", IIf(mFieldsTable = String.Empty, String.Empty, ", "), FieldCaption)
                        Else
                            mFields &= String.Format("{0}IIF([{1}] IS NULL, '', convert(varchar(max), [{1}])) as [{1}]", IIf(mFields = String.Empty, String.Empty, ", "), FieldName)
                            mFieldsTable &= String.Format("{0}RTRIM(DT.{1}) as '{1}'", IIf(mFieldsTable = String.Empty, String.Empty, ", "), FieldName)
                        End If

                        ' When a caption is given, the column binds to the caption because the SQL
                        ' aliases the field to that caption.
                        ColumnNew.FieldName = If(ColumnInfo.Length > 1, FieldCaption, FieldName)
                        ColumnNew.Caption = If(ColumnInfo.Length > 1, FieldCaption, FieldName)
                        ' The numeric format is applied to every dynamic column, even though the
                        ' values are produced as varchar text.
                        ColumnNew.SummaryItem.DisplayFormat = "{0:n0}"
                        ColumnNew.DisplayFormat.FormatString = "{0:n0}"
                        ColumnNew.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom

                        gvwProductosExistencias.Columns.Add(ColumnNew)
                    End If
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha producido un error al crear las columnas dinámicas, motivo: {0}", ex.Message))
        End Try

    End Sub

    Private Sub ShowHideClients()

        Dim Book As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
        Dim BookInfoFactor As CLS_BookInfo

        Try
            ' Ocultamos las opciones para complementos de pago de la contabilidad independiente si no existe
            ' para evitar errores
            BookInfoFactor = Book.GetBook("CLIE")
            ' The two payment complement buttons are hidden when the "CLIE" book cannot be found;
            ' when it exists their visibility is left as it is.
            If BookInfoFactor Is Nothing Then
                bbiComplementosPago1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                bbiComplementosPago2.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha producido un error al validar la existencia del catalogo de clientes, error: {0}", ex.Message))
        End Try

    End Sub

#End Region

End Class
