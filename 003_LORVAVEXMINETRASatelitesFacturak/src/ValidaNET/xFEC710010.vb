Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>
''' Reglas de impresión: the print rules of CLS_PrintRuleBAL (name, template, printer, copies); a new one or the
''' focused one opens in the rule editor xFEC830010.
''' </summary>
Public Class xFEC710010

    Private Sub xFEC710010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadRules()
    End Sub

    Private Sub LoadRules()
        Try
            ' The grid is bound straight to the list returned and rebuilt from it on each load.
            Me.GridControlRules.DataSource = New CLS_PrintRuleBAL().GetPrintRuleList
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Me.Name, ex.Message))
        End Try
    End Sub

    Private Sub EditRule(ByVal Rule As CLS_RuleInfo)
        ' Ruler_Info is set before the dialog shows; Nothing is what New passes for a rule not yet
        ' made. Using disposes the editor once its modal run ends.
        Using FRM As New xFEC830010 With {.Ruler_Info = Rule}
            FRM.ShowDialog(Me)
        End Using
        ' The list reloads however the editor closed, so anything saved inside it shows up here.
        LoadRules()
    End Sub

    Private Sub BarButtonItemNew_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemNew.ItemClick
        EditRule(Nothing)
    End Sub

    Private Sub BarButtonItemEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemEdit.ItemClick
        ' TryCast gives Nothing when no row is focused or the focused row is not a rule, and then
        ' no editor opens.
        Dim Rule = TryCast(Me.GridViewRules.GetFocusedRow(), CLS_RuleInfo)
        If Rule IsNot Nothing Then EditRule(Rule)
    End Sub

    Private Sub BarButtonItemRefresh_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemRefresh.ItemClick
        LoadRules()
    End Sub

    Private Sub BarButtonItemClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemClose.ItemClick
        Me.Close()
    End Sub

End Class
