Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.WinForms.Common

''' <summary>
''' The half of the XML file query (xFEC610011) that its files lack: the designer of its wizard (the files to query, their
''' reading and the import), the list's binding and the buttons' wiring, and the list's reload, removal and import.
''' </summary>
Partial Public Class xFEC610011

    ''' <summary>The wizard and its parts as the configuration steps name them.</summary>
    Private wcImportacion As DevExpress.XtraWizard.WizardControl
    ''' <summary>The template field, the file list and the result list: a combo bound to the file table and grids whose editors the steps add.</summary>
    Private cboPlantilla As Object
    Private gvArchivos As Object
    Private gvResultado As Object
    Private colSeleccion As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>The folder or file of the list that the delete and reload act on.</summary>
    Private TextEdit_USERXML As DevExpress.XtraEditors.ButtonEdit

    Private Const FileTableColumnName_Root_PATH As String = TableColumns.ImportCFDXMLColumns.sPath

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.xtrWizardControl = New DevExpress.XtraWizard.WizardControl() With {.Name = "xtrWizardControl"}
        Me.WelcomeWizardPage3 = New DevExpress.XtraWizard.WelcomeWizardPage With {.Text = "Consulta de archivos XML", .IntroductionText = "Seleccione los archivos XML a consultar e importar."}
        Me.WizardPage1 = New DevExpress.XtraWizard.WizardPage With {.Text = "Archivos", .DescriptionText = "Archivos XML seleccionados"}
        Me.WizardPage2 = New DevExpress.XtraWizard.WizardPage With {.Text = "Comprobantes", .DescriptionText = "Comprobantes leídos de los archivos"}
        Me.CompletionWizardPage1 = New DevExpress.XtraWizard.CompletionWizardPage With {.Text = "Importación terminada"}
        Me.dgdImportacion = New DevExpress.XtraGrid.GridControl() With {.Name = "dgdImportacion", .Dock = DockStyle.Fill}
        Me.dgvArchivo = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn() With {.Caption = "Archivo", .FieldName = FileTableColumnName_Root_PATH, .Visible = True}
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn() With {.Caption = "UUID", .FieldName = "UUID", .Visible = True}
        Me.ButtonEdit1 = New DevExpress.XtraEditors.ButtonEdit() With {.Name = "ButtonEdit1", .Dock = DockStyle.Top}
        Me.btnOpenFile = New DevExpress.XtraEditors.SimpleButton() With {.Text = "Archivo...", .Dock = DockStyle.Bottom}
        Me.btnCargar = New DevExpress.XtraEditors.SimpleButton() With {.Text = "Directorio...", .Dock = DockStyle.Bottom}
        Me.StepButton2 = New DevExpress.XtraEditors.SimpleButton() With {.Name = "StepButton2", .Text = "Refrescar", .Dock = DockStyle.Bottom}
        Me.StepButton1 = New DevExpress.XtraEditors.SimpleButton() With {.Text = "Consultar", .Dock = DockStyle.Bottom}
        Me.ResultsGrid = New DevExpress.XtraGrid.GridControl() With {.Dock = DockStyle.Fill}
        Me.ResultsGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnCopiarSelecionados = New DevExpress.XtraEditors.SimpleButton() With {.Text = "Importar", .Dock = DockStyle.Bottom}
        CType(Me.xtrWizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.ButtonEdit1.Properties.Buttons.Add(New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete))
        Me.dgdImportacion.MainView = Me.dgvArchivo
        Me.dgvArchivo.GridControl = Me.dgdImportacion
        Me.dgvArchivo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2})
        Me.WizardPage1.Controls.AddRange(New Control() {Me.dgdImportacion, Me.ButtonEdit1, Me.btnOpenFile, Me.btnCargar, Me.StepButton2, Me.StepButton1})
        Me.ResultsGrid.MainView = Me.ResultsGridView
        Me.ResultsGridView.GridControl = Me.ResultsGrid
        Me.WizardPage2.Controls.AddRange(New Control() {Me.ResultsGrid, Me.btnCopiarSelecionados})
        Me.xtrWizardControl.Dock = DockStyle.Fill
        Me.xtrWizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.WelcomeWizardPage3, Me.WizardPage1, Me.WizardPage2, Me.CompletionWizardPage1})
        Me.Controls.Add(Me.xtrWizardControl)
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Name = "xFEC610011"
        CType(Me.xtrWizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        wcImportacion = xtrWizardControl : TextEdit_USERXML = ButtonEdit1
    End Sub

    ''' <summary>The file list over the import table, with its check marks.</summary>
    Private Sub Initialize_ImportGrid()
        dgdImportacion.DataSource = dt_ImportCFD
        ImportSelection = New GridCheckMarksSelection(dgvArchivo)
    End Sub

    Private Sub InitFormControls()
        AddHandler btnOpenFile.Click, AddressOf Button_SelectFile_Click
        AddHandler btnCargar.Click, AddressOf Button_SelectDir_Click
        AddHandler StepButton1.Click, AddressOf Btn_Consultar_Click
        AddHandler StepButton2.Click, AddressOf Btn_Refrescar_Click
        AddHandler btnCopiarSelecionados.Click, AddressOf Btn_Importar_Click
        AddHandler ButtonEdit1.ButtonClick, AddressOf Button_DelImp_Click
    End Sub

    ''' <summary>The table of the comprobantes read, shown on the results page.</summary>
    Private Sub InitControlValues()
        dt_eCFD = dt_ImportCFD.Clone()
        ResultsGrid.DataSource = dt_eCFD
    End Sub

    ''' <summary>Adds to the list the XML files of the folder in the field (those already listed stay once).</summary>
    Private Sub LoadCFD()
        If IO.Directory.Exists(TextEdit_USERXML.Text.Trim()) Then bl_ImportCFD.LoadFilesFromDirectory(TextEdit_USERXML.Text.Trim())
    End Sub

    ''' <summary>Takes out of the list the file named in the field, or the checked files, and leaves the field with the text given.</summary>
    Private Sub DeleteSelecteFile(ByVal Edit As DevExpress.XtraEditors.TextEdit, ByVal Text As String)
        Dim rows As New List(Of DataRow)(dt_ImportCFD.Select(String.Format("{0} = '{1}'", FileTableColumnName_Root_PATH, Edit.Text.Replace("'", "''"))))
        If rows.Count = 0 AndAlso ImportSelection IsNot Nothing Then
            For i As Integer = 0 To ImportSelection.SelectedCount - 1
                rows.Add(TryCast(ImportSelection.GetSelectedRow(i), DataRowView).Row)
            Next
            ImportSelection.ClearSelection()
        End If
        For Each row As DataRow In rows
            dt_ImportCFD.Rows.Remove(row)
        Next
        Edit.Text = Text
    End Sub

    ''' <summary>Imports the checked files of the list into the import folder; how many.</summary>
    Private Function ImportData() As Integer
        Dim count As Integer = 0
        For i As Integer = 0 To If(ImportSelection Is Nothing, 0, ImportSelection.SelectedCount) - 1
            Dim row As DataRow = TryCast(ImportSelection.GetSelectedRow(i), DataRowView).Row
            If bl_ImportCFD.ImportCFD(row(ImportCFDXMLBAL.FieldsNames.UUID).ToString(), row(ImportCFDXMLBAL.FieldsNames.RfcEmisor).ToString(), row, "Consulta de archivos XML", False, Nothing) Then count += 1
        Next
        Return count
    End Function

End Class
