' Loads one billing document into this form the first time it is activated. The Activated handler
' reads the operation from OperationInfo, applies the general billing configuration and its tax
' percentages, and fills the header fields from the document's header table. It also binds the
' detail grid and the payment and usage catalogs, then unlocks detail editing only when
' EditarDetalle is 1. bStart makes the load run once, and bEnableEvents stays False while controls
' are filled so other handlers keep quiet. Recalcula runs last, once everything is filled, and the
' Exit button only closes the form.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.PROCNASA

Partial Public Class xFEC500211
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

#Region " Propiedades "
    ''' <summary>
    ''' Must be assigned before the form is shown. The load reads BookId, Id, NumCtaPago,
    ''' FolioSerie, FechaFactura and CondicionesPago from it, and if it is Nothing the first access
    ''' throws inside the Try, so the error goes to the message box.
    ''' </summary>
    Public Property OperationInfo() As CLS_OperacionInfo
        Get
            Return _operationInfo
        End Get
        Set(ByVal Value As CLS_OperacionInfo)
            _operationInfo = Value
        End Set
    End Property
    Private _Origen As String
    ''' <summary>
    ''' The only value the load checks is "ESTACIONAMIENTO". It turns detail editing on when the
    ''' configuration's EditarDetalle is 0.
    ''' </summary>
    Public Property Origen() As String
        Get
            Return _Origen
        End Get
        Set(ByVal Value As String)
            _Origen = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Fires on every activation, but bStart is cleared before any work is done, so the body runs
    ''' only once. A load that fails is not retried when the form is activated again.
    ''' </summary>
    Private Sub xFEC500012_Activated1(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles Me.Activated

        If Me.bStart Then
            ' Vuelve a asignar la variable de inicio a falso
            Me.bStart = False
            ' Handle Activate only once.
            If Me.bEnableEvents Then
                ' Disable handlers.
                Me.bEnableEvents = False
                With Me
                    ' Cambia el cursor
                    .Cursor = Cursors.WaitCursor
                    .Text = My.Resources.AssemblyName
                    ' Identifies this form on the shared status bar.
                    .StatusMinetraXtraStatusBar.FormName = "xFEC50__0211"

                    Dim oClienteBAL As New CLS_ClienteBAL
                    ' Replaced by the RFC lookup below; only a non-Nothing result from that lookup
                    ' is used.
                    Dim m_ClienteInfo As New CLS_ClienteInfo

                    Try


                        ' The book id selects the book definition, and GetBook returns the info
                        ' the document object is built from.
                        Dim IdBook As Integer

                        ' BookId
                        IdBook = OperationInfo.BookId
                        ' Entities
                        Dim oBook As New eBOOK.BusinessLayer.CLS_Book
                        ' Load Book Info
                        Dim oBookInfo As eBOOK.EntityObjects.CLS_BookInfo = oBook.GetBook(IdBook)


                        ' Cargar configuracion general de facturacion capturada por el usuario de prefacturas 
                        GeneralConfig = GeneralConfigBAL.LoadGeneralConfiguracion()
                        ' If no configuration is returned, the tax percentages keep their earlier
                        ' values and the buttons keep their designer state.
                        If Not GeneralConfig Is Nothing Then
                            ' Import process 2 turns on the add/remove detail buttons and turns
                            ' off the global button; process 3 below does the reverse.
                            If GeneralConfig.ImportProcessPrefacturas = 2 Then 'GalbedexOnQ
                                ' carga los porcentaje de Impuesto general
                                Dim lGalbedexOnQ As New CLS_GalbedexOnQBAL
                                ' Both import modes call the same LoadGeneralConfiguracion, but
                                ' this mode keeps the result in HamptomOnQConfigInfo, which the
                                ' EditarDetalle rules further down read.
                                HamptomOnQConfigInfo = lGalbedexOnQ.LoadGeneralConfiguracion
                                configInfo_pctjeIVA = HamptomOnQConfigInfo.IVA
                                configInfo_pctjeISH = HamptomOnQConfigInfo.ISH
                                SimpleButton1.Enabled = True
                                SimpleButton2.Enabled = True
                                SimpleButtonGlobal.Enabled = False

                            End If
                            If GeneralConfig.ImportProcessPrefacturas = 3 Then 'QR-Micros
                                ' carga los porcentaje de Impuesto general
                                Dim lGalbedexOnQ As New CLS_GalbedexOnQBAL
                                ' Kept in a separate field from mode 2, and only its IVA and ISH
                                ' are copied into the percentages.
                                QR_Micros_ConfigInfo = lGalbedexOnQ.LoadGeneralConfiguracion
                                configInfo_pctjeIVA = QR_Micros_ConfigInfo.IVA
                                configInfo_pctjeISH = QR_Micros_ConfigInfo.ISH
                                SimpleButton1.Enabled = False
                                SimpleButton2.Enabled = False
                                SimpleButtonGlobal.Enabled = True

                            End If
                        End If
                        ' The document is built from the book definition and then pointed at the
                        ' operation's Id, before any header or detail table is read.
                        bookDocument = New eBOOK.BusinessLayer.CLS_Book_Document(oBookInfo)
                        bookDocument.SetNumDocto(OperationInfo.Id)
                        ' Carga porcentajes de Impuestos seleccionados  por el administrador
                        LayoutControlItemIVA.Text = String.Format("I.V.A. {0}%", configInfo_pctjeIVA)
                        LayoutControlItemISH.Text = String.Format("I.S.H. {0}%", configInfo_pctjeISH)
                        NumCtaPagoTextEdit.Text = OperationInfo.NumCtaPago
                        TextEditSerie.Text = OperationInfo.FolioSerie
                        TextEditFecha.Text = OperationInfo.FechaFactura
                        ' Every header field reads row 0 of dtEnc. An empty header table throws
                        ' here, and the catch reports it with the form left partly filled.
                        TextEditRFC.Text = bookDocument.dtEnc.Rows(0).Item("RFC").ToString
                        TextEditNombreComercial.Text = bookDocument.dtEnc.Rows(0).Item("NombreComercial").ToString
                        TextEditRazonSocial.Text = bookDocument.dtEnc.Rows(0).Item("RazonSocial").ToString

                        m_ClienteInfo = oClienteBAL.GetClienteByRfc(bookDocument.dtEnc.Rows(0).Item("RFC").ToString)
                        ' The generic RFC XAXX010101000 gets regimen 616 by default. A client
                        ' found by RFC overrides it, because the check below runs after this one.
                        If bookDocument.dtEnc.Rows(0).Item("RFC").ToString = "XAXX010101000" Then
                            TextEditRegimenFiscal.Text = "616"
                        End If
                        If Not m_ClienteInfo Is Nothing Then
                            TextEditRegimenFiscal.Text = m_ClienteInfo.RegimenFiscalReceptor
                        End If

                        TextEditCalle.Text = bookDocument.dtEnc.Rows(0).Item("Calle").ToString
                        TextEditColonia.Text = bookDocument.dtEnc.Rows(0).Item("Colonia").ToString
                        TextEditNumExterior.Text = bookDocument.dtEnc.Rows(0).Item("NoExterior").ToString
                        TextEditNumInterior.Text = bookDocument.dtEnc.Rows(0).Item("NoInterior").ToString
                        TextEditMunicipio.Text = bookDocument.dtEnc.Rows(0).Item("Municipio").ToString
                        TextEditEstado.Text = bookDocument.dtEnc.Rows(0).Item("Estado").ToString
                        TextEditPais.Text = bookDocument.dtEnc.Rows(0).Item("Pais").ToString
                        TextEditCP.Text = bookDocument.dtEnc.Rows(0).Item("CodigoPostal").ToString
                        TextEditObservaciones.Text = bookDocument.dtEnc.Rows(0).Item("Observaciones").ToString
                        TextEditHuesped.Text = bookDocument.dtEnc.Rows(0).Item("Observaciones2").ToString
                        TextEditHabitc.Text = bookDocument.dtEnc.Rows(0).Item("Observaciones3").ToString
                        ' The stay dates come from text fields split on "/". The parts are passed
                        ' to comprobarFechaInicial and comprobarFechaFinal, which return the
                        ' values for the date editors.
                        DateEditFhaEntrada.EditValue = comprobarFechaInicial(Split(bookDocument.dtEnc.Rows(0).Item("Observaciones4").ToString.Trim, "/"))
                        DateEditFhaSalida.EditValue = comprobarFechaFinal(Split(bookDocument.dtEnc.Rows(0).Item("Observaciones5").ToString.Trim, "/"))
                        ' Any year before 2000 is treated as no date and replaced by the current
                        ' date and time. CType throws if the editor value cannot convert to Date.
                        If CType(DateEditFhaEntrada.EditValue, Date).Year < 2000 Then
                            DateEditFhaEntrada.EditValue = Now
                        End If
                        If CType(DateEditFhaSalida.EditValue, Date).Year < 2000 Then
                            DateEditFhaSalida.EditValue = Now
                        End If

                        ' Numeric header columns are assigned to Text through implicit conversion.
                        TextEditSubTotal.Text = bookDocument.dtEnc.Rows(0).Item("TOT_Importe")
                        TextEditIVA.Text = bookDocument.dtEnc.Rows(0).Item("IVACalculado")
                        TextEditISH.Text = bookDocument.dtEnc.Rows(0).Item("ISHimporte")
                        TextEditTotal.Text = bookDocument.dtEnc.Rows(0).Item("TotalAPagar")
                        TextEditeMail.Text = IIf(Not IsDBNull(bookDocument.dtEnc.Rows(0).Item("Email")), bookDocument.dtEnc.Rows(0).Item("Email"), String.Empty)
                        TextEditPropina.Text = bookDocument.dtEnc.Rows(0).Item("ExtraNumerico1")
                        TextEditCondicionesPago.Text = OperationInfo.CondicionesPago
                        TextEditOtrosCargos.Text = bookDocument.dtEnc.Rows(0).Item("ExtraNumerico3")
                        TextEditGranTotal.Text = Convert.ToDouble(TextEditPropina.Text) + Convert.ToDouble(bookDocument.dtEnc.Rows(0).Item("TotalAPagar"))
                        ' The general discount is kept in a field for later use; it is not shown
                        ' on this form.
                        descuentogral = bookDocument.dtEnc.Rows(0).Item("Descuento")
                        ' ElementAtOrDefault(0) reads the same first header row as Rows(0).
                        BarStaticItemReferencia.Caption = String.Format("Referencia: {0}", bookDocument.dtEnc.AsEnumerable.ElementAtOrDefault(0).Item("NoDeOrden"))
                        ' A null client key becomes an empty string.
                        ClaveCliente = IIf(IsDBNull(bookDocument.dtEnc.Rows(0).Item("Clavecliente")), "", bookDocument.dtEnc.Rows(0).Item("Clavecliente"))
                        ' hey! denme un grid
                        GridControlDetalles.DataSource = bookDocument.dtDet

                        ' The client catalog comes from m_ClienteBAL, a different instance from
                        ' the oClienteBAL used for the RFC lookup.
                        dtClientes = m_ClienteBAL.GetCatalogoDeClientes


                        ' Carga catalgo para metodo de pago
                        Dim oBookInfoMetodoDePago As eBOOK.EntityObjects.CLS_BookInfo = oBook.GetBook("CFDIMetodoPago")
                        ' Each catalog table name comes from a book definition's HeaderTableName.
                        ' It is put into the SELECT, and the lookup receives the Clave and
                        ' Descripcion columns.
                        Dim ctrMetodosPago As String = oBookInfoMetodoDePago.HeaderTableName
                        TextEditMetodoDePago.Properties.DataSource = DataAccess.SqlHelper.ExecuteDatatable(String.Format("Select Clave, Descripcion From {0}", ctrMetodosPago), PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

                        ' Carga catalgo para la forma de pago
                        Dim oBookInfoCFDIFormaPago As eBOOK.EntityObjects.CLS_BookInfo = oBook.GetBook("CFDIFormaPago")
                        Dim ctrFormasPago As String = oBookInfoCFDIFormaPago.HeaderTableName
                        TextEditFormaDePago.Properties.DataSource = DataAccess.SqlHelper.ExecuteDatatable(String.Format("Select Clave, Descripcion From {0}", ctrFormasPago), PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                        ' Carga los campos existentes de la tabla BOO_Documentos
                        TextEditMetodoDePago.Text = bookDocument.dtEnc.Rows(0).Item("MetodoDePago").ToString
                        ' Payment method and form are set as text after their lookups are bound,
                        ' so the stored keys can match catalog rows.
                        TextEditFormaDePago.Text = bookDocument.dtEnc.Rows(0).Item("FormaDePago").ToString
                        TextEditExportacion.Text = bookDocument.dtEnc.Rows(0).Item("ExportacionSAT").ToString
                        ' An empty export code defaults to "01", which replaces the assignment
                        ' just above.
                        If String.IsNullOrEmpty(bookDocument.dtEnc.Rows(0).Item("ExportacionSAT").ToString) Then
                            TextEditExportacion.Text = "01"
                        Else
                            TextEditExportacion.Text = bookDocument.dtEnc.Rows(0).Item("ExportacionSAT").ToString
                        End If

                        ' Carga catalgo para Uso CFDI
                        Dim oBookInfoUsoCFDI As eBOOK.EntityObjects.CLS_BookInfo = oBook.GetBook("CFDIUsoCfdi")
                        Dim ctrUsoCFDI As String = oBookInfoUsoCFDI.HeaderTableName
                        UsoCFDILookUpEdit.Properties.DataSource = DataAccess.SqlHelper.ExecuteDatatable(String.Format("Select Clave, Descripcion From {0}", ctrUsoCFDI), PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                        ' A null use code defaults to "G03".
                        UsoCFDILookUpEdit.Text = IIf(IsDBNull(bookDocument.dtEnc.Rows(0).Item("UsoCFDI")), "G03", bookDocument.dtEnc.Rows(0).Item("UsoCFDI"))

                        'Se agrego asignacion de valores
                        If String.IsNullOrEmpty(bookDocument.dtEnc.Rows(0).Item("MesesSAT").ToString) Then
                            ' With no stored month the current month is used and padded to two
                            ' digits, for example 3 becomes "03".
                            TextEditMES.Text = Date.Now.Month.ToString
                            If TextEditMES.Text.Length = 1 Then
                                TextEditMES.Text = "0" + TextEditMES.Text
                            End If
                        Else
                            TextEditMES.Text = bookDocument.dtEnc.Rows(0).Item("MesesSAT").ToString
                        End If


                        If String.IsNullOrEmpty(bookDocument.dtEnc.Rows(0).Item("AnioSAT").ToString) Then
                            ' With no stored year the current four-digit year is used.
                            TextEditANIO.Text = Date.Now.Year.ToString
                        Else
                            TextEditANIO.Text = bookDocument.dtEnc.Rows(0).Item("AnioSAT").ToString
                        End If

                        TextEditPeriodicidad.Text = bookDocument.dtEnc.Rows(0).Item("PeriodicidadSAT").ToString

                        'Fin de asignacion de valores


                        If HamptomOnQConfigInfo.EditarDetalle = 0 Then
                            ' This changes the in-memory configuration. EditarDetalle goes from 0
                            ' to 1 when Origen is "ESTACIONAMIENTO" and stays 0 otherwise.
                            HamptomOnQConfigInfo.EditarDetalle = IIf(Origen = "ESTACIONAMIENTO", 1, 0)
                        End If

                        ' Each detail column is editable only when EditarDetalle is exactly 1; any
                        ' other value locks it.
                        GridColumnFecha.OptionsColumn.AllowEdit = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        GridColumnDescripcion.OptionsColumn.AllowEdit = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        GridColumnCantidad.OptionsColumn.AllowEdit = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        GridColumnValorUnitario.OptionsColumn.AllowEdit = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        GridColumnMedida.OptionsColumn.AllowEdit = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        GridColumnImporte.OptionsColumn.AllowEdit = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        GridColumnGeneraISH.OptionsColumn.AllowEdit = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        GridColumnClaveProducto.OptionsColumn.AllowEdit = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        GridColumnClaveUnidad.OptionsColumn.AllowEdit = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        GridColumnObjetoImpuesto.OptionsColumn.AllowEdit = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        ' bloquear botones para agregar o eliminar registros de la tabla de conceptos
                        SimpleButton2.Enabled = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        ' Runs after the import-mode settings, so these button states replace the
                        ' ones set for process 2 or 3.
                        SimpleButton1.Enabled = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        ' The guest, room and stay-date fields follow the same lock as the grid.
                        TextEditHabitc.Enabled = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        TextEditHuesped.Enabled = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        DateEditFhaEntrada.Enabled = (HamptomOnQConfigInfo.EditarDetalle = 1)
                        DateEditFhaSalida.Enabled = (HamptomOnQConfigInfo.EditarDetalle = 1)

                        ' Runs only after the header, grid and tax percentages are in place, as
                        ' the last step of the load.
                        Recalcula()

                    Catch ex As Exception
                        ' Any failure in the load ends up here. Controls filled before the failure
                        ' keep their values.
                        MessageBox.Show(String.Format("xFEC500012_Activated: {0}", ex.Message))
                    Finally
                        ' Runs on both success and failure: it clears the program message, turns
                        ' events back on and restores the cursor.
                        SetProgramMessage("")
                        ' Enable handlers.
                        Me.bEnableEvents = True
                        Me.Cursor = Cursors.Default
                    End Try
                End With
            End If

        End If

    End Sub

#Region "Procesar"

    Private Sub ExitBarLargeButtonItem_ItemClick(ByVal sender As System.Object, _
                                                 ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
                                             Handles ExitBarLargeButtonItem.ItemClick
        ' Closes the form without any other step.
        Me.Close()
    End Sub

#End Region

End Class
