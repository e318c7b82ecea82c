' Saves the invoice form and runs its catalog lookups. grabaValores copies the on-screen customer,
' address, note, tax and total fields into the first header row of bookDocument and saves it. When
' configured, it then pushes the same receptor data into matching operations in two other
' databases. Lookup helpers load a catalog from the system connection, show it in the shared help
' dialog, and write the chosen key back into a text box. getHelp_Clients also fills the address,
' tax defaults and detail-grid codes. Recalcula rebuilds the totals that grabaValores later stores
' as text.
Imports LORVAVEX.PROCNASA
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports System.ServiceModel

Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.PROCNASA.CustomException
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Presentation.WinForms
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer


Partial Public Class xFEC500211
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

#Region " Metodos Agregador"

    ''' <summary>
    ''' Writes the form to storage in three stages: it updates the customer master record, then the
    ''' invoice header row, then, optionally, the operations in two companion databases. Every
    ''' failure, including the explicit Throw below, ends in the single Catch, which only shows a
    ''' message. Stages already completed stay saved.
    ''' </summary>
    Private Sub grabaValores()
        Try
            Dim clienteBAL As New CLS_ClienteBAL
            Dim clienteInfo As New CLS_ClienteInfo
            ' The customer is looked up by the RFC now in the text box. If no customer matches, no
            ' master record is created, and the header is still written.
            clienteInfo = clienteBAL.GetClienteByRfc(TextEditRFC.Text)
            If clienteInfo IsNot Nothing Then
                ' Only the fiscal regime and business name are synced back to the customer, and
                ' Save runs only when one of them differs. Edits to address or email never reach
                ' the master record from here.
                If clienteInfo.RegimenFiscalReceptor <> TextEditRegimenFiscal.Text Or clienteInfo.RazonSocial <> TextEditRazonSocial.Text Then
                    clienteInfo.RegimenFiscalReceptor = TextEditRegimenFiscal.Text
                    clienteInfo.RazonSocial = TextEditRazonSocial.Text
                    clienteBAL.Save(clienteInfo)
                End If
            End If

            ' Every header write targets row 0 of dtEnc, so the header table must already hold a
            ' row. With no row, the first assignment throws and nothing further is saved.
            bookDocument.dtEnc.Rows(0)("RFC") = TextEditRFC.Text
            bookDocument.dtEnc.Rows(0)("NombreComercial") = TextEditNombreComercial.Text
            bookDocument.dtEnc.Rows(0)("RazonSocial") = TextEditRazonSocial.Text
            bookDocument.dtEnc.Rows(0)("RegimenFiscalReceptor") = TextEditRegimenFiscal.Text

            bookDocument.dtEnc.Rows(0)("CondicionesPago") = TextEditCondicionesPago.Text
            bookDocument.dtEnc.Rows(0)("UsoCFDI") = UsoCFDILookUpEdit.Text
            bookDocument.dtEnc.Rows(0)("NumCtaPago") = NumCtaPagoTextEdit.Text

            bookDocument.dtEnc.Rows(0)("Calle") = TextEditCalle.Text
            bookDocument.dtEnc.Rows(0)("Colonia") = TextEditColonia.Text
            bookDocument.dtEnc.Rows(0)("NoExterior") = TextEditNumExterior.Text
            bookDocument.dtEnc.Rows(0)("NoInterior") = TextEditNumInterior.Text
            bookDocument.dtEnc.Rows(0)("Municipio") = TextEditMunicipio.Text
            bookDocument.dtEnc.Rows(0)("Estado") = TextEditEstado.Text
            bookDocument.dtEnc.Rows(0)("Pais") = TextEditPais.Text
            bookDocument.dtEnc.Rows(0)("CodigoPostal") = TextEditCP.Text

            bookDocument.dtEnc.Rows(0)("Observaciones") = TextEditObservaciones.Text
            bookDocument.dtEnc.Rows(0)("Observaciones2") = TextEditHuesped.Text
            bookDocument.dtEnc.Rows(0)("Observaciones3") = TextEditHabitc.Text
            ' EditValue.ToString throws when a date editor is empty. The exception goes to the
            ' Catch, and the header is left unsaved.
            bookDocument.dtEnc.Rows(0)("Observaciones4") = DateEditFhaEntrada.EditValue.ToString
            bookDocument.dtEnc.Rows(0)("Observaciones5") = DateEditFhaSalida.EditValue.ToString


            bookDocument.dtEnc.Rows(0)("ISHimporte") = TextEditISH.Text
            bookDocument.dtEnc.Rows(0)("TOT_Importe") = TextEditSubTotal.Text
            bookDocument.dtEnc.Rows(0)("IVACalculado") = TextEditIVA.Text
            bookDocument.dtEnc.Rows(0)("TotalAPagar") = TextEditTotal.Text

            bookDocument.dtEnc.Rows(0)("Email") = TextEditeMail.Text

            ' IIf evaluates both branches and returns Object. An empty box stores the integer 0;
            ' otherwise the raw text is handed to the column, which must accept that text as a
            ' number.
            bookDocument.dtEnc.Rows(0)("ExtraNumerico1") = IIf(String.IsNullOrEmpty(TextEditPropina.Text), 0, TextEditPropina.Text)
            bookDocument.dtEnc.Rows(0)("ExtraNumerico2") = IIf(String.IsNullOrEmpty(TextEditGranTotal.Text), 0, TextEditGranTotal.Text)
            bookDocument.dtEnc.Rows(0)("ExtraNumerico3") = IIf(String.IsNullOrEmpty(TextEditOtrosCargos.Text), 0, TextEditOtrosCargos.Text)

            bookDocument.dtEnc.Rows(0)("FormaDePago") = TextEditFormaDePago.Text
            bookDocument.dtEnc.Rows(0)("MetodoDePago") = TextEditMetodoDePago.Text
            ' The last-user and change-time columns are stamped on every save, whether or not any
            ' field changed.
            bookDocument.dtEnc.Rows(0)("UltimoUSR") = LORVAVEX.PROCNASA.GLOBAL.CONFIG.Username
            bookDocument.dtEnc.Rows(0)("fha_cambio") = Now
            ' ClaveCliente is the form field that getHelp_Clients fills from the chosen customer,
            ' or empty if none was picked.
            bookDocument.dtEnc.Rows(0)("ClaveCliente") = ClaveCliente

            bookDocument.dtEnc.Rows(0)("PeriodicidadSAT") = TextEditPeriodicidad.Text

            ' This runs after UsoCFDI was copied from the lookup, so for any RFC other than the
            ' literal XAXX010101000 the stored value is always G03, whatever the user chose. For
            ' that literal RFC the lookup text is kept.
            If TextEditRFC.Text <> "XAXX010101000" Then
                bookDocument.dtEnc.Rows(0)("UsoCFDI") = "G03"
            End If

            bookDocument.dtEnc.Rows(0)("MesesSAT") = TextEditMES.Text
            bookDocument.dtEnc.Rows(0)("AnioSAT") = TextEditANIO.Text
            bookDocument.dtEnc.Rows(0)("ExportacionSAT") = TextEditExportacion.Text
            ' The header is persisted here, before any companion-database work, so later failures
            ' do not roll it back.
            bookDocument.Save()

            '---------------------------Generar facturas multiples razones sociales con el mismo RFC Receptor---------------------
            If HamptomOnQConfigInfo.FacturaMasDeUnaRazonSocial = True Then
                ' Connections are read from the configuration store, filtered by program name
                ' Facturak and section OnQ. Only entries 0 and 1 of the result are used; any
                ' further entries are ignored.
                Dim dbConnectionBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_DatabaseConnection
                Dim dbConnectionInfoList = dbConnectionBAL.FindBy(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo With {.ProgramName = "Facturak", .ProgramSectionName = "OnQ"})
                ' With fewer than two configured connections, the exception below is raised after the header
                ' has already been saved, and the catch only reports it.
                If dbConnectionInfoList IsNot Nothing AndAlso dbConnectionInfoList.Count > 1 Then
                    ' Each database gets its own serie and operation objects, built on that
                    ' entry's connection string. The serie is resolved by the form's
                    ' OperationInfo.FolioSerie.
                    Dim serieBAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieBAL With {.ConnectionString = dbConnectionBAL.GetConnectionString(dbConnectionInfoList(0))}
                    Dim serieInfo = serieBAL.GetSeriesBySerie(OperationInfo.FolioSerie)
                    Dim operationBAL = New CLS_OperacionBAL With {.ConnectionString = dbConnectionBAL.GetConnectionString(dbConnectionInfoList(0))}
                    ' The operation is matched in the companion database by the control number
                    ' carried in the form's OperationInfo, not in operationInfo1.
                    Dim operationInfo1 = operationBAL.GetOperacionByNumeroControl(serieInfo, OperationInfo)
                    If operationInfo1 IsNot Nothing Then
                        ' An Id of zero or less means no matching operation exists, and that
                        ' database is then skipped without error.
                        If operationInfo1.Id > 0 Then
                            operationInfo1.InvoiceDate = Now
                            operationInfo1.Receptor.Rfc = TextEditRFC.Text
                            operationInfo1.Receptor.NombreComercial = TextEditNombreComercial.Text
                            operationInfo1.Receptor.RazonSocial = TextEditRazonSocial.Text

                            operationInfo1.NumCtaPago = NumCtaPagoTextEdit.Text

                            Dim direccionFiscalInfo = operationInfo1.Receptor.DomicilioFical

                            direccionFiscalInfo.Calle = TextEditCalle.Text
                            direccionFiscalInfo.Colonia = TextEditColonia.Text
                            direccionFiscalInfo.noExterior = TextEditNumExterior.Text
                            direccionFiscalInfo.noInterior = TextEditNumInterior.Text
                            direccionFiscalInfo.Municipio = TextEditMunicipio.Text
                            direccionFiscalInfo.Estado = TextEditEstado.Text
                            direccionFiscalInfo.Pais = TextEditPais.Text
                            direccionFiscalInfo.CodigoPostal = TextEditCP.Text

                            operationInfo1.Observaciones1 = TextEditObservaciones.Text
                            operationInfo1.Observaciones2 = TextEditHuesped.Text
                            operationInfo1.Observaciones3 = TextEditHabitc.Text
                            operationInfo1.Observaciones4 = DateEditFhaEntrada.EditValue.ToString
                            operationInfo1.Observaciones5 = DateEditFhaSalida.EditValue.ToString

                            ' CDec throws on empty or non-numeric ISH text. The Catch then reports
                            ' it, after the header and customer are already saved.
                            operationInfo1.ISHImporte = CDec(TextEditISH.Text)

                            operationInfo1.Receptor.Email = TextEditeMail.Text

                            ' Empty tip and grand-total boxes become 0 before CDec, so only
                            ' non-numeric text fails here.
                            operationInfo1.ExtraNumerico1 = CDec(IIf(String.IsNullOrEmpty(TextEditPropina.Text), 0, TextEditPropina.Text))
                            operationInfo1.ExtraNumerico2 = CDec(IIf(String.IsNullOrEmpty(TextEditGranTotal.Text), 0, TextEditGranTotal.Text))

                            operationInfo1.MetodoPago = TextEditMetodoDePago.Text

                            ' Save receives the serie as well as the operation, so the serie
                            ' looked up for this database is passed back.
                            operationBAL.Save(serieInfo, operationInfo1)
                        End If
                    End If

                    ' Reading entry (1) requires at least two configured connections, which the
                    ' guard above ensures.
                    serieBAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieBAL With {.ConnectionString = dbConnectionBAL.GetConnectionString(dbConnectionInfoList(1))}
                    serieInfo = serieBAL.GetSeriesBySerie(OperationInfo.FolioSerie)
                    operationBAL = New CLS_OperacionBAL With {.ConnectionString = dbConnectionBAL.GetConnectionString(dbConnectionInfoList(1))}
                    ' The same match by control number is repeated against the second connection,
                    ' with the same Id check.
                    Dim operationInfo2 = operationBAL.GetOperacionByNumeroControl(serieInfo, OperationInfo)
                    If operationInfo2 IsNot Nothing Then
                        If operationInfo2.Id > 0 Then
                            ' Fills the same receptor, address and note fields as the first
                            ' database. ISHImporte is not assigned in this block.
                            With operationInfo2
                                .InvoiceDate = Now
                                .Receptor.Rfc = TextEditRFC.Text
                                .Receptor.NombreComercial = TextEditNombreComercial.Text
                                .Receptor.RazonSocial = TextEditRazonSocial.Text

                                .NumCtaPago = NumCtaPagoTextEdit.Text

                                Dim direccionFiscalInfo = .Receptor.DomicilioFical

                                direccionFiscalInfo.Calle = TextEditCalle.Text
                                direccionFiscalInfo.Colonia = TextEditColonia.Text
                                direccionFiscalInfo.noExterior = TextEditNumExterior.Text
                                direccionFiscalInfo.noInterior = TextEditNumInterior.Text
                                direccionFiscalInfo.Municipio = TextEditMunicipio.Text
                                direccionFiscalInfo.Estado = TextEditEstado.Text
                                direccionFiscalInfo.Pais = TextEditPais.Text
                                direccionFiscalInfo.CodigoPostal = TextEditCP.Text

                                .Observaciones1 = TextEditObservaciones.Text
                                .Observaciones2 = TextEditHuesped.Text
                                .Observaciones3 = TextEditHabitc.Text
                                .Observaciones4 = DateEditFhaEntrada.EditValue.ToString
                                .Observaciones5 = DateEditFhaSalida.EditValue.ToString

                                .Receptor.Email = TextEditeMail.Text

                                .ExtraNumerico1 = CDec(IIf(String.IsNullOrEmpty(TextEditPropina.Text), 0, TextEditPropina.Text))
                                .ExtraNumerico2 = CDec(IIf(String.IsNullOrEmpty(TextEditGranTotal.Text), 0, TextEditGranTotal.Text))

                                .MetodoPago = TextEditMetodoDePago.Text
                            End With

                            ' A failure here leaves the first database's operation already saved.
                            operationBAL.Save(serieInfo, operationInfo2)
                        End If
                    End If
                Else
                    ' Reached only when the multiple-business-name option is on and at least two
                    ' connections were not found.
                    Throw New Exception("No ha configurado las conexiones a las bases de datos de los proyectos complementarios.")
                End If
            End If

            '--------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            ' The method name is prefixed so the message shows which save step failed.
            MessageBox.Show(String.Format("grabaValores: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Opens the customer help over dtClientes. If a row is chosen, it copies that customer's
    ''' identity and address into the form and applies tax defaults that depend on the RFC. A
    ''' cancelled dialog returns Nothing and leaves the form untouched.
    ''' </summary>
    Private Sub getHelp_Clients()
        Dim clienteDataRow As DataRow
        Try
            clienteDataRow = LORVAVEX.PROCNASA.Funciones.ayudaF4x__CxC(dtClientes, "", "Ayuda de Clientes", False, "Num_Doc", "Id", "RFC", "RFC Cliente", "RazonSocial", "Razon Social", "NombreComercial", "Nombre Comercial", "Calle", "Calle", "Colonia", "Colonia")

            If Not IsNothing(clienteDataRow) Then
                TextEditRFC.Text = clienteDataRow.Item("RFC").ToString.Trim
                TextEditRazonSocial.Text = clienteDataRow.Item("RazonSocial").ToString.Trim
                TextEditNombreComercial.Text = clienteDataRow.Item("NombreComercial").ToString.Trim
                TextEditCalle.Text = clienteDataRow.Item("Calle").ToString.Trim
                TextEditColonia.Text = clienteDataRow.Item("Colonia").ToString.Trim
                TextEditNumExterior.Text = clienteDataRow.Item("NoExterior").ToString.Trim
                TextEditNumInterior.Text = clienteDataRow.Item("NoInterior").ToString.Trim
                TextEditMunicipio.Text = clienteDataRow.Item("Municipio").ToString.Trim
                TextEditEstado.Text = clienteDataRow.Item("Estado").ToString.Trim
                TextEditPais.Text = clienteDataRow.Item("Pais").ToString.Trim
                TextEditCP.Text = clienteDataRow.Item("CodigoPostal").ToString.Trim

                TextEditTelefono.Text = clienteDataRow.Item("Telefono").ToString.Trim

                ' The detail grid's DataSource is treated as a DataTable. If it is anything else,
                ' the cast throws and the Catch reports it.
                Dim dt As DataTable = GridControlDetalles.DataSource
                ' For the literal RFC XAXX010101000, fixed codes are forced into periodicity,
                ' regime, CFDI use and export, and into every detail row's tax-object and product
                ' codes. Any other RFC takes its regime from the customer row and clears
                ' periodicity and CFDI use.
                If TextEditRFC.Text = "XAXX010101000" Then

                    TextEditPeriodicidad.Text = "01"
                    TextEditRegimenFiscal.Text = "616"
                    UsoCFDILookUpEdit.Text = "S01"
                    TextEditCondicionesPago.Text = ""
                    TextEditExportacion.Text = "01"

                    For Each dr As DataRow In dt.Rows
                        dr("ObjetoImpuesto") = "02"
                        dr("ClaveProducto") = "01010101"

                    Next
                Else
                    TextEditPeriodicidad.Text = ""
                    TextEditRegimenFiscal.Text = clienteDataRow.Item("RegimenFiscalReceptor").ToString.Trim
                    UsoCFDILookUpEdit.Text = ""
                    TextEditCondicionesPago.Text = ""
                    TextEditExportacion.Text = "01"

                End If

                ' Precedence is customer Observaciones2, then the current box text, then EFECTIVO.
                ' For example, a blank Observaciones2 with an empty box gives EFECTIVO, while a
                ' blank Observaciones2 with the box holding 99 keeps 99.
                TextEditMetodoDePago.Text = IIf(String.IsNullOrEmpty(clienteDataRow.Item("Observaciones2").ToString.Trim), IIf(TextEditMetodoDePago.Text.Trim = "", "EFECTIVO", TextEditMetodoDePago.Text.Trim), clienteDataRow.Item("Observaciones2").ToString.Trim)

                ' Same precedence for the account number, using the customer's Observaciones
                ' column and falling back to NO IDENTIFICADO.
                NumCtaPagoTextEdit.Text = IIf(String.IsNullOrEmpty(clienteDataRow.Item("Observaciones").ToString.Trim), IIf(NumCtaPagoTextEdit.Text.Trim = "", "NO IDENTIFICADO", NumCtaPagoTextEdit.Text.Trim), clienteDataRow.Item("Observaciones").ToString.Trim)

                ' A customer email replaces the box; otherwise the current email is kept, trimmed.
                TextEditeMail.Text = IIf(String.IsNullOrEmpty(clienteDataRow.Item("Email").ToString.Trim), IIf(TextEditeMail.Text.Trim = "", "", TextEditeMail.Text.Trim), clienteDataRow.Item("Email").ToString.Trim)

                ' Stored in the form field that grabaValores writes to the header's ClaveCliente
                ' column.
                ClaveCliente = IIf(String.IsNullOrEmpty(clienteDataRow.Item("ClaveCliente").ToString.Trim), "", clienteDataRow.Item("ClaveCliente").ToString.Trim)

            End If

        Catch ex As Exception
            MessageBox.Show("getHelp_Clients-> " & ex.Message, "Warning")
        End Try
    End Sub

    ''' <summary>
    ''' Catalog lookups share one pattern. The table name comes from GetHeaderTableName, rows with
    ''' num_doc &gt; 0 are queried on the system connection into a form field, the help dialog is
    ''' shown, and the chosen key is written back.
    ''' </summary>
    Private Sub getHelp_Periodicidad()
        Try
            Dim tablaAyuda As String = Functions.GetHeaderTableName("CFDIPeriodicidad")
            Dim sql As String = String.Format("Select * from {0} where num_doc >0", tablaAyuda)
            ' The catalog is re-queried on every call, so dtPeriodicidad always reflects the
            ' current table.
            dtPeriodicidad = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Dim dataRow = LORVAVEX.PROCNASA.Funciones.ayudaF4x__CxC(dtPeriodicidad, "", "AYUDA-ClaveCFDIPeriodicidad", False, "Clave", "Clave", "Descripcion", "Descripcion", "", "", "", "", "", "", "", "")
            If dataRow IsNot Nothing Then
                TextEditPeriodicidad.Text = dataRow.Item("Clave").ToString.Trim
            End If
        Catch ex As Exception
            MessageBox.Show("getHelp_Periodicidad-> " & ex.Message, "Warning")
        End Try
    End Sub

    Private Sub getHelp_Mes()
        Try
            Dim tablaAyuda As String = Functions.GetHeaderTableName("Meses")
            Dim sql As String = String.Format("Select * from {0} where num_doc >0", tablaAyuda)
            ' Fills the month box with the NumeroMes of the chosen row.
            dtMES = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Dim dataRow = LORVAVEX.PROCNASA.Funciones.ayudaF4x__CxC(dtMES, "", "Meses", False, "NumeroMes", "Numero Mes", "NombreMes", "Nombre Mes", "", "", "", "", "", "", "", "")
            If dataRow IsNot Nothing Then
                TextEditMES.Text = dataRow.Item("NumeroMes").ToString.Trim
            End If
        Catch ex As Exception
            MessageBox.Show("getHelp_Mes()-> " & ex.Message, "Warning")
        End Try
    End Sub

    Private Sub getHelp_Anio()
        Try
            Dim tablaAyuda As String = Functions.GetHeaderTableName("Anios")
            Dim sql As String = String.Format("Select * from {0} where num_doc >0", tablaAyuda)
            dtANIO = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            ' ClaveAnio is listed first in the dialog, but the box receives NumeroAnio, the year
            ' number itself.
            Dim dataRow = LORVAVEX.PROCNASA.Funciones.ayudaF4x__CxC(dtANIO, "", "Año", False, "ClaveAnio", "Clave", "NumeroAnio", "Anio", "", "", "", "", "", "", "", "")
            If dataRow IsNot Nothing Then
                TextEditANIO.Text = dataRow.Item("NumeroAnio").ToString.Trim
            End If
        Catch ex As Exception
            MessageBox.Show("getHelp_Anio()-> " & ex.Message, "Warning")
        End Try
    End Sub

    Private Sub getHelp_Exportacion()
        Try
            Dim tablaAyuda As String = Functions.GetHeaderTableName("CFDIExportacion")
            Dim sql As String = String.Format("Select * from {0} where num_doc >0", tablaAyuda)
            ' The chosen export Clave replaces the 01 default that getHelp_Clients sets.
            dtExportacion = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Dim dataRow = LORVAVEX.PROCNASA.Funciones.ayudaF4x__CxC(dtExportacion, "", "Exportacion", False, "Clave", "Clave", "Descripcion", "Descripcion", "", "", "", "", "", "", "", "")
            If dataRow IsNot Nothing Then
                TextEditExportacion.Text = dataRow.Item("Clave").ToString.Trim
            End If
        Catch ex As Exception
            MessageBox.Show("getHelp_Exportacion()-> " & ex.Message, "Warning")
        End Try
    End Sub

    Private Sub getHelp_Regimen()
        Try
            Dim tablaAyuda As String = Functions.GetHeaderTableName("CFDIRegimenFiscal")
            Dim sql As String = String.Format("Select * from {0} where num_doc >0", tablaAyuda)
            ' A regime picked here overrides the one copied from the customer. grabaValores then
            ' syncs it back to the customer record if it differs.
            dtRegimen = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Dim dataRow = LORVAVEX.PROCNASA.Funciones.ayudaF4x__CxC(dtRegimen, "", "Regimen Fiscal", False, "Clave", "Clave", "Descripcion", "Descripcion", "", "", "", "", "", "", "", "")
            If dataRow IsNot Nothing Then
                TextEditRegimenFiscal.Text = dataRow.Item("Clave").ToString.Trim
            End If
        Catch ex As Exception
            MessageBox.Show("getHelp_Regimen()-> " & ex.Message, "Warning")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Double-click and F4 both open the same customer help; other keys pass through unchanged.
    ''' </summary>
    Private Sub TextEditRFC_DoubleClick(sender As System.Object, e As System.EventArgs) Handles TextEditRFC.DoubleClick
        getHelp_Clients()
    End Sub

    Private Sub TextEditRFC_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextEditRFC.KeyDown
        If e.KeyCode = Keys.F4 Then
            getHelp_Clients()
        End If
    End Sub

    Private Sub TextEditPeriodicidad_DoubleClick(sender As System.Object, e As System.EventArgs) Handles TextEditPeriodicidad.DoubleClick
        getHelp_Periodicidad()
    End Sub

    Private Sub TextEditPeriodicidad_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextEditPeriodicidad.KeyDown
        If e.KeyCode = Keys.F4 Then
            getHelp_Periodicidad()
        End If
    End Sub

    Private Sub TextEditMES_DoubleClick_1(sender As System.Object, e As System.EventArgs) Handles TextEditMES.DoubleClick
        getHelp_Mes()
    End Sub

    Private Sub TextEditMES_KeyDown_1(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextEditMES.KeyDown
        If e.KeyCode = Keys.F4 Then
            getHelp_Mes()
        End If
    End Sub

    Private Sub TextEditANIO_DoubleClick(sender As System.Object, e As System.EventArgs) Handles TextEditANIO.DoubleClick
        getHelp_Anio()
    End Sub

    Private Sub TextEditANIO_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextEditANIO.KeyDown
        If e.KeyCode = Keys.F4 Then
            getHelp_Anio()
        End If
    End Sub


    ''' <summary>
    ''' Recomputes the totals from the detail grid's Importe column. It has no Try, so a conversion
    ''' error in the charge boxes propagates to the caller.
    ''' </summary>
    Public Sub Recalcula()
        Dim _total As Double = 0.0
        Dim _subTotP As Double
        Dim _importe As Double = 0.0
        Dim _importeP As Double

        Dim dtt As DataTable
        Dim _datarow As DataRow

        Dim ExtraNumericoDET1 As Integer

        dtt = GridControlDetalles.DataSource

        Dim TotalIVACnc As Double = 0.0

        ' Deleted rows, and rows still without Importe, are skipped, because a DBNull Importe
        ' cannot be assigned to a Double.
        For Each _datarow In dtt.Rows
            If _datarow.RowState = DataRowState.Deleted OrElse IsDBNull(_datarow("Importe")) Then Continue For
            _importe = _datarow.Item("Importe")
            _total += _importe
            ' IVA is rounded to 4 places per row before summing. With a 16 percent rate, rows of
            ' 100 and 50.55 add 16.0000 and 8.0880, giving 24.088.
            TotalIVACnc += System.Math.Round(_importe * (configInfo_pctjeIVA / 100), 4)

        Next

        For Each dr As DataRow In dtt.Rows
            If dr.RowState = DataRowState.Deleted OrElse IsDBNull(dr("Importe")) Then Continue For
            ExtraNumericoDET1 = IIf(Not IsDBNull(dr.Item("ExtraNumericoDET1")), dr.Item("ExtraNumericoDET1"), 0)
            If ExtraNumericoDET1 = 1 Then
                _importeP = dr("Importe")
                _subTotP += _importeP
            End If
        Next

        ' The subtotal becomes the sum of all live Importe values, for example 150.55 for the two
        ' rows above.
        TextEditSubTotal.Text = _total

        ' General configuration is reloaded on every recalculation, so a change to it applies on
        ' the next call.
        GeneralConfig = GeneralConfigBAL.LoadGeneralConfiguracion()

        If Not GeneralConfig Is Nothing Then
            ' Only in modes 2 and 3 is IVA replaced by the computed sum rounded to 2 places, for
            ' example 24.09. In other modes the IVA box keeps whatever it already holds.
            If GeneralConfig.ImportProcessPrefacturas = 2 Then
                TextEditIVA.Text = Math.Round(TotalIVACnc, 2)
            End If

            If GeneralConfig.ImportProcessPrefacturas = 3 Then
                TextEditIVA.Text = Math.Round(TotalIVACnc, 2)
            End If
        End If

        ' The total uses the text values of all three boxes, so an empty ISH or IVA box makes CDbl
        ' throw. For example, 150.55 + 24.09 + 0 ISH - 0 discount gives about 174.64.
        TextEditTotal.Text = CDbl(TextEditSubTotal.Text) + CDbl(TextEditIVA.Text) + CDbl(TextEditISH.Text) - descuentogral
        ' Empty tip and other-charge boxes count as 0, and the sum is rounded to 2 places. For
        ' example, a total of 174.64 with a tip of 20 gives 194.64.
        TextEditGranTotal.Text = Math.Round(CDbl(TextEditTotal.Text) + CDbl(IIf(String.IsNullOrEmpty(TextEditPropina.Text), 0, TextEditPropina.Text)) + CDbl(IIf(String.IsNullOrEmpty(TextEditOtrosCargos.Text), 0, TextEditOtrosCargos.Text)), 2)
    End Sub


    Private Sub TextEditEstado_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles TextEditEstado.EditValueChanged

    End Sub


    ''' <summary>
    ''' Double-click or F4 opens the export catalog.
    ''' </summary>
    Private Sub TextEditExportacion_DoubleClick(sender As System.Object, e As System.EventArgs) Handles TextEditExportacion.DoubleClick
        getHelp_Exportacion()
    End Sub

    Private Sub TextEditExportacion_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextEditExportacion.KeyDown
        If e.KeyCode = Keys.F4 Then
            getHelp_Exportacion()
        End If
    End Sub

    ''' <summary>
    ''' Double-click or F4 opens the fiscal-regime catalog.
    ''' </summary>
    Private Sub TextEditRegimenFiscal_DoubleClick(sender As System.Object, e As System.EventArgs) Handles TextEditRegimenFiscal.DoubleClick
        getHelp_Regimen()
    End Sub

    Private Sub TextEditRegimenFiscal_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextEditRegimenFiscal.KeyDown
        If e.KeyCode = Keys.F4 Then
            getHelp_Regimen()
        End If
    End Sub

End Class
