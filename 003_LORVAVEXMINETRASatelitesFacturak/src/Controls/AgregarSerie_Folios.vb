' Lets a user choose a voucher type and a license file of folio series, then shows a summary of
' that series. The series data lives in one shared CLS_SerieInfo object. On load, that object is
' created if it is missing, and the voucher types from the database are bound to the lookup.
' Choosing a .lic file puts its path in the button edit, and the change event of that edit parses
' the XML into SerieInfo and has CLS_SerieBAL check the serial key. Changing the lookup sets
' OperationType and rebuilds the summary memo from whatever SerieInfo holds at that moment.
Imports System.IO
Imports System.Xml
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports DevExpress.XtraEditors.Controls

Namespace Controls
Public Class AgregarSerie_Folios
    ''' <summary>
    ''' Set to False only when validating a key throws. Nothing in this class sets it back to True.
    ''' </summary>
    Public isValid As Boolean = True
    Public dt As DataTable
    Public Property SerieInfo As CLS_SerieInfo

#Region "Métodos Privados"
    Private Sub AgregarSerie_Folios_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' This must run before GetTiposComprobante, because binding the lookup selects a
            ' value, and the lookup's change handler then reads SerieInfo.
            If Me.SerieInfo Is Nothing Then
                Me.SerieInfo = New CLS_SerieInfo
            End If
            GetTiposComprobante()

        Catch ex As Exception
            ' Errors rethrown by GetTiposComprobante are reported here.
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub ButtonEdit1_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles ButtonEdit1.ButtonClick
        Try
            ' Clears the name from the last pick so the dialog opens empty.
            Me.OpenFileDialog1.FileName = String.Empty
            Me.OpenFileDialog1.Filter = "Licencia ePaco(*.lic)|*.lic"
            If Me.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Setting Text raises EditValueChanged, so choosing a file starts validation
                ' immediately.
                Me.ButtonEdit1.Text = Me.OpenFileDialog1.FileName
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message())
        End Try
    End Sub

    Private Sub ButtonEdit1_EditValueChanged(sender As Object, e As EventArgs) Handles ButtonEdit1.EditValueChanged
        Try
            ' This runs on every text change, including typed edits, not just on picks from the
            ' dialog.
            Dim resp As Boolean = ValidationKey(Me.ButtonEdit1.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub LookUpEdit1_EditValueChanged(sender As Object, e As EventArgs) Handles LookUpEdit1.EditValueChanged
        If Me.LookUpEdit1.ItemIndex >= 0 Then
            Me.SerieInfo.OperationType = Me.LookUpEdit1.ItemIndex
            GenerateInfo()
        End If
        ' When both conditions hold, this assignment runs last, so the EditValue wins over the
        ' item index.
        If Me.LookUpEdit1.EditValue >= 0 Then
            Me.SerieInfo.OperationType = Me.LookUpEdit1.EditValue
            GenerateInfo()
        End If
    End Sub
    ''' <summary>
    ''' Obtiene los Tipos de Comprobante Fiscal capturados en la Base de Datos
    ''' </summary>
    Private Sub GetTiposComprobante()
        Try
            If LORVAVEX.PROCNASA.[GLOBAL].CONFIG IsNot Nothing Then
                If Not String.IsNullOrEmpty(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString) Then
                    Dim TipoComprobanteBAL As New CLS_TipoComprobanteBAL
                    Me.dt = TipoComprobanteBAL.GetTiposComprobanteTable
                    Me.LookUpEdit1.Properties.DataSource = Me.dt

                    Me.LookUpEdit1.Properties.DisplayMember = "Nombre"
                    Me.LookUpEdit1.Properties.ValueMember = "TipoComprobante"
                    If Me.dt IsNot Nothing Then
                        If Me.dt.Rows.Count > 0 Then
                            ' Selecting the value 1 raises the lookup's change handler, which
                            ' fills the summary memo.
                            Me.LookUpEdit1.EditValue = 1
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns what CLS_SerieBAL reports for the parsed series. Any exception sets isValid to False
    ''' and is passed up to the caller.
    ''' </summary>
    Private Function ValidationKey(fileName As String) As Boolean
        Try
            Dim fa As New CLS_SerieBAL
            Me.SerieInfo = PrepareKey(fileName)
            Return fa.IsValidSerialKey(Me.SerieInfo)
        Catch ex As Exception
            Me.isValid = False
            Throw ex
        End Try
    End Function
    Private Function PrepareKey(fileName As String) As CLS_SerieInfo
        Dim doc As XmlDocument
        Dim nodelist As XmlNodeList
        Try
            ' If the file is missing, nothing is parsed and the current SerieInfo comes back
            ' unchanged.
            If File.Exists(fileName.Trim()) Then
                doc = New XmlDocument
                doc.Load(fileName)
                ' Each matching Datos node overwrites the same SerieInfo, so only the last node's
                ' values remain.
                nodelist = doc.SelectNodes("//FoliosCfds//Datos")
                For Each node As XmlNode In nodelist
                    Dim rfc As String = node.ChildNodes(0).InnerText
                    Dim serie As String = node.ChildNodes(1).InnerText
                    ' Val reads the leading digits and returns 0 when there are none, for example
                    ' "12abc" gives 12 and "abc" gives 0.
                    Dim numeroAprobacion As Double = Val(node.ChildNodes(2).InnerText)
                    Dim anoAprobacion As Double = Val(node.ChildNodes(3).InnerText)
                    Dim folioInicial As Double = Val(node.ChildNodes(4).InnerText)
                    ' The child at index 5 is never read. The last folio comes from index 6 and
                    ' the key from index 7.
                    Dim folioFinal As Double = Val(node.ChildNodes(6).InnerText)
                    Dim serialKey As String = node.ChildNodes(7).InnerText
                    ' The whole license document is stored, not only the current node.
                    Dim xmlFolio As String = doc.InnerXml


                    Me.SerieInfo.Rfc = rfc
                    Me.SerieInfo.Serie = serie.Trim()
                    Me.SerieInfo.ApprovalNumber = numeroAprobacion
                    Me.SerieInfo.ApprovalYear = anoAprobacion
                    Me.SerieInfo.FirstFolio = folioInicial
                    Me.SerieInfo.LastFolio = folioFinal
                    Me.SerieInfo.SerialKey = serialKey
                    Me.SerieInfo.XmlFolios = xmlFolio
                    Me.SerieInfo.Active = True
                Next
            End If
            Return Me.SerieInfo
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Funcion que genera la informacion de la serie para su activacion
    ''' </summary>
    Private Sub GenerateInfo()
        ' The memo text is replaced from scratch on each call, so calling this more than once
        ' gives the same output.
        Me.MemoEdit1.Text = "Información de la Serie"
        With Me.MemoEdit1
            .Text += "Tipo de Comprobante: " + Me.LookUpEdit1.Text + vbNewLine
            .Text += "Serie: " + Me.SerieInfo.Serie + vbNewLine
            .Text += "RFC: " + Me.SerieInfo.Rfc + vbNewLine
            .Text += "Número de Aprobación: " + Me.SerieInfo.ApprovalNumber.ToString() + vbNewLine
            .Text += "Año de Aprobación: " + Me.SerieInfo.ApprovalYear.ToString() + vbNewLine
            .Text += "Folio de Inicio: " + Me.SerieInfo.FirstFolio.ToString() + vbNewLine
            .Text += "Folio Final: " + Me.SerieInfo.LastFolio.ToString() + vbNewLine
            .Text += "Clave de Seguridad: " + Me.SerieInfo.SerialKey + vbNewLine
        End With
    End Sub
#End Region

End Class
End Namespace
