Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' The questions of a report (or of a process) before it runs: one field a question, with its
    ''' help list when it has one; the answers come back by the questions' FilterName.
    ''' </summary>
    Public Class xEBR230013

        ''' <summary>
        ''' Holds one editor per question, keyed by the question object itself. Load fills it, and
        ''' GetAnswers and the accept check read it, so before Load runs both see no questions.
        ''' </summary>
        Private ReadOnly m_Editors As New Dictionary(Of CLS_ReportQuestionInfo, DevExpress.XtraEditors.BaseEdit)

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>The questions to ask, in order.</summary>
        Public Property ReportQuestions As List(Of CLS_ReportQuestionInfo)

        ''' <summary>The answers given, by the questions' FilterName.</summary>
        Public Function GetAnswers() As Dictionary(Of String, Object)
            ' Keys ignore case, so asking for "FECHAINI" finds an answer stored as "FechaIni". If
            ' two questions share a FilterName, only one answer is kept.
            Dim Answers As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each Pair In m_Editors
                ' The answer is the editor's EditValue as it stands: a date from a DateEdit, text
                ' from the other editors.
                Answers(Pair.Key.FilterName) = Pair.Value.EditValue
            Next
            Return Answers
        End Function

        Private Sub xEBR230013_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            ' With no questions the panel stays empty and GetAnswers returns an empty dictionary.
            If Me.ReportQuestions Is Nothing Then Return
            For Each Question In Me.ReportQuestions
                ' A required question gets " *" after its prompt. The fixed 170-pixel label width
                ' keeps every editor in the flow panel at the same offset.
                Dim Caption As New DevExpress.XtraEditors.LabelControl() With {.Text = Question.FilterPrompt & If(Question.Obligatorio, " *", String.Empty), .AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None, .Size = New Size(170, 20)}
                Dim Editor As DevExpress.XtraEditors.BaseEdit
                ' FieldType is matched in any case, so "date", "DateTime" or "Fecha" all give a
                ' date editor. Any other type gives a text field, with a help button when HelpId
                ' is above zero.
                Select Case Question.FieldType.ToUpperInvariant()
                    Case "DATE", "DATETIME", "FECHA"
                        Editor = New DevExpress.XtraEditors.DateEdit()
                    Case Else
                        If Question.HelpId > 0 Then
                            Dim WithHelp As New DevExpress.XtraEditors.ButtonEdit()
                            ' The help definition is read once, here in Load, and reused by every
                            ' click of the button.
                            Dim Help As CLS_TabEstInfo = New CLS_HELP().GetHelp(Question.HelpId)
                            ' Each click builds a new CLS_PERFORMHELP over this editor and the
                            ' help read above.
                            AddHandler WithHelp.ButtonClick, Sub() Call New eBook.CLS_PERFORMHELP(WithHelp, Help, False, String.Empty, 0).PerformHelp()
                            Editor = WithHelp
                        Else
                            Editor = New DevExpress.XtraEditors.TextEdit()
                        End If
                End Select
                Editor.Size = New Size(220, 20)
                ' A read-only question still appears in GetAnswers with whatever value its editor
                ' holds.
                Editor.Properties.ReadOnly = Question.SoloLectura
                m_Editors(Question) = Editor
                Me.QuestionsPanel.Controls.Add(Caption)
                Me.QuestionsPanel.Controls.Add(Editor)
                ' The flow break after each editor puts every label–editor pair on its own row.
                Me.QuestionsPanel.SetFlowBreak(Editor, True)
            Next
        End Sub

        ''' <summary>Accepts when every required question has an answer.</summary>
        Private Sub AcceptSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AcceptSimpleButton.Click
            For Each Pair In m_Editors
                ' An answer counts as missing when it is Nothing, DBNull, or text that is empty
                ' after trimming. For example "   " is missing but "0" is not. The check stops at
                ' the first missing answer and focuses its editor.
                If Pair.Key.Obligatorio AndAlso (Pair.Value.EditValue Is Nothing OrElse IsDBNull(Pair.Value.EditValue) OrElse Convert.ToString(Pair.Value.EditValue).Trim() = String.Empty) Then
                    MessageBox.Show(String.Format("Capture {0}.", Pair.Key.FilterPrompt), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Pair.Value.Focus()
                    Return
                End If
            Next
            ' This line is reached only when every required question has an answer.
            Me.DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace
