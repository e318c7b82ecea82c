' Connects the ribbon of the main form to the program's actions. On load it selects RibbonPage2,
' puts a new CLS_USUARIO in gUsuario and runs PerformLoginEvent, which fills the status captions
' or exits the application. Most menu handlers pass the work to Perform… routines, or open a
' dialog form modally and dispose of it when it closes. Several handlers share the bEnableEvents
' flag as a reentrancy guard: they clear it while they work and set it again in Finally. While the
' flag is clear, a click on another guarded item does nothing.
Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.Common
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.GLOBAL
Imports DevExpress.XtraBars.Ribbon
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms

Partial Public Class MainForm
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage

    ''' <summary>
    ''' The four static items below are the status captions that PerformLoginEvent fills after a
    ''' successful login: form name, product and version, user name and project name.
    ''' </summary>
    Friend WithEvents blblForma As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents blblVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents blblUsuario As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents blblProyecto As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarSubItem21 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem22 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem23 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem24 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem25 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem26 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem27 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem28 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem29 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem30 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem31 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem32 As DevExpress.XtraBars.BarSubItem
    ''' <summary>
    ''' Its click handler calls PerformParamValidaNET with the fixed argument "DJ".
    ''' </summary>
    Friend WithEvents ParametrosUsoBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemConf_Fac_rec As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MonitorCancelacionesBarButtonItem As DevExpress.XtraBars.BarButtonItem

#Region " *** Eventos de la forma *** "
    Private Sub xVEM100011_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' The body runs only when bEnableEvents is True, and it clears the flag so that guarded
    ''' handlers ignore events raised during the login. Finally sets the flag to True on every path,
    ''' including the case where it was already False on entry and nothing ran.
    ''' </summary>
    Private Sub xVEM100011_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If bEnableEvents Then
                bEnableEvents = False
                Me.RibbonControl.SelectedPage = Me.RibbonPage2


                ' A new user object goes in gUsuario before the first login, so login_ starts from
                ' an empty CLS_USUARIO and not from an older one.
                gUsuario = New CLS_USUARIO

                PerformLoginEvent()
            End If
        Catch ex As Exception
            ' The handler name is joined to the message with no separator.
            MessageBox.Show("xVEM100011_Load" + ex.Message)
        Finally
            bEnableEvents = True
        End Try
    End Sub
#End Region

#Region " *** MENUS *** "

    ''' <summary>
    ''' Passes Nothing to PerformMenuCompaniaClick, not the form; PerformMenuCorreoTemplateClick and
    ''' PerformMenuFormatoImpresionClick below receive Me.
    ''' </summary>
    Private Sub rbbtnEmpresa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnEmpresa.ItemClick
        PerformMenuCompaniaClick(Nothing)
    End Sub

    Private Sub rbbtnPlantillaCorreo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnPlantillaCorreo.ItemClick
        PerformMenuCorreoTemplateClick(Me, Nothing)
    End Sub

    Private Sub rbbtnFormatoImpresion_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnFormatoImpresion.ItemClick
        PerformMenuFormatoImpresionClick(Me)
    End Sub

    ''' <summary>
    ''' rbbtnSalir, rbbtnSalir1 and rbbtnSalir2 all rerun the login flow. Unlike Load, they pass the
    ''' current gUsuario to login_ and do not replace it with a new object.
    ''' </summary>
    Private Sub rbbtnSalir_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnSalir.ItemClick
        PerformLoginEvent()
    End Sub

    Private Sub rbbtnSalir2_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnSalir2.ItemClick
        PerformLoginEvent()
    End Sub

    Private Sub rbbtnSalir1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnSalir1.ItemClick
        PerformLoginEvent()
    End Sub

    ''' <summary>
    ''' Returns True whenever login_ and the caption updates throw nothing, even when the
    ''' application is told to exit or the captions are left as they were. It returns False only
    ''' after an exception, once its message has been shown.
    ''' </summary>
    Private Function PerformLoginEvent() As Boolean
        Try
            If LORVAVEX.PROCNASA.Funciones.login_(gUsuario) Then
                ' The captions are set only when login_ succeeded and the user object has a
                ' non-empty Login. Otherwise the status bar keeps its earlier text.
                If gUsuario IsNot Nothing AndAlso gUsuario.Login IsNot Nothing AndAlso gUsuario.Login <> "" Then
                    Me.blblForma.Caption = Me.Name
                    ' For example, a SateliteProductName of "Sat" and a SateliteProductVersion of
                    ' "2.1" produce "Sat.v2.1".
                    Me.blblVersion.Caption = String.Format("{0}.v{1}", SateliteProductName, SateliteProductVersion)
                    Me.blblUsuario.Caption = gUsuario.Nombre
                    Me.blblProyecto.Caption = CONFIG.ProjectName

                    Dim bal As New CLS_SatelliteBAL()
                    Try

                    Catch ex As Exception
                    End Try
                End If
            Else
                ' When login_ returns False the application is asked to close; the method still
                ' goes on and returns True.
                Application.Exit()
            End If
            Return True
        Catch ex As Exception
            ' If() puts an empty string in place of a Nothing message, so MessageBox.Show always
            ' gets text.
            MessageBox.Show(If(ex.Message, ""))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Guarded pattern: the handler does nothing unless bEnableEvents is set. It clears the flag
    ''' and shows the wait cursor, then passes the form as owner to PerformImportCfd.
    ''' </summary>
    Private Sub ImportCFDBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportCFDBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                PerformImportCfd(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("ImportCFDBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                ' Finally restores the flag and the cursor whether the action succeeds or throws,
                ' so a failed action does not leave the guarded menu items blocked.
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same guard and cursor pattern as the import handler, applied to
    ''' PerformReglasDeImpresionClick with the form as argument.
    ''' </summary>
    Private Sub PrintRulesBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrintRulesBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                PerformReglasDeImpresionClick(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("PrintRulesBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same guard and cursor pattern, applied to PerformMenuGeneralConfigClick.
    ''' </summary>
    Private Sub GeneralConfigBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles GeneralConfigBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                PerformMenuGeneralConfigClick(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("GeneralConfigBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same guard and cursor pattern, applied to PerformMenuFacturasRecibidasClick.
    ''' </summary>
    Private Sub ReceivedInvoicesBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReceivedInvoicesBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                PerformMenuFacturasRecibidasClick(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("ReceivedInvoicesBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub




    ''' <summary>
    ''' Unlike the handlers above, this one has no bEnableEvents guard and no wait cursor.
    ''' </summary>
    Private Sub SuppliersBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SuppliersBarButtonItem.ItemClick
        PerformMenuProveedoresClick()
    End Sub


    ''' <summary>
    ''' The Using block disposes of the dialog once ShowDialog returns. The forms opened by the
    ''' handlers below follow the same pattern.
    ''' </summary>
    Private Sub AsistenteBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AsistenteBarButtonItem.ItemClick
        Using _xFEC790010 As New xFEC790010()
            _xFEC790010.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so this declaration does not connect it to any ribbon
    ''' item's click.
    ''' </summary>
    Private Sub ReselloBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        PerformResignCFDsClick(Me)
    End Sub


    ''' <summary>
    ''' Runs ShowPagosRecibidos directly, with no guard.
    ''' </summary>
    Private Sub PagosRecibidosFormButton_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PagosRecibidosFormButton.ItemClick
        ShowPagosRecibidos()
    End Sub

    Private Sub ReconstruirPrefacturaBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
    End Sub


    Private Sub ReglasImpresionBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReglasImpresionBButtonItm.ItemClick
        ' Passes Nothing as argument, as most of the handlers below do, rather than the form.
        PerformReordenarReglasDeImpresionClick(Nothing)
    End Sub

    Private Sub ConfigGralValidaNetBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConfigGralValidaNetBButtonItm.ItemClick
        PerformMenuGeneralvALIDANETConfigClick(Nothing)
    End Sub
    Private Sub AsistConfigInicialValidanetBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AsistConfigInicialValidanetBButtonItm.ItemClick
        performAsistenteValidanet(Nothing)
    End Sub

    Private Sub FacturasRecibidasBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasRecibidasBButtonItm.ItemClick
        ' The literal "14" is passed through to PerformReceivedInvoices unchanged.
        PerformReceivedInvoices(Nothing, "14")
    End Sub
    Private Sub FacturasRecibidas2BButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasRecibidas2BButtonItm.ItemClick
        PerformReceivedInvoices2(Nothing)
    End Sub
    Private Sub SelectEsquemaImportDocumentBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SelectEsquemaImportDocumentBButtonItm.ItemClick
        ' Runs the same PerformImportCfd as ImportCFDBarButtonItem, but with Nothing in place of
        ' the form and without the guard or the wait cursor.
        PerformImportCfd(Nothing)
    End Sub
    Private Sub ConfigReglasImpresionBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConfigReglasImpresionBButtonItm.ItemClick
        ' Runs the same routine as PrintRulesBarButtonItem, with Nothing in place of the form and
        ' without the guard.
        PerformReglasDeImpresionClick(Nothing)
    End Sub
    Private Sub FormatosImpresionBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles FormatosImpresionBButtonItm.ItemClick
        ' A temporary xFEC830010 is created only to call PerformFormatosDeImpresion. The instance
        ' is not stored or disposed here.
        Call New xFEC830010().PerformFormatosDeImpresion(Nothing)
    End Sub

    Private Sub FacturasRecibidas3BButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasRecibidas3BButtonItm.ItemClick

        Using _xFEC630010 As New xFEC630010()
            _xFEC630010.ShowDialog()
        End Using
    End Sub
    Private Sub FacturasRecibidas4BButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasRecibidas4BButtonItm.ItemClick

        Using _xFEC630012 As New xFEC630012()
            _xFEC630012.ShowDialog()
        End Using
    End Sub
    Private Sub ConectorValidaNetSAPEvnerenBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConectorValidaNetSAPEvnerenBButtonItm.ItemClick

        Using _xFEC820010 As New xFEC820010()
            _xFEC820010.ShowDialog()
        End Using
    End Sub
    Private Sub ConectorValidaNetAlbedorBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConectorValidaNetAlbedorBButtonItm.ItemClick

        ' The object initializer sets SourceDataFrom to MONI before ShowDialog, so the value is in
        ' place before the dialog appears.
        Using _xFEC820110 As New xFEC820110() With {.SourceDataFrom = xFEC820110.TypeSource.MONI}
            _xFEC820110.ShowDialog()
        End Using
    End Sub
    Private Sub ConectorValidaNetDorvovikBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConectorValidaNetDorvovikBButtonItm.ItemClick

        ' The same setup as above, but with ValidaNET as the source of xFEC820210.
        Using _xFEC820210 As New xFEC820210() With {.SourceDataFrom = xFEC820210.TypeSource.ValidaNET}
            _xFEC820210.ShowDialog()
        End Using
    End Sub
    Private Sub CHKValidaNetBButtonItm_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CHKValidaNetBButtonItm.ItemClick
        ' CHKValidaNetBButtonItm and ChkVerificationBarButtonItem both call ExecuteValidaNETChk,
        ' so the two buttons do the same thing.
        ExecuteValidaNETChk()
    End Sub
    Private Sub ParametrosUsoBarButtonItem_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ParametrosUsoBarButtonItem.ItemClick
        PerformParamValidaNET("DJ")
    End Sub
    Private Sub BarButtonItemConf_Fac_rec_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemConf_Fac_rec.ItemClick
        ' Passes Nothing to PerformConfigReceivedInvoices, with no guard or cursor change.
        PerformConfigReceivedInvoices(Nothing)
    End Sub
    Private Sub ChkVerificationBarButtonItem_ItemClick(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ChkVerificationBarButtonItem.ItemClick
        ExecuteValidaNETChk()
    End Sub

#End Region

End Class
