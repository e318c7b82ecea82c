Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces

''' <summary>The document validation tray program (xFEP150010) as the start opens it.</summary>
Public Class xFEP150010Tests

    ''' <summary>T01: "Importar archivos" validates the files of the import folder against the SAT stand-in and mails the results to the configured address.</summary>
    <Fact>
    Public Sub ImportValidatesTheFolderAndMailsTheResults()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "xFEP150010Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim UUID As String = Guid.NewGuid().ToString().ToUpperInvariant()
        IO.File.WriteAllText(IO.Path.Combine(Folder, "c.xml"),
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""3.3"" Serie=""Q"" Folio=""3"" " &
            "Fecha=""2026-03-02T10:00:00"" SubTotal=""10.00"" Moneda=""MXN"" Total=""11.60"" TipoDeComprobante=""I""><cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""Proveedor""/>" &
            "<cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""Empresa""/><cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & UUID & """ FechaTimbrado=""2026-03-02T10:01:00""/></cfdi:Complemento></cfdi:Comprobante>")
        Dim Address As String = Guid.NewGuid().ToString("N") & "@example.com"
        Using Answers As New xFoliosTests.Answers, Tray As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEP150010"})
            Dim Configuration As New CLS_InterfaseBetaConfigBAL()
            Dim Saved = Configuration.LoadConfiguration()
            Dim Changed = If(Configuration.LoadConfiguration(), New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo())
            Changed.ImportPath = Folder
            Changed.AutoStart = False
            Changed.CloseWhenFinish = False
            Changed.SendResultEmail = True
            Changed.EmailForResults = Address
            Configuration.Save(Changed)
            Try
                Tray.Show()
                ' The window system activates the shown window; Xvfb has no window manager to do it.
                GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Tray, {EventArgs.Empty})
                CType(xFoliosTests.Part(Tray, "BarLargeButtonImportFiles"), DevExpress.XtraBars.BarItem).PerformClick()
                Dim Grid = CType(xFoliosTests.Part(Tray, "XtraImportCFDGrid"), XtraImportCFDGrid)
                Dim Row As DataRow = CType(Grid.ValidatedFilesGridControl.DataSource, DataTable).Rows.Cast(Of DataRow)().Single()
                Assert.Equal(UUID, Row("UUID"))
                Assert.Equal("No Encontrado", Row("Estado"))
                Assert.Single(xFEP150010Tests.MailTo(Address))
            Finally
                If Saved IsNot Nothing Then Configuration.Save(Saved)
            End Try
        End Using
    End Sub

    ''' <summary>The messages that the SMTP stand-in filed for the address.</summary>
    Friend Shared Function MailTo(ByVal Address As String) As List(Of String)
        Dim Root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until IO.File.Exists(IO.Path.Combine(Root.FullName, "Facturak.sln"))
            Root = Root.Parent
        Loop
        Return IO.Directory.GetFiles(IO.Path.Combine(Root.FullName, "stubs", "Services", "state", "mail"), "*.eml").Select(Function(f) IO.File.ReadAllText(f)).Where(Function(m) m.Contains("X-Recipient: " & Address)).ToList()
    End Function

End Class
