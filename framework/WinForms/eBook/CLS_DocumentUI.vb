Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace LORVAVEX.MINETRA.WinForms.eBook

    ''' <summary>
    ''' The header fields of a book document on screen: one editor a header field, bound to the
    ''' document's header row, found again by the field's name.
    ''' </summary>
    Public Class CLS_DocumentUI

        ''' <summary>The columns every book table has, which no template shows.</summary>
        Public Shared ReadOnly FixedFields As String() = {"NUM_DOC", "NUM_REN", "CVE_BLOQ", "FHA_ALTA", "USUARIO", "ULTIMOUSR"}

        Private ReadOnly m_Controls As New Dictionary(Of String, Control)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' Builds into Container the editors of the header fields of the template (those not hidden,
        ''' in their tab order, under their descriptions), or of every column of the header table
        ''' but the fixed ones when the template has no header fields.
        ''' </summary>
        Public Sub New(ByVal Header As DataTable, ByVal Container As Control, Optional ByVal TemplateFields As IEnumerable(Of CLS_Template_Fields) = Nothing)
            Dim Fields = If(TemplateFields, Enumerable.Empty(Of CLS_Template_Fields)()).Where(Function(f) f.SectionType = "E"c AndAlso Header.Columns.Contains(f.FieldName)).ToList()
            If Fields.Count = 0 Then
                Fields = Header.Columns.Cast(Of DataColumn)().Where(Function(c) Not FixedFields.Contains(c.ColumnName, StringComparer.OrdinalIgnoreCase)).Select(Function(c) New CLS_Template_Fields With {.FieldName = c.ColumnName, .Description = c.Caption}).ToList()
            End If
            For Each Field In Fields.Where(Function(f) Not f.Hide).OrderBy(Function(f) f.TabIndex)
                Dim Column As DataColumn = Header.Columns(Field.FieldName)
                Dim Editor As Control = CreateField(Header, Column, If(String.IsNullOrEmpty(Field.Description), Column.ColumnName, Field.Description), Field.Read_Only)
                Editor.Name = Column.ColumnName
                m_Controls(Column.ColumnName) = Editor
                Container.Controls.Add(Editor)
            Next
        End Sub

        ''' <summary>The control of the header field FieldName, or Nothing when the screen shows no such field.</summary>
        Public Function GetHeaderControl(ByVal FieldName As String) As Control
            Dim Field As Control = Nothing
            m_Controls.TryGetValue(FieldName, Field)
            Return Field
        End Function

        Private Shared Function CreateField(ByVal Header As DataTable, ByVal Column As DataColumn, ByVal Caption As String, ByVal [ReadOnly] As Boolean) As Control
            Select Case Type.GetTypeCode(Column.DataType)
                Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                    Dim Numero As New CTRL_NUMERO()
                    Numero.lblField.Text = Caption
                    Numero.txtField.DataBindings.Add("EditValue", Header, Column.ColumnName, True, DataSourceUpdateMode.OnPropertyChanged)
                    Numero.txtField.Properties.ReadOnly = [ReadOnly]
                    Return Numero
                Case TypeCode.Boolean
                    Dim Check As New DevExpress.XtraEditors.CheckEdit() With {.Text = Caption, .Width = 304}
                    Check.Properties.ReadOnly = [ReadOnly]
                    Check.DataBindings.Add("EditValue", Header, Column.ColumnName, True, DataSourceUpdateMode.OnPropertyChanged)
                    Return Check
            End Select
            Dim Panel As New DevExpress.XtraEditors.XtraUserControl() With {.Size = New Size(310, 24)}
            Panel.Controls.Add(New DevExpress.XtraEditors.LabelControl() With {.Text = Caption, .Location = New Point(0, 4), .AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None, .Size = New Size(150, 16)})
            Dim Editor As DevExpress.XtraEditors.BaseEdit
            If Column.DataType Is GetType(Date) Then Editor = New DevExpress.XtraEditors.DateEdit() Else Editor = New DevExpress.XtraEditors.TextEdit()
            Editor.Location = New Point(154, 0)
            Editor.Size = New Size(150, 20)
            Editor.Properties.ReadOnly = [ReadOnly]
            Editor.DataBindings.Add("EditValue", Header, Column.ColumnName, True, DataSourceUpdateMode.OnPropertyChanged)
            Panel.Controls.Add(Editor)
            Return Panel
        End Function

    End Class

End Namespace
