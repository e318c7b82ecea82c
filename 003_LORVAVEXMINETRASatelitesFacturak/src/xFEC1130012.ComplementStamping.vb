' Drives the payment-receipt form's last step: it checks the receptor fields, refuses to go on
' while unpaid credit notes carry an amount, builds or reuses OperacionList from the documents in
' ProcPagos, and turns the first operation into a payment operation and a stamped CFD. It then
' saves the operation and the payments, optionally generates the accounts-receivable policy, links
' every payment to the CFD and closes the form. Helper functions read the checked grid rows into
' operations, resolve a project's database name or connection string, and compare selected UUIDs
' with payment documents. Another helper subtracts paid amounts from operations and moves fully
' paid ones into OperacionReturnedList. The bEnableEvents flag, OperacionList, ProcPagos and the
' two related-document tables are form state shared by these steps.
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.Common
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.Facturak
Imports LORVAVEX.Facturak.BusinessLayer
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.WinForms
Imports System.Collections.Generic
Imports DevExpress.XtraLayout
Imports LORVAVEX.MINETRA.WinForms.Common

Partial Public Class xFEC1130012
    Inherits eBookGeneralRibbonForm

    Private LayoutControlItemAux As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Useada para el grid
    ''' </summary>
    Dim OperacionReturnedList As New List(Of CLS_OperacionInfo)
    ''' <summary>
    ''' One-based position of the first payment that ActualizaOperacionList applies; with 3 grid
    ''' rows and 3 payments, the loop runs from index 2 only, so just the newest payment is
    ''' subtracted.
    ''' </summary>
    Private c_Counter As Integer
    ''' <summary>
    ''' When True, ActualizaOperacionList keeps the current c_Counter instead of reloading it from
    ''' gvPagos.RowCount.
    ''' </summary>
    Private c_PokeInData As Boolean

    'Agregado 30 Oct 2018
    Private Sub bCrearComplemento_Electronico_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' bEnableEvents works as a re-entry guard. Because the early Exit Sub calls sit inside the
        ' Try, the Finally block turns it back on after every exit path.
        If bEnableEvents = True Then
            bEnableEvents = False
            Try
                Dim nClienteID As Integer
                Dim suc As CLS_SurcursalInfo

                Dim dr() As DataRow
                Dim ComprobanteBAL1 As CLS_ComprobanteBAL
                Dim ComprobanteInfo1 As CLS_ComprobanteInfo
                Dim SerieBAL1 As CLS_SerieBAL
                Dim SerieInfo1 As CLS_SerieInfo
                Dim OperacionInfo As CLS_OperacionInfo
                Dim OperacionBAL As CLS_OperacionBAL
                Dim NotasCreditoSaldo As Decimal

                ' Checks run in a fixed order and stop at the first empty field; only the project
                ' field gets focus back.
                If String.IsNullOrEmpty(TEProyecto.Text) Then
                    MessageBox.Show("El proyecto es obligatorio", "Facturak", MessageBoxButtons.OK)
                    TEProyecto.Focus()
                    Exit Sub
                End If

                'Validamos el receptor
                If String.IsNullOrEmpty(LUEReceptor.EditValue) Then
                    MessageBox.Show("El campo receptor es obligatorio", "Facturak", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If String.IsNullOrEmpty(lkpRazonSocial.EditValue) Then
                    MessageBox.Show("El campo razón social es obligatorio", "Facturak", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If String.IsNullOrEmpty(TEDomicilio.EditValue) Then
                    MessageBox.Show("El campo Domicilio es obligatorio", "Facturak", MessageBoxButtons.OK)
                    Exit Sub
                End If

                'Validation for regimen fiscal
                If String.IsNullOrEmpty(txtRegimenFiscalReceptor.EditValue) Then
                    MessageBox.Show("El campo Régimen fiscal es obligatorio", "Facturak", MessageBoxButtons.OK)
                    Exit Sub
                End If


                ' Any positive sum blocks the complement; for example, one unpaid credit note with
                ' ImportePagado 150 gives 150 > 0 and the process stops here.
                NotasCreditoSaldo = 0
                ' The ImportePagado of every row with TipoRelacion 2 and EstaPagada 0 is added
                ' to NotasCreditoSaldo.
                dr = DtDocRelacionados.Select(String.Format("TipoRelacion={0} and EstaPagada={1} ", 2, 0))
                For Each row As DataRow In dr
                    NotasCreditoSaldo += row("ImportePagado")
                Next

                If NotasCreditoSaldo > 0 Then
                    'si la suma del saldo de las notas de credito quiere saldar todas o alguna de las facturas no continuar.
                    'es decir, estas notas de credito deben ser aplicadas primero a su respectiva factura antes de seguir con el complemento
                    MessageBox.Show("Las notas de crédito con saldo deben estar aplicadas a la factura antes de realizar pagos a la misma", "Facturak", MessageBoxButtons.OK)
                    Exit Sub
                End If


                SerieBAL1 = New CLS_SerieBAL()
                OperacionBAL = New CLS_OperacionBAL()
                ComprobanteBAL1 = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL()

                ' Two guards apply: DtComplementos needs rows, meaning a payment was chosen, and
                ' DtDocRelacionados needs rows, meaning the grid was saved. Each failure shows its
                ' own warning in the Else branches below.
                If DtComplementos.Rows.Count > 0 Then

                    If DtDocRelacionados.Rows.Count > 0 Then
                        If SplashScreenManager1.IsSplashFormVisible = False Then
                            SplashScreenManager1.ShowWaitForm()
                        End If

                        'Temporal, maneja la informacion extra del pdf y key del pdf
                        If PagoInfoExtra(0).ToString.Contains("-|-") = False Then
                            PagoInfoExtra(0) = "-|-"
                        End If
                        ' The first "-|-"-separated piece of PagoInfoExtra(0) fills
                        ' ResidenciaFiscal and the second fills NumRegIdTrib. Each is used only
                        ' when the operation's own value is empty.
                        Dim PDFKeys = PagoInfoExtra(0).Split({"-|-"}, StringSplitOptions.None)

                        ' OperacionList is rebuilt only when it has no entries. For each document
                        ' of each payment, the comprobante is looked up by UUID and the series by
                        ' doc.Serie, then the operation is looked up from both; lookups that
                        ' return Nothing are skipped.
                        If OperacionList Is Nothing OrElse OperacionList.Count <= 0 Then
                            For Each pagosinfo In ProcPagos
                                For Each doc In pagosinfo.Documentos
                                    OperacionInfo = New CLS_OperacionInfo()
                                    SerieInfo1 = New CLS_SerieInfo()
                                    ComprobanteInfo1 = New CLS_ComprobanteInfo()
                                    ComprobanteInfo1 = ComprobanteBAL1.GetComprobanteByUUID(doc.IdDocumento)
                                    SerieInfo1 = SerieBAL1.GetSeriesBySerie(doc.Serie)
                                    OperacionInfo = OperacionBAL.GetOperacion(SerieInfo1, ComprobanteInfo1.OperationId)
                                    If OperacionInfo IsNot Nothing Then
                                        OperacionList.Add(OperacionInfo)
                                    End If
                                Next
                            Next

                        End If

                        'El receptor se actualiza en el grid
                        OperacionList(0).Receptor.Rfc = CType(LUEReceptor.EditValue, String)
                        OperacionList(0).Receptor.RazonSocial = CType(lkpRazonSocial.EditValue, String)
                        ' The client id is taken from the first operation before the payment
                        ' operation is created, so it can be copied onto OperacionPago afterwards.
                        nClienteID = OperacionList(0).IDCliente
                        OperacionList(0).Receptor.NombreComercial = CType(LKPReceptor.EditValue, String)
                        OperacionList(0).Receptor.DomicilioFical.CodigoPostal = CType(TEDomicilio.EditValue, String)
                        OperacionList(0).Receptor.RegimenFiscalReceptor = CType(txtRegimenFiscalReceptor.EditValue, String)

                        'PAIS EXTRANGERO
                        If String.IsNullOrEmpty(OperacionList(0).ResidenciaFiscal) Then
                            OperacionList(0).ResidenciaFiscal = If(PDFKeys(0) IsNot Nothing, PDFKeys(0), String.Empty)
                        End If
                        If String.IsNullOrEmpty(OperacionList(0).NumRegIdTrib) Then
                            ' The Length check covers a split that yields a single piece;
                            ' NumRegIdTrib then becomes empty.
                            OperacionList(0).NumRegIdTrib = If(PDFKeys.Length > 1, PDFKeys(1), String.Empty)
                        End If

                        'El emisor
                        suc = New CLS_SurcursalInfo
                        'si hubiera sucursal seleccionada de powerfinder entonces hay que validar si hay que asignarsela o no
                        If Not PF_SucursalInfo Is Nothing Then
                            ' The cached branch is reloaded only when its id differs from
                            ' SucursalIDAux. If the reload finds nothing, the previously cached
                            ' branch is kept.
                            If Not SucursalIDAux.Trim = PF_SucursalInfo.Id.ToString.Trim Then
                                'no tienen el mismo ID, obtener la nuevamente
                                suc = PG_SurcursalBAL.GetSucursal(SucursalIDAux)
                                'si se obtuvo se asigna, sino se mantiene el anterior
                                If Not IsNothing(suc) Then
                                    PF_SucursalInfo = suc
                                End If
                            End If

                            ' The issuing postal code is overwritten only when a branch is cached;
                            ' otherwise the first operation keeps its own ExpedidoEn value.
                            OperacionList(0).ExpedidoEn.CodigoPostal = PF_SucursalInfo.CodigoPostal

                        End If

                        ' The payment operation is derived from OperacionList(0), so the receptor,
                        ' residence and branch edits above must happen before this call.
                        OperacionPago = Bal_REP.CreateOperacionPago(OperacionList(0), String.Empty, String.Empty)

                        ' A client id of zero or less leaves whatever IDCliente
                        ' CreateOperacionPago produced.
                        If nClienteID > 0 Then
                            OperacionPago.IDCliente = nClienteID
                        End If

                        SplashScreenManager1.SetWaitFormDescription("Guardando información")

                        Dim CFDPago As CLS_ComprobanteInfo

                        ' The configured CFD version picks the converter that turns ProcPagos into
                        ' the complement: ConvertPagotoCFDPago for 3.3 and ConvertPagotoCFDPago40
                        ' for 4.0. Both results go through the same CFD creation call.
                        If gGeneralConfig.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.cfd33 Then
                            CFDPago = Bal_REP.CreateCfdWithLorvavexLibrary2(OperacionPago, Bal_REP.ConvertPagotoCFDPago(ProcPagos), Nothing, Nothing)
                        End If


                        If gGeneralConfig.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.cfd40 Then
                            CFDPago = Bal_REP.CreateCfdWithLorvavexLibrary2(OperacionPago, Bal_REP.ConvertPagotoCFDPago40(ProcPagos), Nothing, Nothing)
                        End If
                        Dim opbal As New CLS_OperacionBAL
                        ' The operation takes the stamped CFD's operation Id and BookId before
                        ' Save, so the saved record and ProcPagos(0).OperacionId refer to the
                        ' CFD's operation.
                        OperacionPago.Id = CFDPago.OperationId
                        OperacionPago.BookId = CFDPago.OperationBookId
                        opbal.Save(OperacionPago)
                        SplashScreenManager1.SetWaitFormDescription("Finalizando")

                        ' Only the first payment gets OperacionId before Bal_REP.Save; the
                        ' UpdatePagoGen loop below then links every payment to the CFD and the
                        ' operation.
                        ProcPagos(0).OperacionId = OperacionPago.Id
                        Bal_REP.Save(ProcPagos)

                        'twister 48
                        'Generamos la poliza
                        If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then
                            SplashScreenManager1.SetWaitFormDescription("Generando póliza")
                            'si no tiene proceso de contabilizacion del sistema de cuentas por cobrar
                            'es es un pago donde se puede generar una póliza de pago
                            OperacionPago.cxcFolioPoliza = Bal_REP.GenerarPolizaPagoMulti(ProcPagos, False, nClienteID, Nothing, CFDPago.FechaTimbrado)
                        End If
                        ' Runs whether or not a policy was generated; when accounting is handled
                        ' by a CxC process, cxcFolioPoliza keeps the value OperacionPago already
                        ' had.
                        opbal.UpdateFolioPolizaCXC(OperacionPago, False)

                        'Actualizar el complemento de pagos con el ID de la operacion
                        If Not CFDPago Is Nothing Then
                            ' Each payment is updated with the CFD id, its book id and the new
                            ' operation id.
                            For Each pago As CLS_Pago In ProcPagos
                                Bal_REP.UpdatePagoGen(pago.Id, CFDPago.Id, CFDPago.ComprobanteBookId, OperacionPago.Id)
                            Next
                        End If

                        Dim opCreationMessage As String
                        ' With FolioSerie "A" and FolioNumber 15, the text becomes "Folio A-15"
                        ' and is appended to the success message.
                        opCreationMessage = IIf(Not OperacionPago Is Nothing,
                              String.Format("Folio {0}-{1}",
                                            OperacionPago.FolioSerie,
                                            OperacionPago.FolioNumber), String.Empty)

                        MessageBox.Show(String.Format("Se ha creado exitosamente una poliza de pago en el modulo de cuentas por cobrar. Folio {0} y una operación. {1}", OperacionPago.cxcFolioPoliza, opCreationMessage), "Recepcion de pagos", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        If SplashScreenManager1.IsSplashFormVisible = True Then
                            SplashScreenManager1.CloseWaitForm()
                        End If

                        Cursor = Cursors.Default
                        bEnableEvents = True

                        ' Closing the form ends the flow; Finally still runs afterwards, and its
                        ' visibility check keeps it from closing the wait form a second time.
                        Me.Close()

                    Else
                        MessageBox.Show("Para poder generar la recepcion de pago primero hay guardar el grid", "Recepcion de pago", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                Else
                    MessageBox.Show("Para poder generar la recepcion de pago primero hay que seleccionar un pago de la lista", "Recepcion de pago", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

            Catch ex As Exception
                ' Any failure in a lookup, in stamping or in saving lands here; anything already
                ' saved before the failure stays saved.
                MessageBox.Show(ex.Message)
            Finally
                If SplashScreenManager1.IsSplashFormVisible = True Then
                    SplashScreenManager1.CloseWaitForm()
                End If

                Cursor = Cursors.Default
                bEnableEvents = True
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Forwards to LUEReceptor_EditValueChanged with the same sender. Any exception is reported as
    ''' a missing razón social, with the full exception text inside the parentheses.
    ''' </summary>
    Private Sub LKPReceptor_EditValueChanged(sender As System.Object, e As System.EventArgs)

        Try
            LUEReceptor_EditValueChanged(sender)

        Catch ex As Exception
            MessageBox.Show(String.Format("No se encontro Razón Social ({0}).", ex), "Recepcion de pagos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Same forwarding and error message as the EditValueChanged handler, triggered here by a
    ''' button press on the editor.
    ''' </summary>
    Private Sub LKPReceptor_EditValueChanging(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        Try
            LUEReceptor_EditValueChanged(sender)

        Catch ex As Exception
            MessageBox.Show(String.Format("No se encontro Razón Social ({0}).", ex), "Recepcion de pagos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Drawing a band sets the program message to "Facturar"; drawing the footer clears it again.
    ''' </summary>
    Private Sub DXGLC_FacturarGrid_CustomDrawBand(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetProgramMessage("Facturar")
    End Sub

    Private Sub DXGLC_FacturarGrid_CustomDrawFooter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetProgramMessage(String.Empty)
    End Sub

    ''' <summary>
    ''' Builds one operation per checked grid row, in selection order. Each row's comprobante is
    ''' loaded by ComprobanteID and BookIdComprobante, and its operation is then fetched by series
    ''' and the comprobante's operation book and id. No checked rows gives an empty list.
    ''' </summary>
    Private Function ObtenerOperaciones() As List(Of CLS_OperacionInfo)
        Dim i As Integer
        'Variables
        Dim pComprobante As CLS_ComprobanteInfo
        Dim pLOperaciones As List(Of CLS_OperacionInfo)
        Dim SerieBAL As New CLS_SerieBAL
        Dim CompBAL As New CLS_ComprobanteBAL
        Dim OperBAL As New CLS_OperacionBAL
        Dim pSerie As CLS_SerieInfo

        pLOperaciones = New List(Of CLS_OperacionInfo)

        For i = 0 To Me.gridCheckMarksSelection1.SelectedCount - 1
            ' A zero balance is allowed but any negative one, such as -0.01, clears the list and
            ' throws, so the caller gets an exception instead of a partial list.
            If CDbl(TryCast(Me.gridCheckMarksSelection1.GetSelectedRow(i), DataRowView)("SaldoDoctos")) < 0 Then
                pLOperaciones.Clear()
                Throw New Exception("No puede haber ningun documento con saldo negativo")
            Else
                Dim ComprobanteID As Integer = TryCast(Me.gridCheckMarksSelection1.GetSelectedRow(i), DataRowView)("ComprobanteID")
                Dim BookComprobante As Integer = TryCast(Me.gridCheckMarksSelection1.GetSelectedRow(i), DataRowView)("BookIdComprobante")
                Dim ComprobanteSerie As String = TryCast(Me.gridCheckMarksSelection1.GetSelectedRow(i), DataRowView)("Serie").ToString

                pSerie = New CLS_SerieInfo
                pComprobante = New CLS_ComprobanteInfo
                pSerie = SerieBAL.GetSeriesBySerie(ComprobanteSerie)
                pComprobante.Id = ComprobanteID
                pComprobante.ComprobanteBookId = BookComprobante
                pComprobante = CompBAL.GetComprobante(pComprobante)

                pLOperaciones.Add(OperBAL.GetOperacionByComprobante(pSerie, pComprobante.OperationBookId, pComprobante.OperationId))
            End If
        Next

        Return pLOperaciones

    End Function

    ''' <summary>
    ''' Returns the database name of the matching project for "sinftools_gfast", or a built SQL
    ''' connection string for "guardata_gfast". Any other name, no projects, or an exception gives
    ''' Nothing.
    ''' </summary>
    Public Function FindProjectSinfGuardata(ByVal Proyecto As String) As String

        Dim retval As String = Nothing
        Try

            Dim health As CLS_Project = New CLS_Project
            Dim proyectos As List(Of CLS_ProjectInfo) = health.DeserializeProjects

            If proyectos IsNot Nothing Then
                If proyectos.Count > 0 Then
                    Select Case Proyecto
                        Case "sinftools_gfast"
                            For Each proyecto_ As CLS_ProjectInfo In proyectos
                                ' A configured project id of zero falls back to the global
                                ' ProjectCode. The loop does not stop at a match, so the last
                                ' matching project wins.
                                If gGeneralConfig.IdSINFProject = 0 Then
                                    If proyecto_.Id = PROCNASA.[GLOBAL].CONFIG.ProjectCode Then
                                        retval = proyecto_.EbookDatabase
                                    End If
                                Else
                                    If proyecto_.Id = gGeneralConfig.IdSINFProject Then
                                        retval = proyecto_.EbookDatabase
                                    End If
                                End If
                            Next
                        Case "guardata_gfast"
                            For Each proyecto_ As CLS_ProjectInfo In proyectos
                                ' Same id rule as above, applied to the Guardata project id from
                                ' the general config.
                                If gGeneralConfig.IdGuardataProject = 0 Then
                                    If proyecto_.Id = PROCNASA.[GLOBAL].CONFIG.ProjectCode Then
                                        retval = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(proyecto_.EbookServer, proyecto_.EbookUser, proyecto_.EbookPassword, proyecto_.EbookDatabase)
                                    End If
                                Else
                                    If proyecto_.Id = gGeneralConfig.IdGuardataProject Then
                                        retval = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(proyecto_.EbookServer, proyecto_.EbookUser, proyecto_.EbookPassword, proyecto_.EbookDatabase)
                                    End If
                                End If
                            Next
                    End Select
                End If

            End If

        Catch
        End Try

        ' Exceptions are swallowed by the empty Catch, so a failure while reading projects shows
        ' up only as a Nothing result.
        Return retval

    End Function

    ''' <summary>
    ''' Returns True for a Nothing or empty payment list. Otherwise each selected grid UUID is
    ''' compared with every document of every payment.
    ''' </summary>
    Private Function HayNotasDeCreditoSinAplicar(ByVal _PagosList As List(Of LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_Pago)) As Boolean
        'Validar que no se puedan hacer complementos de pago si la suma de todas las
        'notas de credito asociadas sumadas aseanse mayores o iguales al total del complemente de pago, esto quiere decir
        'que las notas de credito revienten la fact8ura, por lo tanto se debe de validar que esta se aplique a la factura
        ' directamente y no a comp de pago, sino mas bien a la factura sobrante.

        Dim DoctoRelacionado As CLS_DoctoRelacionado
        Dim numrow As Integer
        Dim flagNoEsta As Boolean
        Dim uuidtxt As String = String.Empty

        If Not _PagosList Is Nothing Then
            If _PagosList.Count > 0 Then
                For Each pago As CLS_Pago In _PagosList
                    'aqui hay que revisar si tiene docoterelacionados o no
                    'si no tiene dotores relacionados no tendria sentido pagar documentos 

                    If Not gridCheckMarksSelection1 Is Nothing Then
                        ' With no rows selected, nothing is compared and flagNoEsta keeps its
                        ' default False, which is then returned.
                        If gridCheckMarksSelection1.SelectedCount >= 1 Then
                            For numrow = 0 To gridCheckMarksSelection1.SelectedCount - 1
                                uuidtxt = CType(gridCheckMarksSelection1.GetSelectedRow(numrow), DataRowView).Row("UUID").ToString

                                'obtener las notas de credito
                                For Each DoctoRelacionado In pago.Documentos
                                    If uuidtxt = DoctoRelacionado.IdDocumento Then

                                        ' A matching document with a remaining balance of zero or
                                        ' less returns False at once. For example, UUID X with
                                        ' ImpSaldoInsoluto 0 gives False, while 100 sets the flag
                                        ' and scanning goes on.
                                        If DoctoRelacionado.ImpSaldoInsoluto > 0 Then
                                            flagNoEsta = True
                                        Else
                                            Return False
                                        End If

                                    Else
                                        ' A document that does not match also sets the flag, so
                                        ' one comparison that neither matches nor returns early is
                                        ' enough for a True result.
                                        flagNoEsta = True
                                    End If

                                Next

                            Next

                        End If

                    End If

                Next
            Else
                Return True
            End If


        Else
            Return True
        End If

        Return flagNoEsta

    End Function

    ''' <summary>
    ''' Changes the operations in place. Each one's TotalImporte is reduced by the paid amount of
    ''' every matching document in payments from c_Counter - 1 onward. For MXN operations, ImpPagado
    ''' is multiplied by Paridad first.
    ''' </summary>
    Public Function ActualizaOperacionList(OperList As List(Of CLS_OperacionInfo), PagList As List(Of CLS_Pago)) As List(Of CLS_OperacionInfo)
        Dim OperListAux As New List(Of CLS_OperacionInfo)
        Dim cont, numpago As Integer

        If Not c_PokeInData Then
            c_Counter = gvPagos.RowCount
        End If

        For cont = 0 To OperList.Count - 1
            'Obtiene los totales pagados de la lista de CLS_Pago
            'Usando la lista del CLS_Pago (PagList), revisar el Pago (CLS_Pago)
            'para cada pago, revisar los documentos relacionados. Si el ID de algun 
            'documento relacionado es igual al UUID de OperList Acumular el total del 
            'documento relacionado sobre total importe de la operacion.
            For numpago = c_Counter - 1 To PagList.Count - 1
                For Each doc As CLS_DoctoRelacionado In PagList(numpago).Documentos
                    If OperList(cont).UUID = doc.IdDocumento Then
                        ' Example: an MXN operation with TotalImporte 1000, Paridad 1 and
                        ' ImpPagado 1000 drops to 0 and is collected below as fully paid.
                        OperList(cont).TotalImporte = OperList(cont).TotalImporte - If(OperList(cont).Moneda = "MXN", doc.ImpPagado * OperList(cont).Paridad, doc.ImpPagado)
                        ' The remainder is rounded to two decimals as text before comparing, so
                        ' 0.004 formats as "0.00" and already counts as paid.
                        If Format$(OperList(cont).TotalImporte, "0.00") <= 0 Then OperListAux.Add(OperList(cont))

                    End If

                Next

            Next

        Next
        ' Fully paid operations are appended to OperacionReturnedList and removed from OperList,
        ' which is the same list object the caller passed in and is returned.
        For cont = 0 To OperListAux.Count - 1 'para remover de OperList

            OperacionReturnedList.Add(OperListAux(cont))
            OperList.Remove(OperListAux(cont)) 'los que ya se pagaron completamente se remueven de OperList

        Next
        Return OperList

    End Function

    ''' <summary>
    ''' Inside this function, ProcPagos names the parameter, a list of operations. It returns True
    ''' at the first TotalImporte above zero and False for an empty list or when every total is zero
    ''' or below.
    ''' </summary>
    Private Function CuentaCero(ProcPagos As List(Of CLS_OperacionInfo)) As Boolean
        For Each pago In ProcPagos

            If pago.TotalImporte > 0 Then

                Return True

            End If
        Next
        Return False
    End Function
End Class
