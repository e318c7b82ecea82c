Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms.eBook

''' <summary>
''' Facturak's general module of the screens: the connection string of the Guardata project they share and the
''' routines they call unqualified or as ModGlobal.X (the configuration itself is the core's MOD_General).
''' </summary>
Public Module ModGlobal

    ''' <summary>Connection string of the Guardata project, set by the screens that send to Guardata.</summary>
    Public gGuardataConnectionString As String = String.Empty

    ''' <summary>
    ''' New operation: the user picks the document type and series (FC210010, limited to ViewOperation and ViewSeries,
    ''' comma lists of ids) and the book's document screen opens on a new document of that book.
    ''' </summary>
    Public Function PerformMenuNuevaOperacionClick(ByVal ViewOperation As String, ByVal ViewSeries As String) As DialogResult
        Using SelectForm As New FC210010 With {.ViewOperation = ViewOperation, .ViewSeries = ViewSeries}
            If SelectForm.ShowDialog() <> DialogResult.OK Then Return DialogResult.Cancel
            Using DocumentForm As New xEBC110014 With {.BookId = SelectForm.OperationBook, .DocumentNumber = 0, .OnlyOneDocument = True}
                DocumentForm.ShowDialog()
            End Using
        End Using
        Return DialogResult.OK
    End Function

    ''' <summary>
    ''' Restores the grid's layout from the form's layout file in Temp under the working directory; on the first run
    ''' the current layout is saved as the baseline and False is returned.
    ''' </summary>
    Public Function RestoreDevexpressLayout(ByVal ParentForm As Form, ByVal gv As GridView) As Boolean
        Try
            gSystemConfig.ApplicationDirectory = Environment.CurrentDirectory
            gSystemConfig.TempDirectory = Path.Combine(gSystemConfig.ApplicationDirectory, "Temp") & Path.DirectorySeparatorChar
            Dim filePath As String = String.Format("{0}{1}.xml", gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
            If File.Exists(filePath) Then
                gv.RestoreLayoutFromXml(filePath)
                Return True
            End If
            Directory.CreateDirectory(gSystemConfig.TempDirectory)
            gv.SaveLayoutToXml(filePath)
        Catch Ex As Exception
            MessageBox.Show("Excepción al intentar restaurar el Layout: " & Ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>Saves the grid's layout to the form's layout file in Temp under the working directory.</summary>
    Public Function SaveDevexpressLayout(ByVal ParentForm As Form, ByVal gv As GridView) As Boolean
        Try
            gSystemConfig.ApplicationDirectory = Environment.CurrentDirectory
            gSystemConfig.TempDirectory = Path.Combine(gSystemConfig.ApplicationDirectory, "Temp") & Path.DirectorySeparatorChar
            Directory.CreateDirectory(gSystemConfig.TempDirectory)
            gv.SaveLayoutToXml(String.Format("{0}{1}.xml", gSystemConfig.TempDirectory, ParentForm.Name.ToLower))
            Return True
        Catch Ex As Exception
            MessageBox.Show(String.Format("Excepción al intentar salvar el Layout: {0}", Ex.Message))
        End Try
        Return False
    End Function

End Module
