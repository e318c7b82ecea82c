' Edits the import settings and creates a book header document from a two-page wizard form. On
' load, the general config and the interface config are read, replaced by new instances when
' missing, and bound to the editors. LoadControls then gives a book dataset to the embedded header
' control. Committing the configuration page saves the general config and copies its sort order
' and folders into gInterfaseBetaConfig before saving that too. The document page can only be left
' while the header control reports valid data, and its commit runs SaveDocument.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports eBookBO = LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports eBookEO = LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports eBookBOFactory = LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports eBookEOFactory = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports eFacturakBO = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports eFacturakEO = LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

Partial Public Class xFEC670012

    ''' <summary>
    ''' General configuration that the editors are bound to. The bindings keep a reference to the
    ''' instance they were given in Load, so assigning a new object here later would leave the
    ''' editors tied to the old one while Save_btnSave persists the new one.
    ''' </summary>
    Private oGeneralConfig As eBookEOFactory.Facturak.CLS_GeneralConfigInfo
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Any exception from loading, binding or LoadControls ends up in the single catch below, so
    ''' the form still opens, possibly with some editors left unbound.
    ''' </summary>
    Private Sub xFEC670012_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Dim oBO As New eFacturakBO.CLS_GeneralConfigBAL()
            Dim oIntBO As New CLS_InterfaseBetaConfigBAL
            ' Either load may return Nothing when nothing has been saved; the checks below supply
            ' default instances in that case.
            oGeneralConfig = oBO.LoadGeneralConfiguracion
            gInterfaseBetaConfig = oIntBO.LoadConfiguration()

            If gInterfaseBetaConfig Is Nothing Then
                gInterfaseBetaConfig = New CLS_InterfaseBetaConfigInfo
            End If
            ' Copy the saved sort order before oGeneralConfig is replaced by a default instance, so a fresh oGeneralConfig
            ' never overwrites the interface setting.
            If oGeneralConfig IsNot Nothing Then
                gInterfaseBetaConfig.OrdenarProcesadosPor = oGeneralConfig.ImportProcessSortBy
            End If

            ' From here on oGeneralConfig is never Nothing, so the bindings below and Save_btnSave work on this
            ' one instance.
            If Me.oGeneralConfig Is Nothing Then
                oGeneralConfig = New eBookEOFactory.Facturak.CLS_GeneralConfigInfo
            End If

            If gInterfaseBetaConfig Is Nothing Then
                gInterfaseBetaConfig = New eFacturakEO.Interfaces.CLS_InterfaseBetaConfigInfo
            End If

            ' Enum.GetNames returns the member names as strings ordered by their underlying
            ' values, and these become the dropdown items.
            Dim enumarableItemNames() As String = System.Enum.GetNames(GetType(eBookEOFactory.Facturak.CLS_GeneralConfigInfo.eImportProcessSortBy))

            If Not enumarableItemNames Is Nothing AndAlso enumarableItemNames.Length > 0 Then
                For Each item As String In enumarableItemNames
                    ImportProcessSortByEdit.Properties.Items.Add(item)

                Next
            End If

            ' Editors bind straight to oGeneralConfig, so whatever the user types is what Save_btnSave
            ' persists.
            ImportProcessSortByEdit.DataBindings.Add("EditValue", Me.oGeneralConfig, "ImportProcessSortBy")
            ImportInputDirectoryTextEdit.DataBindings.Add("EditValue", Me.oGeneralConfig, "ImportInputDirectory")
            ProcessedDocumentsDirTextEdit.DataBindings.Add("EditValue", Me.oGeneralConfig, "ImportedDirectory")

            ' Service options: whether the import runs in a service, which process it uses and,
            ' through the spin edit, the interval stored in InServiceProcessInterval.
            RunProcessInServiceCheckEdit.DataBindings.Add("EditValue", Me.oGeneralConfig, "RunInService")
            RunServiceProcess.DataBindings.Add("EditValue", Me.oGeneralConfig, "InServiceProcess")
            ProcessOptionCheckEdit1.DataBindings.Add("EditValue", Me.oGeneralConfig, "")
            ProcessingChargeRateCalculationSpinEdit.DataBindings.Add("EditValue", Me.oGeneralConfig, "InServiceProcessInterval")
            ProcessOptionCheckEdit2.DataBindings.Add("EditValue", Me.oGeneralConfig, "")

            ' These editors bind to gInterfaseBetaConfig rather than oGeneralConfig, so their
            ' values are written by oIntBO.Save in Save_btnSave.
            InterfaceOptionCheckEdit1.DataBindings.Add("EditValue", gInterfaseBetaConfig, "")
            InterfaceOptionTextEdit.DataBindings.Add("EditValue", gInterfaseBetaConfig, "")
            InterfaceOptionCheckEdit2.DataBindings.Add("EditValue", gInterfaseBetaConfig, "")
            InterfaceOptionCheckEdit3.DataBindings.Add("EditValue", gInterfaseBetaConfig, "")
            InterfaceOptionCheckEdit4.DataBindings.Add("EditValue", gInterfaseBetaConfig, "")


            ' Runs after the bindings are set up; LoadControls rethrows its errors, which are then
            ' shown by the catch below.
            Me.LoadControls()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' oGeneralConfig is saved first. The interface config then takes its sort order and both folders from oGeneralConfig, so
    ''' the two stores agree after commit.
    ''' </summary>
    Private Sub Save_btnSave(sender As Object, e As EventArgs) Handles ConfigurationWizardPage.PageCommit
        Dim oBO As New eFacturakBO.CLS_GeneralConfigBAL()
        ' The interface config is saved whatever this returns; with no Try here, an exception from
        ' either Save propagates out of the commit handler.
        Dim result As Integer = oBO.Save(Me.oGeneralConfig)
        Dim oIntBO As New CLS_InterfaseBetaConfigBAL
        gInterfaseBetaConfig.OrdenarProcesadosPor = Me.oGeneralConfig.ImportProcessSortBy
        gInterfaseBetaConfig.ImportPath = Me.oGeneralConfig.ImportInputDirectory
        gInterfaseBetaConfig.ProcessedPath = Me.oGeneralConfig.ImportedDirectory
        oIntBO.Save(gInterfaseBetaConfig)
    End Sub

    ''' <summary>
    ''' Only an invalid result is written to e.Valid; otherwise the value the wizard passed in is
    ''' left as it was.
    ''' </summary>
    Private Sub infoBackWizardPage1_PageValidating(sender As System.Object, e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles DocumentWizardPage.PageValidating
        If BookHeaderXtraUserControl1.DataIsValid = False Then
            e.Valid = False
        End If
    End Sub

    ''' <summary>
    ''' Errors from saving the document are shown in a message and not rethrown, so the commit
    ''' itself does not fail.
    ''' </summary>
    Private Sub infoBackWizardPage1_PageCommit(sender As System.Object, e As System.EventArgs) Handles DocumentWizardPage.PageCommit
        Try
            Me.SaveDocument()
        Catch ex As Exception
            MessageBox.Show("Ocurrió un error al generar el RFC: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Push pending editor text into oGeneralConfig. A value that fails to convert is reported instead of
    ''' thrown, and the message points to Windows regional settings.
    ''' </summary>
    Private Sub EndEditValueControlBinding()
        Try

            ' EndCurrentEdit writes each editor's pending value into its bound property; the first
            ' conversion failure stops the remaining calls and goes to the catch.
            ImportProcessSortByEdit.DataBindings("EditValue").BindingManagerBase.EndCurrentEdit()
            ImportInputDirectoryTextEdit.DataBindings("EditValue").BindingManagerBase.EndCurrentEdit()
            ProcessedDocumentsDirTextEdit.DataBindings("EditValue").BindingManagerBase.EndCurrentEdit()
            RunProcessInServiceCheckEdit.DataBindings("EditValue").BindingManagerBase.EndCurrentEdit()
            RunServiceProcess.DataBindings("EditValue").BindingManagerBase.EndCurrentEdit()
            ProcessOptionCheckEdit1.DataBindings("EditValue").BindingManagerBase.EndCurrentEdit()

        Catch ex As System.Exception
            MessageBox.Show(String.Format("Ocurrió una excepción en los datos: {0}. Verifique la configuración regional de Windows", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Flushes a single named binding on one control. A Nothing control, an empty property name, a
    ''' control with no bindings or no binding under that name is skipped quietly, with no error.
    ''' </summary>
    Private Sub EndEditValueControlBinding(ByVal control As System.Windows.Forms.Control, ByVal propertyName As String)
        If control IsNot Nothing Then
            If Not String.IsNullOrEmpty(propertyName) Then
                If control.DataBindings.Count > 0 Then
                    Dim binding As System.Windows.Forms.Binding = control.DataBindings(propertyName)
                    If binding IsNot Nothing Then
                        If binding.BindingManagerBase IsNot Nothing Then binding.BindingManagerBase.EndCurrentEdit()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub LoadControls()
        Try
            Dim document As New eBookBO.DefaultBooks.CLS_CompaniaBAL()

            ' The filter compares the document number with 1. For example, a GetDocumentNumber
            ' result of 7 gives the filter "7 = 1".
            Dim adItemId As Integer = (New eBookBOFactory.CLS_Book).GetId("")
            Dim documentTypeId As Integer = document.GetDocumentNumber
            Dim predefinedFilter As String = String.Format("{0} = 1", documentTypeId)
            Dim documentdataset As New eBookBO.CLS_BookDataset(adItemId, predefinedFilter)

            BookHeaderXtraUserControl1.BookId = adItemId
            If documentdataset.HeaderTable IsNot Nothing Then
                ' Makes sure there is at least one header row for the control to edit, since
                ' SaveDocument reads Rows(0) from this dataset.
                If documentdataset.HeaderTable.Rows.Count <= 0 Then
                    documentdataset.HeaderTable.Rows.Add(documentdataset.HeaderTable.NewRow)
                End If
                BookHeaderXtraUserControl1.BookDataset = documentdataset
                BookHeaderXtraUserControl1.ProgramMessageStaticBarItem = ProgramMessageBarStaticItem
                BookHeaderXtraUserControl1.LoadControls()
                BookHeaderXtraUserControl1.Dock = DockStyle.Fill
                ' GetDocumentNumber is called a second time here. A positive number is written
                ' into the header table; zero or less initializes the control's environment
                ' variables instead.
                If document.GetDocumentNumber > 0 Then
                    BookHeaderXtraUserControl1.objDocumentUI.SetDocumentNumber(documentdataset.HeaderTable)
                Else
                    BookHeaderXtraUserControl1.objDocumentUI.InitializeEnvironmentVariables()

                End If
            Else
                ' A dataset with no header table becomes an exception with no message, which the
                ' rethrow below passes up to the Load handler.
                Throw New System.Exception(String.Empty)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    Private Sub SaveDocument()
        ' The header control saves its own dataset first; the copy below reads that control's
        ' first header row.
        BookHeaderXtraUserControl1.Save()

        ' The document number here comes from CLS_SucursalBAL, while LoadControls takes it from
        ' CLS_CompaniaBAL, so the two filters can select different rows.
        Dim factory As New eFacturakBO.CLS_SucursalBAL()
        Dim aditemId As Integer = (New eBookBOFactory.CLS_Book).GetId("")
        Dim documentTypeId As Integer = factory.GetDocumentNumber

        Dim predefinedFilter As String = String.Format("{0} = 1", documentTypeId)
        Dim documentdataset As New eBookBO.CLS_BookDataset(aditemId, predefinedFilter)
        ' A new row is added only when the filter matches no header row. Otherwise nothing is
        ' written here and only the program message is cleared.
        If documentdataset.HeaderTable.Rows.Count <= 0 Then

            Dim row As DataRow = documentdataset.HeaderTable.NewRow
            row.BeginEdit()
            ' Each field comes from the control's first header row, except Renglon and Tipo, which
            ' are set to empty strings.
            row(eBookEO.Properties.Resources.BookHeaderColumnNames.PartyId) = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)(eBookEO.Properties.Resources.BookHeaderColumnNames.PartyId)

            row(eBookEO.Properties.Resources.BookHeaderColumnNames.Date) = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)(eBookEO.Properties.Resources.BookHeaderColumnNames.Date)
            row("Referencia") = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)("Referencia")
            row("Renglon") = String.Empty
            row("FacturaNumeroText") = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)("FacturaNumeroText")
            row("FacturaNumero") = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)("FacturaNumero")
            row("Cantidad") = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)("Cantidad")
            row("ValorUnitario") = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)("ValorUnitario")
            row("Unidad") = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)("Unidad")
            row("Tipo") = ""
            row("PartyText") = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)("PartyText")
            row(eBookEO.Properties.Resources.BookHeaderColumnNames.Total) = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)(eBookEO.Properties.Resources.BookHeaderColumnNames.Total)
            row("Concepto") = BookHeaderXtraUserControl1.BookDataset.HeaderTable.Rows(0)("Concepto")

            row.EndEdit()
            documentdataset.HeaderTable.Rows.Add(row)
            ' Update writes the added row back through the dataset.
            documentdataset.Update()
        End If

        MyBase.SetProgramMessage(String.Empty)
    End Sub

    ''' <summary>
    ''' Process.Start hands the address to the system's default handler for links.
    ''' </summary>
    Private Sub NewDocumentLinkLabel_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles NewDocumentLinkLabel.LinkClicked
        Process.Start("https://portal.example/timbrado-cfdi/65/octavalicencia")
    End Sub

End Class
