''' <summary>
''' "Más módulos de Facturación" (option 0): the list of Facturak's screens, each opening on click, with the message
''' of the start above it when there is one. A screen opened from it closes once it sets its DialogResult; the list stays.
''' </summary>
Public Class FacturakScreensForm
    Inherits Form

    Public Sub New(Optional ByVal Message As String = "")
        Text = "Más módulos de Facturación"
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Drawing.Size(600, 520)
        Dim Panel As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True, .Padding = New Padding(8)}
        For Each Screen As Type In ScreenTypes()
            Dim Item As New Button() With {.Width = 560, .Height = 30, .TextAlign = Drawing.ContentAlignment.MiddleLeft, .UseMnemonic = False, .Tag = Screen,
                                           .Name = ScreenName(Screen), .Text = String.Format("{0}  {1}", ScreenName(Screen), Caption(Screen))}
            AddHandler Item.Click, AddressOf ScreenClicked
            Panel.Controls.Add(Item)
        Next
        Controls.Add(Panel)
        If Not String.IsNullOrEmpty(Message) Then
            Controls.Add(New Label() With {.Name = "MessageLabel", .Text = Message, .Dock = DockStyle.Top, .Height = 32, .Padding = New Padding(8, 8, 8, 0), .ForeColor = Drawing.Color.DarkRed})
        End If
    End Sub

    Private Sub ScreenClicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CloseOnDialogResult(CreateScreen(CType(CType(sender, Button).Tag, Type))).Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
