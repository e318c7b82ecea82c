Partial Public Class xFEC670010

    ''' <summary>CFD version, PSE and the editors of the company, series and certificate that the save commits.</summary>
    Friend WithEvents cboCFDVersion As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboPSECFDI As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ucRFC As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents ucPrefix As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents ucCurrentFolio As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents ucPrefixPayment As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents ucCurrentFolioPayment As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents ucNoCertificado As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents ucCertificado As New DevExpress.XtraEditors.TextEdit

    ''' <summary>The toolbar's save button (btnSave) beside the close button, which closes the screen (_Save).</summary>
    Private Sub AddSaveButton(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        btnSave = New DevExpress.XtraBars.BarEditItem With {.Caption = "Grabar", .Name = "btnSave"}
        BarManager1.Items.Add(btnSave)
        Bar2.AddItem(btnSave)
        AddHandler btnSave.ItemClick, AddressOf btnSave_ItemClick
        AddHandler ButtonCerrar.ItemClick, AddressOf _Save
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
