Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' Progress panel that the screens show over their grid while they walk the selected rows:
    ''' a message, a bar from MinValue to MaxValue advanced by Step, and optionally the percentage.
    ''' </summary>
    Partial Public Class XtraProgressControl
        Inherits System.Windows.Forms.UserControl
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>
        ''' Heights 18 + 20 + 18 = 56, plus 6 of padding above and below, give 68, which fits the
        ''' 70-pixel height set in the constructor.
        ''' </summary>
        Private ReadOnly MessageLabel As New Label() With {.Dock = DockStyle.Top, .Height = 18}
        Private ReadOnly Bar As New ProgressBar() With {.Dock = DockStyle.Top, .Height = 20}
        Private ReadOnly PercentageLabel As New Label() With {.Dock = DockStyle.Top, .Height = 18, .TextAlign = ContentAlignment.MiddleCenter}
        ''' <summary>
        ''' Kept in its own field because a label's Visible reads False whenever the panel itself is
        ''' hidden, so it could not report the setting.
        ''' </summary>
        Private m_ShowPorcentage As Boolean = True

        Public Sub New()
            Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.Padding = New Padding(6)
            Me.Size = New Size(300, 70)
            ' Top-docked controls stack in reverse order of adding, so adding percentage, bar and
            ' message shows message on top, then bar, then percentage.
            Me.Controls.Add(Me.PercentageLabel)
            Me.Controls.Add(Me.Bar)
            Me.Controls.Add(Me.MessageLabel)
            Me.Bar.Step = 1
        End Sub

        ' Designers bracket their settings with BeginInit/EndInit.
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' Nothing is deferred: each setter applies at once, so a Value set before MaxValue is
        ''' clamped to the maximum then in force.
        ''' </summary>
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property Message As String
            Get
                Return Me.MessageLabel.Text
            End Get
            Set(value As String)
                Me.MessageLabel.Text = value
                ' Refresh repaints at once, so the new text shows even while a loop on the UI
                ' thread keeps messages from being processed.
                Me.MessageLabel.Refresh()
            End Set
        End Property

        Public Property MinValue As Integer
            Get
                Return Me.Bar.Minimum
            End Get
            Set(value As Integer)
                ' Maximum is raised first so the bar never has a minimum above its maximum: with
                ' 0..10, MinValue = 20 gives 20..20.
                If value > Me.Bar.Maximum Then Me.Bar.Maximum = value
                Me.Bar.Minimum = value
                UpdatePercentage()
            End Set
        End Property

        Public Property MaxValue As Integer
            Get
                Return Me.Bar.Maximum
            End Get
            Set(value As Integer)
                ' Minimum and Value come down before Maximum so the bar stays in range: value 8 of
                ' 0..10 with MaxValue = 5 becomes 5 of 0..5.
                If value < Me.Bar.Minimum Then Me.Bar.Minimum = value
                If Me.Bar.Value > value Then Me.Bar.Value = value
                Me.Bar.Maximum = value
                UpdatePercentage()
            End Set
        End Property

        Public Property [Step] As Integer
            Get
                Return Me.Bar.Step
            End Get
            Set(value As Integer)
                Me.Bar.Step = value
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return Me.Bar.Value
            End Get
            Set(value As Integer)
                ' Out-of-range values are clamped rather than rejected: 15 on 0..10 becomes 10,
                ' and -3 becomes 0.
                Me.Bar.Value = Math.Max(Me.Bar.Minimum, Math.Min(Me.Bar.Maximum, value))
                UpdatePercentage()
            End Set
        End Property

        Public Property ShowPorcentage As Boolean
            Get
                Return m_ShowPorcentage
            End Get
            Set(value As Boolean)
                m_ShowPorcentage = value
                Me.PercentageLabel.Visible = value
            End Set
        End Property

        ''' <summary>The same value, maximum and message under the names other screens bind.</summary>
        Public Property ActualProgress As Integer
            Get
                ' These aliases go through Value, MaxValue and Message, so they get the same
                ' clamping and refresh and share one bar.
                Return Me.Value
            End Get
            Set(value As Integer)
                Me.Value = value
            End Set
        End Property

        Public Property MaxProgress As Integer
            Get
                Return Me.MaxValue
            End Get
            Set(value As Integer)
                Me.MaxValue = value
            End Set
        End Property

        Public Property ProcessDescription As String
            Get
                Return Me.Message
            End Get
            Set(value As String)
                Me.Message = value
            End Set
        End Property

        ''' <summary>Puts the bar back at MinValue.</summary>
        Public Sub Reset()
            Me.Bar.Value = Me.Bar.Minimum
            UpdatePercentage()
        End Sub

        ''' <summary>Advances the bar by Step (one row when Step is 0, as the screens' designers leave it), never past MaxValue.</summary>
        Public Sub PerformStep()
            ' A step of 0 or less moves by 1; the sum is capped, so value 9 of 10 with Step 5 ends
            ' at 10, and Refresh repaints during a busy loop.
            Me.Bar.Value = Math.Min(Me.Bar.Maximum, Me.Bar.Value + If(Me.Bar.Step > 0, Me.Bar.Step, 1))
            UpdatePercentage()
            Me.Refresh()
        End Sub

        Private Sub UpdatePercentage()
            Dim range As Integer = Me.Bar.Maximum - Me.Bar.Minimum
            ' VB's / divides in floating point and CInt rounds half to even: 1 of 0..8 is 12.5,
            ' shown as "12 %"; 1 of 0..3 shows "33 %". A range of zero shows "0 %" without
            ' dividing.
            Me.PercentageLabel.Text = If(range > 0, CInt((Me.Bar.Value - Me.Bar.Minimum) * 100 / range), 0) & " %"
        End Sub

    End Class

End Namespace
