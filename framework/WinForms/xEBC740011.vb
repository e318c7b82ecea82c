Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' The database connection of a program section in a window of its own: checked by connecting
    ''' and saved for the section.
    ''' </summary>
    Public Class xEBC740011

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' The window keeps no state of its own. Reads and writes go straight to the embedded
        ''' ConnectionControl, so a value set before the window shows is the one the control checks
        ''' and saves.
        ''' </summary>
        Public Property ConnectionInfo As CLS_DatabaseConnectionInfo
            Get
                Return Me.ConnectionControl.ConnectionInfo
            End Get
            Set(value As CLS_DatabaseConnectionInfo)
                Me.ConnectionControl.ConnectionInfo = value
            End Set
        End Property

        ''' <summary>
        ''' This is the same pass-through as ConnectionInfo, for whether the control shows its group
        ''' of general data.
        ''' </summary>
        Public Property ShowGeneralInfoGroup As Boolean
            Get
                Return Me.ConnectionControl.ShowGeneralInfoGroup
            End Get
            Set(value As Boolean)
                Me.ConnectionControl.ShowGeneralInfoGroup = value
            End Set
        End Property

        Private Sub TestSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TestSimpleButton.Click
            ' The cursor is set before Try and reset in Finally. It returns to default even when
            ' the check throws, and the exception then goes on to the caller.
            Me.Cursor = Cursors.WaitCursor
            Try
                If Me.ConnectionControl.ValidateDatabaseConnection() Then
                    MessageBox.Show("La conexión con la base de datos es correcta.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("No fue posible conectar con la base de datos.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End Sub

        Private Sub SaveSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveSimpleButton.Click
            ' The required data is checked before any save, and the window stays open so the user
            ' can complete it.
            If Not Me.ConnectionControl.DataIsValid Then
                MessageBox.Show("Capture el servidor, el usuario y la base de datos.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Try
                Me.ConnectionControl.Save()
                ' DialogResult is only set after Save returns. A failed save leaves it unset, so
                ' the window stays open with the error shown.
                Me.DialogResult = DialogResult.OK
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

    End Class

End Namespace
