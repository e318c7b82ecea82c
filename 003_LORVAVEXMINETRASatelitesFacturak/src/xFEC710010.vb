Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>
''' Print rules (ValidaNET "AAJ. Reglas de impresión"): the rules that choose a document's print template, printer and
''' copies; a new rule or the focused one opens in the rule editor (xFEC830010) and the list is read again after.
''' </summary>
Public Class xFEC710010

    Private Sub xFEC710010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadRules()
    End Sub

    Private Sub LoadRules()
        Try
            ReglasGridControl.DataSource = New CLS_PrintRuleBAL().GetPrintRuleList
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudieron leer las reglas de impresión: {0}", ex.Message), Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub EditRule(ByVal Rule As CLS_RuleInfo)
        Using Editor As New xFEC830010 With {.Ruler_Info = Rule}
            Editor.ShowDialog(Me)
        End Using
        LoadRules()
    End Sub

    Private Sub NuevaSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NuevaSimpleButton.Click
        EditRule(Nothing)
    End Sub

    Private Sub EditarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EditarSimpleButton.Click
        Dim Rule As CLS_RuleInfo = TryCast(ReglasGridView.GetFocusedRow(), CLS_RuleInfo)
        If Rule Is Nothing Then
            MessageBox.Show("Seleccione una regla.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            EditRule(Rule)
        End If
    End Sub

    Private Sub ReglasGridView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ReglasGridView.DoubleClick
        EditarSimpleButton.PerformClick()
    End Sub

    Private Sub ActualizarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ActualizarSimpleButton.Click
        LoadRules()
    End Sub

    Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
        Close()
    End Sub

End Class
