Namespace LORVAVEX.MINETRA.WinForms.eBOOK.Forms

    ''' <summary>
    ''' The list a subset gives: runs the subset's processes and shows the rows they return, again on
    ''' Actualizar; AllowEditLayout lets the user move, group and hide the list's columns.
    ''' </summary>
    Public Class xEBC560013

        Private ReadOnly m_SubsetId As Integer
        ''' <summary>
        ''' Rows given by the caller; when set, the first load shows them without running the subset
        ''' again.
        ''' </summary>
        Private m_Rows As DataTable

        Public Sub New(ByVal SubsetId As Integer)
            InitializeComponent()
            m_SubsetId = SubsetId
        End Sub

        ''' <summary>
        ''' Takes rows already computed (as ExecuteSubSet does) so the processes do not run twice
        ''' before the list opens.
        ''' </summary>
        Friend Sub New(ByVal SubsetId As Integer, ByVal Rows As DataTable)
            Me.New(SubsetId)
            m_Rows = Rows
        End Sub

        ''' <summary>
        ''' Read only in the Load handler, so a change after the form is shown has no effect.
        ''' </summary>
        Public Property AllowEditLayout As Boolean = True

        Private Sub xEBC560013_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            With Me.SubsetGridView.OptionsCustomization
                .AllowColumnMoving = Me.AllowEditLayout
                .AllowGroup = Me.AllowEditLayout
                .AllowQuickHideColumns = Me.AllowEditLayout
            End With
            If m_Rows Is Nothing Then ShowRows() Else Me.SubsetGridControl.DataSource = m_Rows
        End Sub

        Private Sub ShowRows()
            Try
                Me.Cursor = Cursors.WaitCursor
                ' No document number (0) is passed, and RunSubSet gives Nothing when no process
                ' returns rows, which leaves the grid empty.
                Me.SubsetGridControl.DataSource = CLS_eBookElement.RunSubSet(m_SubsetId, 0)
            Catch ex As Exception
                ' When a process fails, the assignment never runs, so the grid keeps the rows it
                ' showed before.
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End Sub

        Private Sub RefreshBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles RefreshBarButtonItem.ItemClick
            ' Always runs the processes again, even when the list opened on rows given by the
            ' caller.
            ShowRows()
        End Sub

        Private Sub CloseBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
            Me.Close()
        End Sub

    End Class

End Namespace
