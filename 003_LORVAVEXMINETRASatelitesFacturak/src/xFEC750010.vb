' Shows the XML text held in a CLS_ComprobanteInfo inside an embedded browser and lets the user
' export that text to a chosen file. On load, the text is parsed and saved to a randomly named
' file in a Temp folder, and the browser navigates to that file. ViewXML repeats the parse, save
' and navigate steps for any other string, and FormClosed deletes the file named in mTempFile.
' Export reads from mComprobanteInfo, not from the browser or the temp file.
Imports DevExpress.XtraBars
Imports System.IO
Imports System.Xml
Imports System.Text

Public Class xFEC750010
    Public Sub New(ComprobanteInfo As CLS_ComprobanteInfo)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.mComprobanteInfo = ComprobanteInfo

    End Sub

	Private Sub xFEC750010_Load(ByVal a As Object, ByVal b As EventArgs) Handles MyBase.Load
		Try
			MOD_General.gSystemConfig.ModuleName = "eFacturas"
			MOD_General.gSystemConfig.ApplicationDirectory = String.Format("{0}", Application.StartupPath)
			' Built from the current directory rather than the startup path, and ends with a
			' separator.
			MOD_General.gSystemConfig.TempDirectory = Path.Combine(Environment.CurrentDirectory, "Temp") & Path.DirectorySeparatorChar

			Me.mXmlDocument = New XmlDocument
			' Any text whose first non-blank characters are not "<?" gets a UTF-8 declaration written back into
			' mComprobanteInfo, so the export below also writes the declared text.
			If Not Me.mComprobanteInfo.CFDXML.TrimStart().StartsWith("<?") Then
				Me.mComprobanteInfo.CFDXML = "<?xml version=""1.0"" encoding=""utf-8""?>" + Me.mComprobanteInfo.CFDXML
			End If
			' A malformed document throws here; the Catch shows the message and the browser never
			' navigates.
			Me.mXmlDocument.LoadXml(Me.mComprobanteInfo.CFDXML.Trim())

			'Obtener directorio temporal
			If Not System.IO.Directory.Exists(MOD_General.gSystemConfig.TempDirectory) Then System.IO.Directory.CreateDirectory(MOD_General.gSystemConfig.TempDirectory)

			'Generar nombre temporal
			Me.mTempFile = Path.GetRandomFileName()
			' GetRandomFileName gives a random name with a random extension, not ".xml".
			Me.mTempFile = Path.Combine(MOD_General.gSystemConfig.TempDirectory, Me.mTempFile)

			'Guardar XML en disco
			Me.mXmlDocument.Save(Me.mTempFile)

			'Desplegar XML
			Me.WebBrowser1.Navigate(Me.mTempFile)

		Catch ex As Exception
			MessageBox.Show(ex.Message())
		End Try
	End Sub

	Private Sub xFEC750010_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
		Try
			' Any deletion error is swallowed so the form still closes.
			If Not String.IsNullOrEmpty(Me.mTempFile) Then File.Delete(Me.mTempFile)
		Catch
		End Try
	End Sub


	Public Sub ViewXML(ByVal xmlString As String)
		Try
			' Creates the designer controls when they do not exist yet.
			If Me.WebBrowser1 Is Nothing Then InitializeComponent()
			Me.mXmlDocument = New XmlDocument
			Me.mXmlDocument.LoadXml(xmlString.Trim())

			'Generar nombre temporal
			Me.mTempFile = Path.GetRandomFileName()
			' Uses TempDirectory as last set in gSystemConfig; unlike Load, this method does not
			' create the directory.
			Me.mTempFile = Path.Combine(MOD_General.gSystemConfig.TempDirectory, Me.mTempFile)

			'Guardar XML en disco
			Me.mXmlDocument.Save(Me.mTempFile)

			'Desplegar XML
			Me.WebBrowser1.Navigate(Me.mTempFile)

		Catch ex As Exception
			MessageBox.Show(ex.Message())
		End Try
	End Sub

    Private Sub bbtnExportarXML_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbtnExportarXML.ItemClick
        Try
            Dim sfd As New SaveFileDialog
            With sfd
                .AddExtension = True
                .DefaultExt = ".xml"
                .Filter = "Archivo XML (*.xml)|*.xml"
                .Title = "Exportar XML"
                If .ShowDialog() = DialogResult.OK Then
                    Me.mXmlDocument = New XmlDocument
                    ' This parse acts as a check: malformed text throws before anything is
                    ' written.
                    Me.mXmlDocument.LoadXml(Me.mComprobanteInfo.CFDXML.Trim())
                    ' Writes the trimmed stored text as UTF-8 bytes, not a reserialised form of
                    ' mXmlDocument.
                    Call PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(.FileName(), (New System.Text.UTF8Encoding).GetBytes(Me.mComprobanteInfo.CFDXML.Trim()))

                    MessageBox.Show("Archivo exportado satisfactoriamente", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message()))
        End Try
    End Sub

    ''' <summary>
    ''' Parses the text and writes it back out with Formatting.None, so no indentation is added.
    ''' </summary>
    Private Function Beautify(ByVal str As String) As String
        Dim str_xml As New XmlDocument
        str_xml.LoadXml(str)

        Dim sb As New StringBuilder
        Dim writer As New StringWriter(sb)
        Dim xwriter As XmlTextWriter = Nothing
        Try
            xwriter = New XmlTextWriter(writer)
            xwriter.Formatting = Xml.Formatting.None
            str_xml.WriteTo(xwriter)
        Finally
            If xwriter Is Nothing = False Then
                ' Closing the XmlTextWriter also closes the StringWriter, but sb stays readable
                ' afterwards.
                xwriter.Close()
            End If
        End Try
        Return sb.ToString()
    End Function

#Region " Variables "
    ''' <summary>
    ''' Supplies the XML text read by Load and by the export handler.
    ''' </summary>
    Dim mComprobanteInfo As CLS_ComprobanteInfo
    Dim mTempFile As String
    Dim mXmlDocument As XmlDocument
#End Region

End Class
