' Imports invoice operations from files in a configured input folder and keeps the form's grid of
' pending operations current. The bbtnImportMicrosPOS handler parses each ".tck" file line by line
' into one operation, checks its tax and grand totals, saves it through CLS_OperacionBAL, and
' moves the file into a "Procesados" or "Error" subfolder. The XML handlers first strip spaces and
' commas from file names with comprobarArchivo, then pass each file to a business-layer import.
' The bbtnImportNavision handler sends the work to ImportXMLOnQ only after it has stored
' HamptomOnQConfigInfo, which ImportXMLOnQ reads. Every import path ends in InitData, which
' reloads dtOperationTable and rebinds the grid through LoadGridDataSource.
Imports System.IO

Imports DevExpress.XtraGrid.Views.Grid

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms

Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports System.Text

Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Class Fields "

    '--------------------------------------------------------------------------------------------
    ' Tabla de todas las operaciones (Facturas)
    ' 
    '--------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------
    ' Variables para capturar datos del catalogo de productos
    '----------------------------------------------------------------------------------------------
    ' Propiedades de la FacturaK
    '----------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------

#End Region

#Region "EventHandlers"

    ''' <summary>
    ''' Each ticket file becomes at most one operation. An exception anywhere, such as a missing
    ''' field or a non-numeric value, reaches the outer Catch and stops the whole loop. Files
    ''' handled before that point have already been saved and moved, and the remaining files stay in
    ''' the input folder.
    ''' </summary>
    Private Sub bbtnImportMicrosPOS_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnImportMicrosPOS.ItemClick

        Try

            Dim GalbedexOnQBAL As New BusinessLayer.Interfaces.CLS_GalbedexOnQBAL
            ' LoadGeneralConfiguracion is called twice here, once for the folder and once for the
            ' series, so both values come from separate loads.
            Dim Directorio As String = GalbedexOnQBAL.LoadGeneralConfiguracion.DirectorioDeEntrada
            Directorio = LORVAVEX.PROCNASA.Funciones.mod_path_(Directorio.Trim())
            Dim Serie As String = ""

            Serie = GalbedexOnQBAL.LoadGeneralConfiguracion().Serie
            gSystemConfig.InputDirectory = Directorio

            If String.IsNullOrEmpty(Directorio.Trim()) Then
                MessageBox.Show("No está configurado el Directorio de Entrada para los Archivos CSV")
                Exit Sub
            ElseIf Not IO.Directory.Exists(Directorio) Then
                MessageBox.Show("No existe el Directorio de Entrada para los Archivos Micros: " & Directorio)
                Exit Sub
            Else

                Dim NumeroFacturasImportadas As Integer = 0
                Dim Files As String()
                ' Only files with the ".tck" extension in the top folder are read. Subfolders such
                ' as Procesados and Error are not searched, so moved files are not picked up
                ' again.
                Files = Directory.GetFiles(Directorio, "*.tck")

                If Files IsNot Nothing AndAlso Files.Length > 0 Then

                    For Each strFileName As String In Files
                        Dim fileinfo As New FileInfo(strFileName)

                        Dim currentfile As String
                        currentfile = fileinfo.FullName

                        If File.Exists(currentfile) Then

                            Dim MyStreamReader As StreamReader = Nothing
                            MyStreamReader = New StreamReader(currentfile, Encoding.Default)

                            ' Payment form, conditions, method, currency and a parity of 1 are
                            ' fixed values for every imported ticket. Only the control number,
                            ' totals, tax rate and detail lines come from the file.
                            Dim Operation As New CLS_OperacionInfo
                            Operation.FechaFactura = Now
                            Operation.FormaPago = "PAGO EN UNA SOLA EXHIBICIÓN"
                            Operation.CondicionesPago = "UNA SOLA EXHIBICION"
                            Operation.MetodoPago = "EFECTIVO"
                            Operation.Moneda = "MXN"
                            Operation.Paridad = 1
                            Dim Detail As CLS_OperacionDetalleInfo

                            Dim ImporteTotal As Double = 0
                            Dim IvaTotal As Double = 0
                            Dim ImporteConPropina As Double = 0
                            Dim DescuentoImporte As Double = 0
                            Dim DescuentoIva As Double = 0
                            Dim DescuentoTotal As Double = 0
                            Dim validFile As Boolean = True

                            'Aca leemos el archivo por lineas 
                            Try
                            ' Each line is a record whose first pipe-separated field selects its
                            ' type. Blank lines are skipped, and record types not listed below are
                            ' ignored.
                            While MyStreamReader.EndOfStream <> True
                                Dim LineString As String = ""
                                Dim StrArray() As String
                                LineString = MyStreamReader.ReadLine()
                                StrArray = Split(LineString, "|")
                                If StrArray IsNot Nothing AndAlso LineString.Trim <> String.Empty Then
                                    Select Case StrArray(0)

                                        Case "T"

                                            ' The control number joins field 3 and field 1 with a
                                            ' dash; fields "1001" and "A" give "A-1001". Field 10
                                            ' is the ticket's declared grand total and is checked
                                            ' after reading.
                                            Operation.NumeroControl = String.Format("{0}-{1}", StrArray(3), StrArray(1))
                                            Operation.TotalImporte = StrArray(10)

                                        Case "I"

                                            ' The declared tax total from field 10 of the "I"
                                            ' record is later compared with the tax summed from
                                            ' the item lines.
                                            Operation.TasaIva = StrArray(6)
                                            Operation.TotalIva = StrArray(10)

                                        Case "M"

                                            ' Each "M" record adds one detail line with quantity
                                            ' (6), unit price (7), amount (8), tax (9) and
                                            ' description (12). The amount and tax are also added
                                            ' to the running sums used for validation.
                                            Detail = New CLS_OperacionDetalleInfo
                                            Detail.Cantidad = StrArray(6)
                                            Detail.Identificacion = ""
                                            Detail.ValorUnitario = StrArray(7)
                                            Detail.Descripcion = StrArray(12)
                                            Detail.Importe = StrArray(8)
                                            Detail.IvaImporte = StrArray(9)
                                            Detail.Unidades = "Servicio"

                                            Operation.Detalle.Add(Detail)

                                            ImporteTotal += Detail.Importe
                                            IvaTotal += Detail.IvaImporte

                                        Case "S"

                                            ' "S" records add to the tip amount. The tip counts
                                            ' toward the declared grand total but is kept out of
                                            ' the saved total.
                                            ImporteConPropina += StrArray(10)

                                        Case "D"

                                            ' "D" records hold discount amount, tax and total in
                                            ' fields 8, 9 and 10, and several of them add
                                            ' together.
                                            DescuentoImporte += StrArray(8)
                                            DescuentoIva += StrArray(9)
                                            DescuentoTotal += StrArray(10)

                                    End Select
                                End If
                            End While

                            Finally
                            ' The Finally block closes the reader even when parsing throws, so a
                            ' file that fails can still be moved or retried later.
                            MyStreamReader.Close()
                            MyStreamReader.Dispose()
                            End Try

                            ' Math.Abs makes discounts reduce the totals whether the file writes
                            ' them as positive or negative. For example, items of 100 and 50 with
                            ' tax 16 and 8, plus a discount line of -10 and -1.6, leave
                            ' ImporteTotal at 140 and IvaTotal at 22.4.
                            IvaTotal = IvaTotal - Math.Abs(DescuentoIva)
                            ImporteTotal = ImporteTotal - Math.Abs(DescuentoImporte)

                            ' The header tax must match the summed tax to the cent. In the
                            ' example, the "I" record's field 10 must be 22.40.
                            If Operation.TotalIva <> Math.Round(IvaTotal, 2) Then
                                validFile = False
                            End If

                            ' Each part is rounded to two decimals before the sum is rounded
                            ' again, which absorbs floating-point drift. With 140, 22.4 and a tip
                            ' of 15, the "T" record must declare 177.40 or the file goes to Error.
                            If Operation.TotalImporte <> Math.Round(Math.Round(ImporteTotal, 2) + Math.Round(IvaTotal, 2) + Math.Round(ImporteConPropina, 2), 2) Then
                                validFile = False
                            End If

                            If validFile Then
                                ' The subtotal already has discounts removed. The discount is
                                ' stored separately as a positive value taken from the "D"
                                ' records' total field.
                                Operation.Subtotal = ImporteTotal
                                Operation.DescuentoImporte = Math.Abs(DescuentoTotal)
                                Operation.TotalIva = Operation.TotalIva
                                Operation.ISHImporte = 0
                                Operation.ExtraNumerico1 = ImporteConPropina
                                ' The saved total is rebuilt without the tip. In the example it is
                                ' 140 + 0 + 22.4 = 162.4, and the 15 tip goes only into
                                ' ExtraNumerico1.
                                Operation.TotalImporte = Operation.Subtotal + Operation.ISHImporte + Operation.TotalIva

                                Dim SerieInfo As New CLS_SerieInfo
                                Dim SerieBAL As New CLS_SerieBAL
                                ' The series comes from the general configuration and gives the
                                ' book the operation is saved under. The branch is always looked
                                ' up with id 1.
                                SerieInfo = SerieBAL.GetSeriesBySerie(Serie)
                                Dim SucursalInfo As New CLS_SurcursalInfo
                                Dim SucursalBAL As New CLS_SucursalBAL
                                SucursalInfo = SucursalBAL.GetSucursal(1)

                                Operation.BookId = SerieInfo.BookId
                                Operation.Sucursal = SucursalInfo
                                Dim oOperationBal As New CLS_OperacionBAL
                                ' The count rises only after Save returns. If Save throws, the
                                ' file is neither counted nor moved.
                                oOperationBal.Save(SerieInfo, Operation)
                                'Esto es para mover el archivo procesado
                                NumeroFacturasImportadas += 1

                                ' The folder name is appended straight to Directorio with no
                                ' separator added in front of it.
                                Dim ProcessDirectory As String = String.Format("{0}Procesados{1}", Directorio, IO.Path.DirectorySeparatorChar)

                                If Not IO.Directory.Exists(ProcessDirectory) Then
                                    IO.Directory.CreateDirectory(ProcessDirectory)
                                End If

                                Dim pathDestination As String = System.IO.Path.Combine(ProcessDirectory, fileinfo.Name)

                                ' An earlier file with the same name is deleted first, because
                                ' File.Move throws when the destination already exists.
                                If System.IO.File.Exists(pathDestination) Then
                                    System.IO.File.Delete(pathDestination)
                                End If
                                System.IO.File.Move(fileinfo.FullName, pathDestination)

                            Else

                                ' Files that fail the total checks are not saved. They move to the
                                ' "Error" subfolder, replacing any file of the same name there.
                                Dim ProcessDirectory As String = String.Format("{0}Error{1}", Directorio, IO.Path.DirectorySeparatorChar)

                                If Not IO.Directory.Exists(ProcessDirectory) Then
                                    IO.Directory.CreateDirectory(ProcessDirectory)
                                End If

                                Dim pathDestination As String = System.IO.Path.Combine(ProcessDirectory, fileinfo.Name)

                                If System.IO.File.Exists(pathDestination) Then
                                    System.IO.File.Delete(pathDestination)
                                End If
                                System.IO.File.Move(fileinfo.FullName, pathDestination)

                            End If



                        End If

                    Next

                End If

                ' The count is shown even when it is zero. The check-mark selection is then
                ' cleared before the grid is reloaded with the new rows.
                MessageBox.Show("Total de Facturas Importadas: " & NumeroFacturasImportadas)
                TempGridCheckMarksSelection.ClearSelection()
                InitData()
            End If



        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnExcel_ItemClick: {0}", ex.Message))
        End Try

    End Sub
    Private Sub bbtnImportNavision_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnImportNavision.ItemClick

        Try

            ' When both configuration values match the ones tested here, the XML import is handed
            ' to ImportXMLOnQ, and this handler returns without running the import below.
            ' HamptomOnQConfigInfo must be assigned before that call, because ImportXMLOnQ reads
            ' its folder and passes it to the import.
            If GeneralConfig IsNot Nothing AndAlso GeneralConfig.ImportProcessPrefacturas = 2 Then

                Dim GalbedexOnQBAL As New BusinessLayer.Interfaces.CLS_GalbedexOnQBAL
                HamptomOnQConfigInfo = GalbedexOnQBAL.LoadGeneralConfiguracion()

                If HamptomOnQConfigInfo.TipoInterfaz = 4 Then
                    ImportXMLOnQ()
                    Exit Sub
                End If

            End If


            Dim NumeroFacturasImportadas As Integer = 0
            Dim BAL As New BusinessLayer.Interfaces.CLS_XMLNavisionBAL

            Dim Directorio As String = BAL.LoadGeneralConfiguracion.DirectorioEntrada
            gSystemConfig.InputDirectory = Directorio
            Directorio = LORVAVEX.PROCNASA.Funciones.mod_path_(Directorio.Trim())
            If String.IsNullOrEmpty(Directorio.Trim()) Then
                MessageBox.Show("No está configurado el Directorio de Entrada para los Archivos XML")
                Exit Sub
            ElseIf Not IO.Directory.Exists(Directorio) Then
                MessageBox.Show(String.Format("No existe el Directorio de Entrada para los Archivos XML: {0}", Directorio))
                Exit Sub
            Else

                ' The import configuration is loaded once and the same object is passed to every
                ' file.
                Dim NavisionConfiInfo As EntityObjects.Interfaces.CLS_XMLNavisionInfo = New BusinessLayer.Interfaces.CLS_XMLNavisionBAL().LoadGeneralConfiguracion()
                Dim Files As String()
                Files = Directory.GetFiles(Directorio, "*.xml")

                If Files IsNot Nothing AndAlso Files.Length > 0 Then
                    ' The first pass renames files by copying them and deleting the original. When
                    ' the cleaned name already exists, including names with no spaces or commas,
                    ' the file is left as it is.
                    For Each strFileName As String In Files
                        Dim info As New FileInfo(strFileName)
                        Dim nameAux As String = comprobarArchivo(info)
                        If Not System.IO.File.Exists(IO.Path.Combine(info.Directory.FullName, nameAux)) Then
                            System.IO.File.Copy(info.FullName, IO.Path.Combine(info.Directory.FullName, nameAux))
                            System.IO.File.Delete(info.FullName)
                        End If
                    Next

                    ' The folder is listed again because the first pass changed file names.
                    Files = Directory.GetFiles(Directorio, "*.xml")
                    For Each strFileName As String In Files
                        Dim info As New FileInfo(strFileName)
                        Dim BAL1 As New BusinessLayer.Interfaces.CLS_XMLNavisionBAL
                        BAL1.ImportXMLMGARZA(info, NavisionConfiInfo)
                        ' Every file passed to ImportXMLMGARZA is counted. Unlike ImportXMLOnQ, no
                        ' return value is checked.
                        NumeroFacturasImportadas += 1
                    Next
                End If

                If NumeroFacturasImportadas > 0 Then
                    MessageBox.Show("Total de Facturas Importadas: " & NumeroFacturasImportadas)
                End If

                If GridView1.RowCount > 0 Then
                    TempGridCheckMarksSelection.ClearSelection()
                End If


                InitData()

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnImportNavision_ItemClick: {0}", ex.Message))
        End Try

    End Sub

    Private Sub SalirBarLargeButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SalirBarLargeButtonItem.ItemClick
        Me.Close()
    End Sub
    Private Sub BarLargeButtonItemPendientes_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemPendientes.ItemClick
        ' When this form has a parent, the pending-items form opens non-modally under the same MDI
        ' parent; otherwise it opens as a modal dialog. Both receive the same series filter.
        Dim Pendientes As xFEC510010 = New xFEC510010()

        If Me.Parent IsNot Nothing Then
            Pendientes.MdiParent = Me.MdiParent
            Pendientes.ViewSeries = ViewSeries
            Pendientes.Show()
        Else
            Pendientes.ViewSeries = ViewSeries
            Pendientes.ShowDialog()
        End If
    End Sub

#End Region

#Region "MÉTODOS"

    Private Sub LoadUserPermissions()
        Try
            Dim Bal As New BusinessLayer.CLS_PermissionBAL
            ' The permission list is read by position, so it needs at least five entries in this
            ' order: new, edit, print preview, addenda, CFD. If the list is Nothing, the buttons
            ' keep their current state.
            FacturakPermissions = Bal.GetUserPermissionsOverFacturak()
            If FacturakPermissions IsNot Nothing Then
                bbtnNuevo.Enabled = FacturakPermissions(0)
                bbtnEditar.Enabled = FacturakPermissions(1)
                PrintPreviewBarLargeButtonItem.Enabled = FacturakPermissions(2)
                AddendaBarLargeButtonItem.Enabled = FacturakPermissions(3)
                bbtnCFD.Enabled = FacturakPermissions(4)

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try
    End Sub

    Private Sub InitData()
        Try
            Dim bal As New CLS_OperacionBAL

            ' PreFacturasPorUsuario picks between the per-user query and the general query
            ' filtered by Campos. Both results replace dtOperationTable, which LoadGridDataSource
            ' then reads.
            If PreFacturasPorUsuario Then
                dtOperationTable = bal.GetOperacionesPendientesTablePorUsuario()
            Else
                dtOperationTable = bal.GetOperacionesPendientesTable(Campos, Nothing)
            End If

            LoadGridDataSource()
            ' The product catalog header table is reloaded on every refresh together with the
            ' operations.
            Dim dsProducto As New CLS_BookDataset("eProduct")
            dtCatalagoProductos = dsProducto.HeaderTable
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub LoadGridDataSource()

        Try

            ' The grid is unbound and DoEvents lets it repaint before the filtered view is
            ' attached.
            GridControl1.DataSource = Nothing
            Application.DoEvents()

            Dim DV As New DataView(dtOperationTable)

            ' Rows whose isGenerated is 1 are hidden, while null counts as not generated.
            ' ViewSeries is inserted as written into an IN list, so it must already be in DataView
            ' filter syntax; "'A','B'" gives "Serie in ('A','B')".
            DV.RowFilter = "(isGenerated<>1 or isGenerated is null) " & IIf(ViewSeries <> "", String.Format(" and Serie in ({0})", ViewSeries), "")

            GridControl1.DataSource = DV
            Application.DoEvents()

        Catch ex As Exception
            MessageBox.Show(String.Format("LoadGridDataSource: {0}", ex.Message))
        End Try
    End Sub
    Private Sub CenterControls()
        ' The progress control is centred in the client area. A client height of 600 and a control
        ' height of 100 give a top of 250.
        XtraProgressControl1.Top = (Me.ClientSize.Height / 2) - (XtraProgressControl1.Height / 2)
        XtraProgressControl1.Left = (Me.ClientSize.Width / 2) - (XtraProgressControl1.Width / 2)
    End Sub
    ''' <summary>
    ''' Builds a new name by walking the name one character at a time with the 1-based Mid and
    ''' dropping every space and comma; "Factura 1,2.xml" becomes "Factura12.xml". If an exception
    ''' occurs, it shows the message and returns an empty string.
    ''' </summary>
    Function comprobarArchivo(ByVal fileName As IO.FileInfo) As String
        Dim nombre As String = ""
        Try
            Dim namefileorg As String = ""
            Dim font As Integer = fileName.Name.Length
            For i As Integer = 1 To font
                If Mid(fileName.Name, i, 1) = " " Or Mid(fileName.Name, i, 1) = "," Then
                    namefileorg &= ""
                Else
                    namefileorg &= Mid(fileName.Name, i, 1)
                End If
            Next
            nombre = namefileorg
        Catch ex As Exception
            MessageBox.Show(String.Format("comprobarArchivo: {0}", ex.Message))
        End Try
        Return nombre
    End Function
    ''' <summary>
    ''' Follows the same two-pass rename and import as the bbtnImportNavision handler, but uses the
    ''' folder from HamptomOnQConfigInfo, which must already be loaded. A file counts only when
    ''' ImportXML returns True.
    ''' </summary>
    Private Function ImportXMLOnQ() As Boolean

        Dim NumeroFacturasImportadas As Integer = 0

        Dim Directorio As String = HamptomOnQConfigInfo.DirectorioDeEntrada
        ' The input directory is stored before mod_path_ is applied, while the emptiness and
        ' existence checks use the value returned by mod_path_.
        gSystemConfig.InputDirectory = Directorio
        Directorio = LORVAVEX.PROCNASA.Funciones.mod_path_(Directorio.Trim())
        If String.IsNullOrEmpty(Directorio.Trim()) Then
            MessageBox.Show("No está configurado el Directorio de Entrada para los Archivos XML")
        ElseIf Not IO.Directory.Exists(Directorio) Then
            MessageBox.Show(String.Format("No existe el Directorio de Entrada para los Archivos XML: {0}", Directorio))
        Else

            Dim Files As String()
            Files = Directory.GetFiles(Directorio, "*.xml")

            If Files IsNot Nothing AndAlso Files.Length > 0 Then
                For Each strFileName As String In Files
                    Dim info As New FileInfo(strFileName)
                    Dim nameAux As String = comprobarArchivo(info)
                    If Not System.IO.File.Exists(IO.Path.Combine(info.Directory.FullName, nameAux)) Then
                        System.IO.File.Copy(info.FullName, IO.Path.Combine(info.Directory.FullName, nameAux))
                        System.IO.File.Delete(info.FullName)
                    End If
                Next
                Files = Directory.GetFiles(Directorio, "*.xml")
                For Each strFileName As String In Files
                    Dim info As New FileInfo(strFileName)
                    Dim BAL As New BusinessLayer.Interfaces.CLS_GalbedexOnQBAL
                    If BAL.ImportXML(info, HamptomOnQConfigInfo) Then NumeroFacturasImportadas += 1
                Next
            End If

            If NumeroFacturasImportadas > 0 Then
                MessageBox.Show("Total de Facturas Importadas: " & NumeroFacturasImportadas)
            End If

            ' The selection is cleared only when the grid has rows. InitData then reloads the
            ' pending operations even when nothing was imported.
            If GridView1.RowCount > 0 Then
                TempGridCheckMarksSelection.ClearSelection()
            End If


            InitData()
            Return True
        End If

    End Function
#End Region

End Class
