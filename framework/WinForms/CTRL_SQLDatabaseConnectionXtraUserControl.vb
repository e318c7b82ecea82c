Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' The SQL Server database of a program section: server, user, password and database, checked
    ''' by connecting, and saved as the section's connection (CLS_DatabaseConnection).
    ''' </summary>
    Public Class CTRL_SQLDatabaseConnectionXtraUserControl

        Private m_ConnectionInfo As New CLS_DatabaseConnectionInfo()

        ''' <summary>Where the control reports its checks; nothing is reported when not set.</summary>
        Public Property StatusBar As MinetraXtraStatusBar

        ''' <summary>The connection shown; reading it takes the values typed.</summary>
        Public Property ConnectionInfo As CLS_DatabaseConnectionInfo
            Get
                m_ConnectionInfo.Server = Me.ServerTextEdit.Text.Trim()
                m_ConnectionInfo.UserName = Me.UserNameTextEdit.Text.Trim()
                m_ConnectionInfo.Password = Me.PasswordTextEdit.Text
                m_ConnectionInfo.Database = Me.DatabaseTextEdit.Text.Trim()
                Return m_ConnectionInfo
            End Get
            Set(value As CLS_DatabaseConnectionInfo)
                m_ConnectionInfo = If(value, New CLS_DatabaseConnectionInfo())
                Me.ServerTextEdit.Text = m_ConnectionInfo.Server
                Me.UserNameTextEdit.Text = m_ConnectionInfo.UserName
                Me.PasswordTextEdit.Text = m_ConnectionInfo.Password
                Me.DatabaseTextEdit.Text = m_ConnectionInfo.Database
                Me.ProgramLabelControl.Text = String.Format("{0} / {1}", m_ConnectionInfo.ProgramName, m_ConnectionInfo.ProgramSectionName)
            End Set
        End Property

        ''' <summary>Whether the group with the program and section of the connection is shown.</summary>
        Public Property ShowGeneralInfoGroup As Boolean
            Get
                Return Me.GeneralInfoGroupControl.Visible
            End Get
            Set(value As Boolean)
                Me.GeneralInfoGroupControl.Visible = value
            End Set
        End Property

        ''' <summary>True when server, user and database are given.</summary>
        Public ReadOnly Property DataIsValid As Boolean
            Get
                Dim Missing As String = If(Me.ServerTextEdit.Text.Trim() = String.Empty, "el servidor", If(Me.UserNameTextEdit.Text.Trim() = String.Empty, "el usuario", If(Me.DatabaseTextEdit.Text.Trim() = String.Empty, "la base de datos", String.Empty)))
                If Missing <> String.Empty Then Report(String.Format("Falta {0} de la conexión.", Missing))
                Return Missing = String.Empty
            End Get
        End Property

        ''' <summary>Connects with the values typed; True when the database answers.</summary>
        Public Function ValidateDatabaseConnection() As Boolean
            If Not Me.DataIsValid Then Return False
            Try
                Return PROCNASA.DataAccess.SqlHelper.VerifyDatabaseConnection(Me.ServerTextEdit.Text.Trim(), Me.UserNameTextEdit.Text.Trim(), Me.PasswordTextEdit.Text, Me.DatabaseTextEdit.Text.Trim())
            Catch ex As Exception
                Report(ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>Saves the connection typed as the section's connection.</summary>
        Public Sub Save()
            Dim Info As CLS_DatabaseConnectionInfo = Me.ConnectionInfo
            Info.Id = New CLS_DatabaseConnection().Save(Info)
        End Sub

        Private Sub Report(ByVal Message As String)
            If Me.StatusBar IsNot Nothing Then Me.StatusBar.ProgramMessage = Message
        End Sub

    End Class

End Namespace
