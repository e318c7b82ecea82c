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
        Private ReadOnly m_Fields As New List(Of CLS_Template_Fields)
        Private ReadOnly m_Header As DataTable

        ''' <summary>The number of the document shown (0: a new one).</summary>
        Public Property DocumentNumber As Integer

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
            m_Header = Header
            m_Fields.AddRange(Fields)
            For Each Field In Fields.Where(Function(f) Not f.Hide).OrderBy(Function(f) f.TabIndex)
                Dim Column As DataColumn = Header.Columns(Field.FieldName)
                Dim Editor As Control = CreateField(Header, Column, If(String.IsNullOrEmpty(Field.Description), Column.ColumnName, Field.Description), Field.Read_Only)
                Editor.Name = Column.ColumnName
                m_Controls(Column.ColumnName) = Editor
                Container.Controls.Add(Editor)
            Next
        End Sub

        ''' <summary>Takes the number of the document in the first row of the header (0 when it has none).</summary>
        Public Sub SetDocumentNumber(ByVal Header As DataTable)
            Dim Number As Object = If(Header.Rows.Count > 0 AndAlso Header.Columns.Contains("NUM_DOC"), Header.Rows(0)("NUM_DOC"), Nothing)
            Me.DocumentNumber = If(Number Is Nothing OrElse IsDBNull(Number), 0, CInt(Number))
        End Sub

        ''' <summary>Gives the empty header fields of a new document the default values of their template fields.</summary>
        Public Sub InitializeEnvironmentVariables()
            Me.DocumentNumber = 0
            If m_Header.Rows.Count = 0 Then Return
            Dim Row As DataRow = m_Header.Rows(0)
            For Each Field In m_Fields.Where(Function(f) Not String.IsNullOrEmpty(f.DefaultValue))
                If IsDBNull(Row(Field.FieldName)) Then Row(Field.FieldName) = Field.DefaultValue
            Next
        End Sub

        ''' <summary>True when every required field of the template has a value; the first one missing gets the focus.</summary>
        Public Function DataIsValid() As Boolean
            If m_Header.Rows.Count = 0 Then Return False
            For Each Field In m_Fields.Where(Function(f) f.isMandatory)
                Dim Value As Object = m_Header.Rows(0)(Field.FieldName)
                If IsDBNull(Value) OrElse Convert.ToString(Value).Trim() = String.Empty Then
                    GetHeaderControl(Field.FieldName)?.Focus()
                    Return False
                End If
            Next
            Return True
        End Function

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
