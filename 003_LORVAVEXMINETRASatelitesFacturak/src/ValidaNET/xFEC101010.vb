Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>
''' Reordenar reglas de impresión: the print rules in the order CLS_ComprobanteBAL.GetComprobantePrintRule tries them
''' (the first that fits wins); Subir and Bajar move the focused rule, Guardar saves them all in the new order.
''' </summary>
Public Class xFEC101010

    Private Rules As ComponentModel.BindingList(Of CLS_RuleInfo)

    Private Sub xFEC101010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadRules()
    End Sub

    Private Sub LoadRules()
        Try
            Rules = New ComponentModel.BindingList(Of CLS_RuleInfo)(New CLS_PrintRuleBAL().GetPrintRuleList)
            Me.GridControlRules.DataSource = Rules
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Me.Name, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Moves the focused rule by Offset places (-1 up, 1 down) and keeps it focused; nothing at either end.
    ''' </summary>
    Private Sub MoveRule(ByVal Offset As Integer)
        Dim Index As Integer = Me.GridViewRules.FocusedRowHandle
        If Index < 0 OrElse Index + Offset < 0 OrElse Index + Offset >= Rules.Count Then Exit Sub
        Dim Rule As CLS_RuleInfo = Rules(Index)
        Rules.RemoveAt(Index)
        Rules.Insert(Index + Offset, Rule)
        Me.GridViewRules.FocusedRowHandle = Index + Offset
    End Sub

    Private Sub BarButtonItemUp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemUp.ItemClick
        MoveRule(-1)
    End Sub

    Private Sub BarButtonItemDown_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemDown.ItemClick
        MoveRule(1)
    End Sub

    Private Sub BarButtonItemSave_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSave.ItemClick
        Try
            Dim BAL As New CLS_PrintRuleBAL()
            For Each Rule As CLS_RuleInfo In Rules
                BAL.Save(Rule)
            Next
            LoadRules()
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Me.Name, ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemClose.ItemClick
        Me.Close()
    End Sub

End Class
