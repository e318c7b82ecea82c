Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

''' <summary>
''' The database connection of a program section as xFEC640110 edits it: the values typed are
''' checked by connecting to the database stand-in and saved as the section's connection.
''' </summary>
Public Class ConnectionControlTests

    ''' <summary>
    ''' Configuration is read again for each new test instance, before the control connects
    ''' anywhere.
    ''' </summary>
    Public Sub New()
        CONFIG.Read()
    End Sub

    <Fact>
    Public Sub TypedConnectionIsCheckedAndSavedForItsSection()
        ' A unique section name keeps this run's saved connection apart from earlier ones, so the
        ' read-back finds exactly this one.
        Dim Section As String = "fw3" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using Control As New CTRL_SQLDatabaseConnectionXtraUserControl()
            Control.ConnectionInfo = New CLS_DatabaseConnectionInfo With {.ProgramName = "Facturak", .ProgramSectionName = Section}
            Assert.False(Control.DataIsValid)

            Control.ServerTextEdit.Text = "127.0.0.1,33306"
            Control.UserNameTextEdit.Text = "sa"
            Control.PasswordTextEdit.Text = "Facturak.2026"
            Control.DatabaseTextEdit.Text = "efact_nonexistent"
            ' All four fields are filled, so the data is valid even though the database does not
            ' exist. Reaching the server is checked separately by ValidateDatabaseConnection.
            Assert.True(Control.DataIsValid)
            Assert.False(Control.ValidateDatabaseConnection())

            Control.DatabaseTextEdit.Text = "efact_interface"
            Assert.True(Control.ValidateDatabaseConnection())
            ' Save runs only after a connection that succeeded.
            Control.Save()
        End Using

        ' The connection is read back by program name and section.
        Dim Saved As CLS_DatabaseConnectionInfo = New CLS_DatabaseConnection().GetEntityObject("Facturak", Section)
        Assert.Equal("efact_interface", Saved.Database)
        Assert.Equal("127.0.0.1,33306", Saved.Server)
    End Sub

End Class
