Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' Progress window of a long check: its bar follows the Value column of the task's progress
    ''' table, and its message the Text column, as the task updates the table's row.
    ''' </summary>
    Public Class xFrmProgress

        Public Sub New(ByVal ProgressTable As DataTable)
            InitializeComponent()
            If ProgressTable.Columns.Contains("Value") Then Me.ProgressBarControl1.DataBindings.Add("EditValue", ProgressTable, "Value", True)
            If ProgressTable.Columns.Contains("Text") Then Me.MessageLabelControl.DataBindings.Add("Text", ProgressTable, "Text", True)
        End Sub

    End Class

End Namespace
