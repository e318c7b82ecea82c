Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects

Namespace LORVAVEX.MINETRA.WinForms.Chk_Net.Forms

    ''' <summary>
    ''' The data of the project (Project): its name, databases and licence.
    ''' </summary>
    Public Class xCNC100014
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>
        ''' Shows a CLS_ProjectInfo in a property grid that fills the form. The caller sets Project
        ''' before showing the form, because the Load handler binds it only once. Edits made in the
        ''' grid change that same object directly.
        ''' </summary>
        Private ReadOnly ProjectPropertyGrid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False, .HelpVisible = False}

        Public Sub New()
            Text = "Proyecto"
            ClientSize = New Size(420, 360)
            StartPosition = FormStartPosition.CenterParent
            Controls.Add(ProjectPropertyGrid)
        End Sub

        Public Property Project As CLS_ProjectInfo

        Private Sub xCNC100014_Load(sender As Object, e As EventArgs) Handles Me.Load
            ' When Project is Nothing, the grid is left empty.
            ProjectPropertyGrid.SelectedObject = Project
        End Sub

    End Class

End Namespace
