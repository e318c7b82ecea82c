' Lets the user collect XML file paths into dt_ImportCFD, either one file at a time or every XML
' file in a chosen folder, and skips paths already listed. It then parses each checked row into a
' voucher object and fills dt_eCFD with its issuer, receiver, date, series, folio and totals, plus
' the sum of its concept amounts. The refresh and import buttons pass their work to LoadCFD and
' ImportData. The shared bEnableEvents flag is cleared while a handler runs, so the guarded
' handlers do nothing during load or another guarded operation. Load must run first, because it
' creates bl_ImportCFD and dt_ImportCFD, which the other handlers use.
Imports CFDLib
Imports System.IO
Imports System.ComponentModel
Imports LORVAVEX.MINETRA.WinForms.Core
Imports LORVAVEX.MINETRA.BusinessLogic
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports eFacturasCore
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Presentation.MinetraPresentation.DXPresentation
Imports LORVAVEX.MINETRA.PRESENTATION

Partial Public Class xFEC610011 : Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repositoryItemCheckEdit_SELECT As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents bandedGridColumn_SELECT As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repositoryItemCheckEdit_VERSIONv3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents bandedGridColumn_VERSIONv3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repositoryItemCheckEdit_VERSIONv2_2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents bandedGridColumn_VERSIONv2_2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repositoryItemCheckEdit_VERSIONv3_2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents bandedGridColumn_VERSIONv3_2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents bandedGridColumn_STATUS As DevExpress.XtraGrid.Columns.GridColumn

#Region "Properties"
    ''' <summary>
    ''' Backing field for CFDDirection. Load builds the business layer with eCFDDirection.IMPORT
    ''' directly and does not read this value.
    ''' </summary>
    Private bockCFDDirection As CLS_ComprobanteInfo.eCFDDirection
    Public Property CFDDirection() As CLS_ComprobanteInfo.eCFDDirection
        Get
            Return bockCFDDirection
        End Get
        Set(ByVal value As CLS_ComprobanteInfo.eCFDDirection)
            bockCFDDirection = value
        End Set
    End Property
#End Region 'Properties

#Region "Methods"

    Private bl_ImportCFD As Satelites.Facturak.BusinessLayer.Interfaces.CLS_ImportCFDBAL
    ''' <summary>
    ''' Table of candidate files, keyed in practice by the FileTableColumnName_Root_PATH column; it
    ''' comes from bl_ImportCFD in Load.
    ''' </summary>
    Private dt_ImportCFD As DataTable
    ''' <summary>
    ''' Result table rebuilt by Btn_Consultar_Click, holding one row per file that parsed
    ''' successfully.
    ''' </summary>
    Private dt_eCFD As DataTable
    ''' <summary>
    ''' Tracks which grid rows are checked; Btn_Consultar_Click reads SelectedCount and
    ''' GetSelectedRow to know which files to parse.
    ''' </summary>
    Private ImportSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection

    ''' <summary>
    ''' Lanza la ventana de Facturas recibidas
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub xFEC610011_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bStart makes the setup run once even if Load is raised again.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                ' Clearing bEnableEvents makes the guarded button handlers return without acting
                ' while setup is in progress.
                bEnableEvents = False

                ' The form is shown before the slow setup so that the title and wait cursor are
                ' visible while it runs.
                Me.Show()
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Me.Text = "CONSULTA DE ARCHIVOS XML"
                Me.StatusMinetraXtraStatusBar.FormName = Me.Name

                Try
                    bl_ImportCFD = New Satelites.Facturak.BusinessLayer.Interfaces.CLS_ImportCFDBAL(CLS_ComprobanteInfo.eCFDDirection.IMPORT, String.Empty)
                    ' The file list table comes from the business layer, so its columns are set
                    ' there and are not built on this form.
                    dt_ImportCFD = bl_ImportCFD.ImportCFDXMLTable

                    ' Grid setup must come after dt_ImportCFD is assigned, because the grid needs
                    ' that table.
                    Initialize_ImportGrid()

                    InitFormControls()
                    InitControlValues()

                Catch ex As Exception
                    MessageBox.Show(String.Format("Ocurrio el siguiente error al cargar esta ventana: {0}", ex.Message))
                Finally
                    ' The Finally block restores the status text, the event flag and the cursor
                    ' even when setup fails, so the form stays usable after an error message.
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Funcionalidad convencional de cerrar Forma
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub xFEC610011_FormClosing(sender As Object, e As CancelEventArgs)
        MyBase.Close()
    End Sub

    Private Sub Button_DelImp_Click(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        Try
            DeleteSelecteFile(TextEdit_USERXML, "")
        Catch ex As Exception
            ' Delete errors are shown to the user and are not passed on, so the form stays open.
            MessageBox.Show(String.Format("No fue posible eliminar el archivo selecto: {0}", ex.Message))
        End Try
    End Sub

#Region "Selección de archivos a IMPORTAR "
    ''' <summary>
    ''' Selecciona archivo
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Button_SelectFile_Click(sender As Object, e As EventArgs)
        Try
            Dim OpenFile = New OpenFileDialog
            OpenFile.Filter = "Archivo XML(*.xml)|*.xml"

            If OpenFile.ShowDialog() = DialogResult.OK Then
                Dim XmlFileName As String = OpenFile.FileName
                Dim SelectedFile As String = XmlFileName
                ' Builds a DataTable.Select filter and doubles single quotes so a path such as
                ' C:\Data's\a.xml becomes 'C:\Data''s\a.xml' and does not break the filter
                ' expression.
                Dim filename As String = String.Format("{0}='{1}'", FileTableColumnName_Root_PATH, SelectedFile.Replace("'", "''"))

                Dim resultRows() As DataRow = dt_ImportCFD.Select(filename)
                If resultRows IsNot Nothing Then
                    ' A row is added only when no row already holds this exact path, so picking
                    ' the same file twice still leaves one row.
                    If resultRows.Length = 0 Then
                        'Agregando Item
                        Dim nfila As DataRow = dt_ImportCFD.NewRow()
                        ' Only the path column is filled; the other columns keep their table
                        ' defaults until the file is queried.
                        nfila.Item(FileTableColumnName_Root_PATH) = SelectedFile

                        dt_ImportCFD.Rows.Add(nfila)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al tratar el archivo seleccionado: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Al seleccionar un directorio se importaran cada uno de los archivos de este
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Button_SelectDir_Click(sender As Object, e As EventArgs)
        Try
            Dim SelectedDirectory = New FolderBrowserDialog
            ' Hiding the new-folder button suits this dialog, which only reads an existing folder.
            SelectedDirectory.ShowNewFolderButton = False

            If SelectedDirectory.ShowDialog() = DialogResult.OK Then
                'BUSCA ARCHIVOS EN EL DESTINO
                Dim FilesArray As String() = Directory.GetFiles(SelectedDirectory.SelectedPath, "*.xml")
                'SI ES QUE EXISTEN LOS AGREGA AL GRID
                For Each SelectedFile As String In FilesArray
                    ' Each file found gets the same duplicate check by path, so choosing a folder
                    ' again adds only files that were not already listed.
                    Dim filename As String = String.Format("{0}='{1}'", FileTableColumnName_Root_PATH, SelectedFile.Replace("'", "''"))

                    Dim resultRows() As DataRow = dt_ImportCFD.Select(filename)
                    If resultRows IsNot Nothing Then
                        If resultRows.Length = 0 Then
                            'Agregando Item
                            Dim nfila As DataRow = dt_ImportCFD.NewRow()
                            nfila.Item(FileTableColumnName_Root_PATH) = SelectedFile

                            dt_ImportCFD.Rows.Add(nfila)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' An exception stops the loop over the folder's files, but rows added before it stay
            ' in the table.
            MessageBox.Show(String.Format("Error al tratar los archivos seleccionado: {0}", ex.Message))
        End Try
    End Sub

    Private Sub Btn_Refrescar_Click(sender As Object, e As EventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                ' The bEnableEvents guard above stops a second click from starting LoadCFD again
                ' while it is still running.
                LoadCFD()
            Catch ex As Exception
                MessageBox.Show(String.Format("No fue posible cargar los archivos : {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Lee los archivos seleccionados y llena la tabla de comprobantes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Btn_Consultar_Click(sender As Object, e As EventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                ' Previous results are cleared so the table reflects only the current selection.
                ' With nothing checked, it stays empty.
                dt_eCFD.Clear()
                If ImportSelection IsNot Nothing AndAlso ImportSelection.SelectedCount > 0 Then
                    For iRow As Integer = 0 To ImportSelection.SelectedCount - 1
                        ' TryCast gives Nothing if the selected item is not a DataRowView, and
                        ' indexing it then throws, which the outer Catch handles and which ends
                        ' the whole loop.
                        Dim FilePath As String = TryCast(ImportSelection.GetSelectedRow(iRow), DataRowView)(FileTableColumnName_Root_PATH).ToString().Trim()
                        Dim Version As String = TryCast(ImportSelection.GetSelectedRow(iRow), DataRowView)("").ToString().Trim()
                        Dim Comprobante As Object = Nothing

                        ' A parse failure is reported for that file only. Comprobante stays
                        ' Nothing, so the file is skipped and the loop goes on to the next
                        ' selection.
                        Try
                            Select Case Version.Trim()
                                Case ""
                                    Comprobante = EntityObjects.cfdv2.Comprobante.LoadFromFile(FilePath)
                                Case ""
                                    Comprobante = EntityObjects.cfdv2_2.Comprobante.LoadFromFile(FilePath)
                                Case ""
                                    Comprobante = EntityObjects.cfdv3.Comprobante.LoadFromFile(FilePath)
                                Case ""
                                    Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(FilePath)
                            End Select
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                        If Comprobante IsNot Nothing Then
                            ' Declaring it as Object makes member access late-bound, so the same
                            ' lines read Emisor, Receptor, fecha and totals from whichever voucher
                            ' class was loaded, resolved at run time.
                            Dim CFD As Object = Comprobante
                            Dim nfila As DataRow = dt_eCFD.NewRow()
                            nfila("") = Version
                            nfila("") = CFD.Emisor.rfc
                            nfila("") = CFD.Emisor.nombre
                            nfila("") = CFD.Receptor.rfc
                            nfila("") = CFD.Receptor.nombre
                            nfila("") = CFD.fecha
                            nfila("") = CFD.serie
                            nfila("") = CFD.folio
                            nfila("") = CFD.subTotal
                            nfila("") = CFD.total

                            ' Importe is added up from the concepts themselves and not copied from
                            ' subTotal. For example, concepts of 100.00 and 50.50 give 150.50, and
                            ' a voucher with no concepts gives 0.
                            Dim Importe As Decimal = 0
                            If CFD.Conceptos IsNot Nothing AndAlso CFD.Conceptos.Concepto IsNot Nothing AndAlso CFD.Conceptos.Concepto.Length > 0 Then
                                For iConcepto As Integer = 0 To CFD.Conceptos.Concepto.Length - 1
                                    Importe = Importe + CFD.Conceptos.Concepto(iConcepto).importe
                                Next
                            End If
                            nfila("") = Importe
                            ' The parsed object itself is stored in the row together with its XML
                            ' text and path, so later steps can use it without parsing the file
                            ' again.
                            nfila("") = Comprobante
                            nfila("") = CLS_Xml.GetXMLString(FilePath, String.Empty)
                            nfila("") = FilePath
                            dt_eCFD.Rows.Add(nfila)
                            CFD = Nothing
                        End If
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("", ex.Message))
            Finally
                ' The Finally block restores the flag and cursor whether the query finished or
                ' stopped early.
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    Private Sub Btn_Importar_Click(sender As Object, e As EventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                ' The import work is passed to ImportData under the same guard, so an import
                ' cannot overlap a query or refresh.
                ImportData()
            Catch ex As Exception
                MessageBox.Show(String.Format("No fue posible cargar los archivos : {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub
#End Region

#End Region 'Methods
End Class
