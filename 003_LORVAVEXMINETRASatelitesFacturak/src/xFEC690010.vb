' Replaces the "DifCambValor_Tip" header field of a document form with a dropdown of three fixed
' choices, bound to the header table column of the same name. CreateControls builds the dropdown
' after the base controls exist and hides the original text box. The change handler then copies
' the chosen numeric value back into that hidden text box.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Public Class xFEC690010

    ''' <summary>
    ''' Shared by CreateControls and the change handler; while it is Nothing, the handler does
    ''' nothing.
    ''' </summary>
    Private cControl As LORVAVEX.MINETRA.WinForms.eBook.CTRL_NUMERO

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overloads Overrides Sub CreateControls()
        MyBase.CreateControls()
        Try
            cControl = Me.objDocumentUI.GetHeaderControl("DifCambValor_Tip")
            If Not cControl Is Nothing Then
                Dim dtDifCambValor_Tip As New DataTable("DifCambValor_Tip")
                dtDifCambValor_Tip.Columns.Add("Ident", GetType(Integer))
                dtDifCambValor_Tip.Columns.Add("Descripcion", GetType(String))
                Dim nRow As DataRow = dtDifCambValor_Tip.NewRow
                nRow.Item("Ident") = 1
                nRow.Item("Descripcion") = "No Afecta el Ingreso"
                dtDifCambValor_Tip.Rows.Add(nRow)

                nRow = dtDifCambValor_Tip.NewRow
                nRow.Item("Ident") = 2
                nRow.Item("Descripcion") = "Afecta el Ingreso"
                dtDifCambValor_Tip.Rows.Add(nRow)

                nRow = dtDifCambValor_Tip.NewRow
                nRow.Item("Ident") = 3
                nRow.Item("Descripcion") = "Reposición del Inventario"
                dtDifCambValor_Tip.Rows.Add(nRow)

                ' Takes the hidden text box's position and width so the dropdown fills the same
                ' spot.
                Dim luCamb As New LookUpEdit
                luCamb.Location = Me.cControl.txtField.Location
                luCamb.Width = Me.cControl.txtField.Width
                With luCamb
                    ' The bound column stores the Ident value, so choosing "Afecta el Ingreso"
                    ' writes 2.
                    .DataBindings.Add("EditValue", BookDataset.dtEnc, "DifCambValor_Tip")
                    .Properties.NullText = String.Empty
                    .Properties.DisplayMember = "Descripcion"
                    .Properties.ValueMember = "Ident"
                    .Properties.DataSource = dtDifCambValor_Tip
                End With

                AddHandler luCamb.EditValueChanged, AddressOf LookUpEdit_EditValueChanged
                Me.cControl.txtField.Visible = False
                Me.cControl.Controls.Add(luCamb)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LookUpEdit_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        If Not Me.cControl Is Nothing Then
            ' Choosing "Reposición del Inventario" sets the text to "3"; an empty selection gives
            ' an empty string.
            Me.cControl.txtField.Text = Convert.ToString(TryCast(sender, LookUpEdit).EditValue)
        End If

    End Sub
End Class
