' Validates the imported electronic invoices listed in the import grid against the SAT
' requirements and writes each verdict back into the grid's source rows. When web-service
' validation is off, the batch goes to ImportSession in one call. Otherwise each visible grid row
' is sent on its own, through one CLS_FacturakServiceProxy, while a wait form shows progress. A
' missing PDF or an exception fails only that row, and valid rows may have their files copied into
' an SATProcessados folder. A final pass over ImportTable may then fail rows whose company name
' disagrees with the company's own.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports DevExpress.XtraGrid
Imports CFDLib
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class xFEC610015
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private WithEvents ImportCFDGrid As XtraImportCFDGrid

#Region " Propiedades Extra "
#End Region

    Public Sub Validate()
        Dim resultado As DataTable

        ' The general configuration is loaded on first use and then reused, because every branch
        ' below reads flags from it.
        If gGeneralConfig Is Nothing Then gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()

        ' With web-service XML validation off, the whole batch goes to ImportSession and no wait form is
        ' shown.
        If Not gGeneralConfig.ValidateXMLforWebService Then
            ' The SAT-only flag is copied into the session before the call, so the batch path uses
            ' the same setting as the per-row path.
            ImportSession.ValidarSoloEnSAT = gGeneralConfig.ValidarSoloEnSAT
            ImportSession.ValidateSATRequirements()
            Return
        End If

        ' With an empty grid nothing runs, and no wait form is opened or closed.
        If ImportCFDGrid.ValidateFilesGridView.RowCount > 0 Then
            Dim filaOrigen As DataRow
            Dim filaValidar As DataRow
            Dim fila As DataRow
            ' One proxy serves every row, and its active service is chosen once before the loop.
            Dim servicio As CLS_FacturakServiceProxy = New CLS_FacturakServiceProxy()
            servicio.ActiveService = servicio.FacturakServiceActive()
            ' Focus starts on the first row because the loop reads rows through the focused row,
            ' not by index.
            ImportCFDGrid.ValidateFilesGridView.MoveFirst()
            Me.ShowWaitForm()
            Dim tablaValidar As DataTable
            Dim archivo As String
            Dim contador As Integer
            Dim rutaPdf As String
            Dim compania As CLS_CompaniaInfo
            Dim esUltimo As Boolean = False
            contador = 1

            Do While Not esUltimo
                filaOrigen = ImportCFDGrid.ValidateFilesGridView.GetFocusedDataRow()

                If filaOrigen IsNot Nothing Then
                    ' Rows not bound to ImportTable are skipped but still counted, so the caption counter
                    ' keeps matching the grid position.
                    If filaOrigen.Table IsNot Nothing AndAlso filaOrigen.Table Is ImportTable Then
                        ' The caption shows the position against the grid's row count, for example
                        ' "3/10" for the third row visited out of ten.
                        Me.SetWaitFormCaption(String.Format("{0}/{1}", contador, ImportCFDGrid.ValidateFilesGridView.RowCount))
                        Me.SetWaitFormDescription("Validando y consultando en el Webservice el estatus de la factura electrónica")
                        ' Clone copies ImportTable's columns but no rows, so each call sends a
                        ' one-row table with the full schema.
                        tablaValidar = ImportTable.Clone()
                        filaValidar = tablaValidar.NewRow()
                        filaValidar("CFD_Id") = filaOrigen("CFD_Id")
                        filaValidar("NombreArchivo") = filaOrigen("NombreArchivo")
                        filaValidar("RutaArchivo") = filaOrigen("RutaArchivo")
                        filaValidar("CFDSerie") = filaOrigen("CFDSerie")
                        filaValidar("CFDFolio") = filaOrigen("CFDFolio")
                        filaValidar("CFD_Exists") = filaOrigen("CFD_Exists")
                        filaValidar("PROV_Id") = filaOrigen("PROV_Id")
                        filaValidar("Cons_Status") = filaOrigen("Cons_Status")
                        filaValidar("CFDTipo") = filaOrigen("CFDTipo")
                        filaValidar("DOCS_LDC") = filaOrigen("DOCS_LDC")
                        filaValidar("ESTATUS") = filaOrigen("ESTATUS")
                        filaValidar("ESTATUS_DESCRIPCION") = filaOrigen("ESTATUS_DESCRIPCION")
                        filaValidar("CFDRFC") = filaOrigen("CFDRFC")
                        filaValidar("ORIGEN_ONDEMAND") = filaOrigen("ORIGEN_ONDEMAND")
                        filaValidar("CFDNombre") = filaOrigen("CFDNombre")
                        filaValidar("CFDSerieFolio") = filaOrigen("CFDSerieFolio")
                        filaValidar("CFDTotal") = filaOrigen("CFDTotal")
                        filaValidar("CFDFecha") = filaOrigen("CFDFecha")
                        filaValidar("RFC") = filaOrigen("RFC")
                        filaValidar("Razon_Social") = filaOrigen("Razon_Social")
                        filaValidar("ISR") = filaOrigen("ISR")
                        filaValidar("IVA") = filaOrigen("IVA")
                        filaValidar("IEPS") = filaOrigen("IEPS")
                        filaValidar("IVARetenido") = filaOrigen("IVARetenido")
                        filaValidar("EstatusAcuseReciboSAT") = filaOrigen("EstatusAcuseReciboSAT")
                        filaValidar("Documentos_IdDoc") = filaOrigen("Documentos_IdDoc")
                        filaValidar("ACT_Tipo") = filaOrigen("ACT_Tipo")
                        filaValidar("CFDIdOrigen") = filaOrigen("CFDIdOrigen")
                        filaValidar("EstatusAcuseReciboPAC") = filaOrigen("EstatusAcuseReciboPAC")
                        tablaValidar.Rows.Add(filaValidar)

                        Try
                            If gGeneralConfig.ValidarSoloEnSAT Then
                                ' In SAT-only mode the web-service check is used. Otherwise the
                                ' detailed check runs. Both take the same direction, folder,
                                ' status and row table.
                                Dim tablaSAT As DataTable = servicio.ValidateSATRequirementsWebService(ImportDirectionComboBoxEdit.SelectedIndex, SelectImportDirectoryButtonEdit.Text, ImportStatus_ComboBox.SelectedIndex, tablaValidar)
                                resultado = tablaSAT
                            Else
                                Dim tablaDetalle As DataTable = servicio.ValidateSATRequirementsDetallado(ImportDirectionComboBoxEdit.SelectedIndex, SelectImportDirectoryButtonEdit.Text, ImportStatus_ComboBox.SelectedIndex, tablaValidar)
                                resultado = tablaDetalle
                            End If

                            ' The result table and the row's series are passed on, so the grid row
                            ' can take the service's verdict before the local checks below.
                            ActualizarEstatusValidacion(resultado, CStr(filaValidar("CFDSerie")))
                            rutaPdf = String.Empty

                            If gGeneralConfig.IsPDFRequired Then
                                ' The PDF is expected next to the XML with the same base name. For
                                ' example, "C:\in\a.xml" gives "C:\in\a.pdf".
                                rutaPdf = String.Format("{0}.pdf", System.IO.Path.Combine(System.IO.Path.GetDirectoryName(CStr(filaValidar("RutaArchivo"))), System.IO.Path.GetFileNameWithoutExtension(CStr(filaValidar("RutaArchivo")))))

                                ' A missing PDF fails the row even if the service accepted it.
                                If Not File.Exists(rutaPdf) Then
                                    filaOrigen("ESTATUS") = False
                                    filaOrigen("ESTATUS_DESCRIPCION") = "El comprobante requiere su representación impresa"
                                End If
                            End If

                            filaOrigen("ORIGEN_ONDEMAND") = 0
                            filaValidar("Documentos_IdDoc") = DBNull.Value

                            ' Only rows that are still valid after the PDF check are copied, and
                            ' only when ActivarFTP is on.
                            If CBool(filaOrigen("ESTATUS")) AndAlso ActivarFTP Then
                                archivo = CStr(filaOrigen("RutaArchivo"))
                                ' The target folder sits beside the file. For example,
                                ' "C:\in\a.xml" with CFDSerieFolio "A-15" gives
                                ' "C:\in\SATProcesados\A-15".
                                Dim carpetaDestino As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(CStr(filaOrigen("RutaArchivo"))), "SATProcesados", CStr(filaOrigen("CFDSerieFolio")))
                                CopyFileToDirectory(archivo, carpetaDestino)

                                If System.IO.File.Exists(rutaPdf) Then
                                    ' The path is upper-cased before the swap, so "C:\in\a.xml"
                                    ' becomes "C:\IN\A.PDF".
                                    archivo = archivo.ToUpper().Replace(".XML", ".PDF")
                                    CopyFileToDirectory(archivo, carpetaDestino)
                                End If
                            End If

                            ' The UI is pumped between rows so the wait form and the validated
                            ' grid repaint during a long batch.
                            Application.DoEvents()
                            ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
                        Catch ex As Exception
                            filaOrigen("ESTATUS") = False
                            filaOrigen("ESTATUS_DESCRIPCION") = ex.Message
                            filaOrigen("ORIGEN_ONDEMAND") = 0
                            filaValidar("Documentos_IdDoc") = DBNull.Value
                        End Try
                    End If
                End If

                ' The last-row test is read before MoveNext, so the last visible row is still
                ' processed before the loop ends.
                esUltimo = ImportCFDGrid.ValidateFilesGridView.IsLastVisibleRow
                ImportCFDGrid.ValidateFilesGridView.MoveNext()
                contador += 1
            Loop

            ' This runs after the loop over every row of ImportTable, including rows the grid did not show.
            If CONFIG.LicenseSerial = "XXXX-XXXX-XXXX-XXXX" Then
                ' The company record is fetched once and compared against every row.
                compania = New CLS_CompaniaBAL().GetCompaniaInfo()

                For Each fila In ImportTable.Rows
                    ' Only rows with the company's RFC are checked. Dots and commas are removed
                    ' from both names first, so "ACME, S.A." and "ACME SA" count as a match.
                    If fila("RFC") = compania.Rfc AndAlso fila("Razon_Social").ToString().Replace(".", String.Empty).Replace(",", String.Empty) <> compania.RazonSocial.Replace(".", String.Empty).Replace(",", String.Empty) Then
                        ' DOCS_LDC is optional in ImportTable's schema, so it is only written when present.
                        If fila.Table.Columns.Contains("DOCS_LDC") Then fila("DOCS_LDC") = False
                        fila("ESTATUS") = False
                        ' The message quotes both names as they stand, not the stripped forms that
                        ' were compared.
                        fila("ESTATUS_DESCRIPCION") = "La razón social del comprobante " + fila("Razon_Social") + " no coincide con la razón social de la compañía " + compania.RazonSocial
                        fila("ORIGEN_ONDEMAND") = 0
                    End If
                Next

                ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
            End If

            ' The wait form closes only on this path, matching the ShowWaitForm call made before
            ' the loop.
            Me.CloseWaitForm()
        End If
    End Sub

End Class
