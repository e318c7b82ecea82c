' Imports XML invoice files from a folder into an in-memory table, copies files between folders,
' triggers acknowledgment sending for the imported rows and builds an identifier string from a
' local configuration file. LoadFilesFromDirectory strips the ".xml" extension from each file on
' disk and adds one row per new path to ImportCFDXMLTable, which must be created before it is
' called. GetAckInvoice instead works on ImportCFDXMLBAL.ImportCFDXMLTable. m_IsAutomaticExecution
' decides whether confirmations and errors appear in message boxes or only in the program message.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.SystemFramework
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Data
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eDownloadInfoXmlForm
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.DefaultBooks
Imports LORVAVEX.EVRERA.CoreFoundation.BusinessLayer
Imports LORVAVEX.PELTETEC.BusinessLayer
Imports LORVAVEX.EVRERA.GLOBAL
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports System.IO
Imports LORVAVEX.MINETRA.Data
Imports LORVAVEX.MINETRA.WinForms

Partial Public Class xFEC610114
    Inherits eBookGeneralRibbonForm
    Implements IShowOrHideSplashScreenManager


    Private ImportCFDGrid As XtraImportCFDGrid
    Private ImportCFDXMLBAL As CLS_ImportCFDBALVilla
    Private ImportCFDXMLTable As DataTable
    ''' <summary>
    ''' When True, GetAckInvoice skips its confirmation prompt and error box, so with nothing
    ''' selected it sends nothing.
    ''' </summary>
    Private m_IsAutomaticExecution As Boolean

    ''' <summary>
    ''' Returns True on success. Any failure, including an empty or missing directory, reaches the
    ''' caller as a new Exception whose message starts with "Method LoadFiles" and never as False.
    ''' </summary>
    Public Function LoadFilesFromDirectory(ByVal InputDirectory As String) As Boolean


        Dim X509Name As String
        Dim _xmlfileentries As String()
        Dim XmlLastNumber As Integer

        Try

            If (Not String.IsNullOrEmpty(InputDirectory)) AndAlso IO.Directory.Exists(InputDirectory) Then
                Dim _xmlFiles As String() = Directory.GetFiles(InputDirectory, "*.xml")

                _xmlfileentries = _xmlFiles

                If (Not _xmlfileentries Is Nothing) Then
                    If (_xmlfileentries.Length > 0) Then
                        SplashScreenManagerPresentationBase.ShowWaitForm()

                        XmlLastNumber = 1
                        For Each X509Name In _xmlfileentries

                            If X509Name.Contains(".xml") Then
                                Dim FileName = My.Computer.FileSystem.GetName(X509Name)
                                ' Each file is renamed on disk without ".xml", overwriting any
                                ' file already using that name. For example, C:\in\a.xml becomes
                                ' C:\in\a. The rename happens before the duplicate check, so it
                                ' occurs even when the row already exists. A later "*.xml" scan no
                                ' longer finds renamed files. The Contains test is case-sensitive,
                                ' so a name ending in ".XML" is not renamed and is added under its
                                ' original path.
                                My.Computer.FileSystem.MoveFile(X509Name, IO.Path.Combine(IO.Path.GetDirectoryName(X509Name), FileName.Replace(".xml", String.Empty)), True)
                                X509Name = X509Name.Replace(".xml", String.Empty)
                            End If

                            SplashScreenManagerPresentationBase.SetWaitFormCaption(String.Format("Leyendo archivo XML: {0} de {1}", XmlLastNumber, _xmlfileentries.Length))
                            SplashScreenManagerPresentationBase.SetWaitFormDescription(X509Name & "...")

                            ' Single quotes are doubled so the path forms a valid literal in the
                            ' DataTable filter. For example, C:\in\O'Neil gives sPath =
                            ' 'C:\in\O''Neil'.
                            Dim _CadenaBusqueda = String.Format("{0} = '{1}'", TableColumns.ImportCFDXMLColumns.sPath, X509Name.Replace("'", "''"))
                            Dim CurrentFoundedRows = ImportCFDXMLTable.Select(_CadenaBusqueda)

                            'SE AGREGA VALIDACION PARA EVITAR QUE SE DUPLIQUE EL XML SELECCIONADO EN LA GRILLA POR SI TRAE XMLS CON AGRUPACION
                            If ((Not CurrentFoundedRows Is Nothing) AndAlso (CurrentFoundedRows.Length = 0)) Then

                                'Se Valida si X509Name Existe!!!
                                Dim info = New FileInfo(X509Name)

                                ' Files that no longer exist at the computed path are skipped
                                ' silently but still advance the progress counter.
                                If info.Exists Then
                                    Dim _newImportCFDRow = ImportCFDXMLTable.NewRow
                                    _newImportCFDRow(TableColumns.ImportCFDXMLColumns.sPath) = X509Name
                                    If ImportCFDXMLTable.Columns.Contains(TableColumns.ImportCFDXMLColumns.sXMLFile) Then
                                        _newImportCFDRow(TableColumns.ImportCFDXMLColumns.sXMLFile) = info.Name
                                    End If
                                    ' The Xml column stores the file's full text, read through
                                    ' CLS_ImportCFDBAL.ReadTextFile, rather than only a reference
                                    ' to the file.
                                    _newImportCFDRow(DBFieldsColumns.ImportCFDXMLColumns.Xml) = CLS_ImportCFDBAL.ReadTextFile(info.FullName, Nothing)

                                    ImportCFDXMLTable.Rows.Add(_newImportCFDRow)
                                End If

                            End If

                            ' The counter increments for every listed file, whether added or
                            ' skipped, so the caption reaches "N de N" on the last file.
                            XmlLastNumber += 1

                        Next
                    End If
                End If

            Else
                ' An empty or nonexistent directory is an error. An existing directory with no XML
                ' files returns True and adds nothing.
                Throw New Exception("No ha definido una carpeta de archivos XML.")
            End If
            LoadFilesFromDirectory = True


        Catch ex As Exception
            ' Only the message of the original exception is kept, so its type and stack trace do
            ' not reach the caller.
            Dim _errormessage = String.Format("Method LoadFiles{0}", ex.Message)
            System.Console.WriteLine(_errormessage)
            Throw New Exception(_errormessage)
        Finally
            If (SplashScreenManagerPresentationBase.IsSplashFormVisible) Then
                SplashScreenManagerPresentationBase.CloseWaitForm()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Copies FileName into TargetDirectory under the same name, creating the directory if needed
    ''' and replacing any existing file there. It does nothing when the target is empty or the
    ''' source does not exist.
    ''' </summary>
    Public Sub CopyFileToDirectory(ByVal FileName As String, ByVal TargetDirectory As String)
        Try
            If (Not String.IsNullOrEmpty(TargetDirectory) And File.Exists(FileName)) Then
                Dim ini = New FileInfo(FileName)
                If Not Directory.Exists(TargetDirectory) Then
                    Directory.CreateDirectory(TargetDirectory)
                End If

                Dim targetFileName = IO.Path.Combine(TargetDirectory, ini.Name)

                ' The case-insensitive comparison skips the copy when source and target are the
                ' same path; otherwise the delete below would remove the source before copying it.
                If (String.Compare(FileName, targetFileName, True) <> 0) Then
                    If File.Exists(targetFileName) Then File.Delete(targetFileName)
                    File.Copy(FileName, targetFileName)
                End If
            End If

        Catch ex As Exception
            Dim _errormessage = String.Format("Method CopyFile{0}", ex.Message)
            System.Console.WriteLine(_errormessage)
            Throw New Exception(_errormessage)
        End Try
    End Sub

    Private Sub GetAckInvoice()
        Try
            Dim _CfdisToQuerySelected As DataRow()
            Me.SetProgramMessage(" Verificado Estatus ACUSE BeCFDi")
            _CfdisToQuerySelected = Me.ImportCFDXMLBAL.ImportCFDXMLTable.Select(TableColumns.ImportCFDXMLColumns.bSelect & " = 1", String.Empty, DataViewRowState.CurrentRows)

            Dim _indicadorProgresso As Boolean = False

            ' With nothing selected, interactive runs ask for confirmation and continue only on
            ' Yes. Automatic runs skip the prompt and therefore send nothing.
            If ((_CfdisToQuerySelected Is Nothing) OrElse (_CfdisToQuerySelected.Length <= 0)) Then

                If (Not Me.m_IsAutomaticExecution AndAlso MessageBox.Show("No ha seleccionados XML  Esta seguro que desea Verificar estatus BeCfDi?", "Atencion!!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then

                    _indicadorProgresso = True

                End If

            Else

                _indicadorProgresso = True

            End If

            ' The selection test is repeated here, so this condition has the same value as
            ' _indicadorProgresso.
            If (((Not _CfdisToQuerySelected Is Nothing) AndAlso (_CfdisToQuerySelected.Length > 0)) OrElse (_indicadorProgresso)) Then
                Dim cls_ConsultaBeCFD = New CLS_ImportCFD
                ' The whole table is passed, not only the selected rows; the selection only
                ' decides whether to proceed.
                cls_ConsultaBeCFD.EnviaAcuseAProveedores(Me.ImportCFDXMLBAL.ImportCFDXMLTable)

            End If

        Catch ex As Exception
            ' Errors always go to the program message and are shown in a box only for interactive
            ' runs; nothing is rethrown.
            Me.SetProgramMessage(String.Format(" Error al enviar ACUSE BeCFDi: {0}", ex.Message))
            If (Not Me.m_IsAutomaticExecution) Then
                MessageBox.Show(ex.Message, "Atencion!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends PathAndName as one line to AutoWrite.txt in the current working directory, creating
    ''' the file if absent, and ignores any failure.
    ''' </summary>
    Private Sub WriteFileAuto(ByVal PathAndName As String)
        Try
            Dim path = "AutoWrite.txt"
            Dim arrayStr As String() = New String() {PathAndName}
            System.IO.File.AppendAllLines(path, arrayStr)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Concatenates the UniqueId of the first Compania row with a non-null Project_Code, then
    ''' CONFIG.ProjectCode, then the company RFC. For example, "U1" + "P9" + "ABC" gives "U1P9ABC".
    ''' </summary>
    Private Function GetUniqueId() As String
        Dim result As String
        Dim _companiaTable As DataTable = New DataTable()
        Dim _companiaDataSet As DataSet
        Dim StringfilePath As String = String.Empty

        Try
            ' The path is resolved against the current working directory, not the executable's
            ' folder.
            StringfilePath = System.IO.Path.Combine(System.Environment.CurrentDirectory, "_fData.xml")
            If (System.IO.File.Exists(StringfilePath) = False) Then
                Dim writer As New StreamWriter(StringfilePath)
                writer.Close()
            End If
            Dim _useriBal = New CLS_CompaniaBAL
            Dim _useriInfo As New CLS_CompaniaInfo
            _useriInfo = _useriBal.GetCompaniaInfo()


            _companiaDataSet = New DataSet()
            ' Any exception from this point or above is swallowed by the empty Catch, which leaves
            ' result unassigned, so the function returns Nothing.
            _companiaDataSet.ReadXml(StringfilePath)
            Dim projectCode As String = CONFIG.ProjectCode
            If (Not _companiaDataSet Is Nothing) AndAlso (_companiaDataSet.Tables.Count > 0) Then

                If (_companiaDataSet.Tables.Contains("Compania")) Then
                    ' Only the first qualifying row is used. If the Compania table is missing or
                    ' has no such row, result stays Nothing rather than empty.
                    Dim _addendaRows = _companiaDataSet.Tables("Compania").Select("Project_Code IS NOT NULL")
                    If (_addendaRows.Count() > 0) Then
                        result = String.Format("{0}{1}{2}", _addendaRows(0)("UniqueId").ToString(), projectCode, _useriInfo.Rfc)
                    End If

                End If

            Else
                ' Only a file that yields no tables at all produces this message and an empty
                ' string.
                MessageBox.Show("No se pudo INTERPRETAR ARCHIVO DE CONFIGURACION, COMUNIQUESE AL PROVEEDOR")
                result = String.Empty
            End If


        Catch

        End Try
        Return result

    End Function

End Class
