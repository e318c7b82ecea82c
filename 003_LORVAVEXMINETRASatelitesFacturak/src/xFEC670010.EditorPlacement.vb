Partial Public Class xFEC670010

    ''' <summary>CFD version, PSE and the editors of the company, series and certificate that the save commits.</summary>
    Friend WithEvents cboCFDVersion As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboPSECFDI As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ucRFC As New BillerField
    Friend WithEvents ucPrefix As New BillerField
    Friend WithEvents ucCurrentFolio As New BillerField
    Friend WithEvents ucPrefixPayment As New BillerField
    Friend WithEvents ucCurrentFolioPayment As New BillerField
    Friend WithEvents ucNoCertificado As New BillerField
    Friend WithEvents ucCertificado As New BillerField

    ''' <summary>An editor of the company, series and certificate, bound by the names of their fields.</summary>
    Friend Class BillerField
        Inherits DevExpress.XtraEditors.TextEdit
        Public Property RFC As String
        Public Property Prefix As String
        Public Property CurrentFolio As Integer
        Public Property NoCertificado As String
    End Class

    ''' <summary>The toolbar's save button (btnSave) beside the close button, which closes the screen (_Save).</summary>
    Private Sub AddSaveButton(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        btnSave = New DevExpress.XtraBars.BarEditItem With {.Caption = "Grabar", .Name = "btnSave"}
        BarManager1.Items.Add(btnSave)
        Bar2.AddItem(btnSave)
        AddHandler btnSave.ItemClick, AddressOf btnSave_ItemClick
        AddHandler ButtonCerrar.ItemClick, AddressOf _Save
    End Sub

    ''' <summary>
    ''' The editors that the load fills and the save reads, on a page of their own; the company, series and certificate
    ''' editors carry the bindings that the save commits.
    ''' </summary>
    Private Sub PlaceEditors(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim Page As New DevExpress.XtraTab.XtraTabPage With {.Text = "Facturación electrónica"}
        Dim Editors As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .AutoScroll = True}
        Page.Controls.Add(Editors)
        XtraTabControl1.TabPages.Add(Page)
        chkUsoCFDI.Properties.Caption = "Uso CFDI" : chkUsoConcepto.Properties.Caption = "Uso concepto" : chkImportarPrefacturas.Properties.Caption = "Importar prefacturas"
        For Each Editor In {New With {.Caption = "Versión CFD", .Control = CType(cboCFDVersion, Control)}, New With {.Caption = "Proceso de importación de prefacturas", .Control = CType(cboImportProcessPrefacturas, Control)},
                            New With {.Caption = "PSE CFDI", .Control = CType(cboPSECFDI, Control)}, New With {.Caption = "", .Control = CType(chkUsoCFDI, Control)},
                            New With {.Caption = "", .Control = CType(chkUsoConcepto, Control)}, New With {.Caption = "", .Control = CType(chkImportarPrefacturas, Control)}}
            If Editor.Caption <> "" Then Editors.Controls.Add(New Label With {.Text = Editor.Caption, .AutoSize = True})
            Editor.Control.Width = 300
            Editors.Controls.Add(Editor.Control)
        Next
        For Each Binding In {New With {.Editor = ucRFC, .Source = CObj(New CLS_EnterprisesInfo), .Field = "RFC"}, New With {.Editor = ucPrefix, .Source = CObj(New CLS_ItemInfo), .Field = "Prefix"},
                             New With {.Editor = ucCurrentFolio, .Source = CObj(New CLS_ItemInfo), .Field = "CurrentFolio"}, New With {.Editor = ucPrefixPayment, .Source = CObj(New CLS_ItemInfo), .Field = "Prefix"},
                             New With {.Editor = ucCurrentFolioPayment, .Source = CObj(New CLS_ItemInfo), .Field = "CurrentFolio"}, New With {.Editor = ucNoCertificado, .Source = CObj(New CLS_CertificateInfo), .Field = "NoCertificado"},
                             New With {.Editor = ucCertificado, .Source = CObj(New CLS_CertificateInfo), .Field = "RFC"}, New With {.Editor = ucNoCertificado, .Source = CObj(New CLS_ItemInfo), .Field = "CurrentFolio"}}
            Binding.Editor.Visible = False
            If Binding.Editor.Parent Is Nothing Then Editors.Controls.Add(Binding.Editor)
            Binding.Editor.DataBindings.Add(Binding.Field, Binding.Source, Binding.Field)
        Next
    End Sub

    ''' <summary>The PSE editor starts from the saved PSE (the load stops at its first binding before it sets it).</summary>
    Private Sub StartPSE(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim Saved As CLS_GeneralConfigInfo = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
        If Saved IsNot Nothing Then cboPSECFDI.EditValue = Saved.PSECFDI.ToString()
    End Sub

    ''' <summary>
    ''' That first binding, to a setting the configuration doesn't hold, hands the PSE editor the whole configuration when
    ''' its page shows; the editor keeps showing the configuration's PSE.
    ''' </summary>
    Private Sub KeepPSE(ByVal sender As Object, ByVal e As EventArgs) Handles cboPSECFDI.EditValueChanged
        Dim Configuration As CLS_GeneralConfigInfo = TryCast(cboPSECFDI.EditValue, CLS_GeneralConfigInfo)
        If Configuration IsNot Nothing Then cboPSECFDI.EditValue = Configuration.PSECFDI.ToString()
    End Sub

    ''' <summary>The window's title.</summary>
    Private Function NameWindows() As String
        Return My.Resources.EasyInvoicingCaption
    End Function

End Class

''' <summary>Values the screens share.</summary>
Friend Module GlobalFunctions

    ''' <summary>The assembly that the interface books are registered under.</summary>
    Friend Function GetBookContext() As String
        Return My.Resources.FEC_BOOK_STRUCTURE
    End Function

End Module
