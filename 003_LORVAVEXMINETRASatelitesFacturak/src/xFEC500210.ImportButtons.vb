' Toolbar click handlers for the xFEC500210 form, which act on the document rows ticked in the
' gvDocumentos grid or on files in configured input folders. Row actions read the picks through
' _treeListMultipleSelection: one previews an invoice and one deletes operations along with their
' linked SQL rows. Three import paths parse files into operations, and each ends by clearing the
' selection and calling actualizarVista to refresh the grid. _gConfigInfo and _vGalbedexOnQInfo
' are shared state: BtnImportaNavision may reload _vGalbedexOnQInfo, and BtnImportaGalbedexOnQ
' reads it. Errors are caught in each handler and shown in message boxes, so none reaches the
' caller.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Framework.Common
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.PROCNASA.DataAccess
Imports CFDv40.CLS_General

Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Selection helper over the documents grid. The handlers read SelectedCount and cast
    ''' GetSelectedRow(i) to DataRowView to get column values, so the row order follows this object
    ''' and not the grid's sort.
    ''' </summary>
    Private _treeListMultipleSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection


    ''' <summary>
    ''' General configuration read only by BtnImportaNavision. When it is Nothing, that handler
    ''' skips the prefactura check and goes straight to the XML import.
    ''' </summary>
    Private _gConfigInfo As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
    ''' <summary>
    ''' Importer settings that supply the input directory and the TipoInterfaz format code to
    ''' BtnImportaGalbedexOnQ. BtnImportaNavision replaces this value when ImportProcessPrefacturas
    ''' is 2.
    ''' </summary>
    Private _vGalbedexOnQInfo As CLS_GalbedexOnQInfo


#Region "Funciones / Subs Privados de la Clase"

#Region "Funciones / Sub Click Barras de Herramientas"

    ''' <summary>
    ''' Sub Click - Ejecutar Proceso
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnGeneraFacturas(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Only the first selected row (index 0) becomes a preview. The progress bar's maximum is
        ' the selected count, but it steps just once.
        Try
            Dim vCLS_OperacionBAL As New CLS_OperacionBAL
            Dim vCLS_OperacionInfo As CLS_OperacionInfo
            Dim vCLS_serieBAL As New CLS_SerieBAL
            Dim vCLS_serieInfo As CLS_SerieInfo
            Dim vCLS_tipocomprobanteBAL As New CLS_TipoComprobanteBAL
            Dim vCLS_tipoComprobanteInfo As CLS_TipoComprobanteInfo

            ' The bar is made visible and reset before the lookups. DoEvents lets it paint before
            ' the blocking calls below run on the UI thread.
            prgProceso.Visible = True
            prgProceso.BringToFront()
            prgProceso.Reset()
            prgProceso.MaxValue = _treeListMultipleSelection.SelectedCount
            Application.DoEvents()

            ' With nothing selected, no lookup runs, and only the Finally block takes effect.
            If _treeListMultipleSelection.SelectedCount > 0 Then
                Dim DynamicKey As String
                Dim vocCuenta As String

                ' Two columns of the first row are read: the operation key and the series code.
                ' The series found by that code supplies OperationType for the voucher type and is
                ' passed with the key to load the operation.
                DynamicKey = (CType(_treeListMultipleSelection.GetSelectedRow(0), DataRowView))(p.a(-2138058951))
                vocCuenta = (CType(_treeListMultipleSelection.GetSelectedRow(0), DataRowView))(p.a(-2138170821))
                vCLS_serieInfo = vCLS_serieBAL.GetSeriesBySerie(vocCuenta)
                vCLS_tipoComprobanteInfo = vCLS_tipocomprobanteBAL.GetTipoComprobante(vCLS_serieInfo.OperationType)
                vCLS_OperacionInfo = vCLS_OperacionBAL.GetOperacion(vCLS_serieInfo, DynamicKey)
                ' The loaded operation gets the current moment as its invoice date, and the
                ' voucher type is attached before the preview selector receives it. The preview
                ' therefore reflects now, not the stored date.
                vCLS_OperacionInfo.InvoiceDate = Now
                vCLS_OperacionInfo.TipoComprobante = vCLS_tipoComprobanteInfo
                CLS_FacturaPreview.ShowPreviewSelector(vCLS_OperacionInfo, vCLS_serieInfo, vCLS_tipoComprobanteInfo)

                prgProceso.PerformStep()
                Application.DoEvents()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(p.a(-2138055926), ex.Message))
        Finally
            ' Runs on success and on error, so the bar is always hidden and the selection emptied
            ' before the next click.
            prgProceso.Visible = False
            _treeListMultipleSelection.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Sub Click - Buscar Documentos
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnBuscaDocumentos(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        Try
            ' Only opens the grid's built-in find panel; no query is run here.
            gvDocumentos.ShowFindPanel()
        Catch ex As Exception
            MessageBox.Show(p.a(-2138170498) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sub Click - Eliminar Documentos
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnEliminaDocumentos(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        Try
            Dim vCLS_OperacionBAL As New CLS_OperacionBAL
            Dim vCLS_OperacionInfo As New CLS_OperacionInfo
            Dim vCLS_serieBAL As New CLS_SerieBAL
            Dim vCLS_serieInfo As CLS_SerieInfo
            Dim vDynamicKey As Integer
            Dim voCuenta As String


            ' Answering No leaves every row untouched. Answering Yes processes each selected row
            ' in turn.
            If (MessageBox.Show(p.a(-2138164287), p.a(-2138056173), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                For Idx As Integer = 0 To _treeListMultipleSelection.SelectedCount - 1
                    ' The key is held as Integer here, but as String in the preview handler. A
                    ' value that cannot convert throws into the Catch and stops the loop; rows
                    ' handled before it stay deleted.
                    vDynamicKey = (TryCast(_treeListMultipleSelection.GetSelectedRow(Idx), DataRowView))(p.a(-2138058951))
                    voCuenta = (TryCast(_treeListMultipleSelection.GetSelectedRow(Idx), DataRowView))(p.a(-2138170821))
                    ' The series found by code supplies BookId, which is used both by Delete and
                    ' to find the header and detail tables below.
                    vCLS_serieInfo = vCLS_serieBAL.GetSeriesBySerie(voCuenta)

                    vCLS_OperacionInfo = New CLS_OperacionInfo
                    ' The operation is loaded before Delete so that ExtraNumerico9 is still
                    ' readable once the record is removed. The instance created just above is
                    ' replaced here.
                    vCLS_OperacionInfo = vCLS_OperacionBAL.GetOperacion(vCLS_serieInfo, vDynamicKey)
                    vCLS_OperacionBAL.Delete(vCLS_serieInfo.BookId, vDynamicKey)

                    Dim vCLS_BookBAL As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
                    Dim vCLS_BookInfo As New CLS_BookInfo
                    Dim blobSQL As String
                    With vCLS_OperacionInfo
                        ' ExtraNumerico9 is read as a linked book id. Convert.ToInt32 rounds a
                        ' fraction to the nearest even number, so 2.5 gives 2. A value of 0 or
                        ' less skips the extra cleanup.
                        Dim Book As Integer = Convert.ToInt32(vCLS_OperacionInfo.ExtraNumerico9)
                        If Book > 0 Then
                            vCLS_BookInfo = vCLS_BookBAL.GetBook(Book)
                            ' The linked book's name selects one of three SQL statements. Each is
                            ' formatted with the key and the book's HeaderTableName, and runs only
                            ' when that name is not blank. The first case uses its own template
                            ' with a 3000-second timeout. The other two share a template, with 30
                            ' and 300 seconds. A name matching no case runs nothing.
                            Select Case vCLS_BookInfo.Name
                                Case p.a(-2138164351)
                                    Dim xVersion As String = vCLS_BookInfo.HeaderTableName
                                    If xVersion.Trim() <> String.Empty Then
                                        blobSQL = String.Format(p.a(-2138166203), vDynamicKey, xVersion)
                                        SqlHelper.ExecuteNonQuery(blobSQL, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 3000)
                                    End If
                                Case p.a(-2138164328)
                                    Dim xVersion As String = vCLS_BookInfo.HeaderTableName
                                    If xVersion.Trim() <> String.Empty Then
                                        blobSQL = String.Format(p.a(-2138166248), vDynamicKey, xVersion)
                                        SqlHelper.ExecuteNonQuery(blobSQL, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 30)
                                    End If
                                Case p.a(-2138166161)
                                    Dim xVersion As String = vCLS_BookInfo.HeaderTableName
                                    If xVersion.Trim() <> String.Empty Then
                                        blobSQL = String.Format(p.a(-2138166248), vDynamicKey, xVersion)
                                        SqlHelper.ExecuteNonQuery(blobSQL, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 300)
                                    End If
                            End Select
                        End If
                    End With

                    ' Back to the series' own book, whose header and detail table names build the
                    ' remaining statements.
                    vCLS_BookInfo = vCLS_BookBAL.GetBook(vCLS_serieInfo.BookId)
                    blobSQL = String.Format(p.a(-2138166105), vCLS_BookInfo.HeaderTableName, vDynamicKey)
                    ' A scalar is read from the header table for this key. Its first character,
                    ' compared with a fixed value, decides whether the next statement targets the
                    ' header table or the detail table. A Nothing result takes the detail branch.
                    Dim VersionClassic As String = SqlHelper.ExecuteScalar(blobSQL, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 300)

                    If (Not (IsNothing(VersionClassic)) AndAlso VersionClassic.Substring(0, 1) = p.a(-2138165920)) Then
                        blobSQL = String.Format(p.a(-2138165912), vCLS_BookInfo.HeaderTableName, vDynamicKey)
                    Else
                        blobSQL = String.Format(p.a(-2138165822), vCLS_BookInfo.DetailTableName, vDynamicKey)
                    End If
                    SqlHelper.ExecuteNonQuery(blobSQL, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 300)

                    ' This final statement uses both table names and the key. It runs for every
                    ' row, after whichever branch statement was chosen.
                    blobSQL = String.Format(p.a(-2138165693), vCLS_BookInfo.HeaderTableName, vCLS_BookInfo.DetailTableName, vDynamicKey)
                    SqlHelper.ExecuteNonQuery(blobSQL, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 300)
                Next
                ' Reached only when every row succeeded. An exception mid-loop skips this, so the
                ' grid is neither cleared nor refreshed.
                _treeListMultipleSelection.ClearSelection()
                actualizarVista()
            End If
        Catch ex As Exception
            MessageBox.Show(p.a(-2138165550) & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Sub Click - Importar Prefacturas
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnImportaGalbedexOnQ(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try

            ' Counts the files passed to a parser. The total is shown only when it is above zero.
            Dim Idx As Integer = 0
            ' _vGalbedexOnQInfo must be loaded before this runs; the Navision import also reloads
            ' it when ImportProcessPrefacturas is 2.
            Dim dir As String = _vGalbedexOnQInfo.DirectorioDeEntrada
            Dim directorio As String = dir

            ' The raw configured path is stored globally before mod_path_ normalises it.
            ' BtnImportaGalbedexOnQFastData stores the normalised path instead.
            MOD_General.gSystemConfig.InputDirectory = directorio
            directorio = PROCNASA.Funciones.mod_path_(directorio.Trim())
            ' A path that is blank after normalising shows a message and exits without refreshing
            ' the grid.
            If (String.IsNullOrEmpty(directorio.Trim())) Then
                MessageBox.Show(p.a(-2138165573))
                Exit Sub
            End If
            If (Not (System.IO.Directory.Exists(directorio))) Then
                MessageBox.Show(p.a(-2138165438) + directorio)
                Exit Sub
            End If
            Dim Nombre As String = p.a(-2138165499)
            ' GetFiles searches only the top folder for the fixed pattern.
            Dim vfiles As String() = System.IO.Directory.GetFiles(directorio, Nombre)
            If (Not (vfiles Is Nothing)) Then
                If (vfiles.Length > 0) Then
                    ' First pass: comprobarArchivo gives each file a name. If no file with that
                    ' name exists yet, the file is copied to it and the original deleted, which
                    ' amounts to a rename. If the name is unchanged, the target is the file
                    ' itself, so nothing happens.
                    For Each sFile As String In vfiles
                        Dim fi As New System.IO.FileInfo(sFile)
                        Dim vNombreArchivo As String = comprobarArchivo(fi)
                        If (Not (System.IO.File.Exists(fi.Directory.FullName + p.a(-2138062699) + vNombreArchivo))) Then
                            System.IO.File.Copy(fi.FullName, fi.Directory.FullName + p.a(-2138062699) + vNombreArchivo)
                            System.IO.File.Delete(fi.FullName)
                        End If
                    Next
                    ' The folder is scanned again so the parse loop sees the names left by the
                    ' first pass.
                    vfiles = System.IO.Directory.GetFiles(directorio, Nombre)
                    For Each sFile As String In vfiles
                        Dim vFileInfo As New System.IO.FileInfo(sFile)
                        Dim vCLS_GalbedexOnQBAL As New CLS_GalbedexOnQBAL
                        ' TipoInterfaz picks the parser: 0, 1 and 2 each map to a different BAL
                        ' method. Any other value shows a message and leaves the loop at once.
                        ' With code 3 and five files, no file is parsed, Idx stays 0 and no count
                        ' is shown. Parsed files are not moved by this handler.
                        Select Case _vGalbedexOnQInfo.TipoInterfaz
                            Case 0
                                vCLS_GalbedexOnQBAL.GetDataXLS(vFileInfo)
                            Case 1
                                vCLS_GalbedexOnQBAL.GetDataXLSTampico(vFileInfo)
                            Case 2
                                vCLS_GalbedexOnQBAL.GetDataXLSGarberex(vFileInfo)
                            Case Else
                                MessageBox.Show(p.a(-2138165487), p.a(-2138142422))
                                Exit For
                        End Select
                        Idx += 1
                    Next
                End If
            End If
            If (Idx > 0) Then
                MessageBox.Show(p.a(-2138165285) & Idx)
            End If
            _treeListMultipleSelection.ClearSelection()
            actualizarVista()
        Catch ex As Exception
            MessageBox.Show(String.Format(p.a(-2138165314), ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Sub Click - Importar Prefacturas
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnImportaGalbedexOnQFastData(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try

            Dim Idx As Integer = 0
            ' The configuration is loaded from the BAL twice, once for the directory and once for
            ' Serie. The _vGalbedexOnQInfo field is not used here.
            Dim vCLS_GalbedexOnQBAL As New CLS_GalbedexOnQBAL
            Dim dir As String = vCLS_GalbedexOnQBAL.LoadGeneralConfiguracion.DirectorioDeEntrada
            Dim directorio As String = dir

            directorio = PROCNASA.Funciones.mod_path_(directorio.Trim())
            Dim DirClientes As String = String.Empty
            Dim vSerie As String = vCLS_GalbedexOnQBAL.LoadGeneralConfiguracion.Serie

            ' The already normalised path is stored before it is checked.
            MOD_General.gSystemConfig.InputDirectory = directorio
            If (String.IsNullOrEmpty(directorio.Trim())) Then
                MessageBox.Show(p.a(-2138165573))
                Exit Sub
            Else
                If (Not (System.IO.Directory.Exists(directorio))) Then
                    MessageBox.Show(p.a(-2138165345) + directorio)
                    Exit Sub
                Else
                    Dim Nombre As String = p.a(-2138167261)
                    Dim vfiles As String() = System.IO.Directory.GetFiles(directorio, Nombre)
                    If (Not (vfiles Is Nothing)) Then
                        If (vfiles.Length > 0) Then
                            For Each Archivo As String In vfiles
                                Dim vFileInfo As New System.IO.FileInfo(Archivo)

                                Dim vNombreArchivo As String = vFileInfo.FullName
                                ' A file that disappeared since the scan is skipped.
                                If Not (System.IO.File.Exists(vNombreArchivo)) Then
                                    Continue For
                                End If
                                Dim vStream As System.IO.StreamReader = Nothing
                                ' The file is read with Encoding.Default, the system ANSI code
                                ' page on .NET Framework.
                                vStream = New System.IO.StreamReader(vNombreArchivo, System.Text.Encoding.Default)
                                ' Each file becomes one new operation, with fixed payment values,
                                ' parity 1.0 and the current moment as its invoice date.
                                Dim vCLS_OperacionInfo As CLS_OperacionInfo = New CLS_OperacionInfo()
                                vCLS_OperacionInfo.FechaFactura = Now
                                vCLS_OperacionInfo.FormaPago = p.a(-2138167249)
                                vCLS_OperacionInfo.CondicionesPago = p.a(-2138167279)
                                vCLS_OperacionInfo.MetodoPago = p.a(-2138064429)
                                vCLS_OperacionInfo.Moneda = p.a(-2138052373)
                                vCLS_OperacionInfo.Paridad = 1.0

                                ' Running totals per file. ISHImporte and TotalImpuesto sum the
                                ' detail amounts and taxes. SegundoPorcentaje sums column 10 of
                                ' one record type. ISHImporte2, Descuento2 and TotalIva sum
                                ' columns 8, 9 and 10 of another.
                                Dim TotalImpuesto As Double = 0.0
                                Dim SegundoPorcentaje As Double = 0.0
                                Dim ISHImporte As Double = 0
                                Dim TotalIva As Double = 0.0
                                Dim ISHImporte2 As Double = 0.0
                                Dim Descuento2 As Double = 0.0
                                Dim bandera As Boolean = True
                                Try
                                While Not (vStream.EndOfStream)
                                    Dim Registro As String = String.Empty
                                    Registro = vStream.ReadLine
                                    ' Field 0 holds the record type, and blank lines are skipped.
                                    ' Columns are read by fixed index, so a short record throws
                                    ' IndexOutOfRangeException into the outer Catch. That ends the
                                    ' whole import, leaving the remaining files unprocessed; the
                                    ' Finally still closes this reader.
                                    Dim Linea As String() = Split(Registro, p.a(-2138167061))
                                    If (Not (Linea Is Nothing) AndAlso Registro.Trim() <> String.Empty) Then
                                        Select Case Linea(0)

                                            Case p.a(-2138167053)
                                                ' The header record sets NumeroControl from fields 3
                                                ' and 1 and the declared total from field 10,
                                                ' through implicit string conversion.
                                                vCLS_OperacionInfo.NumeroControl = String.Format(p.a(-2138167045), Linea(3), Linea(1))
                                                vCLS_OperacionInfo.TotalImporte = Linea(10)
                                            Case p.a(-2138167095)
                                                ' The tax record sets the rate from field 6 and the
                                                ' declared tax total from field 10.
                                                vCLS_OperacionInfo.TasaIva = Linea(6)
                                                vCLS_OperacionInfo.TotalIva = Linea(10)
                                            Case p.a(-2138111179)
                                                ' Each detail record becomes a line: quantity from
                                                ' field 6, unit value from 7, amount from 8, tax
                                                ' from 9, description from 12, with a fixed unit.
                                                Dim vCLS_OperacionDetalleInfo As New CLS_OperacionDetalleInfo
                                                With vCLS_OperacionDetalleInfo
                                                    .Cantidad = CDec(Linea(6))
                                                    .Identificacion = String.Empty
                                                    .ValorUnitario = Linea(7)
                                                    .Descripcion = CStr(Linea(12))
                                                    .Importe = Linea(8)
                                                    .IvaImporte = Linea(9)
                                                    .Unidades = p.a(-2138167087)
                                                End With
                                                vCLS_OperacionInfo.Detalle.Add(vCLS_OperacionDetalleInfo)
                                                ISHImporte += Convert.ToDouble(vCLS_OperacionDetalleInfo.Importe)
                                                TotalImpuesto += Convert.ToDouble(vCLS_OperacionDetalleInfo.IvaImporte)

                                            Case p.a(-2138159181)
                                                ' Adding a String field to a Double relies on
                                                ' implicit numeric conversion; text that is not a
                                                ' number throws into the outer Catch.
                                                SegundoPorcentaje += Linea(10)
                                            Case p.a(-2138167074)
                                                ISHImporte2 += Linea(8)
                                                Descuento2 += Linea(9)
                                                TotalIva += Linea(10)
                                        End Select
                                    End If
                                End While
                                Finally
                                ' Closing in Finally releases the file handle even after a parse
                                ' error, so the file can be moved later.
                                vStream.Close()
                                vStream.Dispose()
                                End Try

                                ' Absolute values of the adjustment sums are subtracted. For
                                ' example, details of 100 and 50 with taxes of 16 and 8, plus an
                                ' adjustment record with column 8 at -10 and column 9 at -1.6,
                                ' give ISHImporte 140 and TotalImpuesto 22.4.
                                TotalImpuesto = TotalImpuesto - Math.Abs(Descuento2)
                                ISHImporte = ISHImporte - Math.Abs(ISHImporte2)

                                ' The file is accepted only if the declared tax equals the rounded
                                ' net tax, and the declared total equals the sum of the rounded
                                ' net amount, net tax and SegundoPorcentaje. Continuing the
                                ' example with SegundoPorcentaje 0, the declared values must be
                                ' 22.4 and 162.4.
                                If (vCLS_OperacionInfo.TotalIva <> Math.Round(TotalImpuesto, 2)) Then bandera = False
                                If (vCLS_OperacionInfo.TotalImporte <> Math.Round(Math.Round(ISHImporte, 2) + Math.Round(TotalImpuesto, 2) + Math.Round(SegundoPorcentaje, 2), 2)) Then bandera = False
                                If (bandera) Then

                                    ' On acceptance, the amounts are rebuilt. DescuentoImporte
                                    ' takes the absolute column-10 sum, ISHImporte is set to 0,
                                    ' and SegundoPorcentaje goes to ExtraNumerico1. The stored
                                    ' TotalImporte is Subtotal plus TotalIva, without
                                    ' SegundoPorcentaje: with SegundoPorcentaje 5, the checked
                                    ' total is 167.4 but the stored one is 162.4.
                                    vCLS_OperacionInfo.Subtotal = ISHImporte
                                    vCLS_OperacionInfo.DescuentoImporte = Math.Abs(TotalIva)
                                    vCLS_OperacionInfo.TotalIva = vCLS_OperacionInfo.TotalIva
                                    vCLS_OperacionInfo.ISHImporte = 0
                                    vCLS_OperacionInfo.ExtraNumerico1 = SegundoPorcentaje
                                    vCLS_OperacionInfo.TotalImporte = vCLS_OperacionInfo.Subtotal + vCLS_OperacionInfo.ISHImporte + vCLS_OperacionInfo.TotalIva


                                    ' The series comes from the configured Serie on each file, and
                                    ' the branch is always Sucursal id 1.
                                    Dim vCLS_serieInfo As New CLS_SerieInfo
                                    vCLS_serieInfo = (New CLS_SerieBAL).GetSeriesBySerie(vSerie)
                                    Dim vCLS_SurcursalInfo As New CLS_SurcursalInfo
                                    vCLS_SurcursalInfo = (New CLS_SucursalBAL).GetSucursal(1)

                                    vCLS_OperacionInfo.BookId = vCLS_serieInfo.BookId
                                    vCLS_OperacionInfo.Sucursal = vCLS_SurcursalInfo


                                    ' Only saved files are counted in Idx.
                                    Call New CLS_OperacionBAL().Save(vCLS_serieInfo, vCLS_OperacionInfo)
                                    Idx += 1
                                    ' An accepted file moves to a subfolder named by appending a
                                    ' fixed suffix to the input path, created on first use. An
                                    ' existing file of the same name is deleted first, because
                                    ' File.Move throws when the destination exists.
                                    Dim vDirectorio As String = directorio + p.a(-2138167130)
                                    If Not System.IO.Directory.Exists(vDirectorio) Then
                                        System.IO.Directory.CreateDirectory(vDirectorio)
                                    End If
                                    Dim vNewName As String = System.IO.Path.Combine(vDirectorio, vFileInfo.Name)
                                    If (System.IO.File.Exists(vNewName)) Then
                                        System.IO.File.Delete(vNewName)
                                    End If
                                    System.IO.File.Move(vFileInfo.FullName, vNewName)
                                Else
                                    ' A rejected file is not saved and not counted. It moves to a
                                    ' different subfolder, with the same create-and-replace steps.
                                    Dim veDirectorio As String = directorio + p.a(-2138167112)
                                    If Not System.IO.Directory.Exists(veDirectorio) Then
                                        System.IO.Directory.CreateDirectory(veDirectorio)
                                    End If
                                    Dim vNewName As String = System.IO.Path.Combine(veDirectorio, vFileInfo.Name)
                                    If (System.IO.File.Exists(vNewName)) Then
                                        System.IO.File.Delete(vNewName)
                                    End If
                                    System.IO.File.Move(vFileInfo.FullName, vNewName)
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            ' Unlike the other imports, the count is shown even when it is zero.
            MessageBox.Show(p.a(-2138165285) & Idx)
            _treeListMultipleSelection.ClearSelection()
            actualizarVista()
        Catch ex As Exception
            MessageBox.Show(String.Format(p.a(-2138165314), ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Sub Click - Importar Prefacturas
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnImportaNavision(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' With configuration present and ImportProcessPrefacturas equal to 2, the importer
            ' settings are reloaded into the shared field. TipoInterfaz 4 then hands over to
            ' IsCleanInterface and skips the XML import and the refresh. Any other code continues
            ' below, and the reloaded field remains for BtnImportaGalbedexOnQ.
            If (Not (_gConfigInfo Is Nothing) AndAlso _gConfigInfo.ImportProcessPrefacturas = 2) Then
                _vGalbedexOnQInfo = New CLS_GalbedexOnQBAL().LoadGeneralConfiguracion
                If (_vGalbedexOnQInfo.TipoInterfaz = 4) Then
                    IsCleanInterface()
                    Exit Sub
                End If
            End If


            Dim Idx As Integer = 0
            ' The Navision configuration is loaded here for the directory and again below into
            ' vInfo, which is passed to every file import.
            Dim dir As String = New CLS_XMLNavisionBAL().LoadGeneralConfiguracion.DirectorioEntrada
            Dim directorio As String = dir

            ' As in BtnImportaGalbedexOnQ, the raw path is stored globally before normalising.
            MOD_General.gSystemConfig.InputDirectory = directorio
            directorio = PROCNASA.Funciones.mod_path_(directorio.Trim())
            If (String.IsNullOrEmpty(directorio.Trim())) Then
                MessageBox.Show(p.a(-2138167161))
                Exit Sub
            End If
            If (Not (System.IO.Directory.Exists(directorio))) Then
                MessageBox.Show(String.Format(p.a(-2138166962), directorio))
                Exit Sub
            End If
            Dim vInfo As CLS_XMLNavisionInfo = New CLS_XMLNavisionBAL().LoadGeneralConfiguracion
            ' Files go through the same rename-then-rescan passes as BtnImportaGalbedexOnQ. Here
            ' each target path is built from a format template with the folder and the new name.
            Dim vFiles As String() = System.IO.Directory.GetFiles(directorio, p.a(-2138110661))
            If (Not (vFiles Is Nothing)) Then
                If (vFiles.Length > 0) Then
                    For Each sFile As String In vFiles
                        ' Antes de importar, verificamos que el archivo no se llame igual a otro que ya este incluido en el Aplicativo
                        Dim fi As New System.IO.FileInfo(sFile)
                        Dim vNombreArchivo As String = comprobarArchivo(fi)
                        If Not (System.IO.File.Exists(String.Format(p.a(-2138056882), fi.Directory.FullName, vNombreArchivo))) Then
                            System.IO.File.Copy(fi.FullName, String.Format(p.a(-2138056882), fi.Directory.FullName, vNombreArchivo))
                            System.IO.File.Delete(fi.FullName)
                        End If
                    Next
                    vFiles = System.IO.Directory.GetFiles(directorio, p.a(-2138110661))
                    For Each sFile As String In vFiles
                        Dim vFileInfo As New System.IO.FileInfo(sFile)
                        ' A new BAL imports each file. An exception stops the loop: earlier files
                        ' are already imported, and no count is shown.
                        Call New CLS_XMLNavisionBAL().ImportXMLMGARZA(vFileInfo, vInfo)
                        Idx += 1
                    Next
                End If
            End If
            If (Idx > 0) Then
                MessageBox.Show(p.a(-2138165285) & Idx)
            End If
            ' The selection is cleared only when the grid has rows; the view is refreshed either
            ' way.
            If (gvDocumentos.RowCount > 0) Then
                _treeListMultipleSelection.ClearSelection()
            End If
            actualizarVista()
        Catch ex As Exception
            MessageBox.Show(String.Format(p.a(-2138167022), ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Sub Click - Cerrar Ventana
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnCerrar(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Sub Click - ABRIR CREACION DE SERIES
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnAbrirSeries(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' When this form sits inside a parent control, the series form becomes an MDI child of the
        ' form holding that parent and is shown modeless. Otherwise it opens as a modal dialog.
        ' ViewSeries is passed on in both cases.
        Dim vForm As New xFEC510010
        If (Not (Parent Is Nothing)) Then
            vForm.MdiParent = Parent.FindForm()
            vForm.ViewSeries = ViewSeries
            vForm.Show()
            Exit Sub
        End If
        vForm.ViewSeries = ViewSeries
        vForm.ShowDialog()
    End Sub


#End Region

#End Region

End Class
