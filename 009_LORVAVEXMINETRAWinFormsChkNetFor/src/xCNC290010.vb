Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes

''' <summary>
''' The versions of an update: the satellite's installed and new version, and the files that its installed version
''' brought (CLS_ProductsDLL).
''' </summary>
Public Class xCNC290010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Property SatelliteName As String
    Public Property OldVersion As String
    Public Property NewVersion As String

    Private ReadOnly VersionsLabel As New Label With {.Dock = DockStyle.Top, .Height = 40, .Padding = New Padding(8)}
    Private ReadOnly FilesGrid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    ''' <summary>
    ''' The fill grid is added before the top label: docking starts with the control added last, so
    ''' the label claims its strip and the grid takes the rest.
    ''' </summary>
    Public Sub New()
        Text = "Versiones"
        Size = New Size(480, 320)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(FilesGrid)
        Controls.Add(VersionsLabel)
    End Sub

    ''' <summary>
    ''' SatelliteName and the versions are read here, so they must be set before the form is shown.
    ''' </summary>
    Private Sub xCNC290010_Load(sender As Object, e As EventArgs) Handles Me.Load
        VersionsLabel.Text = $"{SatelliteName}: versión instalada {OldVersion}, nueva versión {NewVersion}."
        ' LoadXML gives Nothing when ProductsDLL.xml is missing; the empty list then shows an
        ' empty grid.
        Dim Files = If(CLS_ProductsDLL.LoadXML(), New List(Of CLS_ProductsDLL.SateliteInfo))
        ' Only the records whose name equals SatelliteName are shown, as Archivo and Version
        ' columns.
        FilesGrid.DataSource = Files.Where(Function(x) x.NameSatelite = SatelliteName).Select(Function(x) New With {.Archivo = x.NameDll, .Version = x.VersionDll}).ToList()
    End Sub

End Class
