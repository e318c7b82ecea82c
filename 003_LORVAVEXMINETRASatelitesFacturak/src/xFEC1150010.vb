' Lets the user view and change five on/off validation rules kept in an XML file named by
' ConfigFileName in the current directory. On load, LoadValidationRules reads the file into a
' ValidationRules object held in _validations, and FillControls copies its flags into the check
' boxes. Clicking the generate button runs ReadControls to copy the check states back, then
' SaveValidationRules writes the object and the form closes. Each step rewraps its errors with a
' resource message, and the event handlers show them in a message box.
Imports System.IO
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports CFDLib.Transform

Public Class xFEC1150010
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Each flag switches one rule on; all are False unless loaded from the config file.
    ''' </summary>
    Public Class ValidationRules
        Public Property UseRulePdfNH As Boolean
        Public Property UseRuleClaveT As Boolean
        Public Property UseRuleMetodo As Boolean
        Public Property UseRuleTipoC As Boolean
        Public Property UseRulePago As Boolean
    End Class

    ' Declaración de constantes.
    Public Const ConfigFileName As String = "ValidacionesInternas"
    Public Const ConfigRulesName As String = "ValConfig"

    ' Declaración de variables.
    Private _validations As ValidationRules

    Private Sub OnLoad_handler(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Name
            ' Must run before FillControls, which reads _validations; if loading fails, the check
            ' boxes keep their designer states.
            _validations = LoadValidationRules()
            FillControls()
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.DefaultErrorMessage, ex.Message), My.Resources.DefaultMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub On_B_Genera_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _B_Genera.ItemClick
        ' bEnableEvents blocks re-entry while saving; Finally restores it even on failure, and on
        ' error Close is skipped so the user can retry.
        If bEnableEvents Then
            bEnableEvents = False
            Try
                ' Must come before the save so the file receives the current check states rather
                ' than the loaded ones.
                ReadControls()
                SaveValidationRules(_validations)
                MessageBox.Show(My.Resources.SaveAllMsg, My.Resources.DefaultMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Close()
            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.DefaultErrorMessage, ex.Message), My.Resources.DefaultMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the text box from legend descriptions each time the pointer enters the PDF check
    ''' box, clearing it first so text does not accumulate.
    ''' </summary>
    Private Sub _CE_Hover(ByVal sender As Object, ByVal e As System.EventArgs) Handles _CE_PdfNH.MouseEnter
        _M_Cadena.Text = String.Empty
        _M_Cadena.Text &= eLeyendaDesc.ClaveT
        _M_Cadena.Text &= eLeyendaDesc.TipoC
        _M_Cadena.Text &= eLeyendaDesc.Metodo
        _M_Cadena.Text &= eLeyendaDesc.TipoC
        _M_Cadena.Text &= eLeyendaDesc.Notice
    End Sub

    Public Sub FillControls()
        Try
            _CE_PdfNH.Checked = _validations.UseRulePdfNH
            _CE_ClaveT.Checked = _validations.UseRuleClaveT
            _CE_Metodo.Checked = _validations.UseRuleMetodo
            _CE_TipoC.Checked = _validations.UseRuleTipoC
            _CE_Pago.Checked = _validations.UseRulePago
        Catch ex As Exception
            Throw New Exception(String.Format(My.Resources.ReadValidationException, ex.Message))
        End Try
    End Sub

    Public Sub ReadControls()
        Try
            _validations.UseRulePdfNH = _CE_PdfNH.Checked
            _validations.UseRuleClaveT = _CE_ClaveT.Checked
            _validations.UseRuleMetodo = _CE_Metodo.Checked
            _validations.UseRuleTipoC = _CE_TipoC.Checked
            _validations.UseRulePago = _CE_Pago.Checked
        Catch ex As Exception
            Throw New Exception(String.Format(My.Resources.ReadValidationException, ex.Message))
        End Try
    End Sub

    Public Shared Function LoadValidationRules() As ValidationRules
        Try
            Dim validation_obj As New ValidationRules

            ' With no file, the all-False defaults are returned and nothing is created; only
            ' SaveValidationRules writes the file.
            If File.Exists(Path.Combine(Environment.CurrentDirectory, String.Format("{0}.xml", ConfigFileName))) Then
                Dim _validations As Object
                Dim Config As New CLS_EntityObject.EntityXml(ConfigFileName, Nothing, ConfigFileName, ConfigRulesName)
                ' Config.Load takes its target as Object, so the instance passes through an Object
                ' variable and is cast back afterwards.
                _validations = validation_obj
                Config.Load(_validations)
                validation_obj = CType(_validations, ValidationRules)
            End If

            Return validation_obj
        Catch ex As Exception
            ' Any read or cast failure is rewrapped with the read message resource for the calling
            ' handler to show.
            Throw New Exception(String.Format(My.Resources.ReadValidationException, ex.Message))
        End Try
    End Function

    Public Shared Sub SaveValidationRules(validations As ValidationRules)
        Try
            ' Built with the same arguments as in LoadValidationRules, so both use the same file
            ' and section names.
            Dim Config As New CLS_EntityObject.EntityXml(ConfigFileName, Nothing, ConfigFileName, ConfigRulesName)
            Config.Save(validations)
        Catch ex As Exception
            Throw New Exception(String.Format(My.Resources.SaveValidationException, ex.Message))
        End Try
    End Sub

End Class
