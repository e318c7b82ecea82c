''' <summary>
''' Shows a grid of files and forwards the grid view's data-source and row-count changes as one
''' DataSourceChanged event, so the host reacts to either in the same way. One property shows or
''' hides a group of validation columns together. PrintRowValidation copies the focused row into a
''' one-row table, binds it to a vertical grid and opens a print preview.
''' </summary>
Public Class XtraImportCFDGrid

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    Public Event DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' The getter reads only RtColumn, so it matches the whole group only while all seven columns
    ''' are changed through this setter.
    ''' </summary>
    Public Property ShowValidationColums As Boolean
        Get
            Return RtColumn.Visible
        End Get
        Set(ByVal value As Boolean)
            RtColumn.Visible = value
            SerieColumn.Visible = value
            TotalColumn.Visible = value
            MonedaColumn.Visible = value
            RegimenColumn.Visible = value
            MetodoColumn.Visible = value
            MSG_ImportacionColumn.Visible = value

        End Set
    End Property


    Public Sub ValidatedFilesGridControl_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValidateFilesGridView.DataSourceChanged
        RaiseEvent DataSourceChanged(sender, e)


    End Sub

    ''' <summary>
    ''' Raising the same event here also notifies listeners when rows are added or removed without a
    ''' new data source being assigned.
    ''' </summary>
    Public Sub ValidateFilesGridView_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValidateFilesGridView.RowCountChanged
        RaiseEvent DataSourceChanged(sender, e)

    End Sub


    Public Sub PrintRowValidation()
        If Not ValidatedFilesGridControl.DataSource Is Nothing Then
            Dim dtArchivos As DataTable = ValidatedFilesGridControl.DataSource
            If Not dtArchivos Is Nothing Then
                If dtArchivos.Rows.Count > 0 AndAlso Not ValidateFilesGridView.GetFocusedRow Is Nothing Then
                    ' Clone copies the columns but no rows, so after ImportRow the preview holds
                    ' only the focused record.
                    Dim dtDescuentos As DataTable = dtArchivos.Clone
                    dtDescuentos.ImportRow(ValidateFilesGridView.GetFocusedDataRow)
                    ConceptoVgrid.DataSource = dtDescuentos
                    ConceptoVgrid.ShowPrintPreview()
                End If
            End If
        End If


    End Sub

End Class
