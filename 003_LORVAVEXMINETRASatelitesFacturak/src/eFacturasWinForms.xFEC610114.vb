' Validates imported electronic invoice rows against the SAT (Mexican tax authority) requirements
' and records the outcome on each grid row. Validate either hands the whole job to the business
' facade or walks the grid row by row itself. In the row-by-row path, each focused row is copied
' into a one-row table and sent to a web service proxy. The reply then goes to
' ProcessValidationReply, the PDF requirement is checked, and files may be backed up. A final pass
' compares the company's legal name for matching RFCs, and a wait form stays open over the loops.
Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.PROCNASA.COMPONENTS.DialogBox.DialogBox
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessEntities
Imports LORVAVEX.MINETRA

Partial Public Class xFEC610114
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm
    Implements IShowOrHideSplashScreenManager

    Private product_GridView As XtraImportCFDGrid
    ''' <summary>
    ''' Business facade used both for the full-delegation path and for cleaning the Concepto text
    ''' before each row is sent.
    ''' </summary>
    Dim CLS_facade As CLS_ImportCFDBALVilla
    ''' <summary>
    ''' The per-row loop only processes focused grid rows whose backing table is this same instance;
    ''' rows from any other table are skipped.
    ''' </summary>
    Dim Products_DataTable As DataTable 'This datatable contains the information of the Import grid


    ''' <summary>
    ''' Valida que los campos requeridos esten llenos contra web service
    ''' </summary>
    Public Sub Validate()
        ' The global configuration is loaded lazily on first use, so later calls reuse it.
        If gGeneralConfig Is Nothing Then gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion

        ' When XML validation through the web service is off, the facade does all the work and the
        ' method returns early, so the wait form, the grid loop and the legal-name check never
        ' run.
        If Not gGeneralConfig.ValidateXMLforWebService Then
            CLS_facade.ValidarSoloEnSAT = gGeneralConfig.ValidarSoloEnSAT
            CLS_facade.ValidateSATRequirements()
            Return
        End If

        ' An empty grid skips everything, including showing and closing the wait form.
        If ImportGridControl.ValidateFilesGridView.RowCount > 0 Then

            Dim obj_FacturakServiceProxy As New CLS_FacturakServiceProxy
            obj_FacturakServiceProxy.ActiveService = obj_FacturakServiceProxy.FacturakServiceActive

            ImportGridControl.ValidateFilesGridView.MoveFirst()

            Me.ShowWaitForm()


            ' The loop count is fixed from RowCount at the start, and each pass reads the focused
            ' row before MoveNext advances it. MoveFirst above must therefore run first.
            For i As Integer = 1 To ImportGridControl.ValidateFilesGridView.RowCount

                Dim selectedRow As DataRow = ImportGridControl.ValidateFilesGridView.GetFocusedDataRow()
                If selectedRow Is Nothing Then Exit For
                If selectedRow.Table IsNot Nothing Then
                    If selectedRow.Table Is Products_DataTable Then

                        Me.SetWaitFormCaption(String.Format("Validando los documentos digitales {0}/{1}", i, ImportGridControl.ValidateFilesGridView.RowCount))
                        Me.SetWaitFormDescription("Por favor espere...")

                        Dim Reply As DataTable
                        ' Clone copies only the schema, so the service receives a table with the
                        ' grid's columns and exactly one row.
                        Dim documentTable As DataTable = Products_DataTable.Clone

                        Dim newRow As DataRow = documentTable.NewRow()

                        newRow("Folder") = selectedRow("Folder")
                        newRow("ArchivoXML") = selectedRow("ArchivoXML")
                        newRow("archivoPDF") = selectedRow("archivoPDF")
                        newRow("Estado") = selectedRow("Estado")
                        newRow("Servicio") = selectedRow("Servicio")
                        newRow("Contrato") = selectedRow("Contrato")
                        newRow("Ruta") = selectedRow("Ruta")
                        newRow("Medidor") = selectedRow("Medidor")
                        newRow("Lectura") = selectedRow("Lectura")
                        newRow("banderaCancelado") = selectedRow("banderaCancelado")
                        newRow("IsValidated") = selectedRow("IsValidated")

                        newRow("reasonError") = selectedRow("reasonError")
                        newRow("FechaVencimiento") = selectedRow("FechaVencimiento")
                        newRow("progressSend") = selectedRow("progressSend")

                        newRow("RfcReceptor") = selectedRow("RfcReceptor")
                        newRow("RazonSocialReceptor") = selectedRow("RazonSocialReceptor")
                        newRow("ClaveInterna") = selectedRow("ClaveInterna")
                        newRow("NumFactura") = selectedRow("NumFactura")
                        newRow("RfcCliente") = selectedRow("RfcCliente")
                        newRow("RazonSocialCliente") = selectedRow("RazonSocialCliente")


                        newRow("MetodoPago") = selectedRow("MetodoPago")
                        newRow("Uso") = selectedRow("Uso")


                        newRow("ExportValidarTimbres") = selectedRow("ExportValidarTimbres")
                        newRow("ExportEnviarEmail") = selectedRow("ExportEnviarEmail")

                        newRow("Observ") = selectedRow("Observ")
                        newRow("progressWS") = selectedRow("progressWS")

                        ' Null flags are sent as False so the service never receives DBNull for
                        ' Seleccionado or IsSend.
                        newRow("Seleccionado") = IIf(Not IsDBNull(selectedRow("Seleccionado")), selectedRow("Seleccionado"), False)

                        newRow("IsSend") = IIf(Not IsDBNull(selectedRow("IsSend")), selectedRow("IsSend"), False)

                        newRow("Concepto") = CLS_facade.EliminaCaracteresEspeciales(selectedRow("Concepto").ToString())
                        newRow("Moneda") = selectedRow("Moneda")


                        documentTable.Rows.Add(newRow)

                        Try

                            If gGeneralConfig.ValidarSoloEnSAT = True Then
                                ' The SelectedIndex of each combo box is cast straight to an enum,
                                ' so the order of the combo items must match the enum's member
                                ' order.
                                Reply = obj_FacturakServiceProxy.ValidateSATRequirementsWebService(CType(ImportDirectionComboBoxEdit.SelectedIndex, CLS_ComprobanteInfo.eCFDDirection), ImportPathTextEdit.Text, CType(ImportStatusComboBoxEdit.SelectedIndex, FacturakService.eImportStatusCFD), documentTable)
                            Else
                                Reply = obj_FacturakServiceProxy.ValidateSATRequirementsDetallado(CType(ImportDirectionComboBoxEdit.SelectedIndex, CLS_ComprobanteInfo.eCFDDirection), ImportPathTextEdit.Text, CType(ImportStatusComboBoxEdit.SelectedIndex, FacturakService.eImportStatusCFD), documentTable)
                            End If

                            ' The service reply and the row's original Estado are passed to
                            ' ProcessValidationReply before the local checks below run.
                            ProcessValidationReply(Reply, CStr(newRow("Estado")))

                            Dim categoryCodeverb As String = String.Empty
                            ' Builds a companion-file path by filling the RsFileExistis format
                            ' with the PDF's directory and file name without extension.
                            categoryCodeverb = String.Format(RsFileExistis, IO.Path.Combine(IO.Path.GetDirectoryName(CStr(newRow("archivoPDF"))), IO.Path.GetFileNameWithoutExtension(CStr(newRow("archivoPDF")))))


                            If gGeneralConfig.IsPDFRequired Then

                                ' When a PDF is required and the companion file is missing, the
                                ' row is marked invalid even if the service accepted it.
                                If Not File.Exists(categoryCodeverb) Then
                                    selectedRow("IsValidated") = False
                                    selectedRow("reasonError") = RsValidFiles
                                End If
                            End If


                            ' Progress is reset after every successful call whether or not the row
                            ' validated.
                            selectedRow("progressSend") = 0
                            selectedRow("progressWS") = DBNull.Value

                            If CBool(selectedRow("IsValidated")) AndAlso ActivarFTP Then

                                Dim fileInfoXML As String = CStr(selectedRow("archivoPDF"))
                                ' The backup folder is the PDF's directory plus BACKUPS plus the
                                ' receiver's name; for C:\in\A.pdf and receiver X it is
                                ' C:\in\BACKUPS\X.
                                Dim directory As String = IO.Path.Combine(IO.Path.GetDirectoryName(CStr(selectedRow("archivoPDF"))), "BACKUPS", CStr(selectedRow("RazonSocialReceptor")))


                                ' The file paths are passed upper-cased to CopyFileToDirectory.
                                CopyFileToDirectory(fileInfoXML.ToUpper(), directory)

                                If File.Exists(categoryCodeverb) Then
                                    CopyFileToDirectory(categoryCodeverb.ToUpper(), directory)
                                End If

                            End If

                            ' Pumping messages here lets the wait form caption and the grid
                            ' repaint between rows.
                            Application.DoEvents()

                            ImportGridControl.ValidatedFilesGridControl.RefreshDataSource()

                        Catch ex As Exception
                            ' Any exception during one row marks only that row invalid with the
                            ' exception text and resets its progress, and the loop continues with
                            ' the next row.
                            selectedRow("IsValidated") = False
                            selectedRow("reasonError") = ex.Message
                            selectedRow("progressSend") = 0
                            selectedRow("progressWS") = DBNull.Value
                        End Try

                    End If
                End If

                ImportGridControl.ValidateFilesGridView.MoveNext()
            Next

            'Sección para validar que la razón social de los documentos coincida con la de la compañía cuando el RFC es el mismo;
            'si difiere, el registro se marca como no válido y se indica el motivo en reasonError.

            If (LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseSerial = "LICENSE_SERIAL_PLACEHOLDER") Then

                ' This check runs only when the configured license serial equals that fixed value,
                ' and it reloads the company data each time.
                Dim docCompaniaInfo As CLS_CompaniaInfo = New CLS_CompaniaBAL().GetCompaniaInfo

                ' Every row of the table is checked, not just the grid rows, and this pass runs
                ' after web validation, so it can overturn a row the service accepted.
                For Each row As DataRow In Products_DataTable.Rows

                    If row("RfcCliente") = docCompaniaInfo.Rfc Then
                        ' Both names are compared after removing "-" and "&#44;", so "ACME-SA" and
                        ' "ACMESA" count as the same company.
                        If row("RazonSocialCliente").ToString.Replace("-", String.Empty).Replace("&#44;", String.Empty) <> docCompaniaInfo.RazonSocial.Replace("-", String.Empty).Replace("&#44;", String.Empty) Then

                            ' banderaCancelado is cleared only when the column exists, so tables
                            ' without it are left unchanged.
                            If row.Table.Columns.Contains("banderaCancelado") Then
                                row("banderaCancelado") = False
                            End If

                            row("IsValidated") = False
                            ' The message shows both names before the stripping of "-" and "&#44;"
                            ' used for the comparison.
                            row("reasonError") = "La validación de RFC - RAZÓN SOCIAL es: " + row("RazonSocialCliente") + " DIFERENTE A: " + docCompaniaInfo.RazonSocial

                            row("progressSend") = 0
                        End If
                    End If
                Next

                ' The grid is refreshed once after the whole pass, not once per row.
                ImportGridControl.ValidatedFilesGridControl.RefreshDataSource()
            End If


            ' The wait form is closed only here, at the end of the non-empty path.
            Me.CloseWaitForm()

        End If
    End Sub


End Class
