Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Controls

Namespace LORVAVEX.MINETRA.WinForms.Chk_Net.Forms

    ''' <summary>
    ''' Registration of a satellite's serial key: the instructions, the key checked with the licence server, and
    ''' Aceptar once it is valid. LimitarDemo leaves no way on without a valid key.
    ''' </summary>
    Public Class xCNC250010
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>
        ''' Dialog around ValidateSatelliteSerialKeyXtraUserControl for registering a satellite key.
        ''' The caller sets the instructions text and LimitarDemo, and may set LicenseServiceProxy,
        ''' which is handed straight to the embedded control. Aceptar checks the key if it has not
        ''' already been found valid. The dialog closes with OK when the key is valid or when
        ''' LimitarDemo is False; otherwise it shows a message and stays open. SerialKey reads the
        ''' typed key back after the dialog closes.
        ''' </summary>
        Public ReadOnly InstructionsLabelControl As New DevExpress.XtraEditors.LabelControl With {.Location = New Point(12, 12), .Size = New Size(300, 40)}
        ''' <summary>
        ''' This field is public so a caller can reach the control's ProductUrl and ProgramCode,
        ''' which this form does not pass through.
        ''' </summary>
        Public ReadOnly ValidateSatelliteSerialKeyXtraUserControl1 As New ValidateSatelliteSerialKeyXtraUserControl With {.Location = New Point(12, 60)}
        Private WithEvents AcceptSimpleButton As New DevExpress.XtraEditors.SimpleButton With {.Location = New Point(156, 124), .Text = "Aceptar"}
        Private ReadOnly CancelSimpleButton As New DevExpress.XtraEditors.SimpleButton With {.Location = New Point(237, 124), .Text = "Cancelar", .DialogResult = DialogResult.Cancel}

        Public Sub New()
            ClientSize = New Size(326, 160)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            CancelButton = CancelSimpleButton
            Controls.AddRange({InstructionsLabelControl, ValidateSatelliteSerialKeyXtraUserControl1, AcceptSimpleButton, CancelSimpleButton})
        End Sub

        Public Property LimitarDemo As Boolean

        ''' <summary>
        ''' The form stores nothing itself. The control keeps the proxy, and it creates one on its
        ''' first check if none was set.
        ''' </summary>
        Public Property LicenseServiceProxy As CLS_LicenseServiceProxy
            Get
                Return ValidateSatelliteSerialKeyXtraUserControl1.LicenseServiceProxy
            End Get
            Set(ByVal value As CLS_LicenseServiceProxy)
                ValidateSatelliteSerialKeyXtraUserControl1.LicenseServiceProxy = value
            End Set
        End Property

        ''' <summary>
        ''' The value is trimmed by the control and may be a key that never passed validation when
        ''' LimitarDemo is False.
        ''' </summary>
        Public ReadOnly Property SerialKey As String
            Get
                Return ValidateSatelliteSerialKeyXtraUserControl1.SerialKey
            End Get
        End Property

        Private Sub AcceptSimpleButton_Click(sender As Object, e As EventArgs) Handles AcceptSimpleButton.Click
            ' Skipping the check when the Validar button already succeeded avoids a second
            ' registration call. When LimitarDemo is False the check still runs and contacts the
            ' service, even though its result does not decide the outcome.
            If Not ValidateSatelliteSerialKeyXtraUserControl1.IsValid Then ValidateSatelliteSerialKeyXtraUserControl1.ValidateSerialKey()
            If ValidateSatelliteSerialKeyXtraUserControl1.IsValid OrElse Not LimitarDemo Then
                DialogResult = DialogResult.OK
            Else
                ' The dialog remains open, so the user can correct the key or press Cancelar.
                MessageBox.Show("El número de serie no es válido.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Sub

    End Class

End Namespace
