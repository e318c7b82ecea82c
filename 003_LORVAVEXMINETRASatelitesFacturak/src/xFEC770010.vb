' Shows an invoice's cancellation acknowledgment XML inside the form's browser control, and lets
' the user save the invoice's CFD XML to a file. On load, the acknowledgment text is parsed into
' m_Xml and written to a randomly named file under a Temp folder, and the browser then navigates
' to that file. ViewXML repeats these steps for any XML string it is given. The save button
' reparses m_Xml from the CFD text before writing that text out, and closing the form deletes the
' file named in m_TempFile.
Imports eFacturasCore
Imports System.Xml
Imports System.IO
Imports System.Text
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports CFDLib
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.Satelites.Facturak.Logic

Public Class xFEC770010

    ''' <summary>
    ''' This is the invoice passed to the constructor: its AcuseCancelado text is what gets
    ''' displayed, and its CFDXML text is what gets saved.
    ''' </summary>
    Private m_InvoiceInfo As CLS_ComprobanteInfo
    ''' <summary>
    ''' This is the path of the temp file the browser last navigated to. Each load or ViewXML call
    ''' overwrites it, and the close handler deletes whichever file it names at that time.
    ''' </summary>
    Private m_TempFile As String
    Private m_Xml As XmlDocument

    Public Sub New(ByVal ComprobanteInfo As CLS_ComprobanteInfo)
        MyBase.New()

        InitializeComponent()
        Me.m_InvoiceInfo = ComprobanteInfo
    End Sub

    Private Sub xFEC770010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            gSystemConfig.ModuleName = "Facturas Electrónicas"
            gSystemConfig.ApplicationDirectory = String.Format("{0}", Application.StartupPath)
            ' The Temp folder is built from the current directory rather than the startup path,
            ' and the path ends with a directory separator.
            gSystemConfig.TempDirectory = IO.Path.Combine(Environment.CurrentDirectory, "Temp") & IO.Path.DirectorySeparatorChar

            m_Xml = New XmlDocument()
            ' Invalid or empty XML throws here. The catch then shows the message, and the browser
            ' is not navigated.
            m_Xml.LoadXml(m_InvoiceInfo.AcuseCancelado.Trim())

            If Not Directory.Exists(gSystemConfig.TempDirectory) Then
                Directory.CreateDirectory(gSystemConfig.TempDirectory)
            End If

            ' GetRandomFileName returns a random 8.3-style name with a random extension, so the
            ' file does not end in .xml.
            m_TempFile = Path.GetRandomFileName
            m_TempFile = Path.Combine(gSystemConfig.TempDirectory, m_TempFile)
            m_Xml.Save(m_TempFile)

            wbXml.Navigate(m_TempFile)

        Catch ex As Exception
            MessageBox.Show(ex.Message & String.Empty)
        End Try
    End Sub

    Private Sub xFEC770010_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' A failed delete is ignored so that closing shows no error message.
        Try
            File.Delete(m_TempFile)
        Catch
        End Try
    End Sub

    Public Sub ViewXML(ByVal xmlString As String)
        Try
            CheckingFolder()

            ' This replaces m_Xml, so later reads of it see the given XML instead of the
            ' acknowledgment.
            m_Xml = New XmlDocument()
            m_Xml.LoadXml(xmlString.Trim())

            Me.m_TempFile = Path.GetRandomFileName
            m_TempFile = Path.Combine(gSystemConfig.TempDirectory, m_TempFile)
            m_Xml.Save(m_TempFile)

            wbXml.Navigate(m_TempFile)

        Catch ex As Exception
            MessageBox.Show(ex.Message & String.Empty)
        End Try
    End Sub

    Private Sub SaveXMLButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveXMLButtonItem.ItemClick
        Dim saveFileDialog As SaveFileDialog

        Try
            saveFileDialog = New SaveFileDialog()
            saveFileDialog.AddExtension = True
            saveFileDialog.DefaultExt = "xml"
            saveFileDialog.Filter = "Archivos XML (*.xml)|*.xml"
            saveFileDialog.Title = "Guardar XML de la facturación electrónica"

            If (saveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then

                ' Because the CFD text is parsed first, malformed text throws into the catch
                ' before any file is written.
                m_Xml = New XmlDocument()
                m_Xml.LoadXml(m_InvoiceInfo.CFDXML.Trim())

                ' The trimmed original string is what gets written, encoded as UTF-8, not the
                ' m_Xml document.
                CLS_FileAccess.WriteFile(saveFileDialog.FileName, New UTF8Encoding().GetBytes(m_InvoiceInfo.CFDXML.Trim()))

                MessageBox.Show(LARGE_XML_UNABLE_TO_PRINT, INFORMATION_XML, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            saveFileDialog = Nothing

        Catch ex As Exception
            MessageBox.Show(String.Format(UNABLE_TO_FIND_TEMP_XML, ex.Message))
        End Try
    End Sub

    Private Function FormattingString(ByVal xmlString As String) As String
        Dim xmlDoc As XmlDocument = New XmlDocument()
        xmlDoc.LoadXml(xmlString)

        Dim sb As StringBuilder = New StringBuilder()
        Dim sw As StringWriter = New StringWriter(sb)

        Dim writer As XmlTextWriter = Nothing
        Dim xmlString1 As String = Nothing

        Try
            writer = New XmlTextWriter(sw)
            ' With Formatting.None, no indentation is added, so the document is written back out
            ' on one line exactly as it was parsed.
            writer.Formatting = Formatting.None
            xmlDoc.WriteTo(writer)
        Finally
            ' Closing the writer flushes it, so the StringBuilder holds the complete text only
            ' after this line runs.
            If writer IsNot Nothing Then writer.Close()
        End Try
        xmlString1 = sb.ToString()
        Return xmlString1
    End Function
End Class
