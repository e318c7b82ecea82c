Namespace LORVAVEX.MINETRA.WinForms.eBook

    ''' <summary>
    ''' The header fields of a book document on screen: one editor a header column, bound to the
    ''' document's header row, found again by the column's name.
    ''' </summary>
    Public Class CLS_DocumentUI

        Private ReadOnly m_Controls As New Dictionary(Of String, Control)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Builds the editors of the header table's columns into Container.</summary>
        Public Sub New(ByVal Header As DataTable, ByVal Container As Control)
            For Each Column As DataColumn In Header.Columns
                Dim Field As Control = CreateField(Header, Column)
                Field.Name = Column.ColumnName
                m_Controls(Column.ColumnName) = Field
                Container.Controls.Add(Field)
            Next
        End Sub

        ''' <summary>The control of the header field FieldName, or Nothing when the header has no such field.</summary>
        Public Function GetHeaderControl(ByVal FieldName As String) As Control
            Dim Field As Control = Nothing
            m_Controls.TryGetValue(FieldName, Field)
            Return Field
        End Function

        Private Shared Function CreateField(ByVal Header As DataTable, ByVal Column As DataColumn) As Control
            Dim Caption As String = If(String.IsNullOrEmpty(Column.Caption), Column.ColumnName, Column.Caption)
            Select Case Type.GetTypeCode(Column.DataType)
                Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                    Dim Numero As New CTRL_NUMERO()
                    Numero.lblField.Text = Caption
                    Numero.txtField.DataBindings.Add("EditValue", Header, Column.ColumnName, True)
                    Numero.txtField.Properties.ReadOnly = Column.ReadOnly OrElse Column.AutoIncrement
                    Return Numero
                Case TypeCode.Boolean
                    Dim Check As New DevExpress.XtraEditors.CheckEdit() With {.Text = Caption, .Width = 304}
                    Check.DataBindings.Add("EditValue", Header, Column.ColumnName, True)
                    Return Check
            End Select
            Dim Panel As New DevExpress.XtraEditors.XtraUserControl() With {.Size = New Size(310, 24)}
            Panel.Controls.Add(New DevExpress.XtraEditors.LabelControl() With {.Text = Caption, .Location = New Point(0, 4), .AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None, .Size = New Size(150, 16)})
            Dim Editor As DevExpress.XtraEditors.BaseEdit
            If Column.DataType Is GetType(Date) Then Editor = New DevExpress.XtraEditors.DateEdit() Else Editor = New DevExpress.XtraEditors.TextEdit()
            Editor.Location = New Point(154, 0)
            Editor.Size = New Size(150, 20)
            Editor.DataBindings.Add("EditValue", Header, Column.ColumnName, True)
            Panel.Controls.Add(Editor)
            Return Panel
        End Function

    End Class

End Namespace
