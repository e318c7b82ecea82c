Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Clientes.ValroNor
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Clientes.ValroNor.CLS_NHConfig_Info

''' <summary>
''' Columns of the supplier load (xFEC1160010): input folder, first data row, the column of the code that picks the
''' company, and which sheet column (of BindingFieldsList, the columns of the open sheet) gives each supplier field.
''' OK saves the configuration (CLS_NHConfig_Info), which the load reads again after the dialog.
''' </summary>
Public Class xFEC1170010

    ''' <summary>Column names of the open sheet.</summary>
    Public Property BindingFieldsList As List(Of String)

    Private _Config As GeneralConfig

    Private Sub xFEC1170010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        _Config = CLS_NHConfig_Info.LoadConfig()
        Dim columns As New List(Of String) From {String.Empty}
        If BindingFieldsList IsNot Nothing Then columns.AddRange(BindingFieldsList.Where(Function(f) f <> "Msg"))
        For Each bound As BindingField In _Config.BindingFieldsList
            If Not columns.Contains(bound.BindingFieldName) Then columns.Add(bound.BindingFieldName)
        Next
        If Not columns.Contains(_Config.CodeField) Then columns.Add(_Config.CodeField)

        DirectorioTextBox.Text = _Config.InputDirectory
        PrimeraFilaNumericUpDown.Value = Math.Max(1, _Config.FirstRow)
        CodigoComboBox.Items.AddRange(columns.ToArray())
        CodigoComboBox.SelectedItem = _Config.CodeField
        ColumnaColumn.Items.AddRange(columns.ToArray())

        ' One row for each field of the supplier that the load fills by name; the RFC under strRFC, the name the load finds it by.
        For Each field As Reflection.PropertyInfo In GetType(CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo).GetProperties()
            If field.Name = "Columnas" OrElse Not field.CanWrite Then Continue For
            Dim name As String = If(field.Name = "RFC", "strRFC", field.Name)
            Dim bound As BindingField = _Config.BindingFieldsList.Find(Function(m) m.FieldName = name)
            CamposDataGridView.Rows.Add(name, If(bound Is Nothing, String.Empty, bound.BindingFieldName))
        Next
    End Sub

    Private Sub AceptarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarButton.Click
        _Config.InputDirectory = DirectorioTextBox.Text.Trim
        _Config.FirstRow = CInt(PrimeraFilaNumericUpDown.Value)
        _Config.CodeField = If(CStr(CodigoComboBox.SelectedItem), String.Empty)
        _Config.BindingFieldsList = New List(Of BindingField)
        For Each row As DataGridViewRow In CamposDataGridView.Rows
            Dim column As String = If(CStr(row.Cells(1).Value), String.Empty)
            If column <> String.Empty Then _Config.BindingFieldsList.Add(New BindingField With {.FieldName = CStr(row.Cells(0).Value), .BindingFieldName = column})
            ' The column of strRFC also fills the supplier's RFC.
            If column <> String.Empty AndAlso CStr(row.Cells(0).Value) = "strRFC" Then _Config.BindingFieldsList.Add(New BindingField With {.FieldName = "RFC", .BindingFieldName = column})
        Next
        CLS_NHConfig_Info.SaveConfig(_Config)
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
