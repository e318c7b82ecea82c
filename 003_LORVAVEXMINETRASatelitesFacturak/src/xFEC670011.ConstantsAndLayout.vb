Partial Public Class xFEC670011

    ' Texts of the screen and of the serial registration it opens.
    Private Const LBL_TITULO_REGISTRO_SERIAL As String = "Registro del número de serie de {0}"
    Private Const LBL_INSTRUCCIONES_REGISTRO_SERIAL As String = "Capture el número de serie de su licencia y oprima Validar."
    Private Const MSG_REGISTRANDO_SERIAL As String = "Registrando el número de serie..."
    Private Const MSG_PROYECTO_NO_ENCONTRADO As String = "No se encontró el proyecto."
    Private Const MSG_ERROR_LOAD_GENERAL_CONFIGURATION As String = "Ocurrió un error al cargar la configuración general: {0}"
    Private Const PROGRAM_CODE As String = "Facturak"
    Private Const PRODUCT_URL As String = "https://www.licencias.example/validate/Facturak"

    ''' <summary>The book of the retention and payment codes, and the series column of the payment series.</summary>
    Private Const NameMACB_COD_RET_Y_PAG As String = "MACB_COD_RET_Y_PAG"
    Private Const SerieStr As String = "Serie"

    ' The editor properties that the editors are bound by, and the configuration's properties they show.
    Private Const P_Value As String = "EditValue"
    Private Const P_EditValue As String = "EditValue"
    Private Const P_Text As String = "Text"
    Private Const P_Checked As String = "Checked"
    Private Const P_AutorizacionSAT As String = "AutorizacionSAT"
    Private Const P_LlavePriv As String = "LlavePriv"
    Private Const P_CFDIEnProduccion As String = "CFDIEnProduccion"
    Private Const P_DirectorioLayers As String = "DirectorioLayers"
    Private Const P_DirectorioImprimibles As String = "DirectorioImprimibles"
    Private Const P_DirectorioAsignadas As String = "DirectorioAsignadas"
    Private Const P_DirectorioRechazadas As String = "DirectorioRechazadas"
    Private Const P_DirectorioTimbradas As String = "DirectorioTimbradas"
    Private Const P_FiscalPrintTemplate As String = "FiscalPrintTemplate"
    Private Const P_FormatoImpresion As String = "FormatoImpresion"
    Private Const P_FormatoTimbrado As String = "FormatoTimbrado"
    Private Const P_PathLogo1 As String = "PathLogo1"
    Private Const P_PathDir3 As String = "PathDir3"
    Private Const P_LicenciasAct As String = "LicenciasAct"
    Private Const P_CodRetAClientes As String = "CodRetAClientes"
    Private Const P_CodPagAClientes As String = "CodPagAClientes"
    Private Const P_CodRetAProveedores As String = "CodRetAProveedores"
    Private Const P_Contrasena As String = "Contrasena"
    Private Const P_GLNEmisor As String = "GLNEmisor"
    Private Const P_IdUsuario As String = "IdUsuario"
    Private Const P_MigrateFilenames As String = "MigrateFilenames"
    Private Const P_MigrateSourcePath As String = "MigrateSourcePath"
    Private Const P_ModoTimbrado As String = "ModoTimbrado"
    Private Const P_NumProveedor As String = "NumProveedor"
    Private Const P_PaCUrl As String = "PaCUrl"
    Private Const P_RelationMassive As String = "RelationMassive"
    Private Const P_RutaAddenda As String = "RutaAddenda"
    Private Const P_RutaCancelados As String = "RutaCancelados"
    Private Const P_UseFolioCancelados As String = "UseFolioCancelados"
    Private Const P_pTimbrado As String = "pTimbrado"

    ''' <summary>The captions of the screen in ValidaNET and ReciboNET.</summary>
    Private NotInheritable Class NET
        Public Const LBL_CONFIGURACION_GENERAL_VALIDANETCFDI As String = "Configuración general ValidaNET CFDI"
        Public Const LBL_CONFIGURACION_GENERAL_RECIBONETCFDI As String = "Configuración general ReciboNET CFDI"
    End Class

    ''' <summary>The program whose books hold the interface and PAC settings that the screen opens.</summary>
    Private NotInheritable Class eFEC_670010_Libro
        Public Const Configuracion_Conexion As String = "Facturak"
        Public Const Catalogos_Default As String = "Facturak"
        Public Const Configuracion_XML_Navision As String = "Facturak"
        Public Const Configuracion_PACs As String = "Facturak"
    End Class

    ''' <summary>
    ''' The ribbon's save button, and the editors on the screen's pages: each editor under its name.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem() With {.Caption = "Guardar", .Name = "BarButtonItem1"}
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup() With {.Text = "Configuración"}
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage() With {.Text = "Configuración general"}
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem() With {.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never}
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem1})
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        AddHandler Me.BarButtonItem1.ItemClick, AddressOf GuardarConfiguracion
        ' The PAC settings, the PAC's credentials and the SAT catalogues (CFDI 3.3 download, 4.0 migration) of the version chosen.
        For Each Item In {New With {.Caption = "PAC", .Click = New DevExpress.XtraBars.ItemClickEventHandler(Sub(s, e) btnConfiguracionPacs_Click())},
                          New With {.Caption = "Credenciales PAC", .Click = New DevExpress.XtraBars.ItemClickEventHandler(AddressOf r_ConfigurarPAC_ItemClick)},
                          New With {.Caption = "Catálogos SAT", .Click = New DevExpress.XtraBars.ItemClickEventHandler(AddressOf r_MngCatalogos_ItemClick)}}
            Dim Button As New DevExpress.XtraBars.BarButtonItem() With {.Caption = Item.Caption}
            Me.RibbonControl.Items.Add(Button)
            Me.RibbonPageGroup1.ItemLinks.Add(Button)
            AddHandler Button.ItemClick, Item.Click
        Next
        Me.TabPane1.Dock = DockStyle.Fill
        Me.TabPane1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.xtpGeneral, Me.XtraTabPagePGE, Me.XtraTabPageAvanzado})
        Dim Editors As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        For Each Field In GetType(xFEC670011).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Where(Function(f) GetType(Control).IsAssignableFrom(f.FieldType))
            Dim Editor = TryCast(Field.GetValue(Me), Control)
            If Editor Is Nothing OrElse Editor.Parent IsNot Nothing OrElse Not (TypeOf Editor Is DevExpress.XtraEditors.BaseEdit OrElse TypeOf Editor Is DevExpress.XtraEditors.SimpleButton) Then Continue For
            Editor.Name = Field.Name.TrimStart("_"c)
            Editors.Controls.Add(New Label With {.Text = Editor.Name, .AutoSize = True})
            Editors.Controls.Add(Editor)
        Next
        Me.xtpGeneral.Controls.Add(Editors)
        ' One tab control, one CFD version list and one import process list, under the names the load, the validation, the save and the SAT catalogues read them.
        Me.XtraTabControl1 = Me.TabPane1
        Me.CLS_imporPrefacturas = Me.cmbImportProcessPrefacturas
        Me.cmbCFDVersion = Me.cmbVersionCFD
        Me.r_cmbCFDVersion = Me.cmbVersionCFD
        Me.XtraTxtPGEVersion = Me.cmbVersionCFD
        Me.ClientPanel.Controls.Add(Me.TabPane1)
        Me.Name = "xFEC670011"
        Me.Text = My.Resources.GeneralConfigCaption
    End Sub

    ''' <summary>Shows the issuing company the configuration belongs to in the window's caption.</summary>
    Private Sub ShowClient()
        Try
            Dim Compania = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()
            If Compania IsNot Nothing Then Me.Text = String.Format("{0} - {1}", Me.Text, Compania.RazonSocial)
        Catch ex As Exception
            ' No company yet: the caption stays.
        End Try
    End Sub

    ''' <summary>Substitution of cancelled CFDI with their own folios (the sending options that keep the folio).</summary>
    Private Sub FoliosSustitucion1()
        chkWOR1501.Checked = True
    End Sub

    ''' <summary>Substitution of cancelled CFDI with new folios.</summary>
    Private Sub FoliosSustitucion2()
        chkWOR1501.Checked = False
    End Sub

    ''' <summary>
    ''' The accounting setup that blocks the ledger wizard for the year, or Nothing when none does: the
    ''' program keeps no such record, so the wizard always opens.
    ''' </summary>
    Private Function ObtenerMetodo(ByVal AnioComp As Integer, ByVal Proceso As String) As String
        Return Nothing
    End Function

End Class
