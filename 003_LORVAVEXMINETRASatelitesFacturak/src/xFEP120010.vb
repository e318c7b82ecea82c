' Shows a stored document's XML in a browser preview, sends it to a remote receiving web service,
' and records the service's XML reply on the document. On load, the form copies the XML and any
' earlier reply from the Comprobante property. The validate button posts that XML to the
' production or test service, chosen from the beiProveedor value. It then reads the reply's status
' attribute to decide whether the document is marked sent and the form closes. The bbiSalir
' handler opens xFEP130010 on the same XML and re-renders the preview when that dialog returns OK.
' Every handler clears bEnableEvents while it works, so nested or repeated events are ignored.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraLayout
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows

Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.EVRERA.BusinessLayer

Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates

Public Class xFEP120010
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Holds the XML text that is previewed and submitted. It starts as Comprobante.CFDXML and is
    ''' replaced only when the xFEP130010 dialog returns OK.
    ''' </summary>
    Private m_XML As String
    Private m_Comprobante As CLS_ComprobanteInfo

    ''' <summary>
    ''' Must be set before the form loads. If it is not, load only shows a message, m_XML stays
    ''' Nothing and ValidateInput refuses every submission.
    ''' </summary>
    Public Property Comprobante() As CLS_ComprobanteInfo
        Get
            Return m_Comprobante
        End Get
        Set(ByVal value As CLS_ComprobanteInfo)
            m_Comprobante = value
        End Set
    End Property

    Private Sub NewForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bStart limits this setup to the first Load. Clearing bEnableEvents keeps other handlers
        ' from acting until the Finally block restores it.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Text = "Receptor XML"
                Me.FormNameBarStaticItem.Caption = Me.Name

                Cursor = Cursors.WaitCursor

                Try
                    If Not Comprobante Is Nothing Then
                        m_XML = Comprobante.CFDXML
                        ' Shows the reply stored from a previous submission, so the last outcome
                        ' is visible before resending.
                        Me.meSellos.Text = Comprobante.ReceptorResponse
                        Call Me.RefreshPreview()
                    Else
                        MessageBox.Show("No hay información relativa al comprobante.")
                    End If
                Catch ex As Exception
                    Call CLS_EventLog.WriteToEventLog(String.Format("No se pudo obtener la información del emisor debido a : {0}.", _
                                                            ex.Message), _
                                                    "Receptor XML", _
                                                    EventLogEntryType.Error, _
                                                    "Error")
                    MessageBox.Show(ex.Message)

                Finally
                    Call Me.SetProgramMessage(String.Empty)
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End If
    End Sub

    Private Sub bbiValidar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiValidar.ItemClick
        If bEnableEvents Then
            bEnableEvents = False

            Cursor = Cursors.WaitCursor
            Try
                If ValidateInput() Then
                    Me.meSellos.Text = String.Empty

                    Call Me.SetProgramMessage("Conectando Servidor ... Espere por favor.")
                    If Not beiProveedor.EditValue Is Nothing Then
                        ' The match trims and upper-cases the value, so "evrera produccion " also
                        ' selects production. Any other value, like Nothing, goes to the test
                        ' service.
                        If beiProveedor.EditValue.ToString().Trim().ToUpper() = "Evrera Produccion".ToUpper() Then
                            ' Only the production branch sets this. The setting is process-wide,
                            ' so later calls made by this process, test ones included, keep TLS
                            ' 1.2 or 1.1.
                            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 Or System.Net.SecurityProtocolType.Tls11
                            Dim wsdr As WsDalvolioProduccion.wseDocRecibo = New WsDalvolioProduccion.wseDocRecibo
                            Call Me.SetProgramMessage("Validando Recepción ... Espere por favor.")
                            ' The raw reply goes straight into meSellos, and the parsing below
                            ' reads it back from there.
                            Me.meSellos.Text = wsdr.RecibeCFD(m_XML)
                        Else
                            Dim wsdr As WsDalvolioTest.wseDocRecibo = New WsDalvolioTest.wseDocRecibo
                            Call Me.SetProgramMessage("Validando Recepción ... Espere por favor.")
                            Me.meSellos.Text = wsdr.RecibeCFD(m_XML)
                        End If
                    Else
                        Dim wsdr As WsDalvolioTest.wseDocRecibo = New WsDalvolioTest.wseDocRecibo
                        Call Me.SetProgramMessage("Validando Recepción ... Espere por favor.")
                        Me.meSellos.Text = wsdr.RecibeCFD(m_XML)
                    End If

                    Dim xmlResult As XmlDocument
                    Dim oErrorNode As XmlNode
                    Dim strErrorDecription As String = String.Empty

                    Call Me.SetProgramMessage("Procesando Resultado de la operación ... Espere por favor.")
                    ' An empty reply saves nothing and only shows a message.
                    If Not String.IsNullOrEmpty(meSellos.Text) Then
                        xmlResult = New XmlDocument
                        xmlResult.LoadXml(meSellos.Text.Trim())
                        ' A copy of the reply is written to the current working directory and
                        ' overwritten on each submission.
                        xmlResult.Save(Path.Combine(System.Environment.CurrentDirectory, "ValidaReciboRespuesta.xml"))

                        'validar el resultado del proceso de validación de la recepción.
                        If xmlResult.DocumentElement.Attributes.GetNamedItem("status").InnerText.Trim().ToUpper() = "Codigo_0".Trim().ToUpper() Then
                            ' Reached only when the root element's status attribute equals
                            ' Codigo_0, ignoring case and surrounding spaces. If the attribute is
                            ' absent, GetNamedItem yields Nothing and reading InnerText throws,
                            ' which lands in the outer Catch with nothing saved.
                            Comprobante.IsSent = True
                            Comprobante.ReceptorResponse = meSellos.Text.Trim()
                            Dim oCompbal As CLS_ComprobanteBAL = New CLS_ComprobanteBAL
                            ' Both branches persist the reply, but only this one sets IsSent.
                            oCompbal.Save(Comprobante, DateTime.MinValue)

                            MessageBox.Show("El CFDI se recepcionó satisfactoriamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                            ' Returning OK lets the caller know the document was received before
                            ' the form closes.
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                            Me.Close()
                        Else
                            ' On a rejected status, IsSent is left as it was while the reply is
                            ' still stored for later inspection.
                            Comprobante.ReceptorResponse = meSellos.Text.Trim()
                            Dim oCompbal As CLS_ComprobanteBAL = New CLS_ComprobanteBAL
                            oCompbal.Save(Comprobante, DateTime.MinValue)

                            ' msgValid is looked up as a direct child of the root. When it is
                            ' missing or empty, the warning is still shown with an empty
                            ' description.
                            oErrorNode = xmlResult.DocumentElement.SelectSingleNode("msgValid")

                            If Not oErrorNode Is Nothing Then
                                If Not String.IsNullOrEmpty(oErrorNode.InnerText) Then
                                    strErrorDecription = oErrorNode.InnerText
                                End If
                            End If
                            MessageBox.Show(String.Format("El proceso de recepción ha regresado un mensaje de error desde nuestro proveedor:{0}{0}{1}.{0}{0}Es posible que el CFDI no haya sido notificado a nuestro proveedor, por lo que deberá reenviarlo de nuevo.", _
                                                                vbCrLf, strErrorDecription), _
                                            "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    Else
                        MessageBox.Show("No hay información relativa al comprobante.")
                    End If
                End If

            Catch ex As Exception
                ' Any failure, including a reply that is not well-formed XML or a service call
                ' error, ends here. Whatever was saved before the exception stays saved.
                MessageBox.Show(String.Format("Ha ocurrido un error de proceso debido a : {0}.", _
                                              ex.Message))
            Finally
                Call Me.SetProgramMessage(String.Empty)
                ' Restored even after an exception, so the buttons keep working.
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub bbiSalir_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSalir.ItemClick
        If bEnableEvents Then
            bEnableEvents = False

            Cursor = Cursors.WaitCursor

            Try
                ' The Using block disposes the dialog after it closes. A result other than OK
                ' leaves m_XML and the preview unchanged.
                Using oForm As New xFEP130010
                    With oForm
                        .XMLData = m_XML
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                            m_XML = .XMLData
                            Call Me.RefreshPreview()
                        End If
                    End With
                End Using
            Catch ex As Exception
                MessageBox.Show(String.Format("No se pudo abrir el proceso debido a : {0}.", _
                                              ex.Message))
            Finally
                Call Me.SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns False for a null or empty m_XML. If an exception is caught, the function falls
    ''' through and returns the Boolean default, False.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        Try
            If String.IsNullOrEmpty(m_XML) Then
                MessageBox.Show("No hay ningún archivo xml listo para validar.")
                Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo validar la información debido a : {0}.", _
                                          ex.Message))
        End Try
    End Function


    ''' <summary>
    ''' Parses m_XML before saving, so malformed or Nothing XML raises an exception and shows the
    ''' message instead of rendering anything. Each successful call writes a new file to the temp
    ''' directory and points the browser at it.
    ''' </summary>
    Private Sub RefreshPreview()
        Dim strRenderPath As String

        Try
            Dim xmlComprobante As XmlDocument
            xmlComprobante = New XmlDocument
            xmlComprobante.LoadXml(m_XML.Trim())

            ' Creates the configured temp directory on first use, so the Save below has a place to
            ' write.
            If Not Directory.Exists(gSystemConfig.TempDirectory) Then
                Directory.CreateDirectory(gSystemConfig.TempDirectory)
            End If

            ' GetRandomFileName gives each render a distinct name, so an earlier preview file is
            ' never overwritten.
            Dim strFileName As String = Path.GetRandomFileName()
            strRenderPath = Path.Combine(gSystemConfig.TempDirectory, strFileName)

            xmlComprobante.Save(strRenderPath)
            Me.wbPreview.Navigate(strRenderPath)
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo imprimir el documento debido a : {0}.", _
                                          ex.Message))
        End Try
    End Sub
End Class
