Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace LORVAVEX.MINETRA.WinForms.Chk_Net.Controls

    ''' <summary>
    ''' The serial key of a satellite, checked with the licence server: the key is valid only when the server
    ''' registers it for the project and program. ProductUrl is where the key is had.
    ''' </summary>
    Public Class ValidateSatelliteSerialKeyXtraUserControl
        Inherits DevExpress.XtraEditors.XtraUserControl

        ''' <summary>
        ''' Lets the user type a satellite serial key and check it with the licence service through
        ''' CLS_LicenseServiceProxy. ValidateSerialKey runs from the Validar button or from a
        ''' hosting form. It first clears IsValid, then asks whether the service is active, then
        ''' registers the key for CONFIG.ProjectCode and ProgramCode. IsValid keeps that outcome
        ''' until the next check or until SerialKey is assigned. The link label opens ProductUrl
        ''' through the shell.
        ''' </summary>
        Private ReadOnly SerialKeyTextEdit As New DevExpress.XtraEditors.TextEdit With {.Location = New Point(0, 4), .Width = 200}
        Private WithEvents ValidateSimpleButton As New DevExpress.XtraEditors.SimpleButton With {.Location = New Point(206, 2), .Width = 90, .Text = "Validar"}
        Private WithEvents ProductLinkLabel As New LinkLabel With {.Location = New Point(0, 30), .AutoSize = True, .Text = "Obtener número de serie"}
        Private ReadOnly StatusLabel As New DevExpress.XtraEditors.LabelControl With {.Location = New Point(160, 32)}

        Public Sub New()
            Size = New Size(301, 55)
            Controls.AddRange({SerialKeyTextEdit, ValidateSimpleButton, ProductLinkLabel, StatusLabel})
        End Sub

        Public Property IsValid As Boolean
        Public Property LicenseServiceProxy As CLS_LicenseServiceProxy
        Public Property ProductUrl As String = String.Empty
        Public Property ProgramCode As String = String.Empty
        Public Property ExpirationDate As Date

        Public Property SerialKey As String
            Get
                ' The value read is trimmed, so a key typed with surrounding spaces is sent
                ' without them.
                Return SerialKeyTextEdit.Text.Trim()
            End Get
            Set(ByVal value As String)
                SerialKeyTextEdit.Text = value
                ' Assigning a key discards any earlier result, so a host must call
                ' ValidateSerialKey again before relying on IsValid.
                IsValid = False
            End Set
        End Property

        ''' <summary>Asks the licence server to register the key for the project and program.</summary>
        Public Sub ValidateSerialKey()
            IsValid = False
            ' The proxy is created on first use when the host supplied none. A host can therefore
            ' pass in one shared proxy instead.
            If LicenseServiceProxy Is Nothing Then LicenseServiceProxy = New CLS_LicenseServiceProxy()
            ' AndAlso means an empty key never contacts the service. An empty key or an inactive
            ' service leaves IsValid False, and the label then reports the key as invalid.
            If SerialKey.Length > 0 AndAlso LicenseServiceProxy.LicenseServiceActive() Then
                IsValid = LicenseServiceProxy.RegisterSatelliteSerialKey(PROCNASA.CONFIG.ProjectCode, ProgramCode, SerialKey)
            End If
            StatusLabel.Text = If(IsValid, "Número de serie válido.", "Número de serie no válido.")
        End Sub

        Private Sub ValidateSimpleButton_Click(sender As Object, e As EventArgs) Handles ValidateSimpleButton.Click
            ValidateSerialKey()
        End Sub

        Private Sub ProductLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ProductLinkLabel.LinkClicked
            ' An empty ProductUrl does nothing. Otherwise Process.Start hands the text to the
            ' shell to open.
            If Not String.IsNullOrEmpty(ProductUrl) Then Process.Start(ProductUrl)
        End Sub

    End Class

End Namespace
