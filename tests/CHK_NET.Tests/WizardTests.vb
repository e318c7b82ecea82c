Imports System.Reflection
Imports Ionic.Zip
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The install (xCNC270010) and update (xCNC280010) wizards through their own steps. The products service always
''' refuses, so the steps after the download start from a package already on disk, with the answer that the service
''' would give set in the wizard.
''' </summary>
Public Class WizardTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh folder, since xUnit creates one instance per test. Every wizard path
    ''' is pointed under it, and Dispose removes it.
    ''' </summary>
    Private ReadOnly MainPath As String = Path.Combine(Path.GetTempPath(), "chknet_" & Guid.NewGuid().ToString("N"))

    ''' <summary>What CHK_NET's start does first: the settings, and the user signed in.</summary>
    Shared Sub New()
        ' Runs once, before the first test: it reads the settings and signs in as admin, as the
        ' program start does.
        LORVAVEX.PROCNASA.CONFIG.Read()
        LORVAVEX.PROCNASA.gUsuario.Login = "admin"
        LORVAVEX.PROCNASA.gUsuario.Password = "admin"
        LORVAVEX.PROCNASA.Funciones.login_(LORVAVEX.PROCNASA.gUsuario)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete also removes the download and backup folders the wizards made under
        ' it.
        If Directory.Exists(MainPath) Then Directory.Delete(MainPath, True)
    End Sub

    <Fact>
    Public Sub InstallReportsTheRefusalOfTheProductsService()
        ' MessageAnswers answers every box the wizard shows, so no modal message blocks the test
        ' and its text can be asserted.
        Using Wizard As New xCNC270010 With {.SatelliteName = "CancelaNET", .SatelliteVersion = "1.0"}, Answers As New MessageAnswers()
            Wizard.Show()
            ' SetPaths is called after Show, so the wizard's Load has already run and these paths
            ' replace the ones it set.
            SetPaths("CancelaNET", "")
            ' Private members are read by name through Field, so renaming them in the wizard
            ' breaks this test.
            Dim Pages = CType(Field(Wizard, "_InstallWizardControl"), DevExpress.XtraWizard.WizardControl)
            ' The wizard's checks run in its thread; each ends, as a user waits for it, before the next page and before the test's folder goes.
            Dim Worker = Function() CType(Field(Field(Wizard, "CallBack"), "m_Worker"), Threading.Thread)
            Pages.SetNextPage()
            ' Waits until the wizard has left page 0 and its worker thread has ended.
            WaitFor(Function() Pages.SelectedPageIndex > 0 AndAlso Not Worker().IsAlive)
            ' If the wizard stopped on page 1, it is moved on once more.
            If Pages.SelectedPageIndex = 1 Then Pages.SetNextPage()
            WaitFor(Function() Answers.Texts.Any(Function(x) x.Contains("Licencia no válida")))
            ' After the refusal, no download URL is known and no package was written.
            Assert.Null(CLS_Process.SatelliteInfo.URL)
            Assert.False(File.Exists(CLS_Process.PathFiles.DownloadFullFileName))
            ' Waiting here means the worker is done before the summary page is read and before
            ' Dispose deletes the folder.
            WaitFor(Function() Not Worker().IsAlive)
            ' The summary names the refusal, without the label's markup.
            Pages.SetNextPage()
            Dim Summary As String = CType(Field(Wizard, "_CompletationLabelControl"), DevExpress.XtraEditors.LabelControl).Text
            Assert.Contains("Licencia no válida", Summary)
            Assert.DoesNotContain("<size", Summary)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateShowsTheRefusalOfTheProductsServiceAndCloses()
        ' The paths are set before creating the wizard because it runs and closes itself after
        ' Show, with no page steps from the test.
        SetPaths("CancelaNET", "1.0")
        Using Wizard As New xCNC280010 With {.SatelliteName = "CancelaNET", .SatelliteVersion = "2.0", .oldVersion = "1.0"}, Answers As New MessageAnswers()
            Wizard.Show()
            ' WaitFor pumps messages, so the wizard's own UI work and the answering timer both run
            ' while it waits, up to 30 s.
            WaitFor(Function() Wizard.IsDisposed)
            ' Single also asserts that exactly one box was shown.
            Assert.Contains("Licencia no válida", Answers.Texts.Single())
        End Using
    End Sub

    <Fact>
    Public Sub InstallUnzipsAndMovesAPackageOnDiskAndStartsTheChk()
        Using Wizard As New xCNC270010 With {.SatelliteName = "CancelaNET", .SatelliteVersion = "1.0"}, Answers As New MessageAnswers()
            Wizard.Show()
            SetPaths("CancelaNET", "")
            ' Behind plays the service's answer into the wizard. FillDefaultSteps then builds the
            ' step table that Message reads.
            Behind(Wizard, "CancelaNET", "1.0")
            CType(Field(Wizard, "ProcessClass"), CLS_Process).FillDefaultSteps()
            ' Writes a zip holding CancelaNET.exe, with the content "nueva", at the download path.
            WritePackage("CancelaNET", "nueva")
            ' Chk.exe from the test output is copied to the main folder, where the rule "Chk.exe
            ' &USR &PSS CHK" runs it.
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Chk.exe"), Path.Combine(MainPath, "Chk.exe"))
            LORVAVEX.PROCNASA.gUsuario.Login = "admin"
            ' The password is changed after the shared sign-in, so the expected arguments show it
            ' in place of &PSS.
            LORVAVEX.PROCNASA.gUsuario.Password = "secreta"
            ' DownloadVersion is invoked directly on the test thread, skipping the wizard pages.
            Invoke(Wizard, "DownloadVersion")
            ' The arguments file is written by Chk as soon as it starts; WaitForFile polls up to
            ' 20 s for it.
            Assert.Equal("admin secreta CHK", WaitForFile(Path.Combine(MainPath, "chk.args")))
            ' Mono's named pipes take no messages: the CHK step stops and the moved files go back.
            Assert.Contains("Proceso interrumpido", Message(CLS_Process.StepType.CHK))
            ' MoveFiles is reverted, so the moved CancelaNET.exe is gone again and Result stays
            ' False.
            Assert.Equal("[Revertido]", Message(CLS_Process.StepType.MoveFiles))
            Assert.False(File.Exists(Path.Combine(MainPath, "CancelaNET.exe")))
            Assert.False(CBool(Field(Wizard, "Result")))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateBacksUpTheSatelliteFilesAndRestoresThemWhenTheProjectIsMissing()
        ' Sets up an existing install with known contents, so the restore can be checked file by
        ' file.
        Directory.CreateDirectory(MainPath)
        File.WriteAllText(Path.Combine(MainPath, "CancelaNET.exe"), "anterior")
        File.WriteAllText(Path.Combine(MainPath, "Compartida.dll"), "compartida")
        Using Wizard As New xCNC280010 With {.SatelliteName = "CancelaNET", .SatelliteVersion = "2.0", .oldVersion = "1.0"}
            SetPaths("CancelaNET", "1.0")
            ' Registers both files under CancelaNET 1.0 in the products list.
            CLS_ProductsDLL.AddFiles("CancelaNET", "1.0", {New CLS_ArchivoInfo With {.Nombre = "CancelaNET.exe"}, New CLS_ArchivoInfo With {.Nombre = "Compartida.dll"}})
            Dim Products = CLS_ProductsDLL.LoadXML()
            ' Compartida.dll is also listed under Facturak, so it is shared by a second satellite.
            Products.Add(New CLS_ProductsDLL.SateliteInfo With {.NameSatelite = "Facturak", .NameDll = "Compartida.dll"})
            CLS_ProductsDLL.SaveXML(Products)
            Behind(Wizard, "CancelaNET", "2.0")
            ' The callback is set by hand because this wizard is never shown.
            SetField(Wizard, "CallBack", New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundCallBack())
            CType(Field(Wizard, "ProcessClass"), CLS_Process).FillDefaultStepsUpdate()
            WritePackage("CancelaNET", "nueva")
            Invoke(Wizard, "DownloadVersion")
            ' The package already on disk is installed once: one backup of the files.
            Assert.Single(Directory.GetFiles(Path.GetDirectoryName(CLS_Process.PathFiles.BackupFullFileName), "*.zip"))
            Using Backup As ZipFile = ZipFile.Read(CLS_Process.PathFiles.BackupFullFileName)
                ' The entry names are sorted so the comparison doesn't depend on their order in
                ' the zip.
                Assert.Equal({"CancelaNET.exe", "Compartida.dll"}, Backup.EntryFileNames.OrderBy(Function(x) x).ToArray())
            End Using
            ' The DeleteZip step stops with this message, and both files keep the contents written
            ' at the start.
            Assert.Equal("Proceso interrumpido. Error: ProjectInfo Vacio.", Message(CLS_Process.StepType.DeleteZip))
            Assert.Equal("anterior", File.ReadAllText(Path.Combine(MainPath, "CancelaNET.exe")))
            Assert.Equal("compartida", File.ReadAllText(Path.Combine(MainPath, "Compartida.dll")))
        End Using
    End Sub

    ''' <summary>The paths that the wizards' Load gives, under this test's folder, and a new log as their search starts.</summary>
    Private Sub SetPaths(ByVal Satellite As String, ByVal OldVersion As String)
        ' Every path is static on CLS_Process.PathFiles, so each test sets them again.
        ' DisableTestParallelization keeps two tests from using them at once.
        CLS_Process.PathFiles.MainPath = MainPath
        CLS_Process.PathFiles.DownloadFullFolderName = Path.Combine(MainPath, "_VersionesMinetra", "Downloads") & Path.DirectorySeparatorChar
        ' For example, <MainPath>/_VersionesMinetra/Downloads/CancelaNET.zip.
        CLS_Process.PathFiles.DownloadFullFileName = $"{CLS_Process.PathFiles.DownloadFullFolderName}{Satellite}.zip"
        ' For "CancelaNET" and "1.0" this gives .../VersionAnterior/BackUp_CancelaNET1.0; the
        ' backup file is that path with ".zip" added.
        CLS_Process.PathFiles.BackupFullFolderName = Path.Combine(MainPath, "_VersionesMinetra", "VersionAnterior", $"BackUp_{Satellite}{OldVersion}")
        CLS_Process.PathFiles.BackupFullFileName = $"{CLS_Process.PathFiles.BackupFullFolderName}.zip"
        CLS_Process.PathFiles._LogFullFileName = String.Empty
    End Sub

    ''' <summary>What the products service would answer: the package runs its CHK with the user and password.</summary>
    Private Shared Sub Behind(ByVal Wizard As Form, ByVal Satellite As String, ByVal Version As String)
        ' The install test expects "admin secreta CHK" from this rule, so &USR and &PSS become the
        ' login and the password.
        Dim Info As New CLS_InstalacionInfo With {.Producto = Satellite, .Version = Version, .URLDescarga = "http://127.0.0.1/" & Satellite & ".zip",
            .Reglas = {New CLS_ReglaInfo With {.Accion = 2, .Parametros = "Chk.exe &USR &PSS CHK"}},
            .Archivos = {New CLS_ArchivoInfo With {.Nombre = Satellite & ".exe", .Version = Version}}}
        SetField(Wizard, "InstalacionInfo", Info)
        SetField(Wizard, "Rules", Info.Reglas)
        SetField(Wizard, "ProcessClass", New CLS_Process())
        ' SatelliteInfo is static and outlives the wizard; the refusal test expects its URL to be
        ' Nothing.
        CLS_Process.SatelliteInfo = New CLS_SatelliteInfo With {.Satellite = Satellite, .Version = Version, .URL = Info.URLDescarga}
    End Sub

    ''' <summary>The package on disk: the satellite's program.</summary>
    Private Shared Sub WritePackage(ByVal Satellite As String, ByVal Content As String)
        Directory.CreateDirectory(CLS_Process.PathFiles.DownloadFullFolderName)
        Using Package As New ZipFile()
            Package.AddEntry(Satellite & ".exe", Content)
            Package.Save(CLS_Process.PathFiles.DownloadFullFileName)
        End Using
    End Sub

    Private Shared Function Message(ByVal StepNumber As CLS_Process.StepType) As String
        ' Step numbers start at 1, so step N is row N−1 of the process table.
        Return CStr(CLS_Process.ProcessTable.Rows(StepNumber - 1)("Mensaje"))
    End Function

    ''' <summary>Lets the wizard's threads and screen work until the condition holds.</summary>
    Private Shared Sub WaitFor(ByVal Condition As Func(Of Boolean))
        ' DoEvents keeps the UI thread processing, so timer ticks and the wizard's UI calls run.
        ' The final Assert fails the test if the 30 s limit passed first.
        Dim Limit As Date = Date.Now.AddSeconds(30)
        While Not Condition() AndAlso Date.Now < Limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(Condition())
    End Sub

    Private Shared Function WaitForFile(ByVal FileName As String) As String
        Dim Limit As Date = Date.Now.AddSeconds(20)
        ' There is no assert here: if the file never appears, ReadAllText throws after 20 s.
        While Not File.Exists(FileName) AndAlso Date.Now < Limit
            Threading.Thread.Sleep(100)
        End While
        Return File.ReadAllText(FileName)
    End Function

    Private Shared Function Field(ByVal Target As Object, ByVal Name As String) As Object
        ' Finds public or private instance fields declared on the object's own type. A name that
        ' isn't found gives Nothing, and GetValue then throws.
        Return Target.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Target)
    End Function

    Private Shared Sub SetField(ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Target.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).SetValue(Target, Value)
    End Sub

    Private Shared Sub Invoke(ByVal Target As Object, ByVal Name As String)
        ' The method is called with no arguments. An exception it throws arrives wrapped in
        ' TargetInvocationException.
        Target.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Target, Nothing)
    End Sub

End Class
