Imports System.Text.RegularExpressions
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace LORVAVEX.MINETRA.WinForms.eBook

    ''' <summary>
    ''' The help (lookup list) of a field: shows the rows of a help definition (CLS_TabEstInfo) and
    ''' writes the chosen row's value into the field that asked for it.
    ''' </summary>
    Public Class CLS_PERFORMHELP

        Private ReadOnly m_Field As Object
        Private ReadOnly m_Help As CLS_TabEstInfo
        Private ReadOnly m_Filter As String
        Private ReadOnly m_ValueColumn As Integer

        ''' <param name="Field">The editor that receives the value chosen.</param>
        ''' <param name="Help">The help: its table and its columns.</param>
        ''' <param name="MultiSelect">The screens ask for one row; the help returns one value.</param>
        ''' <param name="Filter">A condition on the help's rows, written as the screens append it ("and …").</param>
        ''' <param name="ValueColumn">The column of the help whose value goes into the field (0 = the first).</param>
        Public Sub New(ByVal Field As Object, ByVal Help As CLS_TabEstInfo, ByVal MultiSelect As Boolean, ByVal Filter As String, ByVal ValueColumn As Integer)
            m_Field = Field
            m_Help = Help
            m_Filter = Regex.Replace(If(Filter, String.Empty), "^\s*and\s+", String.Empty, RegexOptions.IgnoreCase)
            m_ValueColumn = ValueColumn
        End Sub

        ''' <summary>Shows the help; when the user picks a row, its value goes into the field and True is returned.</summary>
        Public Function PerformHelp() As Boolean
            Dim Rows As DataTable = New CLS_HELP().GetHelpTable(m_Help, m_Filter)
            Using Dialog As New DevExpress.XtraEditors.XtraForm() With {.Text = If(String.IsNullOrEmpty(m_Help.Description), "Ayuda", m_Help.Description), .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(520, 360), .MinimizeBox = False}
                Dim Grid As New DevExpress.XtraGrid.GridControl() With {.Dock = DockStyle.Fill}
                Dim View As New DevExpress.XtraGrid.Views.Grid.GridView(Grid)
                View.OptionsBehavior.Editable = False
                Grid.MainView = View
                Dim Buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 32, .FlowDirection = FlowDirection.RightToLeft}
                Dim Cancel As New DevExpress.XtraEditors.SimpleButton() With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}
                Dim Accept As New DevExpress.XtraEditors.SimpleButton() With {.Text = "Aceptar", .DialogResult = DialogResult.OK}
                Buttons.Controls.AddRange(New Control() {Cancel, Accept})
                Dialog.Controls.Add(Grid)
                Dialog.Controls.Add(Buttons)
                Dialog.AcceptButton = Accept
                Dialog.CancelButton = Cancel
                AddHandler View.DoubleClick, Sub() Dialog.DialogResult = DialogResult.OK
                Grid.DataSource = Rows
                If Dialog.ShowDialog() <> DialogResult.OK Then Return False
                Dim Chosen As DataRow = View.GetFocusedDataRow()
                If Chosen Is Nothing OrElse m_ValueColumn >= Rows.Columns.Count Then Return False
                SetFieldValue(Chosen(m_ValueColumn))
                Return True
            End Using
        End Function

        Private Sub SetFieldValue(ByVal Value As Object)
            If TypeOf m_Field Is DevExpress.XtraEditors.BaseEdit Then
                DirectCast(m_Field, DevExpress.XtraEditors.BaseEdit).EditValue = Value
            ElseIf TypeOf m_Field Is Control Then
                DirectCast(m_Field, Control).Text = Convert.ToString(Value)
            End If
        End Sub

    End Class

End Namespace
