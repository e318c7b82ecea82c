Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

''' <summary>
''' The eBOOK's information (the issuing company of the project) captured from the configuration assistant
''' (xFEC790010): its data in a property grid, saved by Aceptar.
''' </summary>
Public Class xFEC240112
    Inherits Form

    Private ReadOnly Company As CLS_CompaniaInfo
    Friend WithEvents DataGrid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False}
    Friend WithEvents AceptarButton As New Button With {.Text = "Aceptar", .Dock = DockStyle.Bottom}

    Public Sub New()
        Me.Size = New Size(480, 560)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Company = If(New CLS_CompaniaBAL().GetCompaniaInfo(), New CLS_CompaniaInfo())
        Me.DataGrid.SelectedObject = Me.Company
        Me.Controls.Add(Me.DataGrid)
        Me.Controls.Add(Me.AceptarButton)
    End Sub

    Private Sub AceptarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarButton.Click
        Call New CLS_CompaniaBAL().Save(Me.Company)
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
