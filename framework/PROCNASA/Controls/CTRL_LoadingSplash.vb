Namespace LORVAVEX.PROCNASA.Controls

    ''' <summary>
    ''' A panel laid over a screen while it works: a message, its detail and (as its type says) a moving bar.
    ''' </summary>
    Public Class CTRL_LoadingSplash
        Inherits UserControl

        Public Enum eLoadingType
            ''' <summary>
            ''' Only Default hides the moving bar; Bar and _Both both show it.
            ''' </summary>
            [Default]
            Bar
            _Both
        End Enum

        Private ReadOnly MessageLabel As New Label() With {.Dock = DockStyle.Top, .Height = 24, .Font = New Drawing.Font(SystemFonts.DefaultFont, FontStyle.Bold)}
        Private ReadOnly DetailLabel As New Label() With {.Dock = DockStyle.Top, .Height = 20}
        Private ReadOnly Bar As New ProgressBar() With {.Dock = DockStyle.Bottom, .Height = 16, .Style = ProgressBarStyle.Marquee}

        Public Sub New(ByVal Owner As Form)
            Me.New(Owner, eLoadingType.Default, DevExpress.Utils.HorzAlignment.Default)
        End Sub

        Public Sub New(ByVal Owner As Form, ByVal LoadingType As eLoadingType, ByVal Alignment As DevExpress.Utils.HorzAlignment)
            Size = New Drawing.Size(320, 72)
            BorderStyle = BorderStyle.FixedSingle
            BackColor = SystemColors.Info
            ' Near aligns the text left and Far aligns it right; any other alignment, Default
            ' included, centres it.
            Dim TextAlign As ContentAlignment = If(Alignment = DevExpress.Utils.HorzAlignment.Near, ContentAlignment.MiddleLeft, If(Alignment = DevExpress.Utils.HorzAlignment.Far, ContentAlignment.MiddleRight, ContentAlignment.MiddleCenter))
            MessageLabel.TextAlign = TextAlign
            DetailLabel.TextAlign = TextAlign
            Bar.Visible = LoadingType <> eLoadingType.Default
            ' WinForms docks the last-added control first, so this order puts the bar at the
            ' bottom, the message at the top and the detail just below the message.
            Controls.AddRange({DetailLabel, MessageLabel, Bar})
            Visible = False
            ' The panel stays hidden until Show and belongs to the owner's controls, so it is
            ' disposed with that form.
            Owner.Controls.Add(Me)
        End Sub

        ''' <summary>
        ''' Shows the panel in the middle of its screen with the message and detail given.
        ''' </summary>
        Public Overloads Sub Show(ByVal Message As String, ByVal Detail As String)
            MessageLabel.Text = Message
            DetailLabel.Text = Detail
            ' The panel is centred in the parent's client area, e.g. 800×600 gives (240, 264).
            ' Math.Max keeps it at 0 when the parent is smaller than the 320×72 panel.
            If Parent IsNot Nothing Then Location = New Drawing.Point(Math.Max(0, (Parent.ClientSize.Width - Width) \ 2), Math.Max(0, (Parent.ClientSize.Height - Height) \ 2))
            Visible = True
            BringToFront()
            ' Refresh paints the panel at once, before the caller goes on with its work on the
            ' same thread.
            Refresh()
        End Sub

    End Class

End Namespace
