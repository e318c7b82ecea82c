Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects

Namespace LORVAVEX.MINETRA.WinForms.Chk_Net.Forms

    ''' <summary>
    ''' Choice of a project of the system (CLS_Project.DeserializeProjects): ProjectInfo is the one chosen with Aceptar.
    ''' </summary>
    Public Class xCNC120011
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>
        ''' Lists the projects from CLS_Project.DeserializeProjects in a read-only grid that selects
        ''' one whole row, and returns the chosen project. On Load, each project becomes an
        ''' anonymous row with its Id, name, server and database, and the project object itself goes
        ''' in a hidden Info column. Aceptar, or a double click on a cell, copies Info from the
        ''' current row into ProjectInfo and closes with OK. Cancelar closes with Cancel and leaves
        ''' ProjectInfo unchanged.
        ''' </summary>
        Private WithEvents ProjectsGrid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        Private ReadOnly ButtonsPanel As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        Private WithEvents AcceptSimpleButton As New DevExpress.XtraEditors.SimpleButton With {.Location = New Point(300, 8), .Text = "Aceptar"}
        Private ReadOnly CancelSimpleButton As New DevExpress.XtraEditors.SimpleButton With {.Location = New Point(381, 8), .Text = "Cancelar", .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "Proyectos"
            ClientSize = New Size(470, 300)
            StartPosition = FormStartPosition.CenterParent
            CancelButton = CancelSimpleButton
            ButtonsPanel.Controls.AddRange({AcceptSimpleButton, CancelSimpleButton})
            Controls.AddRange({ProjectsGrid, ButtonsPanel})
        End Sub

        Public Property ProjectInfo As CLS_ProjectInfo

        Private Sub xCNC120011_Load(sender As Object, e As EventArgs) Handles Me.Load
            ' The grid generates its columns from the anonymous type's property names, so these
            ' names become the headers. Info carries the project itself, so Accept needs no lookup
            ' afterwards.
            ProjectsGrid.DataSource = (New CLS_Project).DeserializeProjects().Select(Function(x) New With {.Id = x.Id, .Proyecto = x.ConfigurationName, .Servidor = x.EbookServer, .BaseDeDatos = x.EbookDatabase, .Info = x}).ToList()
            ' The Contains check avoids an exception if no Info column was generated. Hiding Info
            ' keeps the object out of view while it stays bound.
            If ProjectsGrid.Columns.Contains("Info") Then ProjectsGrid.Columns("Info").Visible = False
        End Sub

        ''' <summary>
        ''' One handler serves both the button and the double click. Its empty parameter list is
        ''' accepted through relaxed delegate binding.
        ''' </summary>
        Private Sub Accept() Handles AcceptSimpleButton.Click, ProjectsGrid.CellDoubleClick
            If ProjectsGrid.CurrentRow Is Nothing Then Return
            ' The row item has an anonymous type, so .Info is resolved by late binding at run
            ' time.
            ProjectInfo = CType(ProjectsGrid.CurrentRow.DataBoundItem.Info, CLS_ProjectInfo)
            ' Setting DialogResult closes the modal form, and ShowDialog returns OK.
            DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace
