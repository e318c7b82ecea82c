Imports DevExpress.XtraCharts

Partial Public Class CTRL_GeneralAgrupaciones

    ''' <summary>The chart draws the pivot grid's data; the view combo lists the chart's view types.</summary>
    Private Sub InitializeControls()
        For Each view As ViewType In [Enum].GetValues(GetType(ViewType))
            cmbPivotType.Properties.Items.Add(view)
        Next
        cmbPivotType.SelectedItem = ViewType.Bar
    End Sub

End Class
