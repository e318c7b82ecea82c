Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' Status bar of the MinetraGeneralXtraForm screens: the form name, the version and the
    ''' program message, docked at the bottom of the form.
    ''' </summary>
    Public Class MinetraXtraStatusBar
        Inherits System.Windows.Forms.StatusStrip

        ''' <summary>
        ''' Each label only holds text: the three properties below read and write these labels
        ''' directly, with no other copy of the values.
        ''' </summary>
        Private ReadOnly FormNameLabel As New ToolStripStatusLabel()
        Private ReadOnly VersionLabel As New ToolStripStatusLabel()
        ''' <summary>
        ''' Spring gives the message label whatever width the name and version labels leave, and its
        ''' text starts at the left edge.
        ''' </summary>
        Private ReadOnly MessageLabel As New ToolStripStatusLabel() With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}

        Public Sub New()
            ' Docking in the constructor keeps the bar at the bottom of whichever form adds it.
            Me.Dock = DockStyle.Bottom
            ' The array order is the order on the bar from left to right: form name, version,
            ' message.
            Me.Items.AddRange(New ToolStripItem() {Me.FormNameLabel, Me.VersionLabel, Me.MessageLabel})
        End Sub

        Public Property FormName As String
            Get
                Return Me.FormNameLabel.Text
            End Get
            Set(value As String)
                Me.FormNameLabel.Text = value
            End Set
        End Property

        Public Property Version As String
            Get
                Return Me.VersionLabel.Text
            End Get
            Set(value As String)
                Me.VersionLabel.Text = value
            End Set
        End Property

        Public Property ProgramMessage As String
            Get
                Return Me.MessageLabel.Text
            End Get
            Set(value As String)
                Me.MessageLabel.Text = value
            End Set
        End Property

    End Class

End Namespace
