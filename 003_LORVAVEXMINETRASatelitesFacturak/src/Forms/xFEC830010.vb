' Lets the user pick a cancellation reason and, for key "01", enter the replacing invoice's folio,
' then hands both back to the caller through the MotivoCancelacion and UUID properties. Load
' creates the reason catalogue object, and TextEdit1's click opens a lookup over that catalogue
' that stores the chosen key in TextEdit2.Tag. Save runs ValidarDatos against that Tag and the
' folio text, then sets DialogResult to OK. Every handler shares the bEnableEvents flag, clearing
' it while it runs and restoring it in Finally, so nested events exit at once.
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraBars
Imports System.Text.RegularExpressions
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.PROCNASA
Imports DevExpress.XtraEditors

Namespace Forms
Public Class xFEC830010

#Region "Constructor"
    Sub New()
        'This call is required by the Windows Form Designer
        InitializeComponent()
    End Sub
#End Region

#Region "Variables"
    ''' <summary>
    ''' Created in Load, so the lookup in TextEdit1_Click only works once the form has loaded.
    ''' </summary>
    Private oCLS_CFDIMotivoCancelacionBAL As CLS_CFDIMotivoCancelacionBAL
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' Read in Load, so it must be set before the form is shown; when True, the reason is fixed to
    ''' key "01".
    ''' </summary>
    Public Property OnlyBySustitution As Boolean = False
    ''' <summary>
    ''' Set only when Save passes validation, to the key held in TextEdit2.Tag.
    ''' </summary>
    Public Property MotivoCancelacion As String
    Public Property UUID As String
#End Region

#Region "Funciones Friend"
    ''' <summary>
    ''' Either returns True or throws; it never returns False, so the message reaches the user
    ''' through the Catch in SaveButton_ItemClick.
    ''' </summary>
    Private Function ValidarDatos() As Boolean
        Try
            ' An empty Tag means no reason has been chosen yet, for example Save pressed before
            ' any lookup.
            If String.IsNullOrEmpty(TextEdit2.Tag?.ToString) Then
                Throw New Exception("Inconsistencia: El Motivo de Cancelación No tiene Definido el Campo Obligado")
            End If

            ' Only key "01" needs the replacing invoice's folio. Every other key passes without
            ' looking at the folio text.
            If Not TextEdit2.Tag.ToString.Equals("01") Then
                Return True
            Else
                If String.IsNullOrEmpty(TextEdit2.Text.Trim) Then
                    Throw New Exception("Datos Incompletos: Se debe escribir el Folio Fiscal del Sustituto")
                ElseIf Not Regex.IsMatch(TextEdit2.Text.Trim, "^[0-9A-Fa-f]{8}-([0-9A-Fa-f]{4}-){3}[0-9A-Fa-f]{12}$") Then
                    Throw New Exception("Tipo de Caracteres Incorrectos: Teclee Solo Numeros y Letras de la A-F")
                Else
                    Return True
                End If
            End If

        Catch ex As Exception
            ' Only the message is kept, so the caller sees the original text under a new
            ' exception.
            Throw New Exception($"{ex.Message}")
        End Try
    End Function
#End Region

#Region "Events Handlers"
    Private Sub eFEC830010_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not bEnableEvents Then
            Exit Sub
        End If

        Try
            ' Cleared so that events raised while loading, such as from NewButton_ItemClick, are
            ' ignored.
            bEnableEvents = False

            Cursor = Cursors.WaitCursor

            FormNameBarStaticItem.Caption = Me.Name
            SetProgramMessage(eStandarMensajes.MSG_ESPERE_CONSULTA)

            oCLS_CFDIMotivoCancelacionBAL = New CLS_CFDIMotivoCancelacionBAL()
            If OnlyBySustitution Then
                NewButton_ItemClick()
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar la forma: {0}", ex.Message), eWinFormsStandarMessages.eCaptionException, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Presets the screen for substitution: key "01" and a folio that must be filled in.
    ''' </summary>
    Private Sub NewButton_ItemClick()

        TextEdit1.Text = "01"
        ' Tag "01" makes the folio mandatory. The reason editor is locked so the caller's choice
        ' cannot be changed.
        TextEdit2.Tag = "01"
        TextEdit1.Enabled = False

        TextEdit2.Enabled = True
        ' A red caption marks the folio as required; TextEdit1_Click turns it black for other
        ' keys.
        LayoutControlItem4.AppearanceItemCaption.ForeColor = Color.Red

    End Sub
    Private Sub SaveButton_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CMDSustitucion.ItemClick
        If Not bEnableEvents Then
            Exit Sub
        End If

        Try
            bEnableEvents = False

            Cursor = Cursors.WaitCursor
            SetProgramMessage(eStandarMensajes.MSG_ESPERE_GRABAR)

            If ValidarDatos() Then
                ' The folio is returned only for key "01". For other keys UUID is Nothing.
                UUID = CStr(IIf(TextEdit2.Tag = "01", TextEdit2.Text.Trim, Nothing))
                MotivoCancelacion = CStr(TextEdit2.Tag)
                ' Setting DialogResult closes a modally shown form; the caller should read UUID
                ' and MotivoCancelacion only after OK.
                DialogResult = System.Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al grabar: {0}", ex.Message),
                eWinFormsStandarMessages.eCaptionException, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub TextEdit1_Click(sender As Object, e As EventArgs) Handles TextEdit1.Click
        If bEnableEvents Then
            Try
                bEnableEvents = False
                Cursor = Cursors.WaitCursor

                Dim dt As DataTable = oCLS_CFDIMotivoCancelacionBAL.GetSimpleHelpTable
                ' A missing or empty catalogue, or a cancelled lookup that gives Nothing, leaves
                ' the current choice untouched.
                If dt IsNot Nothing Then
                    If dt.Rows.Count > 0 Then
                        Dim drv As DataRow = Funciones.ayudaF4x_(dt, String.Empty, "Cancelación", "Clave", "Clave", "Descripcion", "Motivo", String.Empty, String.Empty, String.Empty, String.Empty)
                        If drv IsNot Nothing Then
                            ' Shows the description while the key goes to TextEdit2.Tag, which
                            ' ValidarDatos and Save read.
                            TextEdit1.Text = drv.Item("Descripcion").ToString

                            TextEdit2.Tag = drv.Item("Clave").ToString
                            ' The folio editor is enabled only for key "01".
                            TextEdit2.Enabled = drv.Item("Clave").ToString.Equals("01")

                            If TextEdit2.Enabled Then
                                LayoutControlItem4.AppearanceItemCaption.ForeColor = Color.Red
                            Else
                                LayoutControlItem4.AppearanceItemCaption.ForeColor = Color.Black
                                ' Clears a folio typed for an earlier "01" choice.
                                TextEdit2.Text = String.Empty
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error en la ayuda: {0}", ex.Message), eWinFormsStandarMessages.eCaptionException, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub
#End Region
End Class
End Namespace
