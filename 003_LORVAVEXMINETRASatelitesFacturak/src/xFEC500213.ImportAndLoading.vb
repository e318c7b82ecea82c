' Handles the toolbar actions of a pre-factura grid form: cancelling the checked pre-facturas
' across several database tables, importing files from a configured input directory through
' business-layer importers, and rebuilding the grid afterwards. The three import routines follow
' one sequence: store the raw directory in gSystemConfig.InputDirectory, check the directory,
' rename files through comprobarArchivo, list the directory again, import each file, report a
' count, then call InicializarControlPrefactura. InicializarControlPrefactura reloads
' dtOperationTable and passes it to refreshPrefacturas, which shows only rows whose Serie equals
' HamptomOnQConfigInfo.SerieBoletos. Because of that, a configuration reloaded by
' recibirFacturasInterfases also changes which rows the grid shows. PermisosUsuario enables or
' disables the toolbar buttons from the user's Facturak permissions.
Imports System.Data.OleDb
Imports System.Data.Odbc

Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports BAL = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports BAL_INT = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces

Imports LORVAVEX.PROCNASA.BusinessEntities
Imports LORVAVEX.PROCNASA.BusinessLogic
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.PROCNASA.Funciones
Imports LORVAVEX.PROCNASA.DataAccess

Partial Public Class xFEC500213
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Atributos"
    Private L As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Check-mark selection over the pre-factura grid. Its selected rows drive
    ''' cancelarPrefacturasSeleccionadas, and it is cleared after every cancel or import so that no
    ''' stale checks stay on the reloaded rows.
    ''' </summary>
    Private TempGridCheckMarksSelection As GridCheckMarksSelection
    ''' <summary>
    ''' Pending operations last loaded by InicializarControlPrefactura. The grid never binds to this
    ''' table directly; it binds to a filtered DataView over it.
    ''' </summary>
    Private dtOperationTable As DataTable
    ''' <summary>
    ''' Permission set read by PermisosUsuario. Its first five positions are read by index to enable
    ''' the toolbar buttons.
    ''' </summary>
    Private FacturakPermissions As CLS_PERMISOS
#End Region

#Region "Metodos"

    ''' <summary>
    ''' Deletes every checked pre-factura after a Yes/No confirmation. For each row it removes the
    ''' operation, then removes rows from the origin eMAILS book when there is one, then removes
    ''' rows from the serie's own book tables and from TMP_doctosaplicados. An exception stops the
    ''' remaining rows, shows the message, and skips clearing the selection and refreshing the grid.
    ''' </summary>
    Private Sub cancelarPrefacturasSeleccionadas(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            Dim OperacionBAL = New CLS_OperacionBAL
            Dim ds = New CLS_OperacionInfo
            Dim SerieBAL = New BAL.CLS_SerieBAL

            If MessageBox.Show(My.Resources.ERR_Datos_FacturakWindows.SI_Eliminar_Prefacturas_Seleccionadas, My.Resources.FRM_Titulos_FacturakWindows.eFacturakWinForms, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' The loop reads Folio and Serie from the checked grid rows. The grid is rebound
                ' only after the loop ends, so the selection indices stay valid while rows are
                ' being deleted.
                For h = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    Dim folio = CInt(TryCast(TempGridCheckMarksSelection.GetSelectedRow(h), DataRowView).Item("Folio"))
                    Dim serie = CStr(TryCast(TempGridCheckMarksSelection.GetSelectedRow(h), DataRowView).Item("Serie"))

                    Dim serieinfo As CLS_SerieInfo = SerieBAL.GetSeriesBySerie(serie)
                    Dim cancinfo As CLS_OperacionInfo = New CLS_OperacionInfo
                    ' The operation is read before it is deleted because its ExtraNumerico9 value
                    ' is needed afterwards to find the book the pre-factura came from.
                    cancinfo = OperacionBAL.GetOperacion(serieinfo, folio)
                    OperacionBAL.Delete(serieinfo.BookId, folio)

                    Dim book As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
                    Dim iBook As CLS_BookInfo = New CLS_BookInfo
                    Dim sqlStr As String
                    ' ExtraNumerico9 holds the origin book id. Zero or a negative value means
                    ' there is no origin book, so the eMAILS cleanup below is skipped.
                    Dim bookIdOrigen As Integer = Convert.ToInt32(cancinfo.ExtraNumerico9)

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' Se realiza el cambio para permitir borrar prefacturas directamente de las
                    ' tablas de HEADER y DETAIL de eMAILS
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                    If bookIdOrigen > 0 Then
                        iBook = book.GetBook(bookIdOrigen)
                        ' The three eMAILS book names run identical header deletes. A book with
                        ' any other name, or a blank HeaderTableName, leaves the origin tables
                        ' untouched. Here the folio is compared as a quoted string, unlike the
                        ' unquoted comparisons against the serie's own book further down.
                        Select Case iBook.Name
                            Case "eMAILS"
                                If iBook.HeaderTableName.Trim <> String.Empty Then
                                    sqlStr = String.Format("DELETE FROM [{1}] WHERE (Folio = '{0}')", folio, iBook.HeaderTableName)
                                    SqlHelper.ExecuteNonQuery(sqlStr, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 30)
                                End If

                            Case "eMAILS TS"
                                If iBook.HeaderTableName.Trim <> String.Empty Then
                                    sqlStr = String.Format("DELETE FROM [{1}] WHERE (Folio = '{0}')", folio, iBook.HeaderTableName)
                                    SqlHelper.ExecuteNonQuery(sqlStr, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 30)
                                End If

                            Case "eMails CXC"
                                If iBook.HeaderTableName.Trim <> String.Empty Then
                                    sqlStr = String.Format("DELETE FROM [{1}] WHERE (Folio = '{0}')", folio, iBook.HeaderTableName)
                                    SqlHelper.ExecuteNonQuery(sqlStr, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 30)
                                End If
                        End Select
                    End If
                    ' iBook is reused for the serie's own book, so the header and detail table
                    ' names below come from serieinfo.BookId, not from the origin book.
                    iBook = book.GetBook(serieinfo.BookId)
                    sqlStr = String.Format("SELECT [{0}].ID FROM [{0}] WHERE (Folio = {1});", iBook.HeaderTableName, folio)

                    ' A scalar query returns the first column of the first row, or Nothing when no
                    ' header row has this folio.
                    Dim idCliente = CType(SqlHelper.ExecuteScalar(sqlStr, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 300), String)

                    ' Cuando es una factura a CLIENTE_CASH (Cliente de MOSTRADOR o MISCELANEO), se guarda como string (descripcion del cliente)
                    If Not IsNothing(idCliente) AndAlso idCliente.Substring(0, 1) = "'" Then
                        sqlStr = String.Format("DELETE FROM [{0}] WHERE (Folio = {1})", iBook.HeaderTableName, folio)
                    Else
                        sqlStr = String.Format("DELETE FROM [{0}] WHERE (Folio = {1})", iBook.DetailTableName, folio)
                    End If

                    SqlHelper.ExecuteNonQuery(sqlStr, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 300)

                    ' Only format arguments {0} and {2} appear in the text, so Documento is
                    ' matched against the header table name and Folio against the folio number.
                    ' The detail table name is passed but never placed in the query.
                    sqlStr = String.Format("DELETE FROM [TMP_doctosaplicados] WHERE (Documento = '{0}') AND (Folio = {2})", iBook.HeaderTableName, iBook.DetailTableName, folio)
                    SqlHelper.ExecuteNonQuery(sqlStr, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 300)
                Next

                ' Se limpia el Grid de Selecccion
                TempGridCheckMarksSelection.ClearSelection()

                ' Se refresca la información de las pre-facturas
                InicializarControlPrefactura()
            End If

        Catch ex As Exception
            MessageBox.Show(My.Resources.ERR_Datos_FacturakWindows.ERR_Cancelar_Prefacturas & ex.Message)
        End Try
    End Sub
#End Region

#Region "Metodos Galbedex Validado"
    ''' <summary>
    ''' Imports every *.xml file in HamptomOnQConfigInfo.DirectorioDeEntrada using the parser chosen
    ''' by TipoInterfaz. It then reports how many files were handed to the parser and reloads the
    ''' grid.
    ''' </summary>
    Private Sub recibirFacturasGalbedex(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            Dim countP = 0
            Dim DirectorioEntrada As String

            DirectorioEntrada = HamptomOnQConfigInfo.DirectorioDeEntrada

            ' The untrimmed configured value is stored globally before mod_path_ transforms the
            ' local copy.
            gSystemConfig.InputDirectory = DirectorioEntrada
            DirectorioEntrada = mod_path_(DirectorioEntrada.Trim)
            If Not String.IsNullOrEmpty(DirectorioEntrada.Trim) Then
                ' Validar la existencia del Directorio Origen, ya que de jode todo el proceso
                If IO.Directory.Exists(DirectorioEntrada) Then
                    Dim filesInDirectory As String() = IO.Directory.GetFiles(DirectorioEntrada, "*.xml")
                    If filesInDirectory IsNot Nothing Then
                        If filesInDirectory.Length > 0 Then
                            ' First pass: each file is renamed by copying it to the name returned
                            ' by comprobarArchivo and deleting the original. A name that comes
                            ' back unchanged already exists, so that file is left alone. If a
                            ' different file already has the cleaned name, the original also
                            ' stays.
                            For Each lsrchx As String In filesInDirectory

                                Dim FileObj As New System.IO.FileInfo(lsrchx)
                                Dim _valorCopia As String
                                _valorCopia = comprobarArchivo(FileObj)

                                If Not System.IO.File.Exists(FileObj.Directory.FullName & "\" & _valorCopia) Then
                                    System.IO.File.Copy(FileObj.FullName, FileObj.Directory.FullName & "\" & _valorCopia)
                                    System.IO.File.Delete(FileObj.FullName)
                                End If

                            Next
                            ' The directory is listed again because the first pass may have
                            ' changed file names, and the old paths could now point at deleted
                            ' files.
                            filesInDirectory = IO.Directory.GetFiles(DirectorioEntrada, "*.xml")
                            For Each lsrchx As String In filesInDirectory
                                Dim FileObj As New System.IO.FileInfo(lsrchx)

                                Dim objBALxls As New BAL_INT.CLS_GalbedexOnQBAL

                                ' TipoInterfaz 0, 1 and 2 choose between three parsers. Any other
                                ' value shows a message and leaves the loop at the first file, so
                                ' the count that follows reports 0 and the grid is still reloaded.
                                If HamptomOnQConfigInfo.TipoInterfaz = 0 Then
                                    objBALxls.GetDataXLS(FileObj)

                                ElseIf HamptomOnQConfigInfo.TipoInterfaz = 1 Then
                                    objBALxls.GetDataXLSTampico(FileObj)

                                ElseIf HamptomOnQConfigInfo.TipoInterfaz = 2 Then
                                    objBALxls.GetDataXLSGarberex(FileObj)

                                Else
                                    MessageBox.Show(My.Resources.INFO_Datos_FacturakWindows.ErrorInfTipoFormatoHam1, My.Resources.INFO_Datos_FacturakWindows.ErrorInfTipoFormatoHam2)
                                    Exit For
                                End If

                                ' countP counts the files passed to a parser, not the pre-facturas
                                ' created from them.
                                countP += 1

                            Next

                        End If

                    End If

                Else
                    MessageBox.Show("El Directorio Origen No Existe: " & DirectorioEntrada)
                    Exit Sub
                End If
            Else
                MessageBox.Show(My.Resources.INFO_Datos_FacturakWindows.ConfigDirImportacion)
                Exit Sub
            End If

            MessageBox.Show("Se cargaron " & CStr(countP))
            Me.TempGridCheckMarksSelection.ClearSelection()

            'realizamos el cargo de las pre-facturas para que aparezcan en la gridview
            InicializarControlPrefactura()

        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.ERR_Datos_FacturakWindows.ERR_RecibirPrefacturas, ex.Message))
        End Try
    End Sub

#End Region


#Region "Metodos Interfaces"

    ''' <summary>
    ''' Imports *.tabla files through the Navision business layer, unless the general configuration
    ''' redirects the import to ImportXMLOnQ. Afterwards it reports the file count and reloads the
    ''' grid.
    ''' </summary>
    Private Sub recibirFacturasInterfases(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try

            If Me.GeneralConfig IsNot Nothing Then
                ' With ImportProcessPrefacturas = 2, HamptomOnQConfigInfo is replaced by a freshly loaded
                ' configuration. TipoInterfaz 4 sends the import through ImportXMLOnQ and skips the
                ' Navision import below. The reloaded HamptomOnQConfigInfo is also the one refreshPrefacturas later
                ' filters by.
                If GeneralConfig.ImportProcessPrefacturas = 2 Then
                    Dim balGalbedex = New BAL_INT.CLS_GalbedexOnQBAL
                    HamptomOnQConfigInfo = balGalbedex.LoadGeneralConfiguracion()
                    If HamptomOnQConfigInfo.TipoInterfaz = 4 Then
                        ImportXMLOnQ()
                        Return
                    End If
                End If
            End If

            'procesamos el formato de importacion, con esto realizamos el lote
            Dim Dirxml As String
            Dim countP = 0
            ' The Navision configuration is loaded on every click. It provides the input
            ' directory, and the same object is passed to each file import.
            Dim bal As New BAL_INT.CLS_XMLNavisionBAL
            Dim objConfigInfo As CLS_XMLNavisionInfo = bal.LoadGeneralConfiguracion
            Dirxml = objConfigInfo.DirectorioEntrada

            gSystemConfig.InputDirectory = Dirxml

            Dirxml = mod_path_(Dirxml.Trim)

            If Not String.IsNullOrEmpty(Dirxml.Trim) Then
                ' Validar la existencia del Directorio Origen, ya que de jode todo el proceso
                If IO.Directory.Exists(Dirxml) Then
                    Dim filesInDirectory As String() = IO.Directory.GetFiles(Dirxml, _
                       "*.tabla")
                    If filesInDirectory IsNot Nothing Then
                        If filesInDirectory.Length > 0 Then
                            ' Same rename-then-relist steps as the Galbedex import, applied to
                            ' *.tabla files.
                            For Each lsrchx As String In filesInDirectory

                                Dim FileObj As New System.IO.FileInfo(lsrchx)
                                Dim _valorCopia As String
                                _valorCopia = comprobarArchivo(FileObj)

                                If Not System.IO.File.Exists(String.Format("{0}\{1}", FileObj.Directory.FullName, _valorCopia)) Then
                                    System.IO.File.Copy(FileObj.FullName, String.Format("{0}\{1}", FileObj.Directory.FullName, _valorCopia))
                                    System.IO.File.Delete(FileObj.FullName)
                                End If

                            Next
                            filesInDirectory = IO.Directory.GetFiles(Dirxml, "*.tabla")
                            For Each lsrchx As String In filesInDirectory
                                Dim FileObj As New System.IO.FileInfo(lsrchx)
                                Dim balNavision = New BAL_INT.CLS_XMLNavisionBAL
                                ' A new business object is created for each file, and each file is
                                ' imported with the configuration loaded above.
                                balNavision.ImportXMLMGARZA(FileObj, objConfigInfo)
                                countP += 1
                            Next

                        End If
                    End If
                Else
                    MessageBox.Show(String.Format(My.Resources.INFO_Datos_FacturakWindows.DirNoExiste, Dirxml))
                    Exit Sub
                End If
            Else
                MessageBox.Show(My.Resources.INFO_Datos_FacturakWindows.ConfigDirImportacion)
                Exit Sub
            End If

            MessageBox.Show(String.Format(My.Resources.ERR_Datos_FacturakWindows.RECEPcionIMG, countP))
            ' The selection is cleared only when the grid currently has rows.
            If Me.gvPrefacturas.RowCount > 0 Then
                Me.TempGridCheckMarksSelection.ClearSelection()
            End If
            InicializarControlPrefactura()

        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.ERR_Datos_FacturakWindows.PreFactRecepokIMG, ex.Message))
        End Try
    End Sub

#End Region

#Region "Metodos BarManager"
    Private Sub cerrarFacturas(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.Close()
    End Sub

#End Region

#Region "Metodos Generales"

    ''' <summary>
    ''' Loads the current user's Facturak permissions and applies them to the five toolbar buttons.
    ''' An exception is reported in a message box, and the buttons it did not reach keep their
    ''' current state.
    ''' </summary>
    Private Sub PermisosUsuario()
        Try
            Dim bal = New BAL.CLS_PermissionBAL
            Me.FacturakPermissions = bal.GetUserPermissionsOverFacturak

            If Me.FacturakPermissions IsNot Nothing Then
                ' The position in the permission list decides which button it controls: 0 cancel,
                ' 1 Galbedex, 2 interfaces, 3 XML/ZIP, 4 close. If no permissions are returned,
                ' the buttons keep their design-time state.
                Me.bbiCancelarPrefacturas.Enabled = Me.FacturakPermissions(0)
                Me.bbiRecibirGalbedex.Enabled = Me.FacturakPermissions(1)
                Me.bbiRecibirInterfaces.Enabled = Me.FacturakPermissions(2)
                Me.bbiLeerXmlZip.Enabled = Me.FacturakPermissions(3)
                Me.bbiCerrar.Enabled = Me.FacturakPermissions(4)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.ERR_Datos_FacturakWindows.ERR_ValidarPermisosCurPF, ex.Message))
        End Try
    End Sub

    'funcion que refresca la informacion de la grid
    Private Sub InicializarControlPrefactura()
        Try

            ' The comprobante type combo is rebuilt from scratch on every refresh. BeginUpdate and
            ' EndUpdate batch the Clear and the Add calls into one change.
            Dim listacomprobantes = New CLS_TipoComprobanteBAL().GetTiposComprobante()

            With Me.cboTipoComprobante.Properties.Items
                .BeginUpdate()
                .Clear()
                For Each TiposComprobante_loopVariable As CLS_TipoComprobanteInfo In listacomprobantes
                    Dim xtipo = TiposComprobante_loopVariable
                    .Add(xtipo.Descripcion)
                Next
                .EndUpdate()
            End With


            Dim series = New BAL.CLS_SerieBAL().GetSeries()
            For Each serie_loopVariable As CLS_SerieInfo In series
                Dim s = serie_loopVariable
                ' Each serie is fetched again by Id, and the low-folio check uses that fetched
                ' copy rather than the list item.
                Dim SerieInfo As CLS_SerieInfo = New BAL.CLS_SerieBAL().GetSerie(s.Id)
                ' The threshold is LastFolio minus ten percent. For example, LastFolio 1000 gives
                ' 900, so the warning appears only when NextFolio is exactly 901 and reports 100
                ' remaining folios. CInt rounds half values to even, so 904.5 becomes 904.
                Dim LastFolio As Integer = CInt(SerieInfo.LastFolio - (SerieInfo.LastFolio * 0.1))
                If LastFolio = (SerieInfo.NextFolio - 1) Then
                    MessageBox.Show(String.Format(My.Resources.INFO_Datos_FacturakWindows.Network_low + SerieInfo.Serie.ToString.Trim + ". Dispone de {0} Folios para Facturar con esta Serie.", SerieInfo.LastFolio - LastFolio), My.Resources.INFO_Datos_FacturakWindows.FolioSerieBajo, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Next

            Dim bal = New CLS_OperacionBAL
            If Me.PreFacturasPorUsuario Then
                ' When PreFacturasPorUsuario is set, only the per-user pending list is loaded. Otherwise Campos is passed
                ' as the filter.
                Me.dtOperationTable = bal.GetOperacionesPendientesTablePorUsuario()
            Else
                ' dtOperationTable must be assigned before refreshPrefacturas runs, because that
                ' method builds its DataView over this table.
                Me.dtOperationTable = bal.GetOperacionesPendientesTable(Me.Campos, Nothing)
            End If

            refreshPrefacturas()

            ' dtEmails is reloaded from the eMAILS header table on every refresh.
            Dim INF00 As New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eMAILS")
            Me.dtEmails = INF00.HeaderTable

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub refreshPrefacturas()
        Try
            ' The grid is unbound and the message queue is pumped before binding a new view. Rows
            ' whose Serie differs from SerieBoletos stay in dtOperationTable but are hidden from
            ' the grid.
            gcPrefacturas.DataSource = Nothing
            Application.DoEvents()
            Dim dv As New DataView(Me.dtOperationTable)
            'Filtramos la lista de pre facturas para el tipo de FOLIo que se requiere, ES IMPORTANTE que pueda validar que es de MOPVIMIENTO DE CFD
            dv.RowFilter = String.Format("Serie = '{0}'", HamptomOnQConfigInfo.SerieBoletos)
            gcPrefacturas.DataSource = dv
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.ERR_Datos_FacturakWindows.ERR_RefrescarPrefacturas, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Centres the progress panel in the form's client area. For example, a client height of 600
    ''' and a panel height of 100 give Top = 300 - 50 = 250; Left is computed the same way from the
    ''' widths.
    ''' </summary>
    Private Sub Posicionar()
        With Me.ClientSize
            xpcProgreso.Top = CInt((.Height / 2) - (xpcProgreso.Height / 2))
        End With

        With Me.ClientSize
            xpcProgreso.Left = CInt((.Width / 2) - (xpcProgreso.Width / 2))
        End With
    End Sub

    ''' <summary>
    ''' Returns the file's name, without its directory, with every character equal to one of two
    ''' literal strings removed. On an exception it shows a message and returns an empty string.
    ''' Callers combine the result with the file's own directory to form the new path.
    ''' </summary>
    Public Function comprobarArchivo(ByVal fileName As IO.FileInfo) As String
        Dim strintermedio As String
        comprobarArchivo = String.Empty
        Try
            strintermedio = String.Empty
            ' Mid is 1-based, so the loop runs from 1 to the name's length and inspects one
            ' character per step.
            For i As Integer = 1 To fileName.Name.Length
                If CStr(Mid(fileName.Name, i, 1)) = "<caracter invalido 1>" Or CStr(Mid(fileName.Name, i, 1)) = "<caracter invalido 2>" Then
                    If strintermedio Is Nothing Then
                        strintermedio = String.Empty
                    End If
                Else
                    strintermedio &= Mid(fileName.Name, i, 1)
                End If
            Next
            comprobarArchivo = strintermedio
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.ERR_Datos_FacturakWindows.Err_ComprobarCaracteresInvalidos, ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Imports *.tabla files through the Galbedex business layer's ImportXML, using the
    ''' HamptomOnQConfigInfo object reloaded by recibirFacturasInterfases. It returns False when the
    ''' directory is blank or missing, and True once the count has been shown and the grid reloaded.
    ''' </summary>
    Private Function ImportXMLOnQ() As Boolean
        ImportXMLOnQ = False
        Dim Dirxml As String
        Dim countP = 0

        Dirxml = HamptomOnQConfigInfo.DirectorioDeEntrada


        gSystemConfig.InputDirectory = Dirxml

        Dirxml = mod_path_(Dirxml.Trim)

        If String.IsNullOrEmpty(Dirxml.Trim) Then
            MessageBox.Show(My.Resources.INFO_Datos_FacturakWindows.ConfigDirImportacion)
            Exit Function
        End If

        ' Validar la existencia del Directorio Origen, ya que de jode todo el proceso
        If Not IO.Directory.Exists(Dirxml) Then
            MessageBox.Show(String.Format(My.Resources.INFO_Datos_FacturakWindows.DirNoExiste, Dirxml))
            Exit Function
        End If

        Dim filesInDirectory As String() = IO.Directory.GetFiles(Dirxml, _
          "*.tabla")

        If filesInDirectory IsNot Nothing AndAlso filesInDirectory.Length > 0 Then

            ' Same rename-then-relist steps as the other imports, so the second listing sees only
            ' the cleaned names.
            For Each lsrchx As String In filesInDirectory
                Dim FileObj As New System.IO.FileInfo(lsrchx)
                Dim _valorCopia As String
                _valorCopia = comprobarArchivo(FileObj)
                If Not System.IO.File.Exists(String.Format("{0}\{1}", FileObj.Directory.FullName, _valorCopia)) Then
                    System.IO.File.Copy(FileObj.FullName, String.Format("{0}\{1}", FileObj.Directory.FullName, _valorCopia))
                    System.IO.File.Delete(FileObj.FullName)
                End If
            Next

            filesInDirectory = IO.Directory.GetFiles(Dirxml, "*.tabla")

            For Each lsrchx As String In filesInDirectory
                Dim FileObj As New System.IO.FileInfo(lsrchx)
                Dim BAL = New BAL_INT.CLS_GalbedexOnQBAL
                ' The shared HamptomOnQConfigInfo object is passed to ImportXML with each file.
                BAL.ImportXML(FileObj, HamptomOnQConfigInfo)

                countP += 1

            Next

        End If

        MessageBox.Show(String.Format(My.Resources.ERR_Datos_FacturakWindows.RECEPcionIMG, countP))
        If Me.gvPrefacturas.RowCount > 0 Then
            Me.TempGridCheckMarksSelection.ClearSelection()
        End If
        InicializarControlPrefactura()

        Return True
    End Function

#End Region

#Region "Conversiones"
    ''' <summary>
    ''' Reads every row of the Pedidos table into a local DataTable over an ODBC Access connection.
    ''' The table is not returned or stored. Fill opens and closes the connection itself.
    ''' </summary>
    Private Sub subirDatosBaseODBC()

        Dim nomtabla As String = "Pedidos"

        Dim cadenaconexion As String

        cadenaconexion = "DRIVER={Microsoft Access Driver (*.mdb)};DBQ=............;UID=PRUEBAFACTURAS;PWD=<password>"

        Dim conn As New OdbcConnection(cadenaconexion)
        Dim da As New OdbcDataAdapter("SELECT * FROM " & nomtabla & "", conn)
        Dim dt As New DataTable

        da.Fill(dt)

    End Sub

    Private Sub subirDatosBaseOLEDB()
        Dim ds As DataSet

        ' The connection is opened before the Try block, so the Finally block runs only after the
        ' open has succeeded.
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\scantron.mdb")
        conn.Open()
        Try
            Dim cmd As New OleDbCommand("Select * from Table1;", conn)

            Dim da As New OleDbDataAdapter
            da.SelectCommand = cmd
            ds = New DataSet
            da.Fill(ds, "Table1")
        Finally
            conn.Close()
        End Try
    End Sub

#End Region

#Region "Pre-Facturación"

    ''' <summary>
    ''' Reads every row of the named table from the Access file at strFilePath into a new DataTable,
    ''' with no credentials in the connection string. Any failure is written to the console and
    ''' thrown again as a plain Exception whose text is the prefixed message.
    ''' </summary>
    Private Function RunTransacSQL(ByVal strFilePath As String, ByVal strTabla As String) As DataTable

        Try
            Dim rutaArchivo As String = strFilePath
            Dim nombreTabla As String = strTabla
            Dim cadenaconexion As String = "DRIVER={Microsoft Access Driver (*.mdb)};DBQ=" & rutaArchivo & ""
            Dim accessconn As OdbcConnection = New OdbcConnection(cadenaconexion)
            Dim accessadp As OdbcDataAdapter = New OdbcDataAdapter("SELECT * FROM " & nombreTabla & "", accessconn)
            Dim dtdata As DataTable = New DataTable
            accessadp.Fill(dtdata)
            Return dtdata
        Catch ex As Exception
            Dim strerror As String = String.Format("Error in Application Database, Error Text : {0}", ex.Message)
            Console.WriteLine(strerror)
            Throw New Exception(strerror)
        End Try
    End Function
#End Region

End Class
