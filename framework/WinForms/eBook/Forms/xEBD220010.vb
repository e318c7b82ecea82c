Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace LORVAVEX.MINETRA.WinForms.eBook.Forms

    ''' <summary>
    ''' The query of the accounting books of an accounting system: shows the system, the program and section it is
    ''' called for and the kind of process, as the screens that post to the accounting hand them on.
    ''' </summary>
    Public Class xEBD220010
        Inherits System.Windows.Forms.Form

        Public Property AccountingSystemInfo As CLS_AccountingSystemInfo
        Public Property ProgramName As String = String.Empty
        Public Property SectionName As String = String.Empty
        Public Property TipoDeProceso As Object

        Private ReadOnly grid As New System.Windows.Forms.PropertyGrid With {.Dock = System.Windows.Forms.DockStyle.Fill, .HelpVisible = False, .ToolbarVisible = False}

        Public Sub New()
            Me.Text = "Libros contables"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Size = New System.Drawing.Size(480, 320)
            Me.Controls.Add(grid)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
            MyBase.OnLoad(e)
            If AccountingSystemInfo IsNot Nothing Then
                Me.Text = String.Format("Libros contables de {0} ({1}, sección {2}, proceso {3})", AccountingSystemInfo.Name, ProgramName, SectionName, TipoDeProceso)
            End If
            grid.SelectedObject = AccountingSystemInfo
        End Sub

    End Class

End Namespace
