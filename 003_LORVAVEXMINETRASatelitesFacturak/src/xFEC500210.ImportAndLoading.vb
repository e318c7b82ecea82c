' Loads pending operations into a check-mark grid and runs toolbar actions against them:
' configured eBook subsets, follow-up forms, and XML import from a configured input folder.
' LoadData picks a query based on OnInit, stores the table in dt, and rebinds the grid through
' LoadDeviceInGridView. That method shows only FACTURAK/CFD rows, plus one series when ViewSeries
' is set. Every action that can change data clears the check marks when rows exist and then calls
' LoadData. Helpers read CSV, ODBC and Excel sources into tables. Schedule must be assigned before
' atr runs, because it supplies the input directory and is passed to each import.
Imports DevExpress.XtraGrid.Views.Grid,
       DevExpress.Utils,
       DevExpress.XtraEditors.Repository, DevExpress.XtraPrinting, System.IO, System.Data.SqlClient, System.Text, System.Globalization, System.Threading
Imports LORVAVEX.MINETRA.MinetraData, LORVAVEX.MINETRA.WinForms,
       LORVAVEX.PROCNASA,
       LORVAVEX.MINETRA.eFacturas.Entidades, LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects,
       LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer, System.Reflection
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraReports.UI
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Web.Services.Protocols
Imports MinetraCore.Funciones
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects, LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.eBook

Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Attributes"

    ''' <summary>
    ''' Check-mark selection over the grid; the toolbar handlers read the chosen rows from it and
    ''' clear it before each reload.
    ''' </summary>
    Private checkMarksOperaciones As GridCheckMarksSelection
    ''' <summary>
    ''' Full pending-operations table. The grid shows a filtered DataView built over it, so
    ''' replacing it needs LoadDeviceInGridView to rebind.
    ''' </summary>
    Dim dt As DataTable
    Dim permisos As CLS_PERMISOS
    Dim dt2 As DataTable
    ''' <summary>
    ''' Provides the input directory and is handed to every ImportXML call in atr; atr reads it
    ''' directly, so it must be set first.
    ''' </summary>
    Dim Schedule As EntityObjects.Interfaces.CLS_GalbedexOnQInfo

    ''' <summary>
    ''' When True, LoadData asks for the current user's pending operations; otherwise it queries
    ''' with m_text.
    ''' </summary>
    Dim OnInit As Boolean
    ''' <summary>
    ''' Argument passed to GetOperacionesPendientesTable when OnInit is False.
    ''' </summary>
    Private m_text As String

#End Region

#Region "Methods"

    ''' <summary>
    ''' Runs on every resize, so permissions are fetched again each time. Items 0 to 4 map by
    ''' position to the five buttons. If the list is shorter, the out-of-range Item call is caught
    ''' and shown, and buttons already set keep their new state.
    ''' </summary>
    Private Sub LoadToolStripBottom() Handles Me.Resize
        Try

            Dim permissionBAL As CLS_PermissionBAL = New CLS_PermissionBAL()

            permisos = permissionBAL.GetUserPermissionsOverFacturak()

            ' With no permission object, every button keeps whatever Enabled state it had before.
            If Not permisos Is Nothing Then
                Me.btnGeneradaTimbreFiscal.Enabled = permisos.Item(0)
                Me.btnFacturaGenerada.Enabled = permisos.Item(1)
                Me.btncambio4.Enabled = permisos.Item(2)
                Me.btnGenerarpdf.Enabled = permisos.Item(3)
                Me.btnCancelar.Enabled = permisos.Item(4)

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Ha ocurrido el siguiente error: {0}", ex.Message))
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Me.dt must be replaced before LoadDeviceInGridView runs, because the view is built over that
    ''' field. Any failure in the query, the rebind or the book load is shown as a plain message,
    ''' and dt keeps its last assigned value.
    ''' </summary>
    Private Sub LoadData()
        Try

            Dim operacionBAL As CLS_OperacionBAL = New CLS_OperacionBAL()

            If OnInit Then
                Me.dt = operacionBAL.GetOperacionesPendientesTablePorUsuario()
            Else
                Me.dt = operacionBAL.GetOperacionesPendientesTable(m_text, Nothing)
            End If

            LoadDeviceInGridView()

            ' The book dataset is selected by a fixed identifier, and its header table is stored
            ' in dt2.
            Dim bookDataset As New CLS_BookDataset("{A35FC870-5F9E-480a-9716-9CDE1FC6682F}")
            dt2 = bookDataset.HeaderTable

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region "Methods"

    ''' <summary>
    ''' The data source is cleared first so the grid releases the old view before the new one is
    ''' bound. DoEvents lets the form repaint between the two steps.
    ''' </summary>
    Private Sub LoadDeviceInGridView()
        Try
            Me.XtraProgressControl1.DataSource = Nothing

            System.Windows.Forms.Application.DoEvents()
            Dim dv As DataView = New DataView(Me.dt)
            ' With ViewSeries "A" the filter becomes "Schema = 'FACTURAK' and OriginEntity = 'CFD'
            ' and [Serie] = 'A'". With an empty ViewSeries the series clause is left out. The
            ' series text is placed inside quotes unchanged.
            dv.RowFilter = "Schema = 'FACTURAK' and OriginEntity = 'CFD'" & IIf(Not ViewSeries = String.Empty, String.Format(" and [Serie] = '{0}'", ViewSeries), String.Empty)
            Me.XtraProgressControl1.DataSource = dv

            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ha ocurrido el siguiente Error: {0}", ex.Message))
        End Try
    End Sub

#End Region

    Private Sub SetMyLocation()
        ' "/" divides as floating point, and the result is converted to Integer on assignment. For
        ' example, a client height of 600 and a control height of 100 give Top = 300 - 50 = 250.
        XtraProgressControl1.Top = Me.ClientSize.Height / 2 - XtraProgressControl1.Height / 2
        XtraProgressControl1.Left = ClientSize.Width / 2 - XtraProgressControl1.Width / 2
    End Sub

    ''' <summary>
    ''' Returns only the file name, not its path, with every "ñ" and "Ñ" dropped and all other
    ''' characters kept. Mid is 1-based, so the loop runs from 1 to the length. "Año.xml" becomes
    ''' "Ao.xml". On an exception it shows the message and returns an empty string.
    ''' </summary>
    Function comprobarArchivo(ByVal fileName As FileInfo) As String

        Dim result As String = String.Empty
        Try
            Dim data As String = String.Empty
            Dim Long2 As Integer = fileName.Name.Length()
            For i As Integer = 1 To Long2
                If Mid(fileName.Name, i, 1) = "ñ" Or Mid(fileName.Name, i, 1) = "Ñ" Then
                    data &= String.Empty
                Else
                    data &= Mid(fileName.Name, i, 1)
                End If
            Next
            result = data
        Catch ex As Exception
            MessageBox.Show(String.Format("Ha ocurrido el siguiente error: {0}", ex.Message))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns True only after the import and reload have run. When the directory is blank or
    ''' missing, a message is shown and execution reaches End Function, so the Boolean default False
    ''' is returned.
    ''' </summary>
    Private Function atr() As Boolean

        'Aquí comienza la espera de archivos CFDs depositados

        'evalua si llegó uno o más CFD en formato XML dejados en el directorio de entrada de archivos
        Dim Dir_Entrada__Archivos_Csv As String
        Dim DirectoryInfo_ As FileInfo

        Dim NumeroFacturasImportadas As Integer = 0

        Dim Directorio As String = Schedule.DirectorioDeEntrada
        ' The global input directory is set to the raw configured value before any check is made
        ' on it.
        MOD_General.gSystemConfig.InputDirectory = Directorio

        ' The trimmed directory goes through mod_path_, and both checks below test that result
        ' rather than the raw setting.
        Dir_Entrada__Archivos_Csv = mod_path_(Directorio.Trim)

        If String.IsNullOrEmpty(Dir_Entrada__Archivos_Csv.Trim) Then
            MessageBox.Show(" Es necesario configurar el directorio de entrada")
        ElseIf Not Directory.Exists(Dir_Entrada__Archivos_Csv) Then
            MessageBox.Show(String.Format("El directorio de entrada {0} no existe", Dir_Entrada__Archivos_Csv))
        Else
            ' First pass: each file is copied to its ñ-free name in the same folder and the
            ' original is deleted. A name with no ñ maps to itself, so File.Exists is true and the
            ' file is left alone. The same happens when the cleaned name already exists.
            Dim archivos As String() = Directory.GetFiles(Dir_Entrada__Archivos_Csv, "*.*")
            If archivos IsNot Nothing Then
                If archivos.Length > 0 Then
                    For Each archivo As String In archivos
                        DirectoryInfo_ = New FileInfo(archivo)
                        Dim datos As String = comprobarArchivo(DirectoryInfo_)
                        If Not File.Exists(String.Format("{0}\{1}", DirectoryInfo_.Directory.FullName, datos)) Then
                            File.Copy(DirectoryInfo_.FullName, String.Format("{0}\{1}", DirectoryInfo_.Directory.FullName, datos))
                            File.Delete(DirectoryInfo_.FullName)
                        End If

                    Next
                End If
                ' The folder is listed again so the import pass sees the renamed files rather than
                ' the deleted originals.
                archivos = Directory.GetFiles(Dir_Entrada__Archivos_Csv, "*.*")
                For Each archivo As String In archivos
                    Dim DirectoryInfo_1 As FileInfo = New FileInfo(archivo)

                    ' A new business object is created for each file, and the Schedule is passed
                    ' along with the file.
                    Dim classGalbedex As New BusinessLayer.Interfaces.CLS_GalbedexOnQBAL()
                    Dim r As Boolean = classGalbedex.ImportXML(DirectoryInfo_1, Schedule)

                    If r Then
                        ' NumeroFacturasImportadas counts only files for which ImportXML reported success. The
                        ' message below is skipped when the count is zero.
                        NumeroFacturasImportadas = NumeroFacturasImportadas + 1
                    End If
                Next
            End If
            If NumeroFacturasImportadas > 0 Then
                MessageBox.Show("Archivos validados satisfactoriamente: " & NumeroFacturasImportadas)

            End If

            ' The selection is cleared before the reload so check marks do not stay on rows of the
            ' view being replaced.
            If XtraProgressControl1.RowCount > 0 Then
                Me.checkMarksOperaciones.ClearSelection()
            End If

            LoadData()

            Return True
        End If
    End Function

    Private Sub ConsultarSQLServerODBC()

        Dim DesaroolloDB As String = "eFacturasDB"
        ' The configured ODBC string is used directly as a prefix to "Database=", so it must end
        ' with a separator. The database name is also used as the table name in the query.
        Dim ConnectionString As String = LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.AppSetting("OdbcConnectionString") & "Database=" & DesaroolloDB & ";"
        Dim objODBCDataConnection As OdbcConnection = New OdbcConnection(ConnectionString)
        Dim objODBCDataAdapter As OdbcDataAdapter = New OdbcDataAdapter("Select * From " & DesaroolloDB & "", objODBCDataConnection)
        Dim Dtotable As DataTable = New DataTable()
        ' Fill opens the closed connection and closes it again when it finishes.
        objODBCDataAdapter.Fill(Dtotable)
    End Sub

    Private Sub ConsultarExcel()
        'Abrimos la conexion
        Dim pathToExcelFile As String = "C:\Reportes\campo.xlsx"
        ' HDR=YES makes the sheet's first row the column names. The data is read from sheet Hoja1
        ' of a fixed workbook path into a DataSet table named "muestra".
        Dim ConnectionString As String = "provider=Microsoft.ACE.OLEDB.12.0;" & " Data Source='" & pathToExcelFile & "';Extended Properties='Excel 12.0;HDR=YES'"
        Using conexion = New OleDbConnection(ConnectionString)
        conexion.Open()
        'La instruccion sql con el comando
        Dim comando = New OleDbCommand("SELECT * FROM [Hoja1$]", conexion)
        'Creamos un DataAdapter para que realice la consulta SQL
        Dim adaptador = New OleDbDataAdapter()
        adaptador.SelectCommand = comando
        'Creamos un DataSet que almacenara los datos obtenidos
        Dim dataset = New DataSet()
        'Llenamos el dataset
        adaptador.Fill(dataset, "muestra")
        'Cerramos la conexion
        conexion.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Builds the connection string the same way as the routine above, but uses the given database
    ''' and table. Any failure is written to the console and rethrown as a new Exception that
    ''' carries only the message text.
    ''' </summary>
    Private Function ImportToDatatableODBC(ByVal dataBase As String, ByVal tableName As String) As DataTable

        Try
            Dim connectionString As String = LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.AppSetting("OdbcConnectionString") & "Database=" & dataBase & ";"

            Dim objODBCDataConnection As OdbcConnection = New OdbcConnection(connectionString)
            Dim objODBCDataAdapter As OdbcDataAdapter = New OdbcDataAdapter("Select * From " & tableName & "", objODBCDataConnection)
            Dim Dtotable As DataTable = New DataTable()
            objODBCDataAdapter.Fill(Dtotable)

            Return Dtotable

        Catch ex As Exception
            Dim mensaje As String = String.Format("No fue posible terminar el proceso de carga. Mensaje Interno: {0}", ex.Message)
            Console.WriteLine(mensaje)
            Throw New Exception(mensaje)
        End Try

    End Function

    ''' <summary>
    ''' Splits each line on plain commas with no quote handling. The first line sets the column
    ''' count: "a,b,c" gives three columns with captions col0 to col2. Reopening the file restarts
    ''' at the first line, so every line is added as a row. A later line with more fields throws,
    ''' and the error is shown before Nothing is returned. A line with fewer fields leaves the
    ''' remaining cells DBNull.
    ''' </summary>
    Private Function ImportToDatatable(ByVal path As Object) As DataTable
        Dim dt As DataTable = Nothing
        Dim vrFile As StreamReader = Nothing

        Try
            vrFile = File.OpenText(path)

            ' An empty file makes ReadLine return Nothing, so Split throws and the method returns
            ' Nothing after showing the message.
            Dim pCSV As String() = vrFile.ReadLine().Split(",")

            dt = New DataTable()
            Dim temp As DataRow
            Dim index As Integer = 0

            For index = 0 To pCSV.Length - 1
                Dim aux As DataColumn = New DataColumn()
                ' Only the caption is set. Adding an unnamed column to the collection gives it the
                ' default names Column1, Column2 and so on.
                aux.Caption = "col" & index

                dt.Columns.Add(aux)
            Next

            vrFile.Close() 'Cerramos el archivo de lectura
            vrFile = File.OpenText(path)

            While Not vrFile.EndOfStream
                pCSV = vrFile.ReadLine().Split(",")

                temp = dt.NewRow
                For index = 0 To pCSV.Length - 1
                    temp(index) = pCSV(index)
                Next
                dt.Rows.Add(temp)
            End While

            vrFile.Close()
            Return dt

        Catch ex As Exception
            MessageBox.Show("Ha ocurrido el siguiente error al leer el archivo: " & ex.Message)
        Finally
            ' Runs on both the success and error paths; a second Close on a reader already closed
            ' has no effect.
            If vrFile IsNot Nothing Then vrFile.Close()
        End Try

        Return Nothing

    End Function

#Region "ToolStripButtonEvents"

    ''' <summary>
    ''' Runs the eBook subset whose configuration is found under this button's fixed identifier, and
    ''' skips it if no configuration comes back. It then clears the marks and reloads. The next
    ''' three handlers follow the same flow with their own identifiers.
    ''' </summary>
    Private Sub OnClickButtonFacturaGenerada(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        Dim subsetInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet().GetSubSetConfiguration("5544EF53-019A-4e25-BE93-883E9D4010E8")

        If Not IsNothing(subsetInfo) Then
            Dim oeBookImplement As CLS_eBookElement = New CLS_eBookElement()
            oeBookImplement.ExecuteSubSet(subsetInfo.Id, 0, False)
        End If

        If XtraProgressControl1.RowCount > 0 Then
            Me.checkMarksOperaciones.ClearSelection()
        End If

        Me.LoadData()

    End Sub

    ''' <summary>
    ''' Same flow as the previous handler, using this button's subset identifier.
    ''' </summary>
    Private Sub OnClickButtonInfoAsociada(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim subsetInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet().GetSubSetConfiguration("214325F6-8F99-4e95-BBA3-F818944E377F")

        If Not IsNothing(subsetInfo) Then
            Dim oeBookImplement As CLS_eBookElement = New CLS_eBookElement()
            oeBookImplement.ExecuteSubSet(subsetInfo.Id, 0, False)
        End If

        If XtraProgressControl1.RowCount > 0 Then
            Me.checkMarksOperaciones.ClearSelection()
        End If

        Me.LoadData()

    End Sub

    ''' <summary>
    ''' Same flow, using the subset identifier configured for cancellation.
    ''' </summary>
    Private Sub OnClickButtonCancelar(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim subsetInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet().GetSubSetConfiguration("EDED9DD1-CA85-48c9-8231-98B477875C7A")

        If Not IsNothing(subsetInfo) Then
            Dim oeBookImplement As CLS_eBookElement = New CLS_eBookElement()
            oeBookImplement.ExecuteSubSet(subsetInfo.Id, 0, False)
        End If

        If XtraProgressControl1.RowCount > 0 Then
            Me.checkMarksOperaciones.ClearSelection()
        End If

        Me.LoadData()

    End Sub

    ''' <summary>
    ''' Same flow, using the subset identifier given to this button.
    ''' </summary>
    Private Sub OnClickButtonSubconjunto(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim subsetInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet().GetSubSetConfiguration("00000000-0000-0000-0000-000000000000")

        If Not IsNothing(subsetInfo) Then
            Dim oeBookImplement As CLS_eBookElement = New CLS_eBookElement()
            oeBookImplement.ExecuteSubSet(subsetInfo.Id, 0, False)
        End If

        If XtraProgressControl1.RowCount > 0 Then
            Me.checkMarksOperaciones.ClearSelection()
        End If

        Me.LoadData()

    End Sub

    ''' <summary>
    ''' When this form sits inside a parent, the new form becomes a modeless MDI child of the
    ''' parent's form, and Return skips the modal path. Otherwise it is shown as a dialog. Both
    ''' paths pass ViewSeries along.
    ''' </summary>
    Private Sub OnClickButtonCierre(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        Dim objCierreX As xFEC540011 = New xFEC540011()
        'validar si la forma esta contenedora en alguien
        If Not Me.Parent Is Nothing Then
            'asignamos el valor del padre
            objCierreX.MdiParent = Me.Parent.FindForm()
            objCierreX.ViewSeries = Me.ViewSeries
            objCierreX.Show()
            Return
        End If

        objCierreX.ViewSeries = Me.ViewSeries
        objCierreX.ShowDialog()

    End Sub

    Private Sub OnClickButtonIntercambiar(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' Exactly one checked row is accepted; zero or several stop here with a message.
            If Me.checkMarksOperaciones.SelectedCount = 0 Then
                MessageBox.Show("Debe seleccionar una factura antes de continuar")
                Return
            ElseIf Me.checkMarksOperaciones.SelectedCount > 1 Then
                MessageBox.Show("Solamente puede seleccionar una factura para este proceso.")
                Return
            End If

            ' Checked rows come back as DataRowView because the grid is bound to a DataView.
            Dim serie As String = DirectCast(Me.checkMarksOperaciones.GetSelectedRow(0), DataRowView)("serie")

            For Indice As Integer = 1 To Me.checkMarksOperaciones.SelectedCount - 1

                If Not serie = DirectCast(Me.checkMarksOperaciones.GetSelectedRow(Indice), DataRowView)("serie") Then

                    MessageBox.Show("Se encontro una factura que no tenia la misma serie, por tal razón, la operación ha sido abortada.")

                    Return

                End If
            Next

            ' A blank transaction number is rejected before any lookup.
            If String.IsNullOrEmpty(DirectCast(Me.checkMarksOperaciones.GetSelectedRow(0), DataRowView)("NumTransaccion").ToString()) = True Then
                MessageBox.Show("No se puede procesar una factura que no tiene identificador de transacción.")
                Return
            End If

            For Indice As Integer = 0 To Me.checkMarksOperaciones.SelectedCount - 1

                ' Values whose first five characters read "NINGU" in any case are also rejected;
                ' "Ninguno" is one example.
                If Mid(DirectCast(Me.checkMarksOperaciones.GetSelectedRow(0), DataRowView)("NumTransaccion").ToString(), 1, 5).ToUpper() = "NINGU" Then

                    MessageBox.Show("No se puede procesar una factura que no tiene identificador de transacción.")
                    Return

                End If
            Next

            ' The Operacion column supplies the id. The series record is looked up by its code,
            ' the operation is loaded with it, and the series is attached to the result before the
            ' form opens.
            Dim id As String = DirectCast(Me.checkMarksOperaciones.GetSelectedRow(0), DataRowView)("Operacion")

            Dim operacionBAL As CLS_OperacionBAL = New CLS_OperacionBAL()

            Dim serieBal As BusinessLayer.CLS_SerieBAL = New BusinessLayer.CLS_SerieBAL()

            Dim oSerie As New CLS_SerieInfo()

            Dim tipoComprobanteBal = New CLS_TipoComprobanteBAL()

            oSerie = serieBal.GetSeriesBySerie(serie)

            Dim objform As New xFEC500215()
            objform.OperationInfo = operacionBAL.GetOperacion(oSerie, id)
            objform.OperationInfo.Serie = oSerie

            ' In the modeless case Show returns at once, so LoadData below runs while the child
            ' form is still open. ShowDialog waits until the dialog closes before the reload.
            If Not Me.Parent Is Nothing Then
                objform.MdiParent = Me.Parent.FindForm()
                objform.Show()
            Else
                objform.ShowDialog()
            End If

            If XtraProgressControl1.RowCount > 0 Then
                Me.checkMarksOperaciones.ClearSelection()
            End If

            Me.LoadData()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ha ocurrido el siguiente error: {0}", ex.Message))
        End Try
    End Sub

#End Region

End Class
