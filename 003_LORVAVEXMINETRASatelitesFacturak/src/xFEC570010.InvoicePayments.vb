' Turns the invoices checked in the payment grid into one multi-invoice payment. The two ribbon
' handlers first ensure the cached global configuration and SINFONIA connection string exist. They
' then resolve the checked rows into operations through GetSelectedOperations and check each one
' against the client catalog and its accounting policy. Each operation's total is overwritten with
' its outstanding balance before CLS_RecepcionPagos.GenerarPagoMulti builds the payment and a
' payment form opens. The shared bEnableEvents flag blocks re-entry while a run is in progress.
' Two helpers enable ribbon buttons from user permissions and hide groups for CFD version 3.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.WinForms.Common
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.WinForms

Partial Public Class xFEC570010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private p As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Source of the checked grid rows read by GetSelectedOperations; both payment handlers clear
    ''' it in Finally, so every run starts with no selection.
    ''' </summary>
    Private paymentGridSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    ''' <summary>
    ''' Filled by CheckUserPermissionsOverFacturak and indexed with CLS_PERMISOS_SAT values to get
    ''' each button's enabled state; it stays Nothing if the permission lookup returns Nothing.
    ''' </summary>
    Private permisosFacturak As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS

    ''' <summary>
    ''' Pays the checked invoices and opens xFEC1130011. There is no empty-selection check here:
    ''' with nothing checked, the validation loop does not run, Count &gt; 0 is false, and only the
    ''' Finally cleanup takes place.
    ''' </summary>
    Private Sub btnPagarTodas_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' The flag is cleared on entry and restored in Finally, so a second click while this runs
        ' is ignored.
        If bEnableEvents Then
            bEnableEvents = False
            Try
                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                SplashScreenManager1.SetWaitFormDescription("Recuperando configuracion general")

                ' The configuration is loaded once and kept in gGeneralConfig, so later clicks
                ' reuse it and do not reload it.
                If gGeneralConfig Is Nothing Then
                    gGeneralConfig = (New CLS_GeneralConfigBAL()).LoadGeneralConfiguracion()
                End If

                If gGeneralConfig IsNot Nothing Then
                    ' A SINFONIA project id must be positive. The connection string is fetched
                    ' only while it is still empty, so it is cached after the first successful
                    ' call.
                    If gGeneralConfig.IdSINFProject <= 0 Then Throw New Exception("No ha configurado el proyecto de SINFONIA en este programa.")
                    If String.IsNullOrEmpty(gSinfConnectionString) Then GetSinfConnectionString()
                Else
                    Throw New Exception("No existe la configuracion general aun, favor de revisar.")
                End If

                SplashScreenManager1.SetWaitFormDescription("Obteniendo bd de SINFONIA")

                Dim oRP_BAL As New CLS_RecepcionPagos
                oRP_BAL.SplashScreenManager1 = SplashScreenManager1
                oRP_BAL.ProgramMessageBarStaticItem = Me.ProgramMessageBarStaticItem

                ' The list order follows the grid selection index. Every later step works on these
                ' same operation objects.
                Dim al_selected As List(Of CLS_OperacionInfo) = GetSelectedOperations()

                Dim oClientBAL As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client
                ' Each operation is validated in turn. The first failure throws to the Catch, so
                ' no payment is generated for any part of the batch.
                For a = 0 To al_selected.Count - 1
                    Dim oCliente As New CLS_ClientInfo
                    If al_selected(a).IDCliente = 0 Then
                        oCliente = oClientBAL.GetClient(al_selected(a).Receptor.Rfc)
                    Else
                        oCliente = oClientBAL.GetClient(al_selected(a).Receptor.Rfc, al_selected(a).IDCliente)
                    End If

                    ' When the program is configured for version 4 but the document was issued as
                    ' "CFDI33", the receptor data is replaced from the client catalog. This
                    ' changes the objects later handed to GenerarPagoMulti and to the form.
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version4 Then
                        If al_selected(a).Version = ("CFDI33") Then
                            'Cambiar el receptor con los datos obtenidos del catalogo de clientes
                            If Not oCliente Is Nothing Then
                                al_selected(a).Receptor.NombreComercial = oCliente.NombreComercial
                                al_selected(a).Receptor.RazonSocial = oCliente.RazonSocial
                                al_selected(a).Receptor.DomicilioFical.CodigoPostal = oCliente.CodigoPostal
                                al_selected(a).Receptor.UsoCFDI = oCliente.UsoCFDI
                            End If
                        End If
                    End If

                    ' Runs after the receptor update, which already skips a Nothing client. Either
                    ' a missing client or an empty account key aborts the batch with the RFC in
                    ' the message.
                    If oCliente Is Nothing OrElse String.IsNullOrEmpty(oCliente.CveCtaContable) Then Throw New Exception(String.Format("No se encontro el cliente ({0}) o no tiene configurada la cuenta contable en el detalle de cuentas.", al_selected(a).Receptor.Rfc))

                    Dim oBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL
                    oBAL.ConnectionString = gSinfConnectionString
                    ' The balance is looked up in SINFONIA by the client's account key and the
                    ' invoice folio, using the cached connection string.
                    Dim saldoFactura As Double = CType(oBAL.GetSaldoFactura(oCliente.CveCtaContable, al_selected(a).FolioNumber), Double)

                    ' An empty folio or the literal marker "DOCUMENTO SIN POLIZA" both count as
                    ' having no policy.
                    If String.IsNullOrEmpty(al_selected(a).cxcFolioPoliza) OrElse al_selected(a).cxcFolioPoliza = "DOCUMENTO SIN POLIZA" Then Throw New Exception(String.Format("El documento {0} aun NO tiene POLIZA relacionada.", al_selected(a).FolioNumber))
                    If saldoFactura <= 0.0 Then Throw New Exception("La factura ya fue liquidada en su totalidad")

                    'Si se pudo obtener el saldo actual de la operacion entonces procedemos a relacionar el total del documento
                    If (saldoFactura > 0.0) Then
                        al_selected(a).TotalImporte = saldoFactura
                    End If
                Next

                If al_selected IsNot Nothing AndAlso al_selected.Count > 0 Then
                    ' Events are re-enabled before the payment dialog opens; Finally sets the flag
                    ' to True again anyway.
                    bEnableEvents = True

                    Dim LastPago As CLS_Pago
                    Dim PagoInfoExtra As List(Of String)
                    Dim bo As CLS_OperacionInfo
                    Dim InfoExtra As String = String.Empty

                    'Variable que almacena el objeto PF_SUC necesario en el formulario del pago a recibir
                    Dim PF_Objeto As CLS_SurcursalInfo = Nothing

                    PagoInfoExtra = New List(Of String)
                    LastPago = New CLS_Pago

                    ' Exit Sub inside the Try still runs the Finally block, so the wait form,
                    ' cursor, flag and selection are reset.
                    For Each Operacion As CLS_OperacionInfo In al_selected
                        If Operacion.TotalImporte <= 0 Then
                            MessageBox.Show("La factura " + Operacion.UUID + " ya no tiene SALDO", "Problemas con cuenta por cobrar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Next

                    ' InfoExtra and PF_Objeto go into the call and are then forwarded to the form
                    ' with whatever values they hold afterwards.
                    LastPago = oRP_BAL.GenerarPagoMulti(al_selected, Nothing, Nothing, InfoExtra, , True, PF_Objeto)
                    PagoInfoExtra.Add(InfoExtra)

                    ' A Nothing payment skips the dialog, but the grid is still refreshed.
                    If LastPago IsNot Nothing Then
                        ' The wait form is closed before the modal dialog so it does not stay on
                        ' screen while the dialog is open.
                        If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                        Dim xFECRfp As xFEC1130011 = New xFEC1130011
                        xFECRfp.PagoInfoExtra = PagoInfoExtra
                        xFECRfp.PF_SucursalInfo = PF_Objeto
                        xFECRfp.InitialPag = LastPago
                        ' The same list instance is given to both properties, so changes made
                        ' through one are visible through the other.
                        xFECRfp.OperacionList = al_selected
                        xFECRfp.Auto_OperacionList = al_selected
                        xFECRfp.ShowDialog()
                    End If

                    ' Requeries the grid after the dialog closes so the new balances show.
                    btnConsulta.PerformClick()
                End If

            Catch ex As Exception
                ' All validation errors thrown above end here and are shown as their plain
                ' message.
                MessageBox.Show(ex.Message)
            Finally
                MyBase.SetProgramMessage(String.Empty)
                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                Me.Cursor = Cursors.Default
                bEnableEvents = True
                ' Runs on success, on error and on Exit Sub alike.
                paymentGridSelection.ClearSelection()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Each listed button's Enabled is set from the matching permission entry. If no permissions
    ''' are returned, the buttons keep their current state. Exceptions are shown rather than
    ''' rethrown.
    ''' </summary>
    Private Sub CheckUserPermissionsOverFacturak()
        Try
            SplashScreenManager1.SetWaitFormDescription("Verificando permisos en el sistema.")
            Dim permissionsBAL As New Satelites.Facturak.BusinessLayer.CLS_PermissionBAL
            permisosFacturak = permissionsBAL.GetUserPermissionsOverFacturak()
            If permisosFacturak Is Nothing Then Exit Sub

            btnCancelarDocumento.Enabled = permisosFacturak(CLS_PERMISOS_SAT.CancelarOperaciones)
            btnClonarDocumento.Enabled = permisosFacturak(CLS_PERMISOS_SAT.ClonarOperaciones)
            btnAutorizarODesautorizarDocumentos.Enabled = permisosFacturak(CLS_PERMISOS_SAT.AutorizarDocumentos)
            btnVistaPrevia.Enabled = permisosFacturak(CLS_PERMISOS_SAT.VistaPreviaDocumentos)
            btnAsignarFolio.Enabled = permisosFacturak(CLS_PERMISOS_SAT.AsignarFolioAOperaciones)
            btnGuardarDocumento.Enabled = permisosFacturak(CLS_PERMISOS_SAT.GuardarOperaciones)
            btnGenerarFacturaGlobal.Enabled = permisosFacturak(CLS_PERMISOS_SAT.GenerarFacturaGlobal)
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al verificar permisos: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Loads the configuration afresh instead of using gGeneralConfig and does not store the
    ''' result. Only a saved configuration (Id &gt; 0) set to version 3 hides the global-invoice and
    ''' send-to-client groups; in any other case visibility is left untouched.
    ''' </summary>
    Private Sub RecuperarConfiguracionGeneral()
        Try
            SplashScreenManager1.SetWaitFormDescription("Verificando configuración general.")
            Dim config As CLS_GeneralConfigInfo = (New CLS_GeneralConfigBAL()).LoadGeneralConfiguracion()
            If config Is Nothing Then Exit Sub
            If config.Id > 0 Then
                If config.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version3 Then
                    rpgFacturaGlobal.Visible = False
                    rpgEnviarCliente.Visible = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar configuración general {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' For each checked row it finds the series by name and loads the voucher by its id and book.
    ''' It then loads the operation using the operation book and id stored on that voucher. It shows
    ''' the wait form but never closes it; the callers close it in their Finally blocks.
    ''' </summary>
    Private Function GetSelectedOperations() As List(Of CLS_OperacionInfo)
        Dim serieBAL As New BusinessLayer.CLS_SerieBAL
        Dim comprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
        Dim oOperacionBAL As New CLS_OperacionBAL
        Dim lstOperaciones As New List(Of CLS_OperacionInfo)


        If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()
        SplashScreenManager1.SetWaitFormDescription("Recuperando documentos seleccionados")
        For i = 0 To paymentGridSelection.SelectedCount - 1
            ' Each selected row must be a DataRowView. Otherwise TryCast yields Nothing and the
            ' column read throws.
            Dim IDComprobante As Integer = TryCast(paymentGridSelection.GetSelectedRow(i), DataRowView)("IDComprobante")
            Dim projectId As Integer = TryCast(paymentGridSelection.GetSelectedRow(i), DataRowView)("bookid")
            Dim serie As String = TryCast(paymentGridSelection.GetSelectedRow(i), DataRowView)("serie").ToString

            Dim oserie As New CLS_SerieInfo()
            Dim ocomprobante As New CLS_ComprobanteInfo()


            'Obtener serie
            oserie = serieBAL.GetSeriesBySerie(serie)
            ' These two values only seed the lookup key; the next call replaces ocomprobante with
            ' the object it returns.
            ocomprobante.Id = IDComprobante
            ocomprobante.ComprobanteBookId = projectId

            'Obtener el comprobante
            ocomprobante = comprobanteBAL.GetComprobante(ocomprobante)

            'Agregar a la lista de operaciones el operacion para ser enviada
            lstOperaciones.Add(oOperacionBAL.GetOperacionByComprobante(oserie, ocomprobante.OperationBookId, ocomprobante.OperationId))
        Next

        Return lstOperaciones
    End Function

    ''' <summary>
    ''' Same flow as btnPagarTodas_ItemClick, with three differences. An empty selection is rejected
    ''' up front, the selection is also cleared at the end of a successful run, and the payment
    ''' opens in xFEC1130012.
    ''' </summary>
    Private Sub btnPagarAlgunas_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Try
                ' Exit Try leaves the block but still runs Finally, which restores bEnableEvents.
                If paymentGridSelection.SelectedCount = 0 Then
                    MessageBox.Show("Favor de seleccionar al menos un documento")
                    Exit Try
                End If

                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                SplashScreenManager1.SetWaitFormDescription("Recuperando configuracion general")

                ' The configuration cache and the SINFONIA connection checks here match those in
                ' btnPagarTodas_ItemClick.
                If gGeneralConfig Is Nothing Then
                    gGeneralConfig = (New CLS_GeneralConfigBAL()).LoadGeneralConfiguracion()
                End If

                If gGeneralConfig IsNot Nothing Then
                    If gGeneralConfig.IdSINFProject <= 0 Then Throw New Exception("No ha configurado el proyecto de SINFONIA en este programa.")
                    If String.IsNullOrEmpty(gSinfConnectionString) Then GetSinfConnectionString()
                Else
                    Throw New Exception("No existe la configuracion general aun, favor de revisar.")
                End If

                SplashScreenManager1.SetWaitFormDescription("Obteniendo bd de SINFONIA")

                Dim oRP_BAL As New CLS_RecepcionPagos
                oRP_BAL.SplashScreenManager1 = SplashScreenManager1
                oRP_BAL.ProgramMessageBarStaticItem = Me.ProgramMessageBarStaticItem
                Dim al_selected As List(Of CLS_OperacionInfo) = GetSelectedOperations()

                Dim oClientBAL As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client
                ' The per-invoice validation matches btnPagarTodas_ItemClick: a client must be
                ' found with an account key, the document must have a policy, and the balance must
                ' be positive. Each TotalImporte is then replaced by that balance.
                For a = 0 To al_selected.Count - 1
                    Dim oCliente As New CLS_ClientInfo
                    If al_selected(a).IDCliente = 0 Then
                        oCliente = oClientBAL.GetClient(al_selected(a).Receptor.Rfc)
                    Else
                        oCliente = oClientBAL.GetClient(al_selected(a).Receptor.Rfc, al_selected(a).IDCliente)
                    End If

                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version4 Then
                        If al_selected(a).Version = ("CFDI33") Then
                            'Cambiar el receptor con los datos obtenidos del catalogo de clientes
                            If Not oCliente Is Nothing Then
                                al_selected(a).Receptor.NombreComercial = oCliente.NombreComercial
                                al_selected(a).Receptor.RazonSocial = oCliente.RazonSocial
                                al_selected(a).Receptor.DomicilioFical.CodigoPostal = oCliente.CodigoPostal
                                al_selected(a).Receptor.UsoCFDI = oCliente.UsoCFDI
                            End If
                        End If
                    End If

                    If oCliente Is Nothing OrElse String.IsNullOrEmpty(oCliente.CveCtaContable) Then Throw New Exception(String.Format("No se encontro el cliente ({0}) o no tiene configurada la cuenta contable en el detalle de cuentas.", al_selected(a).Receptor.Rfc))

                    Dim oBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL
                    oBAL.ConnectionString = gSinfConnectionString
                    Dim saldoFactura As Double = CType(oBAL.GetSaldoFactura(oCliente.CveCtaContable, al_selected(a).FolioNumber), Double)

                    If String.IsNullOrEmpty(al_selected(a).cxcFolioPoliza) OrElse al_selected(a).cxcFolioPoliza = "DOCUMENTO SIN POLIZA" Then Throw New Exception(String.Format("El documento {0} aun NO tiene POLIZA relacionada.", al_selected(a).FolioNumber))
                    If saldoFactura <= 0.0 Then Throw New Exception("La factura ya fue liquidada en su totalidad")

                    'Si se pudo obtener el saldo actual de la operacion entonces procedemos a relacionar el total del documento
                    If (saldoFactura > 0.0) Then
                        al_selected(a).TotalImporte = saldoFactura
                    End If
                Next

                If al_selected IsNot Nothing AndAlso al_selected.Count > 0 Then
                    bEnableEvents = True

                    Dim LastPago As CLS_Pago
                    Dim PagoInfoExtra As List(Of String)
                    Dim bo As CLS_OperacionInfo
                    Dim InfoExtra As String = String.Empty

                    'Variable que almacena el objeto PF_SUC necesario en el formulario del pago a recibir
                    Dim PF_Objeto As CLS_SurcursalInfo = Nothing

                    PagoInfoExtra = New List(Of String)
                    LastPago = New CLS_Pago

                    For Each Operacion As CLS_OperacionInfo In al_selected
                        If Operacion.TotalImporte <= 0 Then
                            MessageBox.Show("La factura " + Operacion.UUID + " ya no tiene SALDO", "Problemas con cuenta por cobrar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Next

                    ' The resulting payment and the forwarded InfoExtra and PF_Objeto values are
                    ' handled as in btnPagarTodas_ItemClick.
                    LastPago = oRP_BAL.GenerarPagoMulti(al_selected, Nothing, Nothing, InfoExtra, , True, PF_Objeto)
                    PagoInfoExtra.Add(InfoExtra)

                    If LastPago IsNot Nothing Then
                        If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                        ' This is the only step in the flow that differs from
                        ' btnPagarTodas_ItemClick: the payment opens in xFEC1130012.
                        Dim xFECRfp As xFEC1130012 = New xFEC1130012
                        xFECRfp.PagoInfoExtra = PagoInfoExtra
                        xFECRfp.PF_SucursalInfo = PF_Objeto
                        xFECRfp.InitialPag = LastPago
                        xFECRfp.OperacionList = al_selected
                        xFECRfp.Auto_OperacionList = al_selected
                        xFECRfp.ShowDialog()
                    End If

                    btnConsulta.PerformClick()
                End If
                ' Clears the selection on the success path; Finally clears it again, which also
                ' covers errors.
                paymentGridSelection.ClearSelection()

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                MyBase.SetProgramMessage(String.Empty)
                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                Me.Cursor = Cursors.Default
                bEnableEvents = True
                paymentGridSelection.ClearSelection()
            End Try
        End If
    End Sub

End Class
