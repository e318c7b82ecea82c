' Holds the entry points that a menu or command-line dispatcher calls to open the invoicing forms
' and to run background jobs. Each Perform routine first gathers its inputs, such as book ids
' looked up by name, startup command-line arguments or option parameters, and then opens a form or
' calls a business-layer class. Most form launchers follow one rule: with a Parent form the new
' form becomes an MDI child shown modelessly, and without one it opens as a modal dialog. The
' payment (RECPAG) routines pass a selected id or date string from a grid to CLS_InvoicesPagos.
' GetParametrosValidaNET rewrites and reads a parameter XML file beside the executable, while
' ChangeConfig99Connection fills the global CONFIG connection settings for a project. Most
' routines catch their errors and show, log or drop them, so only a few let an exception reach the
' caller.
Imports System.IO
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.Extension

Module MOD_General

    ''' <summary>
    ''' Name shared by the whole module; ModuleName is the same value, so both constants always read
    ''' the same text.
    ''' </summary>
    Public Const SystemName As String = "eFact"
    Public Const ModuleName As String = SystemName

    ''' <summary>
    ''' Opens the generic book form on the company-info book in single-document mode. It loads the
    ''' existing company record, if there is one, so that the form opens on it instead of on a new
    ''' document.
    ''' </summary>
    Public Sub PerformMenuCompaniaClick(ByVal e As ApplicationServices.StartupEventArgs)

        Try
            Dim BL_Book = New eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL()
            Dim CompaniaInfo = BL_Book.GetCompaniaInfo()
            Dim BL_IBook = New eBook.BusinessLayer.CLS_Book()
            Dim IdBook = BL_IBook.GetId("eFact_CompanyInfo")
            Dim DocNum As Integer

            ' A missing company record or an Id of zero leaves DocNum at 0, so the form opens
            ' without preselecting a document.
            If (CompaniaInfo IsNot Nothing) AndAlso (CompaniaInfo.Id > 0) Then
                DocNum = CompaniaInfo.Id
            End If

            ' GetId returns a non-positive value when no book has that name, and the form cannot
            ' open without a book, so the routine stops here.
            If Not IdBook > 0 Then
                MessageBox.Show("No se encuentra el book de datos de la empresa.", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Using FRM As New LORVAVEX.MINETRA.WinForms.eBook.xEBC110014
                With FRM
                    .BookId = IdBook
                    If DocNum > 0 Then
                        .DocumentNumber = DocNum
                    End If

                    'Agregado para obtener la variable de documentación interna.
                    If e IsNot Nothing Then
                        ' Looks up the named URLDOC argument in the startup command line; when it
                        ' is absent or empty, the form keeps its own documentation URL.
                        Dim UrlDoc = LORVAVEX.PROCNASA.BusinessLayer.CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                        If Not String.IsNullOrEmpty(UrlDoc) Then
                            .UrlDocumentation = UrlDoc
                        End If
                    End If

                    .WindowState = FormWindowState.Normal
                    ' Restricts the form to the one company document, since only one company
                    ' record is expected.
                    .OnlyOneDocument = True
                    .ShowDialog()
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show("ModGlobal.PerformCompanyInfo: " & ex.Message)
        End Try
    End Sub

    Public Sub PerformMenuAlmacenClick(ByVal e As ApplicationServices.StartupEventArgs)
    End Sub

    ''' <summary>
    ''' Passes the fourth command-line argument (index 3) to the SAT validation. The command line
    ''' must therefore hold at least four items, or Item(3) throws; e must also not be Nothing here,
    ''' because this routine has no null check.
    ''' </summary>
    Public Sub PerformValidaContraSATClick(ByVal e As ApplicationServices.StartupEventArgs)
        Dim CLS = New CLS_Invoices()
        CLS.ValidarContraElSAT(e.CommandLine.Item(3))
    End Sub

    Public Sub PerformProcesoDeCierreDiario(ByVal Parent As Form)

    End Sub

    Public Sub PerformMenuSucursalesClick(ByVal e As ApplicationServices.StartupEventArgs)

    End Sub

    ''' <summary>
    ''' Shows the preview of a received invoice found by folio number. It picks the PDF viewer when
    ''' a PDF attachment is stored, the preview selector when none is stored, and the CBB preview
    ''' for CBB documents.
    ''' </summary>
    Public Sub PerformPreviewDataFactRecibidas(ByVal FolioNumber As String)
        Try
            Dim BL_IBook = New eBook.BusinessLayer.CLS_Book()
            Dim IdBook = BL_IBook.GetId("eFact_ReceivedCFD")

            Dim BL_Comprobantes = New Facturak.BusinessLayer.CLS_ComprobanteBAL()

            Dim oComprobante = New CLS_ComprobanteInfo()

            ' The lookup result replaces the empty instance created above, so oComprobante is
            ' Nothing when the folio is not found.
            oComprobante = BL_Comprobantes.GetComprobanteRecibido(FolioNumber)

            If (oComprobante IsNot Nothing) AndAlso oComprobante.Version <> "CBB" Then

                ' Marks the document as received so that the preview routines treat it as an
                ' incoming invoice.
                oComprobante.FolioSeries = "Recibidas"
                Dim BL_FileAttach = New eBook.BusinessLayer.CLS_FileFieldAttachmentBAL()
                ' Looks up the name of the PDF file attached to the operation's "PDFFile" field in
                ' book "E"; a blank name means no PDF was attached.
                Dim PdfName = BL_FileAttach.GetFileName(oComprobante.OperationBookId, "E", oComprobante.OperationId, "PDFFile")

                'Check if the pdf file exist, if not show the selector.
                If PdfName.Trim = "" Then
                    CLS_FacturaPreview.ShowPreviewSelector(oComprobante, 0)
                Else
                    CLS_FacturaPreview.ShowPreviewPDF(oComprobante, False)
                End If

            Else
                ' CBB documents come here, and so does a Nothing lookup result, which is then
                ' passed on as Nothing.
                CLS_FacturaPreview.ShowPreviewCBB(oComprobante)
            End If
        Catch ex As Exception
            MessageBox.Show($"{ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the XML viewer for a received invoice found by folio number. CBB documents have no XML
    ''' to show, so the user gets a message instead.
    ''' </summary>
    Public Sub VerXMLFact(ByVal FolioNumber As String)
        Try
            Dim BL_IBook = New eBook.BusinessLayer.CLS_Book()
            Dim IdBook = BL_IBook.GetId("eFact_ReceivedCFD")

            Dim BL_Comprobantes = New Facturak.BusinessLayer.CLS_ComprobanteBAL()

            Dim oComprobante = New CLS_ComprobanteInfo()

            oComprobante = BL_Comprobantes.GetComprobanteRecibido(FolioNumber)

            If (oComprobante IsNot Nothing) AndAlso oComprobante.Version <> "CBB" Then
                Dim FRM As New xFEC750010(oComprobante)
                FRM.ShowDialog()
            Else
                ' A folio that is not found also reaches this branch and shows the same CBB
                ' message.
                MessageBox.Show("El Documento seleccionado pertenece al esquema CBB.", "Presione el botón para continuar", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch ex As Exception
            MessageBox.Show($"{ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the mail-template form. Like the company form, it takes the URLDOC command-line
    ''' argument as its documentation link when present.
    ''' </summary>
    Public Sub PerformMenuCorreoTemplateClick(ByVal Parent As Form, ByVal e As ApplicationServices.StartupEventArgs)
        Try
            Dim FRM As New xFEC220012
            'Agregado para obtener la variable de documentación interna.
            If e IsNot Nothing Then
                Dim UrlDoc = LORVAVEX.PROCNASA.BusinessLayer.CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                If Not String.IsNullOrEmpty(UrlDoc) Then
                    FRM.UrlDocumentation = UrlDoc
                End If
            End If

            ' Giving the form an MdiParent makes it a child window, and Show keeps the call from
            ' blocking; without a parent, ShowDialog blocks until the form is closed.
            If Parent IsNot Nothing Then
                FRM.MdiParent = Parent
                FRM.Show()
            Else
                FRM.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show("PerformMenuCorreoTemplateClick: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Programación del formulario de impresión de formatos
    ''' </summary>
    Public Sub PerformMenuFormatoImpresionClick(ByVal Parent As Form)
        Try
            Dim FRM As New xFEC530011()
            If Parent IsNot Nothing Then
                FRM.MdiParent = Parent
                FRM.Show()
            Else
                FRM.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show("rbbtnNueva_ItemClick: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the generic book form on the supplier book, found by its name "eSupplier". Unlike the
    ''' company form, it does not preselect a document and does not limit the form to one document.
    ''' </summary>
    Public Sub PerformMenuProveedoresClick()
        Try
            Dim BL_IBook = New eBook.BusinessLayer.CLS_Book()
            Dim iBookId = BL_IBook.GetId("eSupplier")

            If iBookId > 0 Then
                Using FRM As New LORVAVEX.MINETRA.WinForms.eBook.xEBC110014
                    With FRM
                        .BookId = iBookId
                        .WindowState = FormWindowState.Normal
                        .ShowDialog()
                    End With
                End Using
            Else
                MessageBox.Show("No existe el book de Proveedores", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If


        Catch ex As Exception
            MessageBox.Show($"PerformMenuProveedoresClick: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the general configuration form in its default mode.
    ''' </summary>
    Public Sub PerformMenuGeneralConfigClick(ByVal Parent As Form)
        Try
            Dim FRM As New xFEC670011
            If Parent IsNot Nothing Then
                FRM.MdiParent = Parent
                FRM.Show()
            Else
                FRM.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show($"PerformMenuGeneralConfigClick: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same configuration form as PerformMenuGeneralConfigClick, with IsValidaNet set to
    ''' True before the form is shown so that it opens in that mode.
    ''' </summary>
    Public Sub PerformMenuGeneralvALIDANETConfigClick(ByVal Parent As Form)
        Try
            Dim FRM As New xFEC670011
            FRM.IsValidaNet = True
            If Parent IsNot Nothing Then
                FRM.MdiParent = Parent
                FRM.Show()
            Else
                FRM.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show($"PerformMenuGeneralConfigClick: {ex.Message}")
        End Try
    End Sub

    Public Sub PerformAddendaConfigClick(ByVal Parent As Form)

    End Sub

    ''' <summary>
    ''' Asks the user to confirm, then downloads the registered digital seals from the SAT behind a
    ''' wait form. The wait form is shown before the download, which can take up to a minute, and
    ''' closed after it.
    ''' </summary>
    Public Sub PerformDownloadCertificates()
        Dim Answer As Integer = MessageBox.Show("Este proceso se conectará al Sitio Web del SAT y descargará la consulta de los Sellos Digitales dados de Alta fiscalmente (esta consulta puede tardar hasta un minuto) ¿Desea ejecutar el proceso?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' MessageBox.Show returns a DialogResult; storing it in an Integer still compares
        ' correctly with DialogResult.Yes.
        If Answer = DialogResult.Yes Then
            Dim splash As New DevExpress.XtraSplashScreen.SplashScreenManager
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(WaitForm1))

            Dim BL = New Facturak.BusinessLayer.CLS_CertificadoBAL()
            ' The success message appears only when the download reports True; a False result
            ' closes the wait form without any message.
            If BL.DownloadCertificatesFromSAT() Then
                MessageBox.Show("Se registraron los certificados correctamente.")
            End If
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
        End If
    End Sub

    Public Sub PerformMenuEditarOperacionClick()
    End Sub

    Public Sub PerformMenuPendientesEnvioClick(ByVal Parent As Form)
    End Sub

    Public Sub PerformResignCFDsClick(ByVal Parent As Form)
    End Sub

    Public Function PerformShowPreviewDocument(ByVal NumDoc As Integer, ByVal BookId As Integer, ByVal Serie As String) As Integer

    End Function

    Public Function PerformShowPreviewEnvioDocument(ByVal NumDoc As Integer, ByVal BookId As Integer, ByVal Serie As String) As Integer

    End Function

    ''' <summary>
    ''' Procedimiento para mostrar el formulario de facturas recibidas.
    ''' </summary>
    ''' <param name="Parent">Formulario padre, para el patrón MDI</param>
    Public Sub PerformMenuFacturasRecibidasClick(ByVal Parent As Form)
        Dim FRM As New xFEC630014
        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub

    Public Sub performAsistenteValidanet(ByVal Parent As Form)
        Dim FRM As New xFEC670012
        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Procedimiento para mostrar la forma de Importar las facturas.
    ''' </summary>
    ''' <param name="Parent">Formulario que se usara para realizar la acción, patron MDI</param>
    ''' <remarks></remarks>
    Public Sub PerformImportCfd(ByVal Parent As Form)
        ' The selector is only configured here and never shown.
        Dim FrmSimpleComboSelector As New LORVAVEX.PROCNASA.Forms.Generic.xFrmSimpleComboSelector
        With FrmSimpleComboSelector
            .Text = "ValidaNET"
            .InstructionsLabelControl.Text = "Seleccione bajo que esquema desea realizar la importación de documentos."
            .LabelControl.Text = "Dirección:"
            'Cargamos los esquemas pdfs a los cuales puede aplicar la factura recibida
            Dim items = [Enum].GetNames(GetType(CLS_ComprobanteInfo.eCFDDirection))
            'En Importar  Cfd usaremos directo Recibidos, este cuadro ya no se preguntara.
            PerformImportCfd(Parent, CLS_ComprobanteInfo.eCFDDirection.Recibidos, False)
        End With
    End Sub

    Public Sub PerformImportCfd(ByVal Parent As Form,
                           ByVal CFDDirection As CLS_ComprobanteInfo.eCFDDirection, Optional AutoProcess As Boolean = False)
        ' Direction is set when the form is constructed, before it loads. The AutoProcess argument
        ' is not passed to this form.
        Dim FRM As New xFEC610014() With {.CFDDirection = CFDDirection}
        FRM.ImportDirectionComboBoxEdit.Properties.ReadOnly = True 'para que nose pueda modifcar la dirección, se agregó porque alguien lo deshabilito a "por error"
        ' The red ribbon category marks the import window, just as PerformImportCfd2 and the
        ' automatic mode of PerformImportCfdII do.
        FRM.RibbonPageGeneral.Category.Color = Color.Red
        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Procedimiento para mostrar la forma de Importar las facturas.
    ''' Nota: Se duplica el procedimiento con nombre 2, ya que el siguiente procedimiento cuanta con un parametro directo de la base y no se usa.
    ''' </summary>
    ''' <param name="Parent">Formulario que se usara para realizar la acción, patron MDI</param>
    ''' <remarks></remarks>
    ''' 
    Public Sub PerformImportCfd2(ByVal Parent As Form,
                           ByVal CFDDirection As CLS_ComprobanteInfo.eCFDDirection, Optional AutoProcess As Boolean = False, Optional Sucursal As Integer = 1)
        ' Same launch as PerformImportCfd, but on form xFEC610015, which also receives the
        ' AutoProcess flag and the branch number; Sucursal defaults to 1.
        Dim FRM As New xFEC610015() With {.CFDDirection = CFDDirection}
        FRM.AutoProcess = AutoProcess
        FRM.Sucursal = Sucursal
        FRM.ImportDirectionComboBoxEdit.Properties.ReadOnly = True 'para que nose pueda modifcar la dirección, se agregó porque alguien lo deshabilito a "por error"
        FRM.RibbonPageGeneral.Category.Color = Color.Red
        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' AutoProcess arrives as text, as it would from a command-line option. Only "1" turns on
    ''' automatic mode, and any other text, including an empty string, leaves it off.
    ''' </summary>
    Public Sub PerformImportCfdII(ByVal Parent As Form, AutoProcess As String)
        Dim FRM As New xCUS010010
        FRM.AutoProcess = IIf(AutoProcess = "1", True, False)
        ' Only in automatic mode is the direction locked and the ribbon colored red; in manual
        ' mode the combo box stays editable.
        If FRM.AutoProcess = True Then
            FRM.ImportDirectionComboBoxEdit.Properties.ReadOnly = True 'para que nose pueda modifcar la dirección, se agregó porque alguien lo deshabilito a "por error"
        End If

        If FRM.AutoProcess = True Then
            FRM.RibbonPageGeneral.Category.Color = Color.Red
        End If

        ' Direction is assigned after the mode settings and is always Recibidos for this form.
        FRM.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibidos

        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Procedimiento para mostrar la forma de Importación.
    ''' </summary>
    ''' <param name="Parent">Formulario que se usara para realizar la acción, patron MDI</param>
    ''' <remarks></remarks>
    Public Sub PerformReceiveCFDsClick(ByVal Parent As Form, Optional ActivarFTP As Boolean = False, Optional path As String = "")
        ' Starts the import form in automatic mode for received documents, reading from the given
        ' path, which defaults to an empty string. ActivarFTP is set after construction, before
        ' the form is shown.
        Dim FRM As New xFEC610014() With {.AutoProcess = True, .CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibidos, .Path = path}
        FRM.ActivarFTP = ActivarFTP
        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub


    ''' <summary>
    ''' Picks one of four received-invoice list forms by code "13" to "16", with "14" as the
    ''' default. FRM is typed as Object, so MdiParent, Show and ShowDialog are resolved late, at run
    ''' time.
    ''' </summary>
    Public Sub PerformReceivedInvoices(ByVal Parent As Form, Optional Form As String = "14")
        Dim FRM As Object = Nothing
        Select Case Form
            Case "13"
                FRM = New xFEC630013
            Case "14"
                FRM = New xFEC630014
            Case "15"
                FRM = New xFEC630015
            Case "16"
                FRM = New xFEC630016
        End Select

        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Always opens form 13, the same form as PerformReceivedInvoices(Parent, "13").
    ''' </summary>
    Public Sub PerformReceivedInvoices2(ByVal Parent As Form)
        Dim FRM As New xFEC630013
        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub

    Public Sub PerformImportacionPrefacturas(ByVal Parent As Form)
    End Sub

    ''' <summary>
    ''' Procedimiento para mostrar la forma de Reglas de Impresión
    ''' </summary>
    ''' <param name="Parent">Formulario que se usara para realizar la acción, patron MDI</param>
    ''' <remarks></remarks>
    Public Sub PerformReglasDeImpresionClick(ByVal Parent As Form)
        ' Opens the print-rules form; PerformReordenarReglasDeImpresionClick below opens a
        ' separate form to change the order of those rules.
        Dim FRM As New xFEC710010
        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub

    Public Sub PerformReordenarReglasDeImpresionClick(ByVal Parent As Form)
        Dim FRM As New xFEC101010
        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub

    Public Sub PerformFormatosDeImpresion(ByVal Parent As Form)
    End Sub

    ''' <summary>
    ''' Opens the form that sends CFD documents to customers; errors while creating or showing it
    ''' are reported with the routine name as prefix.
    ''' </summary>
    Public Sub PerformSendCFD2Customer(ByVal Parent As Form)
        Try
            Dim FRM As New xFEP110010
            If Parent IsNot Nothing Then
                FRM.MdiParent = Parent
                FRM.Show()
            Else
                FRM.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show($"PerformSendCFD2Customer: {ex.Message}")
        End Try
    End Sub


    Public Sub PerformSorianaAddendaConfiguration(ByVal Parent As Form)
    End Sub

    Public Sub PerformWalmartAddendaConfiguration(ByVal Parent As Form)
    End Sub

    Public Sub PerformOxxoAddendaConfiguration()
    End Sub

    Public Sub PerformComexAddendaConfiguration()
    End Sub

    Public Sub PerformVolkswagenAddendaConfiguration()
    End Sub

    Public Sub PerformSuperNetoAddendaConfiguration()
    End Sub

    Public Sub PerformArcelorMittalAddendaConfiguration()
    End Sub

    Public Sub PerformQualitasAddendaConfiguration()
    End Sub

    Public Sub PerformLiverpoolAddendaConfiguration()
    End Sub

    Public Sub PerformAHMSAAddendaConfiguration()
    End Sub

    ''' <summary>
    ''' Opens the configuration form for received invoices, using the same MDI or modal rule as the
    ''' other launchers.
    ''' </summary>
    Public Sub PerformConfigReceivedInvoices(ByVal Parent As Form)
        Dim FRM As New xFEC100010()
        If Parent IsNot Nothing Then
            FRM.MdiParent = Parent
            FRM.Show()
        Else
            FRM.ShowDialog()
        End If
    End Sub

    Public Sub ExecuteUniqueForm(ByVal frm As Form)
    End Sub

    Public Sub PerformChecarFolios()
    End Sub

    Public Sub SetInitialParamters()

    End Sub

    Public Function CreateDataSourceSchema() As DataSet

    End Function


    ''' <summary>
    ''' Builds a sample row for the given table without adding it to the table, so the caller has to
    ''' add it. Returns Nothing when Table is Nothing.
    ''' </summary>
    Private Function GetDemoRow(ByVal Table As DataTable) As DataRow
        Dim NewRow As DataRow = Nothing
        Dim Number As Integer
        If Table IsNot Nothing Then
            ' The next row position serves as the sample number; for a table that already holds 4
            ' rows, every Int32 and Decimal column gets 5.
            Number = Table.Rows.Count + 1
            NewRow = Table.NewRow()
            For Each Column As DataColumn In Table.Columns
                If Column.ColumnName = "FolioNumber" Then
                    MessageBox.Show("Folio")
                End If
                ' String columns get their own column name as value, Boolean columns False and
                ' DateTime columns the current time. Columns of any other type are left at their
                ' default value.
                If Column.DataType Is GetType(System.String) Then
                    NewRow(Column.ColumnName) = Column.ColumnName
                ElseIf Column.DataType Is GetType(System.Int32) Then
                    NewRow(Column.ColumnName) = Number
                ElseIf Column.DataType Is GetType(System.Decimal) Then
                    NewRow(Column.ColumnName) = Number
                ElseIf Column.DataType Is GetType(System.Boolean) Then
                    NewRow(Column.ColumnName) = False
                ElseIf Column.DataType Is GetType(System.DateTime) Then
                    NewRow(Column.ColumnName) = Now
                End If
            Next
        End If
        Return NewRow
    End Function

    ''' <summary>
    ''' Serializa a XML la estructura de la compañía proporcionada en el metodo.
    ''' </summary>
    ''' <param name="CompaniaInfo">Estructura de la compañía a serializar.</param>
    Private Sub SerieliazarCompania(ByVal CompaniaInfo As eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo)
        ' The XML text goes into the local StringWriter; the routine returns nothing to the
        ' caller.
        Dim SW As New StringWriter
        Dim xmlSer As New Xml.Serialization.XmlSerializer(GetType(eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo))
        xmlSer.Serialize(SW, CompaniaInfo)
    End Sub

    Private Function ValidaCertificado(ByVal InvoiceDate As Date) As Boolean
        Return False
    End Function

    Private Function ValidaSeries() As Boolean
        Return False
    End Function

    Private Function VerificaVersion3() As Boolean
        Return False
    End Function

    Public Sub ValidateDataBase(ByVal InteractiveMode As Boolean)

    End Sub

    Public Sub ExecuteNotaRemision()

    End Sub

    ''' <summary>
    ''' Checks the table structure after the user confirms. A progress form bound to the checker's
    ''' ProgressTable stays on screen while the check runs on the UI thread.
    ''' </summary>
    Public Sub ExecuteValidaNETChk()
        Try
            If (MessageBox.Show("Con este proceso verificará la estructura de las tablas que usa ValidaNET. El proceso puede tardar un par de minutos. ¿Confirma que desea ejecutar el proceso de verificación de tablas de ValidaNET?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                'Permitirá validar la estructura de la base de datos del sistema.
                Dim DBStruct = New BusinessLayer.AssemblyStructures.CLS_ChkValidaNet
                Using FRM As New LORVAVEX.MINETRA.WinForms.xFrmProgress(DBStruct.ProgressTable)
                    ' Eleven is the progress bar's maximum; the bar fills as rows are reported in
                    ' ProgressTable.
                    FRM.ProgressBarControl1.Properties.Maximum = 11
                    FRM.Show()
                    ' Lets the progress form paint before the check starts, because the check
                    ' blocks the UI thread until it finishes.
                    Application.DoEvents()
                    DBStruct.ExecuteAssemblyBookStructure()
                    FRM.Close()
                End Using
                MessageBox.Show("Proceso de verificación terminado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show($"ExecuteValidaNETChk: {ex.Message}")
        Finally

        End Try

    End Sub

    Public Function SaveDevexpressLayout(ByVal ParentForm As Form, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView) As Boolean
    End Function
    Public Function RestoreDevexpressLayout(ByVal ParentForm As Form, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView) As Boolean

    End Function

    Public Function LoadEmbeddedFileResource(ByVal ResourceName As String) As Byte()

    End Function

    Public Sub RestartFacturakProject()

    End Sub

    ''' <summary>
    ''' Opens the mail-template rules form as a modal dialog; the Using block disposes it once the
    ''' dialog closes.
    ''' </summary>
    Public Sub perfromMailTemplateRulers()
        Using FRM As New xFEC840010
            FRM.ShowDialog()
        End Using
    End Sub

    Public Sub performRetencion()
        'No Borrar
    End Sub

    'Mostrar los pagos recibidos
    Public Sub ShowPagosRecibidos()

        Dim BL = New eBook.BusinessLayer.InternalBooks.CLS_SubSet
        Try

            Dim oSubset = BL.GetSubSetConfiguration("RecepcionPagoRecibidosSubset")

            ' The process list is loaded only when the configuration did not bring it, so a list
            ' already present is not loaded again.
            If oSubset.Processes Is Nothing Then
                oSubset.Processes = BL.GetSubsetProcessList(oSubset.Id)
            End If

            ' AllowEditLayout False keeps the user from changing the grid layout in this view.
            Dim FRM = New LORVAVEX.MINETRA.WinForms.eBOOK.Forms.xEBC560013(oSubset.Id) With {.AllowEditLayout = False}

            FRM.Show()

        Catch ex As Exception

        End Try


    End Sub

    Public Sub ShowRetencion()

    End Sub

    Public Sub VisualizarXMLPagos(ByVal idPAG As String, ByVal UUID As String)

    End Sub

    Public Sub ExportarXMLPagos(ByVal idPAG As String, ByVal UUID As String)

    End Sub

    Public Sub VisualizarPago(ByVal idPAG As String, ByVal UUID As String)

    End Sub

    Public Sub ExportarPDFPagos(ByVal idPAG As String, ByVal UUID As String)

    End Sub

    '------------- METODO PARA ENVIAR PAGOS ------------
    Public Sub EnviarPago(ByVal idPAG As String, ByVal UUID As String, ByVal RFC As String)

    End Sub

    '------------- METODO PARA SUPRIMIR PAGOS ------------
    Public Sub SuprimirPago(ByVal idPAG As String, ByVal UUID As String)

    End Sub

    '------------- METODO PARA CANCELAR PAGOS ------------
    Public Sub CancelarPago(ByVal Num_Doc As String, ByVal UUID As String)

    End Sub

    '------------- METODO PARA TIMBRAR PAGOS ------------
    Public Sub TimbrarPago(ByVal IdPAG As String, ByVal UUID As String)

    End Sub

    '------------- METODO PARA IMPORTAR DE XML PAGOS ------------
    Public Sub Import2Guartada(ByVal NUM_DOC As String, ByVal UUID As String, Optional ByVal RFC As String = "")

    End Sub

    '------------ METODO PARA VALIDAR LISTA NEGRA DE EMISOR EN PAGO
    Public Function ListaNegra(ByVal RFC As String) As String
    End Function


    Public Sub PerformBitacoraCFDI()
        Try
            ' Any error here is raised again to the caller as a new exception whose message starts
            ' with the routine name.
            Dim FRM As New frmBitacoraCFDI
            FRM.ShowDialog()
        Catch ex As Exception
            Throw New Exception($"PerformBitacoraCFDI: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the parameter table in a grid dialog. The Exist flag filled by GetParametrosValidaNET
    ''' is not used here, so the whole table is shown whatever Param is.
    ''' </summary>
    Public Sub PerformParamValidaNET(ByVal Param As String)
        Try

            Using FRM As New xFEC790010
                Dim Exist As Boolean = False
                Dim dt As DataTable = GetParametrosValidaNET(Param, Exist)
                'Pasamos los datos a Grid
                FRM.SetDataSource(dt)
                'mostramos el formulario
                FRM.ShowDialog()
            End Using
        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Returns the parameter table that is kept as an embedded resource. On each call the routine
    ''' writes it to ParametrosValidaNET.xml in the startup folder and reads it back. Exist becomes
    ''' True only when a row's trimmed Parameter equals Param exactly, case included, and that row
    ''' has a non-blank Description.
    ''' </summary>
    Public Function GetParametrosValidaNET(ByVal Param As String, ByRef Exist As Boolean)
        Dim dtParams As New DataTable
        Exist = False

        Dim FileRootParamValidaNET As String = String.Empty
        Try

            ' The file sits next to the executable, so the process needs write access to the
            ' startup folder.
            FileRootParamValidaNET = IO.Path.Combine(Application.StartupPath, "ParametrosValidaNET.xml")

            Dim oStreamReader As StreamWriter

            'Si el archivo no existe, se copia el contenido del archivo resx hacia path: ParametrosGuardata.xml
            If Not File.Exists(FileRootParamValidaNET) Then

                oStreamReader = New StreamWriter(FileRootParamValidaNET)
                oStreamReader.Write(My.Resources.ParametrosValidaNET)
                oStreamReader.Close()
            Else
                'Si el archivo ya existe debe reescribirse para tener el mef actualizado
                File.Delete(FileRootParamValidaNET)
                Dim osw = New StreamWriter(FileRootParamValidaNET)
                osw.Write(My.Resources.ParametrosValidaNET)
                osw.Close()
            End If

            Dim dsParams = New DataSet
            ' ReadXml infers the tables from the file; the parameters are expected in the first
            ' table.
            dsParams.ReadXml(FileRootParamValidaNET)

            If dsParams IsNot Nothing AndAlso dsParams.Tables.Count > 0 Then
                dtParams = dsParams.Tables(0)

                For Each drParame As DataRow In dtParams.Rows
                    ' Param itself is not trimmed, so a value with surrounding spaces never
                    ' matches. A Param of Nothing throws here, which the Catch below absorbs.
                    If Param.Equals(drParame("Parameter").ToString.Trim) AndAlso Not String.IsNullOrEmpty(drParame("Description").ToString.Trim) Then
                        Exist = True
                        Exit For
                    End If
                Next

                If dtParams.Rows.Count > 0 Then

                    Return dtParams
                End If
            Else
                ' The surrounding Catch absorbs this exception too, so the caller then gets the
                ' empty DataTable created at the start.
                Throw New Exception("El archivo ParametrosGuardata.xml no tiene registros.")
            End If

        Catch ex As Exception

        End Try

        Return dtParams
    End Function

    ''' <summary>
    ''' Función que hace un cambio de cadenas de conexión en el código.
    ''' </summary>
    ''' <param name="ProjectId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChangeConfig99Connection(ByVal ProjectId As Integer) As Boolean
        ' Looks up the project in the local system tables first and asks the license service only
        ' when that returns Nothing. It returns True only after CONFIG has been filled; a
        ' ProjectId of 0 or less, a project that is not found, or any exception ends the function
        ' without a Return and yields the default False.
        Try
            'Primero se requiere obtener los valores de chk.Net
            If ProjectId > 0 Then
                Dim licsvc = New Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                ' The license service has to be started before licsvc.GetProject is used as the
                ' fallback lookup below.
                licsvc.LicenseServiceActive()

                'Obtenemos el proyecto que corresponde al servidor...
                Dim BL_Project = New Chk_Net.BusinessLayer.CLS_Project
                Dim oProject As CHK_NET.EntityObjects.CLS_ProjectInfo
                oProject = BL_Project.GetProjectFromSys(ProjectId)

                If oProject Is Nothing Then
                    oProject = licsvc.GetProject(ProjectId)
                End If

                Dim strConsole As String = String.Empty

                If oProject IsNot Nothing AndAlso oProject.Id > 0 Then


                    'Primero todos los valores de CH
                    With LORVAVEX.PROCNASA.GLOBAL.CONFIG
                        .ProjectName = oProject.ConfigurationName
                        .LicenseSerial = oProject.LicenseSerial
                        .LicenseObjectId = oProject.LicenseObjectId
                        .ProjectCode = oProject.Id 'Codigo del proyecto
                        ' Three connection strings are built from the project's server, user,
                        ' password and database fields: the book system, the student data and the
                        ' password store.
                        .SystemConnectionString = SqlHelper.BuildSQLConnectionString(oProject.EbookServer, oProject.EbookUser, oProject.EbookPassword, oProject.EbookDatabase)
                        .EstuderConnectionString = SqlHelper.BuildSQLConnectionString(oProject.EstuderServer, oProject.EstuderUser, oProject.EstuderPassword, oProject.EstuderDatabase)
                        .PassConnectionString = SqlHelper.BuildSQLConnectionString(oProject.PasswordServer, oProject.PasswordUser, oProject.PasswordPassword, oProject.PasswordDatabase)

                        ' The older CONN_STRING_* names copy the new properties: SIST takes the
                        ' Estuder string, PASS the password string and BOOK the system string.
                        ' They must be set after the three strings above are built.
                        .CONN_STRING_SIST = .EstuderConnectionString
                        .CONN_STRING_PASS = .PassConnectionString
                        .CONN_STRING_BOOK = .SystemConnectionString

                    End With

                    Return True
                End If
            End If

        Catch ex As Exception
            'No nos interesa controlar escepción en este método.
        End Try

    End Function

    ''' <summary>
    ''' Shows the payment report for exactly one selected payment id. A list separated by commas is
    ''' rejected with a message, and an empty or Nothing id does nothing.
    ''' </summary>
    Public Sub VisualizarRECPAG(ByVal idPAG As String)

        Dim NumDoc As Integer = 0
        'Si el UUID esta vacio
        If Not String.IsNullOrEmpty(idPAG) Then
            If idPAG.Contains(",") Then
                MessageBox.Show(String.Format("Se ha seleccionado más de un Pago para visualizar,{0}Debe seleccionar únicamente una factura a visualizar.{0}No se realizará ninguna acción.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                ' Integer.Parse throws on text that is not a number, and the exception reaches the
                ' caller because this routine has no Try.
                NumDoc = Integer.Parse(idPAG)
            End If
            ' Ids of zero or less are ignored without any message.
            If NumDoc > 0 Then
                Dim ClsInvoicesPagos As New CLS_InvoicesPagos()
                ClsInvoicesPagos.ViewReportRECPAG(NumDoc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exports the payment lines for a registration date. When several dates are selected,
    ''' separated by commas, only the first one is used.
    ''' </summary>
    Public Sub ExportLinealRECPAG(ByVal FechaAlta As String)

        If Not String.IsNullOrEmpty(FechaAlta) Then
            Dim varFechaAlta As Date
            'Si al presionar el botn de lineal existe mas de una factura seleccionada saldra esta validacion
            Dim strDateFormat = CLS_DateTime.GetCurrentDateFormatsCustom()
            If FechaAlta.Contains(",") Then
                Dim arrNum_Doc = FechaAlta.Split(","c)
                ' When the format is not dd/MM/yyyy, the text is read with the current culture,
                ' written out in the custom format and read again, so the export receives a Date
                ' that went through that format.
                If strDateFormat <> "dd/MM/yyyy" Then
                    varFechaAlta = CDate(CDate(arrNum_Doc(0)).ToString(strDateFormat))
                Else
                    varFechaAlta = CDate(arrNum_Doc(0))
                End If

            Else
                If strDateFormat <> "dd/MM/yyyy" Then
                    varFechaAlta = CDate(CDate(FechaAlta).ToString(strDateFormat))
                Else
                    varFechaAlta = CDate(FechaAlta)
                End If


            End If
            Dim ClsInvoicesPagos As New CLS_InvoicesPagos()
            ClsInvoicesPagos.ExportToExcelLinealRECPAG(varFechaAlta)
        End If

    End Sub


    ''' <summary>
    ''' Opens the XML of a received payment; an empty or Nothing id does nothing.
    ''' </summary>
    Public Sub VisualizarXMLPagosREC(ByVal idPAG As String)

        'Si el idPAG está vacio
        If Not String.IsNullOrEmpty(idPAG) Then
            Dim ClsInvoicesPagos As New CLS_InvoicesPagos()
            ClsInvoicesPagos.ViewXMLREC(idPAG)
        End If
    End Sub


    ''' <summary>
    ''' Exports the XML of a received payment; an empty or Nothing id does nothing.
    ''' </summary>
    Public Sub ExportarXMLRECPAG(ByVal idPAG As String)

        'Si el idPAG está vacio
        If Not String.IsNullOrEmpty(idPAG) Then
            Dim ClsInvoicesPagos As New CLS_InvoicesPagos()
            ClsInvoicesPagos.Export2XMLRECPAG(idPAG)
        End If
    End Sub

    ''' <summary>
    ''' Exports the PDF of a received payment; an empty or Nothing id does nothing.
    ''' </summary>
    Public Sub ExportarPDFRECPAG(ByVal idPAG As String)

        'Si el idPAG está vacio
        If Not String.IsNullOrEmpty(idPAG) Then
            Dim ClsInvoicesPagos As New CLS_InvoicesPagos()
            ClsInvoicesPagos.Export2PDFRECPAG(idPAG)
        End If
    End Sub

    ''' <summary>
    ''' Sends the received payment to CLS_InvoicesPagos.Export2GuardataRECPAG. Unlike the routines
    ''' above, it does not check the document number for an empty value before the call.
    ''' </summary>
    Public Sub Import2GuartadaRECPAG(ByVal NUM_DOC As String)
        Dim ClsInvoicesPagos As New CLS_InvoicesPagos()
        ClsInvoicesPagos.Export2GuardataRECPAG(NUM_DOC)
    End Sub

    ''' <summary>
    ''' Opens the supplier import form; the first option parameter, when present, decides whether
    ''' the import runs automatically.
    ''' </summary>
    Public Sub PerformSuppliersImport(ByVal OptionParameters As System.Collections.Specialized.StringCollection)
        Try
            Using FRM As New xFEC1160010
                If OptionParameters IsNot Nothing AndAlso OptionParameters.Count > 0 Then
                    Try
                        ' The text is converted to Boolean implicitly; a value that cannot be
                        ' converted is dropped, so the form keeps its default mode.
                        FRM.IsAutomatic = OptionParameters(0)
                    Catch
                    End Try
                End If
                FRM.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show($"PerformSuppliersImport: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Checks for pending CFDs and reports through a tray balloon instead of a window, which suits
    ''' an unattended run. The final status text is always logged and shown, whether the check
    ''' succeeds or fails.
    ''' </summary>
    Public Sub PerformNotifyPendingCFD()
        Dim trayIcon As New NotifyIcon()
        trayIcon.Visible = True
        trayIcon.Icon = SystemIcons.Application
        trayIcon.BalloonTipTitle = "ValidaNET - Facturas pendientes"
        Try
            trayIcon.BalloonTipIcon = ToolTipIcon.Info
            trayIcon.BalloonTipText = "Verificando si hay facturas pendientes..."
            ' The balloon time of 3000 ms is only a request; Windows decides how long the tip
            ' actually stays visible.
            trayIcon.ShowBalloonTip(3000)

            Dim BL = New Facturak.BusinessLayer.Interfaces.CLS_ImportCFDBAL
            ' True means a notification about pending invoices was mailed, and False means no
            ' invoices were pending.
            Dim BlnStatus = BL.SendPendingCFDByMail()
            trayIcon.BalloonTipIcon = ToolTipIcon.Info
            trayIcon.BalloonTipText = "Proceso finalizado correctamente."
            If BlnStatus Then
                trayIcon.BalloonTipText += " Notificación enviada."
            Else
                trayIcon.BalloonTipText += " Sin facturas pendientes."
            End If

        Catch ex As Exception
            trayIcon.BalloonTipIcon = ToolTipIcon.Error
            trayIcon.BalloonTipText = "Proceso finalizado con error."
            PROCNASA.BusinessLayer.CLS_EventLog.AppendToLogFile($"PerformNotifyPendingCFD: {ex.Message}")
        Finally
            ' Logging and showing the balloon in Finally means that both the success text and the
            ' error text reach the log file and the user.
            PROCNASA.BusinessLayer.CLS_EventLog.AppendToLogFile($"PerformNotifyPendingCFD: {trayIcon.BalloonTipText}")
            trayIcon.ShowBalloonTip(3000)
            ' The thread waits 3 seconds so that the last balloon can appear before the icon is
            ' disposed; disposing it earlier would remove the balloon straight away.
            Threading.Thread.Sleep(3000)
            trayIcon.Dispose()
        End Try

    End Sub


    Public Sub PerfomConfigUsuariosAgrupaciones(ByVal Parent As Form)

    End Sub

    ''' <summary>
    ''' Sends the received-documents report for a date counted back from today. Nothing as
    ''' parameters means yesterday; a first parameter of "3" means three days before today; an empty
    ''' collection means today.
    ''' </summary>
    Public Sub PerformSendReceivedReports(ByVal OptionParameters As System.Collections.Specialized.StringCollection, ByVal TipoReporte As Facturak.DataLayer.CLS_ReceivedComprobanteDAO.TipoReporteRecibidos)
        Try
            Dim FechaReporte As Date = Now.Date
            If OptionParameters Is Nothing Then
                FechaReporte = FechaReporte.AddDays(-1)
            ElseIf OptionParameters IsNot Nothing AndAlso OptionParameters.Count > 0 Then
                ' CInt throws on a value that is not a number, and the Catch below logs that
                ' failure instead of sending the report.
                FechaReporte = FechaReporte.AddDays(-CInt(OptionParameters(0)))
            End If
            Facturak.BusinessLayer.CLS_ReceivedComprobanteBAL.SendReceivedReport(FechaReporte, TipoReporte)
        Catch ex As Exception
            Dim LineasLog As String() = {Now.ToString & ex.Message}
            ' Failures are appended with a time stamp to EmailLog.txt, a relative path resolved
            ' against the process's current working directory.
            File.AppendAllLines("EmailLog.txt", LineasLog)
        End Try
    End Sub

End Module
