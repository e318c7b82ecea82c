' Drives a DevExpress wizard that loads a company's book header into a header control on first
' load, then checks and saves each page's data as the user moves forward. Forward movement is
' split between Next click handlers and PageValidating handlers: the click handlers show the
' following page and call SetNextPage, and the validating handlers save the current page's data
' before hiding it and revealing the next one. Handlers that do slow work share the base form's
' bEnableEvents flag as a re-entry guard: they clear it on entry, restore it in Finally, and do
' nothing while it is false. The certificate page also depends on bValidaPagina4, which only
' Page4Next_Click sets and only a successful forward validation clears. All handlers but
' EmisorPage_PageValidating catch their errors and show them in a message box instead of letting
' them propagate.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors

Imports LORVAVEX.MINETRA.Satelites.eDocumento.WinForms
Imports LORVAVEX.MINETRA.Extensibility
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

Partial Public Class xFEC790010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region " Private Variables "

    Private p As DevExpress.XtraLayout.EmptySpaceItem
    Private Pa As Boolean
    ''' <summary>
    ''' Bandera que indica si estan validos los datos de la página 4
    ''' </summary>
    Private bValidaPagina4 As Boolean

    Friend WithEvents Ca As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Da As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ea As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents Fa As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents Ga As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Ha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ia As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ja As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ka As DevExpress.XtraGrid.Columns.GridColumn

#End Region


#Region " Properties "
    Private oSerieInfo As CLS_SerieInfo
    Private bIsReciboNET As Boolean

    Public Property SerieInfo() As CLS_SerieInfo
        Get
            Return oSerieInfo
        End Get
        Set(ByVal value As CLS_SerieInfo)
            oSerieInfo = value
        End Set
    End Property
    ''' <summary>
    ''' Indica si se esta utilizando el Recibo NET
    ''' </summary>
    Public Property IsReciboNET() As Boolean
        Get
            Return bIsReciboNET
        End Get
        Set(ByVal value As Boolean)
            bIsReciboNET = value
        End Set
    End Property
#End Region


#Region " Form's Events "
    ''' <summary>
    ''' The first-load sequence runs only when both bStart and bEnableEvents are set, and both are
    ''' cleared while it runs so that a repeated Load or a guarded handler cannot re-enter. If
    ''' bEnableEvents is already false, bStart is cleared and never restored, so every later Load
    ''' event does nothing.
    ''' </summary>
    Private Sub xFEC790010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Me.FormNameBarStaticItem.Caption = MyBase.Name
                MyBase.SetProgramMessage("Cargando datos del Satélite...")
                Try
                    ' The configuration is read first, then the issuer's header, the first-run
                    ' checks and the captions.
                    InitConfiguration()
                    LoadBookHeader()
                    ValidarDatosDeEjecucion()
                    Complete()
                Catch ex As System.Exception
                    System.Windows.Forms.MessageBox.Show(ex.Message, "Carga de formato", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    ' The Finally block restores the flags whether or not loading succeeded.
                    ' Without it, a failed load would leave every guarded wizard handler switched
                    ' off.
                    bStart = True
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                    MyBase.SetProgramMessage(String.Empty)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Step de bienvenida. Siguiente >
    ''' </summary>
    Private Sub WelcomeNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The general-configuration page is made visible before SetNextPage is called.
            ' WizardPage2_PageValidating hides it again once its data has been saved.
            Me.WpGeneralConfig.Visible = True
            Me.WizardExpedir.SetNextPage()

            Me.Pa = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Errores al generar el documento", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Botón para eliminar certificado P12
    ''' </summary>
    Private Sub DeleteCertificate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Removing the certificate is left to the certificates control. Any exception it
            ' raises is only reported here and does not stop the wizard.
            Me.xCtlAddCertificados1.DeleteCertificate()
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Errores al generar el documento", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub
    ''' <summary>
    ''' Botón continuar en la página 4. Siguiente >
    ''' </summary>
    Private Sub Page4Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.WpSymbolics.Visible = True
            Me.WizardExpedir.SetNextPage()

            ' bValidaPagina4 is set only after SetNextPage succeeds. It enables the file checks in
            ' WizardPage4_PageValidating.
            Me.bValidaPagina4 = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Errores al generar el documento", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Evento para capturar la información del eBOOK
    ''' </summary>
    Private Sub eBookInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The info dialog is modal. InitData on the finish control runs after it closes,
            ' however it was closed, because the ShowDialog result is not checked.
            Dim objSerieInfo As New xFEC240112
            objSerieInfo.Text = "Información del eBOOK"
            objSerieInfo.ShowDialog(Me)

            Me.eBookWizardPageFinishControl1.InitData()

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(String.Format("Error al capturar la información del eBook. {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Abre el video instructivo del satélite
    ''' </summary>
    Private Sub VideoTraining_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        'Se utiliza para evitar errores al abrir más de un formato
        If MyBase.bEnableEvents Then
            MyBase.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            ' The URL starts empty. A missing list, an empty list, or a list with no matching
            ' entry all leave it empty, and then nothing opens and no message appears.
            Try
                Dim strUrlVideoVideoTraining As String = String.Empty

                'Obtener la URL del video
                Me.SetProgramMessage("Obteniendo la URL del video instructivo...")
                Dim objLicenseServiceProxy As LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy = _
                    New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                'Obtener la lista de satélites en produccion
                objLicenseServiceProxy.LicenseServiceActive()

                MyBase.SetProgramMessage("Obteniendo la lista de Satélites.")
                Dim lstTrainingSatellites As List(Of LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects.CLS_TrainingSatelliteInfo) = objLicenseServiceProxy.GetTrainingSatellites()

                If (lstTrainingSatellites IsNot Nothing) Then
                    If lstTrainingSatellites.Count > 0 Then
                        For Each objTrainingInfo As LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects.CLS_TrainingSatelliteInfo In lstTrainingSatellites
                            ' The search is case-insensitive, so "fec790013" also matches. The
                            ' first match wins, and the loop exits on it.
                            If String.Compare(objTrainingInfo.ProgramCode, "FEC790013", True) = 0 Then
                                strUrlVideoVideoTraining = objTrainingInfo.UrlTrainingVideo
                                Exit For
                            End If
                        Next
                    End If
                End If

                If Not String.IsNullOrEmpty(strUrlVideoVideoTraining) Then
                    MyBase.SetProgramMessage("Se va a abrir el videos instructivo del satélite.")
                    ' Process.Start hands the URL to the shell, which opens it with whatever
                    ' program is registered for that kind of address.
                    System.Diagnostics.Process.Start(strUrlVideoVideoTraining)
                End If

            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(String.Format("Error al abrir la URL del video instructivo. {0}", ex.Message))
            Finally
                MyBase.SetProgramMessage(String.Empty)
                MyBase.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

#End Region


#Region " Wizard's Events "
    ''' <summary>
    ''' Wraps Finish so that any failure while processing the issuer data becomes a message box
    ''' instead of escaping the event.
    ''' </summary>
    Private Sub ProcessEmisorData(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Finish()
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show("Error al procesar los datos del Emisor." + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps ActivarFolioSerie in the same way, prefixing its message with the series/folio
    ''' activation context.
    ''' </summary>
    Private Sub ExecuteStep(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ActivarFolioSerie()
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show("Error al activar la serie y folios. " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Validación de los datos de la primera página
    ''' </summary>
    Private Sub EmisorPage_PageValidating(ByVal sender As System.Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs)
        ' No direction check is made here, so while the header control reports invalid data,
        ' moving back from this page is blocked as well as moving forward.
        If Not Me.BookHeaderXtraUserControl_01.DataIsValid() Then
            e.Valid = False
        End If
    End Sub
    ''' <summary>
    ''' Validación de los datos de la página 2
    ''' </summary>
    Private Sub CFDVersionPage_PageValidating(ByVal sender As System.Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs)
        Try
            ' Going back skips all checks, so the user can always return from the version page.
            If e.Direction = DevExpress.XtraWizard.Direction.Forward Then

                ' An unset version value fails here before the text checks run. The Throw reuses
                ' the Catch below, which shows the message and marks the page invalid.
                If Me.CmbCFDIVersion.EditValue = Nothing Then
                    Me.CmbCFDIVersion.Focus()
                    Throw New System.Exception("Debe Seleccionar la Versión del CFDI")
                End If

                ' This check and the next one throw only when the combo shows no text but its
                ' value equals the name of the CFDI32 or CFDI22 enum member. Any other value with
                ' empty text passes.
                If String.IsNullOrEmpty(Me.CmbCFDIVersion.Text) Then
                    If Me.CmbCFDIVersion.EditValue = CLS_GeneralConfigInfo.eCFDVersion.CFDI32.ToString() Then
                        Me.CmbCFDIVersion.Focus()
                        Throw New System.Exception("Debe Seleccionar la Versión del CFDI")
                    End If

                End If

                If String.IsNullOrEmpty(Me.CmbCFDIVersion.Text) Then
                    If Me.CmbCFDIVersion.EditValue = CLS_GeneralConfigInfo.eCFDVersion.CFDI22.ToString() Then
                        Me.CmbCFDIVersion.Focus()
                        Throw New System.Exception("Debe Seleccionar la Versión del CFDI")
                    End If

                End If

            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Errores al generar el documento", MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Valid = False
        End Try
    End Sub

    ''' <summary>
    ''' Validación de los datos de la tercera página
    ''' </summary>
    Private Sub WizardPage2_PageValidating(ByVal sender As System.Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs)
        ' While another guarded handler is running, this validation is skipped entirely and
        ' e.Valid is left untouched.
        If MyBase.bEnableEvents Then
            MyBase.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                    ' SaveCFDIGeneral runs before the visibility changes. If it throws, page 3 stays
                    ' hidden, Pa keeps its value and the page does not validate.
                    SaveCFDIGeneral()
                    ' These visibility changes move the wizard from the general-configuration page
                    ' to the certificate page. They are reached only when the save above did not
                    ' throw.
                    Me.WpGeneralConfig.Visible = False
                    Me.xWizardPage_03_Certificado.Visible = True
                    Me.Pa = False


                    ' Certificates are loaded only after the save succeeds and the certificate
                    ' page is visible. If the load throws, the page is still marked invalid even
                    ' though the save and the page switch already happened.
                    Me.xCtlAddCertificados1.LoadCertificates()
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Errores al generar el documento", MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Valid = False
            Finally
                MyBase.SetProgramMessage(String.Empty)
                MyBase.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub WizardPage4_PageValidating(ByVal sender As System.Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs)
        If MyBase.bEnableEvents Then
            MyBase.bEnableEvents = False
            Try
                ' The status text is set for forward and backward moves alike, and the Finally
                ' block clears it again either way.
                Me.SetProgramMessage("Procesando el Certificado CSD...")

                ' Backward moves skip all checks and always pass.
                If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                    Try
                        ' bValidaPagina4 is true only after Page4Next_Click has run. When it is false,
                        ' forward validation skips the KEY/CER checks and the page passes as
                        ' valid.
                        If Me.bValidaPagina4 Then
                            ' The KEY file is checked before the CER file, so when both are empty
                            ' only the KEY message is shown and the focus goes to the KEY editor.
                            If Me.eBookWizardPageFinishControl1.bteKeyFile.EditValue = Nothing Then
                                Me.eBookWizardPageFinishControl1.bteKeyFile.Focus()
                                Throw New Exception("Debe Seleccionar el Archivo KEY del CSD del Emisor")
                            End If

                            If Me.eBookWizardPageFinishControl1.bteCertFile.EditValue = Nothing Then
                                Me.eBookWizardPageFinishControl1.bteCertFile.Focus()
                                Throw New Exception("Debe Seleccionar el Archivo CER del CSD del Emisor")
                            End If

                            ' The finish control's own isValid decides the outcome once both file
                            ' paths are filled in. When it is false, the page is blocked without a
                            ' message from this handler.
                            If Me.eBookWizardPageFinishControl1.isValid Then
                                ' i() runs before the page switch. If it throws, page 4 stays
                                ' visible and bValidaPagina4 stays true, so the next Next repeats every
                                ' check.
                                SaveSymbolicalCertificates()
                                Me.WpSymbolics.Visible = False
                                Me.xWizardPage_06_Importar.Visible = True
                                Me.bValidaPagina4 = False
                            Else
                                e.Valid = False
                            End If
                        End If
                    Catch ex As System.Exception
                        MessageBox.Show(ex.Message, "Errores al generar el documento", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        e.Valid = False
                    End Try
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                MyBase.SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                MyBase.bEnableEvents = True
            End Try
        End If
    End Sub


#End Region


#Region " Methods' and Functions' Events "


    ''' <summary>
    ''' Método creado para programar los datos de control del CFD o CFDi
    ''' </summary>
    Private Sub LoadBookHeader()
        ' Builds the book dataset for the "CFD" book and hands it to the header control. The
        ' dataset is filtered to shared rows (book_id 0) plus rows whose book_id equals the
        ' company's document number.
        Dim objCompaniaBaL As CLS_CompaniaBAL

        Dim intBookId As Integer
        Dim intDocumentNumber As Integer

        Try
            objCompaniaBaL = New CLS_CompaniaBAL()

            intBookId = New CLS_Book().GetId("CFD")

            intDocumentNumber = objCompaniaBaL.GetDocumentNumber()

            ' For a document number of 5 the filter is " book_id = 0 OR (book_id = 5) ". For a
            ' document number of 0, both sides select book_id 0.
            Dim objFilterBook As String = String.Format(" book_id = 0 OR (book_id = {0}) ", intDocumentNumber)
            Dim objBookDataset As New CLS_BookDataset(intBookId, objFilterBook)

            Me.BookHeaderXtraUserControl_01.BookId = intBookId

            If Not (objBookDataset.HeaderTable Is Nothing) Then
                ' An empty header table gets one blank row, so the control always has a row to
                ' bind to and edit.
                If (objBookDataset.HeaderTable.Rows.Count <= 0) Then
                    objBookDataset.HeaderTable.Rows.Add(objBookDataset.HeaderTable.NewRow())
                End If

                ' The dataset and status bar item are assigned before LoadControls is called,
                ' because LoadControls runs on the control's current BookDataset.
                Me.BookHeaderXtraUserControl_01.BookDataset = objBookDataset
                Me.BookHeaderXtraUserControl_01.ProgramMessageStaticBarItem = MyBase.ProgramMessageBarStaticItem
                Me.BookHeaderXtraUserControl_01.LoadControls()
                Me.BookHeaderXtraUserControl_01.Dock = DockStyle.Fill

                ' GetDocumentNumber is called again here instead of reusing intDocumentNumber. A
                ' positive number applies that document number to the header table; zero or less
                ' initializes the environment variables instead.
                If objCompaniaBaL.GetDocumentNumber() > 0 Then
                    Me.BookHeaderXtraUserControl_01.objDocumentUI.SetDocumentNumber(objBookDataset.HeaderTable)
                Else
                    Me.BookHeaderXtraUserControl_01.objDocumentUI.InitializeEnvironmentVariables()
                End If
            Else
                ' A missing header table raises an exception with an empty message, which the Load
                ' handler shows as a blank message box.
                Throw New Exception(String.Empty)
            End If

        Catch ex As System.Exception
            ' Rethrowing passes every failure up to the Load handler, the only caller shown, which
            ' reports it.
            Throw ex
        End Try
    End Sub

#End Region

End Class
