' Windows Forms ribbon handlers for payment receipts on invoices checked in the main grid: sending
' cancellation acknowledgments, sending documents, generating one payment per invoice or one
' multiple payment, and previewing the grid. The checked rows in Selecciones are turned into
' operations by _GetOperaciones, one per row and in row order. The payment handlers then link each
' operation's customer by RFC, check its accounting policy and pending balance, and hand the list
' to CLS_RecepcionPagos. Handlers share the bEnableEvents flag as a re-entry guard, the lazily
' loaded gGeneralConfig and gSinfConnectionString, and SplashScreenManager1, whose wait form is
' closed around every prompt and reopened afterwards.
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL
Imports SatelitesBAL = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports eBookBAL = LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Partial Public Class xFEC540011
  Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm


#Region "********************** Miembros para Grid *************************"

  ''' <summary>
  ''' Checkbox selection over the grid; GetSelectedRow(i) lines up with index i of the list from
  ''' _GetOperaciones, which the payment handlers rely on when they read grid columns inside their
  ''' operation loops.
  ''' </summary>
  Dim Selecciones As WinForms.Common.GridCheckMarksSelection
  ''' <summary>
  ''' Invoice component that exports cancellation acknowledgments for the current selection.
  ''' </summary>
  Dim mFacturas As CLS_Invoices


#End Region

#Region "********************** BarMenu Buttons **************************"


  ''' <summary>
  ''' Exports the cancellation acknowledgment for the checked invoices; a second click while
  ''' bEnableEvents is False is ignored, and Finally restores the flag, cursor and status message
  ''' even if the export throws.
  ''' </summary>
  Private Sub bbiEnviarAcuseCancelacionProv_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
    If bEnableEvents = False Then Return
    bEnableEvents = False
    Me.Cursor = Cursors.WaitCursor

    Try

      SetProgramMessage("Enviando Acuse de Cancelación..")
      mFacturas.ExportAcuseCancelado(Selecciones)


    Catch ex As Exception
      MessageBox.Show(String.Format("Ocurrio el siguiente error: {0}", ex.Message))
    Finally
      SetProgramMessage(String.Empty)
      bEnableEvents = True
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Sends the checked documents, or warns when none are checked; the refresh button is clicked
  ''' after the Try block, so it runs on success, on a caught error and after the empty-selection
  ''' warning alike.
  ''' </summary>
  Private Sub xbbiEnviarDocumentosProv_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
    Try
      If Selecciones.SelectedCount = 0 Then
        MessageBox.Show("No existen documentos seleccionados.")
        Return
      ElseIf Selecciones.SelectedCount > 0 Then
        _Enviar_Proveedor()
      End If
    Catch ex As Exception
      MsgBox(ex.Message.ToString)
    End Try
    bbiRefrescarProvBarStaticItem.PerformClick()
  End Sub

  ''' <summary>
  ''' Generates one payment for the checked invoices. In web mode it exits before bEnableEvents is
  ''' cleared. Otherwise it loads configuration, builds the operations, resolves each customer and
  ''' balance, then calls the generator chosen by TipoPagoClientes. Any validation failure throws,
  ''' stops the whole batch and is shown by the Catch.
  ''' </summary>
  Private Sub Command25_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
    If bEnableEvents = False Then Return
    If EsWEB() = True Then : WebShowMessageAndCancel() : Exit Sub

    End If
    bEnableEvents = False
    Try
      ' Opens the wait form only if it is not already showing, so nested calls such as
      ' _GetOperaciones do not open a second one.
      If Me.SplashScreenManager1.IsSplashFormVisible = 0 Then
        Me.SplashScreenManager1.ShowWaitForm()
      End If
      Me.SplashScreenManager1.SetWaitFormDescription("Validando...")

      ' Configuration is loaded only the first time; if it is still Nothing the thrown message
      ' reaches the user through the Catch below.
      If gGeneralConfig Is Nothing Then
        gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
      End If
      If gGeneralConfig Is Nothing = False Then
        If String.IsNullOrEmpty(gSinfConnectionString) Then
          GetSinfConnectionString()
        End If
      Else
        Throw New Exception("No se ha inicializado la configuración de la empresa.. Verifique el software")
      End If

      Me.SplashScreenManager1.SetWaitFormDescription("Generando Pago..")
      Dim pagoServicios As New CLS_RecepcionPagos
      pagoServicios.SplashScreenManager1 = Me.SplashScreenManager1
      pagoServicios.ProgramMessageBarStaticItem = ProgramMessageBarStaticItem
      Dim lOperaciones As List(Of CLS_OperacionInfo) = _GetOperaciones()
      ' Starts as Nothing and is only read after the generator call; if it is still Nothing there,
      ' no confirmation message is shown.
      Dim Auto_lOperacion As CLS_OperacionInfo = Nothing
      Dim Ebook_Cliente As New CLS_ClienteBAL
      For lOperacion As Integer = 0 To lOperaciones.Count - 1
        'Obtengo el cliente
        Dim sClienteInfo As New CLS_ClienteInfo
        'Buscamos si ya se encuentra enlazado el cliente con una cuenta contable.. si no, se pasa al catalogo para enlazarlo
        If lOperaciones(lOperacion).IDCliente = 0 Then
          ' An unlinked operation (IDCliente 0) is linked automatically only when the RFC search
          ' returns exactly one customer. With zero or several matches the user picks from the
          ' catalog: column 2 of the picked row must equal the RFC after trimming, and column 1
          ' becomes IDCliente. Cancelling the picker throws.
          Dim slstCliente As List(Of CLS_ClienteInfo)
          sClienteInfo.Rfc = lOperaciones(lOperacion).Receptor.Rfc
          slstCliente = Ebook_Cliente.FindBy(sClienteInfo)
          If slstCliente.Count = 1 Then
            lOperaciones(lOperacion).IDCliente = slstCliente.Item(0).Id
          Else
            ' The wait form is closed first so the message box and picker are not hidden behind
            ' it.
            If Me.SplashScreenManager1.IsSplashFormVisible = True Then
              Me.SplashScreenManager1.CloseWaitForm()
            End If
            MessageBox.Show(String.Format("No esta enlazado el cliente con RFC: {0}, Nombre: {1}", lOperaciones(lOperacion).Receptor.Rfc, lOperaciones(lOperacion).Receptor.RazonSocial), "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Dim _rowCte As DataRow = Funciones.ayudaF4x_(Ebook_Cliente.GetCatalogoDeClientes(), , "Buscar Cliente:")
            If _rowCte Is Nothing = False Then
              If _rowCte.Item(2).ToString.Trim <> lOperaciones(lOperacion).Receptor.Rfc Then
                Throw New Exception("El cliente no corresponde con el RFC seleccionado : " & lOperaciones(lOperacion).Receptor.Rfc)
              Else
                lOperaciones(lOperacion).IDCliente = _rowCte.Item(1)
              End If
            Else
              Throw New Exception("No se especifico el cliente para el pago.. Verifique el sistema")
            End If
            If Me.SplashScreenManager1.IsSplashFormVisible = 0 Then
              Me.SplashScreenManager1.ShowWaitForm()
            End If
          End If
        End If
        ' Reloads the customer by RFC and id to get its accounting account key and tax regime.
        sClienteInfo = Ebook_Cliente.GetClienteByRfcNum_Doc(lOperaciones(lOperacion).Receptor.Rfc, lOperaciones(lOperacion).IDCliente)
        Dim SaldoCteFac As Double = 0
        If sClienteInfo Is Nothing = False AndAlso String.IsNullOrEmpty(sClienteInfo.CveCtaContable) = False Then
          ' Pending balance is read from the accounting database through gSinfConnectionString,
          ' using the account key plus the invoice series and number.
          SaldoCteFac = CDbl(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL() With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(sClienteInfo.CveCtaContable, lOperaciones(lOperacion).FolioSerie, lOperaciones(lOperacion).FolioNumber))
          ' An empty policy folio or the literal "No se generó" means no receivables policy
          ' exists; otherwise a balance of 0 or less, e.g. a fully paid invoice, aborts the batch.
          If String.IsNullOrEmpty(lOperaciones(lOperacion).cxcFolioPoliza) OrElse lOperaciones(lOperacion).cxcFolioPoliza = "No se generó" Then
            Throw New Exception("No se genero la Poliza para la Cuenta y SubCuenta de Clientes de la FE: " & lOperaciones(lOperacion).FolioNumber)
          Else
            If SaldoCteFac <= 0 Then
              Throw New Exception("No tenemos un saldo pendiente para generar el Pago")
            End If
          End If
        Else
          Throw New Exception("No se especifico la Cta Contable del Cliente: RFc- " & lOperaciones(lOperacion).Receptor.Rfc)
        End If

        ' A non-empty email in the checked grid row replaces the receiver's email; the row index
        ' equals the operation index because both follow selection order.
        If Not (TryCast(Selecciones.GetSelectedRow(lOperacion), DataRowView)(CLS_InvoicesInfo.RecordCol.Email).ToString() = String.Empty) Then
          lOperaciones(lOperacion).Receptor.Email = TryCast(Selecciones.GetSelectedRow(lOperacion), DataRowView)(CLS_InvoicesInfo.RecordCol.Email).ToString()
        End If

        ' sClienteInfo is not Nothing here, since the Else branch above throws.
        lOperaciones(lOperacion).Receptor.RegimenFiscalReceptor = sClienteInfo.RegimenFiscalReceptor

      Next
      ' With no checked rows the list is empty and nothing is generated or shown.
      If lOperaciones Is Nothing = False AndAlso lOperaciones.Count > 0 Then
        Dim GeneroPago As Boolean = False
        ' Normal and any unlisted type both use GenerarPago with the SeEnviaAlGenerar setting;
        ' Oasis and Hotel_Gen use their own generators.
        Select Case gGeneralConfig.TipoPagoClientes
          Case CLS_GeneralConfigInfo.eTipoClientePago.Normal
            GeneroPago = pagoServicios.GenerarPago(lOperaciones, Auto_lOperacion, , , gGeneralConfig.SeEnviaAlGenerar)
          Case CLS_GeneralConfigInfo.eTipoClientePago.Oasis
            GeneroPago = pagoServicios.GenerarPagoOASIS(lOperaciones, Auto_lOperacion)
          Case CLS_GeneralConfigInfo.eTipoClientePago.Hotel_Gen
            GeneroPago = pagoServicios.GenerarPagoHotelGenerico(lOperaciones, Auto_lOperacion)
          Case Else
            GeneroPago = pagoServicios.GenerarPago(lOperaciones, Auto_lOperacion, , , gGeneralConfig.SeEnviaAlGenerar)
        End Select


        If GeneroPago Then
          ' The flag is set back to True before the refresh click, so a refresh handler that
          ' checks bEnableEvents is not skipped.
          bEnableEvents = True
          Me.bbtnRefrescarBarStaticItem.PerformClick()
          If Me.SplashScreenManager1.IsSplashFormVisible = True Then
            Me.SplashScreenManager1.CloseWaitForm()
          End If

          Dim FolioPago As String = String.Empty
          If Auto_lOperacion Is Nothing = False Then
            FolioPago = String.Format("Serie: {0} - Folio: {1}", Auto_lOperacion.FolioSerie, Auto_lOperacion.FolioNumber)
            ' Confirms with the payment policy folio and the series and folio of the generated
            ' receipt.
            MessageBox.Show(String.Format("Se genero el comprobante de pago correctamente" & vbCrLf & vbCrLf & "Poliza XCP: ‹{0}›" & vbCrLf & "Comprobante guardado en ‹{1}›.", Auto_lOperacion.cxcFolioPoliza, FolioPago), "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
          End If
        End If
      End If
    Catch ex As Exception
      ' Every thrown validation and generator error ends here; Finally then closes the wait form
      ' and re-enables events.
      MessageBox.Show(ex.Message)
    Finally
      SetProgramMessage(String.Empty)
      If Me.SplashScreenManager1.IsSplashFormVisible = True Then
        Me.SplashScreenManager1.CloseWaitForm()
      End If
      Me.Cursor = Cursors.Default
      bEnableEvents = True
    End Try
  End Sub
  ''' <summary>
  ''' For each checked row, reads the comprobante id, book id and series text, looks up the series,
  ''' loads the full comprobante from its two ids, and fetches the operation by series and the
  ''' comprobante's operation ids. It adds one entry per checked row, in selection order. The wait
  ''' form it opens is left open for the caller to close.
  ''' </summary>
  Private Function _GetOperaciones() As List(Of CLS_OperacionInfo)
    Dim SerieBAL As New SatelitesBAL.CLS_SerieBAL()
    Dim sSerie As CLS_SerieInfo

    Dim ComprobanteBAL As New SatelitesBAL.CLS_ComprobanteBAL()
    Dim sComprobante As CLS_ComprobanteInfo

    Dim OperacionBAL As New CLS_OperacionBAL
    Dim lResultsOperaciones As List(Of CLS_OperacionInfo) = New List(Of CLS_OperacionInfo)

    If Me.SplashScreenManager1.IsSplashFormVisible = 0 Then
      Me.SplashScreenManager1.ShowWaitForm()
    End If
    Me.SplashScreenManager1.SetWaitFormDescription("Obteniendo Comprobante..")
    For i As Integer = 0 To Selecciones.SelectedCount - 1
      Dim IdComprobante As Integer = TryCast(Selecciones.GetSelectedRow(i), DataRowView)(DataRepository.vFacturasEnviadasInfo.RecordCol.ComprobanteId)
      Dim IdComprobanteBook As Integer = TryCast(Selecciones.GetSelectedRow(i), DataRowView)(DataRepository.vFacturasEnviadasInfo.RecordCol.ComprobanteBookId)
      Dim SerieStr As String = TryCast(Selecciones.GetSelectedRow(i), DataRowView)(DataRepository.vFacturasEnviadasInfo.RecordCol.SerieStr).ToString

      sSerie = New CLS_SerieInfo()
      sComprobante = New CLS_ComprobanteInfo

      sSerie = SerieBAL.GetSeriesBySerie(SerieStr)
      sComprobante.Id = IdComprobante
      sComprobante.ComprobanteBookId = IdComprobanteBook
      sComprobante = ComprobanteBAL.GetComprobante(sComprobante)
      lResultsOperaciones.Add(OperacionBAL.GetOperacionByComprobante(sSerie, sComprobante.OperationBookId, sComprobante.OperationId))
    Next
    Return lResultsOperaciones
  End Function

  ''' <summary>
  ''' Looks up a project in the deserialized project list. For the accounting key it returns the
  ''' project's database name; for the Guardata key it returns a connection string built from
  ''' server, user, password and database. Any other key, an empty list or any exception gives
  ''' Nothing.
  ''' </summary>
  Function FindProjectSinfGuardata(Proyecto As String) As String
    Dim Result As String = Nothing
    Dim lCLS_ProjectList As List(Of CLS_ProjectInfo)

    Try
      lCLS_ProjectList = New eBookBAL.CLS_Project().DeserializeProjects()

      If lCLS_ProjectList Is Nothing = False Then
        If lCLS_ProjectList.Count > 0 Then
          Select Case Proyecto
            Case DataRepository.xParamProyectosInfo.Campos.cp_ProyectoContableSinf
              For Each rg As CLS_ProjectInfo In lCLS_ProjectList
                ' The project id comes from configuration when set, else from CONFIG.ProjectCode:
                ' with IdSINFProject 0 the project whose Id equals ProjectCode matches, with 7 the
                ' project with Id 7. If several entries match, the last one wins.
                If gGeneralConfig.IdSINFProject = 0 Then
                  If rg.Id = CONFIG.ProjectCode Then
                    Result = rg.EbookDatabase
                  End If
                Else
                  If rg.Id = gGeneralConfig.IdSINFProject Then
                    Result = rg.EbookDatabase
                  End If
                End If
              Next
            Case DataRepository.xParamProyectosInfo.Campos.cp_ProyectoGuardata
              For Each Project As CLS_ProjectInfo In lCLS_ProjectList
                ' Same selection rule as above, using IdGuardataProject.
                If gGeneralConfig.IdGuardataProject = 0 Then
                  If Project.Id = CONFIG.ProjectCode Then
                    Result = Sqlhelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
                  End If
                Else
                  If Project.Id = gGeneralConfig.IdGuardataProject Then
                    Result = Sqlhelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
                  End If
                End If
              Next
          End Select

        End If
      End If
    Catch ex As Exception
    End Try

    Return Result
  End Function


  Private Sub bbtnRefrescar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
    ' Opens a print preview of the main grid.
    Me.grdcntrlPrincipal.ShowPrintPreview()
  End Sub

  ''' <summary>
  ''' Builds one multiple payment covering every checked invoice, using each invoice's pending
  ''' balance as its amount, then opens the xFEC1130012 dialog with the result. Unlike the
  ''' single-payment handler, it refuses an empty selection and requires a positive IdSINFProject.
  ''' </summary>
  Private Sub Command31_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
    If bEnableEvents = False Then Return

    bEnableEvents = False
    Try
      If Selecciones.SelectedCount = 0 Then
        MessageBox.Show("No hay facturas seleccionadas, para generar un pago multiple")
        ' Exit Sub inside Try still runs Finally, so bEnableEvents is restored.
        Exit Sub
      End If
      If Me.SplashScreenManager1.IsSplashFormVisible = 0 Then
        Me.SplashScreenManager1.ShowWaitForm()
      End If
      Me.SplashScreenManager1.SetWaitFormDescription("Validando...")

      If gGeneralConfig Is Nothing Then
        gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
      End If
      If gGeneralConfig Is Nothing = False Then
        ' Zero or a negative value means no accounting project is configured.
        If gGeneralConfig.IdSINFProject <= 0 Then
          Throw New Exception("No se ha establecido un proyecto contable de trabajo.. Verifique el software")
        End If
        If String.IsNullOrEmpty(gSinfConnectionString) Then
          GetSinfConnectionString()
        End If
      Else
        Throw New Exception("No se ha inicializado la configuración de la empresa.. Verifique el software")
      End If
      Me.SplashScreenManager1.SetWaitFormDescription("Generando Pago..")
      Dim pagoServicios As New CLS_RecepcionPagos
      pagoServicios.SplashScreenManager1 = Me.SplashScreenManager1
      pagoServicios.ProgramMessageBarStaticItem = ProgramMessageBarStaticItem
      Dim lOperaciones As List(Of CLS_OperacionInfo) = _GetOperaciones()
      Dim Ebook_Cliente As New CLS_ClienteBAL
      For lOperacion As Integer = 0 To lOperaciones.Count - 1
        'Obtengo el cliente
        Dim sClienteInfo As New CLS_ClienteInfo
        'Buscamos si ya se encuentra enlazado el cliente con una cuenta contable.. si no, se pasa al catalogo para enlazarlo
        If lOperaciones(lOperacion).IDCliente = 0 Then
          Dim slstCliente As List(Of CLS_ClienteInfo)
          sClienteInfo.Rfc = lOperaciones(lOperacion).Receptor.Rfc
          slstCliente = Ebook_Cliente.FindBy(sClienteInfo)
          If slstCliente.Count = 1 Then
            lOperaciones(lOperacion).IDCliente = slstCliente.Item(0).Id
          Else
            If Me.SplashScreenManager1.IsSplashFormVisible = True Then
              Me.SplashScreenManager1.CloseWaitForm()
            End If
            MessageBox.Show(String.Format("No esta enlazado el cliente con RFC: {0}, Nombre: {1}", lOperaciones(lOperacion).Receptor.Rfc, lOperaciones(lOperacion).Receptor.RazonSocial), "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Dim _rowCte As DataRow = Funciones.ayudaF4x_(Ebook_Cliente.GetCatalogoDeClientes(), , "Buscar Cliente:")
            If _rowCte Is Nothing = False Then
              If _rowCte.Item(2).ToString.Trim <> lOperaciones(lOperacion).Receptor.Rfc Then
                Throw New Exception("El cliente no corresponde con el RFC seleccionado : " & lOperaciones(lOperacion).Receptor.Rfc)
              Else
                lOperaciones(lOperacion).IDCliente = _rowCte.Item(1)
              End If
            Else
              Throw New Exception("No se especifico el cliente para el pago.. Verifique el sistema")
            End If
            If Me.SplashScreenManager1.IsSplashFormVisible = 0 Then
              Me.SplashScreenManager1.ShowWaitForm()
            End If
          End If
        End If

        'fin validar cliente
        sClienteInfo = Ebook_Cliente.GetClienteByRfcNum_Doc(lOperaciones(lOperacion).Receptor.Rfc, lOperaciones(lOperacion).IDCliente)
        Dim SaldoCteFac As Double = 0
        If sClienteInfo Is Nothing = False AndAlso String.IsNullOrEmpty(sClienteInfo.CveCtaContable) = False Then
          ' This balance lookup passes the account key and the folio number only, without the
          ' series.
          SaldoCteFac = CDbl(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL() With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(sClienteInfo.CveCtaContable, lOperaciones(lOperacion).FolioNumber))
          If String.IsNullOrEmpty(lOperaciones(lOperacion).cxcFolioPoliza) OrElse lOperaciones(lOperacion).cxcFolioPoliza = "No se generó" Then
            Throw New Exception("No se genero la Poliza para la Cuenta y SubCuenta de Clientes de la FE: " & lOperaciones(lOperacion).FolioNumber)
          Else
            If SaldoCteFac <= 0 Then
              Throw New Exception("No tenemos un saldo pendiente para generar el pago multiple")
            End If
            If SaldoCteFac > 0 Then
              ' Each operation's amount becomes its outstanding balance, e.g. a balance of 1500.50
              ' yields TotalImporte 1500.50.
              lOperaciones(lOperacion).TotalImporte = SaldoCteFac
            End If
          End If
        Else
          Throw New Exception("No se especifico la Cta Contable del Cliente: RFc- " & lOperaciones(lOperacion).Receptor.Rfc)
        End If
      Next

      If lOperaciones Is Nothing = False AndAlso lOperaciones.Count > 0 Then
        bEnableEvents = True
        Dim FolioPago As String = String.Empty
        Dim sucInfo As CLS_SurcursalInfo = Nothing
        Dim pagoInfoExtra As New List(Of String)
        Dim pagoInfo As New CLS_Pago
        For Each lista As CLS_OperacionInfo In lOperaciones
          ' Any operation with a non-positive amount stops generation with a warning naming its
          ' UUID; Finally still cleans up.
          If Convert.ToDouble(lista.TotalImporte) <= 0 Then
            MessageBox.Show("El UUID " & lista.UUID & "no cuenta con un monto mayor a cero a pagar" & vbCrLf & "Favor de verificar" & ".", "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
        Next

        ' FolioPago and sucInfo go to the generator and are then forwarded to the dialog as they
        ' stand after the call.
        pagoInfo = pagoServicios.GenerarPagoMulti(lOperaciones, Nothing, Nothing, FolioPago, String.Empty, True, sucInfo)
        pagoInfoExtra.Add(FolioPago)
        ' If no payment comes back, the dialog is skipped but the refresh below still runs.
        If pagoInfo IsNot Nothing Then
          If Me.SplashScreenManager1.IsSplashFormVisible = True Then
            Me.SplashScreenManager1.CloseWaitForm()
          End If

          ' The modal dialog receives the payment, the folio list and branch info, with the same
          ' operation list passed both as OperacionList and Auto_OperacionList.
          Dim xrepagoMulti As New xFEC1130012
          xrepagoMulti.PagoInfoExtra = pagoInfoExtra
          xrepagoMulti.PF_SucursalInfo = sucInfo
          xrepagoMulti.InitialPag = pagoInfo
          xrepagoMulti.OperacionList = lOperaciones
          xrepagoMulti.Auto_OperacionList = lOperaciones
          xrepagoMulti.ShowDialog()

        End If
        ' Runs after the dialog closes, whether or not a payment was produced.
        Me.bbtnRefrescarBarStaticItem.PerformClick()
      End If
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    Finally
      SetProgramMessage(String.Empty)
      If Me.SplashScreenManager1.IsSplashFormVisible = True Then
        Me.SplashScreenManager1.CloseWaitForm()
      End If
      Me.Cursor = Cursors.Default
      bEnableEvents = True
    End Try
  End Sub

#End Region

End Class
