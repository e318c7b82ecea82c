' Runs a two-page wizard that turns checked client accounts into invoice operations through a
' round trip in Excel. On load it fills the serie, branch and currency lookups and a checkable
' client grid. Moving forward from the first page checks those choices and builds one row per
' checked account, pre-filled from the last sheet read when the account matches. It hands that
' table to CLS_Excel.Save2ExcelFile, opens the workbook for editing, then reads it back into
' TBL_DETALLE and into a summary bound to the second grid. Committing the second page reads the
' same workbook again and saves one operation per sheet row.
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports DevExpress.XtraWizard

Partial Public Class xFEC810010
    Inherits eBookGeneralRibbonForm
    ''' <summary>
    ''' Check-mark selection over gridView1, created on load; its checked rows are the accounts
    ''' ProcessData turns into sheet rows.
    ''' </summary>
    Private mSelectionCheckBoxes As GridCheckMarksSelection
    ''' <summary>
    ''' Summary shown on the second page; importarCSV replaces it with a new empty table on each
    ''' read, so going forward again rebuilds it instead of appending.
    ''' </summary>
    Private TBL_Export As DataTable
    ''' <summary>
    ''' First sheet of the last workbook read back; stays Nothing until the first round trip, after
    ''' which ProcessData uses it to pre-fill rows for accounts seen before.
    ''' </summary>
    Private TBL_DETALLE As DataTable

#Region " Windows Forms Designer Generated Code "

    Public Sub New()

        ' This Is REQUIRED by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Catalogs are bound before the selection object is attached to gridView1; any failure is only
    ''' shown in a message, so the form still opens with whatever was loaded.
    ''' </summary>
    Private Sub xFEC810010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Cargar todos los datos para la lista.
            Me.CargarCatalogos()
            Me.mSelectionCheckBoxes = New GridCheckMarksSelection(Me.gridView1)
            ' The status bar shows the form's Name, not its caption.
            Me.FormNameBarStaticItem.Caption = MyBase.Name
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Resources.titulo_Mensaje, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub wizardPage1_PageValidating(ByVal sender As Object, ByVal e As WizardPageValidatingEventArgs) Handles wizardPage1.PageValidating
        Try
            ' Only forward moves are checked, so going back never triggers the Excel round trip.
            If e.Direction = Direction.Forward Then
                ' Each of the three lookups needs both a value and display text; a missing one
                ' throws into the catch, which shows the message and keeps the wizard on this
                ' page.
                If Me.lkpCodigoPostal.EditValue Is Nothing Or Me.lkpCodigoPostal.Text = String.Empty Then
                    Throw New Exception(My.Resources.mensajes_FaltanParametros)
                End If
                If Me.sleSucursal.Text = String.Empty OrElse Me.sleSucursal.EditValue Is Nothing Then
                    Throw New Exception(My.Resources.mensajes_FaltanParametros)
                End If
                If Me.sleMoneda.EditValue Is Nothing OrElse Me.sleMoneda.Text = String.Empty Then
                    Throw New Exception(My.Resources.mensajes_FaltanParametros)
                End If
                If Me.mSelectionCheckBoxes.SelectedCount <= 0 Then
                    Throw New Exception("No ha seleccionado nigun registro.")
                End If
                ' The whole export, edit and re-import happens inside validation, so the page
                ' advances only if ProcessData returns True.
                e.Valid = ProcessData()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Resources.ERROR_VALIDACION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Valid = False
        End Try
    End Sub

    Private Sub wizardPage2_PageCommit(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizardPage2.PageCommit
        Dim TBL_INPUT As DataTable
        Dim FILENAME As String = ""
        Try
            ' The grid holds TBL_Export, whose rows all carry the same Archivo value set in
            ' GeneraEstructuraPolizasExcel, so the first row's name serves for all. An empty or
            ' unbound grid saves nothing and shows no message.
            TBL_INPUT = CType(Me.gridControl2.DataSource, DataTable)
            If Not TBL_INPUT Is Nothing Then
                If TBL_INPUT.Rows.Count > 0 Then
                    FILENAME = TBL_INPUT.Rows(0)("Archivo").ToString
                    ' The workbook is read again here instead of using TBL_DETALLE, so the saved
                    ' operations follow the file's contents at commit time.
                    ExportarEfacturas(FILENAME)
                    MessageBox.Show(My.Resources.mensaje_OperacionExitosa, My.Resources.titulo_Mensaje, MessageBoxButtons.OK)
                End If
            End If
        Catch ex As Exception
            ' Rows saved before an exception have already gone through CLS_OperacionBAL.Save; only
            ' the error is reported.
            MessageBox.Show(My.Resources.ERROR_IMPORTACION & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False after showing the error, which the validating handler passes on as e.Valid.
    ''' </summary>
    Private Function ProcessData() As Boolean
        Dim TBL_Selected As New DataTable
        Dim R As Integer
        Dim newRow As DataRow
        Dim dv() As DataRow
        Dim FILENAME As String
        Try

            TBL_Selected = getEstructuraBase()

            ' Selected rows come back as DataRowView; if one is not, TryCast gives Nothing, the
            ' indexer throws and the loop ends in the catch.
            For R = 0 To Me.mSelectionCheckBoxes.SelectedCount - 1
                ' Obtenemos los valores necesarios para la inserción...
                Dim Cuenta As Integer = CInt(TryCast(Me.mSelectionCheckBoxes.GetSelectedRow(R), DataRowView)("Numero"))
                ' The client's RazonSocial goes into CodigoCliente, and
                ' GeneraEstructuraPolizasExcel later shows it as Numero.
                Dim descrioficial As String = CStr(TryCast(Me.mSelectionCheckBoxes.GetSelectedRow(R), DataRowView)("RazonSocial"))
                ' NewRow applies the column defaults captured by getEstructuraBase: serie, branch,
                ' currency text and currency value. The Ruc counter also advances, giving 1, 2, 3
                ' for three checked accounts.
                newRow = TBL_Selected.NewRow
                newRow("NumCta") = Cuenta
                newRow("CodigoCliente") = descrioficial
                ' Ahora insertamos en el objeto que tenemos    
                If Not Me.TBL_DETALLE Is Nothing AndAlso Me.TBL_DETALLE.Rows.Count > 0 Then
                    ' Matches only on the account number, and only the first match is used; with
                    ' no earlier read, the row keeps its defaults and blank amounts.
                    dv = Me.TBL_DETALLE.Select(String.Format("NumCta= {0}", Cuenta))
                    If Not dv Is Nothing AndAlso dv.Length > 0 Then
                        newRow = CargarCuenta(newRow, dv(0))
                    End If
                End If
                TBL_Selected.Rows.Add(newRow)
            Next

            FILENAME = "FACTURAS_"
            ' The launch and the later reads use this name with ".xls" appended and no directory,
            ' so they resolve it against the current directory passed here.
            LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.Save2ExcelFile(TBL_Selected, Environment.CurrentDirectory, FILENAME)

            ' Abrimos el archivo en Excel...
            Dim proceso As System.Diagnostics.Process = New System.Diagnostics.Process
            ' With the default shell execution the file opens in the application associated with
            ' .xls files.
            proceso.StartInfo.FileName = FILENAME & ".xls"
            proceso.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            ' This blocks the UI thread until the launched process exits, if one was started, and
            ' then until the user confirms the editing is done; only then is the file read back.
            If proceso.Start() Then
                proceso.WaitForExit()
            End If
            MessageBox.Show("Guarde y cierre el archivo en Excel y después presione Aceptar.", My.Resources.titulo_Mensaje, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Ahora a importar
            Me.importarCSV(FILENAME)
            ' Reached only if the read-back succeeded, since importarCSV rethrows any failure into
            ' the catch below.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Resources.titulo_Mensaje, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Defaults are read from the lookups when this runs, that is, at validation time. Column
    ''' positions 0 to 21 must stay in this order because CargarCuenta copies by index.
    ''' </summary>
    Private Function getEstructuraBase() As DataTable
        Dim dt As New DataTable(My.Resources.Table_Detalle)
        '------------------------------ Columnas --------------------------------
        Dim colNumero As New DataColumn("Ruc", GetType(Integer))
        With colNumero
            ' Numbers rows 1, 2, 3 in sheet order; GeneraEstructuraPolizasExcel shows this value
            ' as Actividad.
            .AutoIncrement = True
            .AutoIncrementSeed = 1
            .AutoIncrementStep = 1
            dt.Columns.Add(colNumero)
        End With
        ' Cargamos la serie...
        Dim vSerie As String = CStr(Me.lkpCodigoPostal.EditValue)
        Dim Archivo As New DataColumn("Serie", GetType(String))
        With Archivo
            .DefaultValue = vSerie
        End With
        dt.Columns.Add(Archivo)
        Dim sOficial As New DataColumn("Sucursal", GetType(Integer))
        With sOficial
            .DefaultValue = Me.sleSucursal.EditValue
            dt.Columns.Add(sOficial)
        End With
        Dim FormaPago As New DataColumn("FormaPago", GetType(String))
        dt.Columns.Add(FormaPago)
        Dim CondicionesPago As New DataColumn("CondicionesPago", GetType(String))
        dt.Columns.Add(CondicionesPago)
        Dim MetodoPago As New DataColumn("MetodoPago", GetType(String))
        dt.Columns.Add(MetodoPago)
        Dim NumCtaPago As New DataColumn("NumCtaPago", GetType(Integer))
        dt.Columns.Add(NumCtaPago)
        ' Ahora la que va..
        Dim NumCta As New DataColumn("NumCta", GetType(Integer))
        dt.Columns.Add(NumCta)
        Dim CodigoCliente As New DataColumn("CodigoCliente", GetType(String))
        dt.Columns.Add(CodigoCliente)
        ' Ahora por cada cuenta pro cliente...
        Dim Moneda As New DataColumn("Moneda", GetType(String))
        ' The currency's display text becomes Moneda, while its value member becomes Paridad,
        ' which CargarOperacion converts with CDec.
        Moneda.DefaultValue = Me.sleMoneda.Text
        dt.Columns.Add(Moneda)
        Dim Paridad As New DataColumn("Paridad", GetType(Object))
        Paridad.DefaultValue = Me.sleMoneda.EditValue
        dt.Columns.Add(Paridad)
        Dim Subtotal As New DataColumn("Subtotal", GetType(Object))
        dt.Columns.Add(Subtotal)
        Dim DescuentoImporte As New DataColumn("DescuentoImporte", GetType(Object))
        dt.Columns.Add(DescuentoImporte)
        ' Holds the VAT rate under the heading "Debe": CargarOperacion reads it into TasaIva and
        ' the summary shows it as Debe.
        Dim TasaIva As New DataColumn("Debe", GetType(Object))
        dt.Columns.Add(TasaIva)
        Dim TotalIva As New DataColumn("TotalIva", GetType(Object))
        dt.Columns.Add(TotalIva)
        Dim TotalImporte As New DataColumn("TotalImporte", GetType(Object))
        dt.Columns.Add(TotalImporte)
        ' Detallado...
        Dim cantidad As New DataColumn("Cantidad", GetType(Integer))
        dt.Columns.Add(cantidad)
        Dim unidades As New DataColumn("Unidades", GetType(String))
        dt.Columns.Add(unidades)
        Dim Identificacion As New DataColumn("Identificacion", GetType(Integer))
        dt.Columns.Add(Identificacion)
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        dt.Columns.Add(Descripcion)
        Dim ValorUnitario As New DataColumn("ValorUnitario", GetType(Object))
        dt.Columns.Add(ValorUnitario)
        Dim Importe As New DataColumn("Importe", GetType(Object))
        dt.Columns.Add(Importe)

        ' Retornamos el objeto...
        Return dt
    End Function
    ''' <summary>
    ''' Positions 1 to 21 follow the getEstructuraBase order, and position 0 (Ruc) keeps the number
    ''' this table assigned. Values from the earlier sheet replace the Serie, Sucursal, Moneda and
    ''' Paridad defaults, as well as NumCta and CodigoCliente.
    ''' </summary>
    Private Function CargarCuenta(ByVal newRow As DataRow, ByVal sourceRow As DataRow) As DataRow
        newRow(1) = sourceRow(1)
        newRow(2) = sourceRow(2)
        newRow(3) = sourceRow(3)
        newRow(4) = sourceRow(4)
        newRow(5) = sourceRow(5)
        newRow(6) = sourceRow(6)
        newRow(7) = sourceRow(7)
        newRow(8) = sourceRow(8)
        newRow(9) = sourceRow(9)
        newRow(10) = sourceRow(10)
        newRow(11) = sourceRow(11)
        newRow(12) = sourceRow(12)
        newRow(13) = sourceRow(13)
        newRow(14) = sourceRow(14)
        newRow(15) = sourceRow(15)
        newRow(16) = sourceRow(16)
        newRow(17) = sourceRow(17)
        newRow(18) = sourceRow(18)
        newRow(19) = sourceRow(19)
        newRow(20) = sourceRow(20)
        newRow(21) = sourceRow(21)
        ' Retornamos el objeto...
        Return newRow
    End Function
    Private Sub importarCSV(ByVal FILENAME As String)
        Dim dt As DataTable
        Dim cCOL As DataColumn
        Try

            ' Numero_Facturas starts at 0 and steps by 1, the DataColumn defaults, so the summary
            ' numbers rows 0, 1, 2.
            dt = New DataTable("Altas")
            '------------------------------ Columnas --------------------------------
            ' Numero secuencial para la importación...
            cCOL = New DataColumn("Numero_Facturas", GetType(Integer))
            cCOL.AutoIncrement = True
            dt.Columns.Add(cCOL)
            cCOL = New DataColumn("Archivo", GetType(String))
            dt.Columns.Add(cCOL)
            cCOL = New DataColumn("Numero", GetType(String))
            dt.Columns.Add(cCOL)
            cCOL = New DataColumn("RFC", GetType(String))
            dt.Columns.Add(cCOL)
            cCOL = New DataColumn("Debe", GetType(Double))
            dt.Columns.Add(cCOL)
            cCOL = New DataColumn("Haber", GetType(Double))
            dt.Columns.Add(cCOL)
            cCOL = New DataColumn("Actividad", GetType(Double))
            dt.Columns.Add(cCOL)
            Me.TBL_Export = dt
            ' Ahora cargamos el archivo...
            Me.GeneraEstructuraPolizasExcel(FILENAME)
        Catch ex As Exception
            ' Wraps any failure, including those from GeneraEstructuraPolizasExcel, so ProcessData
            ' shows one combined message and returns False.
            Throw New Exception("ERROR DE IMPORTACION" & ex.Message, ex)
        End Try
    End Sub
    Private Sub GeneraEstructuraPolizasExcel(ByVal FILENAME As String)
        Dim ds As DataSet
        Dim dtExcel As DataTable
        Try
            ds = LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.GetExcelData(FILENAME & ".xls")
            If Not ds Is Nothing Then
                If ds.Tables.Count > 0 Then
                    ' Only the first sheet is used; a workbook that yields no tables leaves
                    ' TBL_DETALLE and the grid unchanged without error.
                    dtExcel = ds.Tables(0)
                    Me.TBL_DETALLE = dtExcel
                    For Each sourceRow As DataRow In dtExcel.Rows
                        Dim CRow As DataRow
                        CRow = Me.TBL_Export.NewRow
                        CRow("Archivo") = FILENAME
                        CRow("Numero") = sourceRow("CodigoCliente")
                        ' One client lookup per sheet row; a NumCta cell that cannot be converted
                        ' to Integer aborts the whole read.
                        Dim Cta As Integer = CInt(sourceRow("NumCta"))
                        Dim cliente As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo = (New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client).GetClient(Cta)
                        ' The RFC column is filled with the client's NombreComercial.
                        CRow("RFC") = cliente.NombreComercial
                        CRow("Debe") = sourceRow("Debe")
                        ' Example: a row with Ruc 2, Debe 16 and TotalImporte 1160 gives Actividad
                        ' 2, Debe 16 and Haber 1160.
                        CRow("Haber") = sourceRow("TotalImporte")
                        CRow("Actividad") = sourceRow("Ruc")
                        Me.TBL_Export.Rows.Add(CRow)
                    Next
                    Me.gridControl2.DataSource = Me.TBL_Export
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Ha ocurrido un error al exportar las polizas. " & ex.Message, ex)
        End Try
    End Sub
    Private Function ExportarEfacturas(ByVal FILENAME As String) As Integer
        Dim ds As DataSet
        Dim dtExcel As DataTable
        Try
            ' Re-reads the workbook by name instead of reusing TBL_DETALLE.
            ds = LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.GetExcelData(FILENAME & ".xls")
            If Not ds Is Nothing Then
                If ds.Tables.Count > 0 Then
                    dtExcel = ds.Tables(0)
                    For Each sourceRow As DataRow In dtExcel.Rows
                        Dim operacion As CLS_OperacionInfo = Me.CargarOperacion(sourceRow)
                        Dim serieBAL As New CLS_SerieBAL
                        ' Each row is saved under the serie named in its own Serie cell, so a
                        ' serie edited in the sheet overrides the one picked on the first page.
                        Dim serie As CLS_SerieInfo = serieBAL.GetSeriesBySerie(CStr(sourceRow("Serie")))
                        Dim operacionBAL As New CLS_OperacionBAL
                        operacionBAL.Save(serie, operacion)
                    Next
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Ha ocurrido un error al generar las facturas. " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds one operation per sheet row with at most one detail line. Empty cells arrive as
    ''' DBNull, which CStr and CDec reject, so a blank required cell fails the whole commit.
    ''' </summary>
    Private Function CargarOperacion(ByVal row As DataRow) As CLS_OperacionInfo
        Dim operacion As CLS_OperacionInfo
        Dim detalle As CLS_OperacionDetalleInfo
        Dim cliente As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo
        Dim sucursalBAL As CLS_SucursalBAL
        Try
            operacion = New CLS_OperacionInfo
            ' The invoice date is the time each row is converted, not a value from the sheet.
            operacion.FechaFactura = DateTime.Now
            operacion.CondicionesPago = CStr(row("CondicionesPago"))
            operacion.FormaPago = CStr(row("FormaPago"))
            ' ToString turns DBNull into an empty string, so blank MetodoPago cells become "No
            ' identificado" and blank NumCtaPago cells become empty text instead of failing.
            operacion.MetodoPago = CStr(IIf(row("MetodoPago").ToString <> String.Empty, row("MetodoPago").ToString, "No identificado"))
            operacion.NumCtaPago = CStr(IIf(row("NumCtaPago").ToString <> String.Empty, row("NumCtaPago").ToString, String.Empty))
            operacion.MotivoDescuento = String.Empty
            operacion.Moneda = CStr(row("Moneda"))
            operacion.Paridad = CDec(row("Paridad"))
            operacion.NumeroOrden = String.Empty
            operacion.NumeroControl = String.Empty
            operacion.NumeroRemision = String.Empty
            ' Datos del cliente...
            Dim clientBAL As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client
            cliente = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo
            cliente = clientBAL.GetClient(row("NumCta"))
            ' The receiver's data comes from the client record for NumCta, not from the sheet, so
            ' edits to CodigoCliente in Excel do not reach the invoice.
            operacion.Receptor.RazonSocial = cliente.RazonSocial
            operacion.Receptor.NombreComercial = cliente.NombreComercial
            operacion.Receptor.Rfc = cliente.RFC
            operacion.Receptor.DomicilioFical.Calle = cliente.Calle
            operacion.Receptor.DomicilioFical.noExterior = cliente.NoExterior
            operacion.Receptor.DomicilioFical.noInterior = cliente.NoInterior
            operacion.Receptor.DomicilioFical.Referencia = cliente.Referencia
            operacion.Receptor.DomicilioFical.Colonia = cliente.Colonia
            operacion.Receptor.DomicilioFical.Localidad = cliente.Localidad
            operacion.Receptor.DomicilioFical.Municipio = cliente.Municipio
            operacion.Receptor.DomicilioFical.Estado = cliente.Estado
            operacion.Receptor.DomicilioFical.Pais = cliente.Pais
            operacion.Receptor.DomicilioFical.CodigoPostal = cliente.CodigoPostal
            operacion.Receptor.Email = cliente.Email
            ' Sucursal...
            sucursalBAL = New CLS_SucursalBAL
            ' Sucursal holds the branch's Ruc, the value member bound in InitSucursales.
            operacion.Sucursal = sucursalBAL.GetSucursal(CInt(row("Sucursal")))
            ' Importes...
            operacion.Subtotal = CDec(row("Subtotal"))
            operacion.DescuentoImporte = CDec(row("DescuentoImporte"))
            operacion.TasaIva = CDec(row("Debe"))
            operacion.TotalIva = CDec(row("TotalIva"))
            operacion.TotalImporte = CDec(row("TotalImporte"))
            ' Ahora el detalle...
            detalle = New CLS_OperacionDetalleInfo
            detalle.Cantidad = CDec(row("Cantidad"))
            detalle.Unidades = CStr(row("Unidades"))
            detalle.Identificacion = CStr(row("Identificacion"))
            detalle.ValorUnitario = CDec(row("ValorUnitario"))
            detalle.Descripcion = CStr(row("Descripcion"))
            detalle.Importe = CDec(row("Importe"))
            ' A detail with Cantidad zero or less is left out, yet the operation is still returned
            ' with the sheet's header amounts.
            If detalle.Cantidad > 0 Then
                operacion.Detalle.Add(detalle)
            End If
            Return operacion
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Sub CargarCatalogos()
        Me.InitSeries()
        Me.InitSucursales()
        Me.InitTable_CrCtas_CodigoPostal()
        Me.InitTable_CRCTA_Moneda()
    End Sub
    Private Sub InitSeries()
        Dim serieBAL As New CLS_SerieBAL
        ' Only the serie lookup sets a connection string here; the other catalog loaders use none.
        serieBAL.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        Dim listaSeries As List(Of CLS_SerieInfo) = New List(Of CLS_SerieInfo)
        listaSeries = serieBAL.GetSeries()
        Me.lkpCodigoPostal.Properties.DataSource = listaSeries
        ' Display and value are both "Serie", so EditValue is the serie text that
        ' getEstructuraBase stores and ExportarEfacturas looks up again.
        Me.lkpCodigoPostal.Properties.DisplayMember = "Serie"
        Me.lkpCodigoPostal.Properties.ValueMember = "Serie"
        Me.lkpCodigoPostal.Properties.BestFit()
    End Sub
    Private Sub InitTable_CrCtas_CodigoPostal()
        Dim clientBAL As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client
        Dim dt As New DataTable
        dt = clientBAL.GetSimpleHelpTable()
        Dim COL As DataColumn
        ' Adds a Folio column defaulting to 0. ProcessData reads "Numero" and "RazonSocial" from
        ' this table's rows, so the help table has to supply those columns.
        COL = New DataColumn("Folio", GetType(Integer))
        COL.DefaultValue = 0
        dt.Columns.Add(COL)
        Me.gridControl1.DataSource = dt
        Me.gridView1.BestFitColumns()
    End Sub
    Private Sub InitSucursales()
        Dim SucursalBAL As New CLS_SucursalBAL
        Dim listaSucursales As New List(Of CLS_SurcursalInfo)
        listaSucursales = SucursalBAL.GetSucursales
        Me.sleSucursal.Properties.DataSource = listaSucursales
        Me.sleSucursal.Properties.DisplayMember = "RazonSocial"
        ' The branch's Ruc becomes EditValue, which fills the Sucursal default and is later passed
        ' to GetSucursal.
        Me.sleSucursal.Properties.ValueMember = "Ruc"
        Me.sleSucursal.Properties.BestFit()
    End Sub
    Private Sub InitTable_CRCTA_Moneda()
        Dim dt As DataTable = LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_Currency.GetSimpleHelpTable()
        Me.sleMoneda.Properties.DataSource = dt
        ' Columns are chosen by position: the second column is shown and stored as Moneda, and the
        ' third is the value later converted to Paridad.
        Me.sleMoneda.Properties.DisplayMember = dt.Columns(1).ColumnName
        Me.sleMoneda.Properties.ValueMember = dt.Columns(2).ColumnName
        Me.sleMoneda.Properties.BestFit()
    End Sub
End Class
