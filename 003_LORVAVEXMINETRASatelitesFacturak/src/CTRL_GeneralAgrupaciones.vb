' Pairs a DevExpress pivot grid with a chart fed from it, and lets check boxes and a view-type
' combo box change how the chart reads pivot data and draws its series. Custom draw and
' display-text handlers turn negative amounts red and format amount columns as currency and the
' subsidy column as a percentage. When the focused pivot cell changes, its drill-down rows are
' copied into a DataTable. The distinct non-null values of one column from that table go into
' AgrupacionIdList, and then FocuserRowChanged is raised so the host can read the list. Setting
' IsResumenAnual to False locks down grid customization and disposes the chart panel.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.WinForms

Public Class CTRL_GeneralAgrupaciones

#Region "Events"
    ''' <summary>
    ''' Raised only when the focused cell's drill-down has at least one row, and always after
    ''' AgrupacionIdList has been rebuilt, so handlers can read the new list.
    ''' </summary>
    Public Event FocuserRowChanged(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The business objects are assigned after InitializeControls returns, so they are still
    ''' Nothing while that call runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitializeControls()
        Me.gMaestraBal = New CLS_gMaestraBAL
        Me.AgrupacionesBAL = New CLS_AgrupacionesBAL
    End Sub

    Private listGMaestraInfo As List(Of CLS_gMaestraInfo)

    Public m_anio As Integer = 0
    Public m_Mes As String = String.Empty


    Private m_strCtlbl1 As String = String.Empty

    Public gMaestraBal As CLS_gMaestraBAL

    Public AgrupacionesBAL As CLS_AgrupacionesBAL

    ''' <summary>
    ''' Defaults to False, but the lockdown only happens when the setter is called, not from this
    ''' default.
    ''' </summary>
    Private _isResumenAnual As Boolean

    ''' <summary>
    ''' Indicates if Resumen Anual is visible
    ''' </summary>
    Public Property IsResumenAnual As Boolean
        Get
            Return _isResumenAnual
        End Get
        Set(ByVal value As Boolean)
            ' Only assigning False runs the lockdown; assigning True just stores the flag and does
            ' not restore hidden fields or the disposed chart panel.
            _isResumenAnual = value
            If Not value Then
                SetCtrlsConfigInstance()
            End If
        End Set
    End Property

#End Region


    Private Sub cmbPivotType_SelectedIndexChanged(
        ByVal sender As Object,
        ByVal e As System.EventArgs) _
        Handles cmbPivotType.SelectedIndexChanged
        Try

            ' Combo items must be ViewType values or the cast throws and lands in the catch below;
            ' changing the template view rebuilds every series the chart generates from the pivot.
            chartcontrol1.SeriesTemplate.ChangeView(CType(cmbPivotType.SelectedItem, ViewType))

            If Not chartcontrol1.SeriesTemplate.Label Is Nothing Then

                ' Labels follow the check box and the crosshair is its inverse, so checked gives
                ' labels with no crosshair and unchecked gives crosshair with no labels.
                chartcontrol1.SeriesTemplate.LabelsVisibility = If(chkGraficas.Checked, DevExpress.Utils.DefaultBoolean.[True], DevExpress.Utils.DefaultBoolean.[False])


                chartcontrol1.CrosshairEnabled = If(chkGraficas.Checked, DevExpress.Utils.DefaultBoolean.[False], DevExpress.Utils.DefaultBoolean.[True])
                chkGraficas.Enabled = True

            Else

                ' Views whose template has no label get the label check box disabled, since
                ' toggling it would have nothing to show.
                chkGraficas.Enabled = False
            End If

            ' Don't display the legend for simple charts such as the Pie chart.
            If Not (TypeOf chartcontrol1.SeriesTemplate.View Is SimpleDiagramSeriesViewBase) Then
                chartcontrol1.Legend.Visible = True
            Else
                chartcontrol1.Legend.Visible = False
            End If

            ' Enable scrolling/zooming/rotation for the 3D diagram.
            If TypeOf chartcontrol1.Diagram Is Diagram3D Then
                Dim diagram3D As Diagram3D = CType(chartcontrol1.Diagram, Diagram3D)
                diagram3D.RuntimeRotation = True
                diagram3D.RuntimeZooming = True
                diagram3D.RuntimeScrolling = True
            End If
            ' Make series semi-transparent.
            For Each series As Series In chartcontrol1.Series
                Dim transparency As ISupportTransparency = TryCast(series.View, ISupportTransparency)
                If transparency IsNot Nothing Then
                    If TypeOf series.View Is AreaSeriesView OrElse TypeOf series.View Is Area3DSeriesView OrElse TypeOf series.View Is RadarAreaSeriesView OrElse TypeOf series.View Is Bar3DSeriesView Then
                        ' Transparency runs from 0 to 255, so 135 makes area, radar-area and 3D
                        ' bar series about half see-through; every other view is reset to opaque.
                        transparency.Transparency = 135
                    Else

                        transparency.Transparency = 0
                    End If
                End If


            Next series

        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    Private Sub chkRFC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGraficas.CheckedChanged
        Try
            ' Repeats the settings from the view-change handler so the check box acts the same
            ' whether it or the view changes first.
            chartcontrol1.SeriesTemplate.LabelsVisibility = If(chkGraficas.Checked, DevExpress.Utils.DefaultBoolean.[True], DevExpress.Utils.DefaultBoolean.[False])


            chartcontrol1.CrosshairEnabled = If(chkGraficas.Checked, DevExpress.Utils.DefaultBoolean.[False], DevExpress.Utils.DefaultBoolean.[True])

        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTitulos.CheckedChanged
        ' When checked, chart series are built from pivot columns instead of pivot rows.
        PivotGridControl1.OptionsChartDataSource.ProvideDataByColumns = chkTitulos.Checked
    End Sub

    Private Sub chkTotales_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTotales.CheckedChanged
        ' When checked, the chart plots only the selected pivot cells rather than the whole grid.
        PivotGridControl1.OptionsChartDataSource.SelectionOnly = chkTotales.Checked
    End Sub

    Private Sub pivot_CustomDrawCell(
        ByVal sender As System.Object,
        ByVal e As PivotCustomDrawCellEventArgs) _
        Handles PivotGridControl1.CustomDrawCell
        Try
            If e Is Nothing Then Return


            ' "Total" is matched case-sensitively, while "Cantidad" and "Numero" are matched
            ' ignoring case.
            If e.DataField.Caption = "Total" OrElse String.Compare(e.DataField.Caption, "Cantidad", True) = 0 OrElse String.Compare(e.DataField.Caption, "Numero", True) = 0 Then

                If e.Value < 0 Then e.Appearance.ForeColor = Color.Red

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub pivot_CustomCellDisplayText(
        ByVal sender As System.Object,
        ByVal e As PivotCellDisplayTextEventArgs) _
        Handles PivotGridControl1.CustomCellDisplayText
        Try
            If e.DataField.Caption = "Total" OrElse String.Compare(e.DataField.Caption, "Cantidad", True) = 0 OrElse String.Compare(e.DataField.Caption, "Numero", True) = 0 OrElse e.DataField.Caption = "Beca/Subsidio %" Then
                Dim nfi As System.Globalization.NumberFormatInfo
                nfi = System.Globalization.CultureInfo.CreateSpecificCulture("es-MX").NumberFormat()

                ' Two decimals, no leading zero before a fraction and a minus sign rather than
                ' parentheses, using the current culture's currency symbol.
                e.DisplayText = FormatCurrency(e.Value, 2, TriState.False, TriState.False, TriState.UseDefault)

                If e.DataField.Caption = "Beca/Subsidio %" Then

                    ' The p format multiplies by 100, so a stored 0.25 is shown as 25 percent with
                    ' the culture's default decimals, replacing the currency text set just above.
                    e.DisplayText = String.Format("{0:p}", e.Value)

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub pivot_FocusedCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PivotGridControl1.FocusedCellChanged
        Try
            Dim cellInfo As PivotCellEventArgs = PivotGridControl1.Cells.GetFocusedCellInfo()

            ' The drill-down source holds the underlying data rows behind the focused cell,
            ' flattened here so DataView can work on them.
            Dim table As DataTable = ConvertPivotDrillDownDataSourceToDataTable(cellInfo.CreateDrillDownDataSource())

            If Not table Is Nothing Then

                If table.Rows.Count > 0 Then

                    Dim tabla = New DataView(table)

                    ' ToTable with True keeps one row per distinct value; if the source has no
                    ' column of this name it throws and the catch shows the error.
                    Dim tblDistinct As DataTable = tabla.ToTable(True, "Cantidad de complementos")

                    Me.AgrupacionIdList = New List(Of Integer)

                    For Each row As DataRow In tblDistinct.Rows

                        If Not IsDBNull(row(0)) Then
                            ' Values convert to Integer on add; for drill-down values 3, 3, 5 and
                            ' DBNull the list ends as {3, 5}.
                            Me.AgrupacionIdList.Add(row(0))
                        End If

                    Next

                    RaiseEvent FocuserRowChanged(sender, e)

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Public Sub ShowGraph()

        ' Toggles on each call: a collapsed split shows the chart panel, an expanded one hides it.
        If SplitContainerControl1.IsPanelCollapsed Then
            SplitContainerControl1.Collapsed = False
            PanelExt2.Visible = True

        Else
            SplitContainerControl1.Collapsed = True
            PanelExt2.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Returns an empty table with no columns when the source is not an ITypedList, and a table
    ''' with columns but no rows when RowCount is 0.
    ''' </summary>
    Protected Function ConvertPivotDrillDownDataSourceToDataTable(
      ByVal source As PivotDrillDownDataSource) As DataTable

        Dim result As DataTable = New DataTable()

        Dim listSource As System.ComponentModel.ITypedList = TryCast(source, System.ComponentModel.ITypedList)

        If listSource Is Nothing Then
            Return result
        End If

        For Each prop As System.ComponentModel.PropertyDescriptor In listSource.GetItemProperties(Nothing)
            ' Columns mirror the source's property descriptors by name and type, so each value
            ' read below lands in a column of matching type.
            result.Columns.Add(prop.Name, prop.PropertyType)
        Next


        For i As Integer = 0 To source.RowCount - 1
            Dim items As New List(Of Object)

            For Each col As DataColumn In result.Columns
                ' Cells are read by column name in column order, so each object array lines up
                ' with the columns added above.
                items.Add(source.GetValue(i, col.ColumnName))
            Next

            result.Rows.Add(items.ToArray())
        Next

        Return result

    End Function

#Region "Private Methods"

    Private Sub SetCtrlsConfigInstance()
        Try

            ' Hides three fields and blocks editing, dragging, filtering and the customization
            ' form, so users cannot change the layout.
            Me.PivotGridField1.Visible = False
            Me.PivotGridField2.Visible = False
            Me.PivotGridField4.Visible = False
            Me.PivotGridControl1.OptionsCustomization.AllowCustomizationForm = False
            Me.PivotGridControl1.OptionsCustomization.AllowEdit = False
            Me.PivotGridControl1.OptionsCustomization.AllowDrag = False
            Me.PivotGridControl1.OptionsCustomization.AllowDragInCustomizationForm = False
            Me.PivotGridControl1.OptionsCustomization.AllowFilter = False
            Me.PivotGridControl1.OptionsSelection.MultiSelect = False
            Me.PivotGridControl1.ExpandAll()

            ' Disposing the second panel removes the chart area for the life of the control;
            ' letting the split fill the control gives the pivot all the space.
            Me.SplitContainerControl1.Panel2.Dispose()
            Me.SplitContainerControl1.Dock = DockStyle.Fill
            Me.PivotGridControl1.OptionsChartDataSource.SelectionOnly = False
            ' With multi-select off, a maximum selection height of 1 keeps selections to a single
            ' row.
            Me.PivotGridControl1.OptionsSelection.MaxHeight = 1


        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


#End Region

    Public Sub FocusedCellChanged()
        ' Runs the focus handler on demand with Me as sender, rebuilding AgrupacionIdList and
        ' raising FocuserRowChanged from whatever cell currently has focus.
        pivot_FocusedCellChanged(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Nothing until a focused cell with drill-down rows is handled; each time that happens a new
    ''' list replaces the old one.
    ''' </summary>
    Public Property AgrupacionIdList As System.Collections.Generic.List(Of Integer)


    Public Property IsCancelledVisible As Boolean

    Private Sub ShowProgress(ByVal message As String)
        Try
            ' Does nothing unless the parent form is an eBookGeneralRibbonForm; DoEvents lets the
            ' message repaint, and any exception is swallowed.
            Dim frm As eBookGeneralRibbonForm = TryCast(Me.ParentForm, eBookGeneralRibbonForm)
            If Not frm Is Nothing Then

                frm.SetProgramMessage(message)
                Application.DoEvents()

            End If
        Catch
        End Try
    End Sub

    Public ReadOnly Property pivot As DevExpress.XtraPivotGrid.PivotGridControl
        Get
            Return Me.PivotGridControl1
        End Get

    End Property

End Class
