' Registers an invoice series from an XML folio file through a wizard, with the field p_SerieInfo
' carrying the series data between steps. Leaving the file page parses the chosen file into that
' field and checks its serial key. If the series is already stored, its operation type is
' preselected and the type and stamping controls are locked. Leaving the type page copies the
' chosen type into the field, arriving at the summary page lists its values, and leaving the
' summary saves the series with its folios. A failed step sends the wizard back to the page it was
' leaving.
Imports DevExpress.XtraWizard
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CFDL
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.IO
Imports System.Xml

Partial Public Class xFEC240210
#Region "Declaraciones"
    ''' <summary>
    ''' Set once by CargarTiposComprobante as a separate copy of the voucher-type table, so later
    ''' changes to the table bound to the combo do not reach it.
    ''' </summary>
    Private p_dtbdList As DataTable
    ''' <summary>
    ''' Shared series state for every wizard step; ObtenerSerieInfo replaces it each time a file is
    ''' validated, so values from an earlier file do not carry over.
    ''' </summary>
    Private p_SerieInfo As CLS_SerieInfo
#End Region

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

#Region "Métodos"
#Region "Private"
    Private Sub xFEC240210_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        CargarTiposComprobante()
        ' Gives the page handlers a non-null instance before any file has been read.
        p_SerieInfo = New CLS_SerieInfo

    End Sub

    'Validar página final
    Private Sub wzcSerie_SelectedPageChanged(ByVal sender As Object, ByVal e As WizardPageChangedEventArgs) _
    Handles wzcSerie.SelectedPageChanged
        ' The series is saved when leaving the summary, so back and cancel are turned off here to
        ' stop the user from returning to a page that would trigger the save again.
        If e.Page Is wzpFinal AndAlso e.Direction = Direction.Forward Then
            e.Page.AllowBack = False
            e.Page.AllowCancel = False
        End If
        If e.Page Is wzpResumen AndAlso e.Direction = Direction.Forward Then
            ' The label is reset here rather than appended to, so arriving at the summary again
            ' does not repeat the lines. Each following line joins a caption, the value and the
            ' same separator text.
            lblResumen.Text = p.a(-2138074672)
            'Tipo de comprobante
            lblResumen.Text &= p.a(-2138074713) & cboTipoComprobante.Text & p.a(-2138060675)
            'Número de serie
            lblResumen.Text &= p.a(-2138074699) & p_SerieInfo.Serie & p.a(-2138060675)
            'RFC
            lblResumen.Text &= p.a(-2138074750) & p_SerieInfo.Rfc & p.a(-2138060675)
            'Número de aprobación
            lblResumen.Text &= p.a(-2138074735) & p_SerieInfo.ApprovalNumber.ToString() & p.a(-2138060675)
            'Año de aprobación
            lblResumen.Text &= p.a(-2138074519) & p_SerieInfo.ApprovalYear.ToString() & p.a(-2138060675)
            'Primer folio
            lblResumen.Text &= p.a(-2138074559) & p_SerieInfo.FirstFolio.ToString() & p.a(-2138060675)
            'Último folio
            lblResumen.Text &= p.a(-2138074538) & p_SerieInfo.LastFolio.ToString() & p.a(-2138060675)
            'Llave serial
            lblResumen.Text &= p.a(-2138074579) & p_SerieInfo.SerialKey & p.a(-2138060675)
            ' The stamping choice adds one of two fixed texts to the end of the summary.
            If chkTimbraFactura.Checked Then

                lblResumen.Text &= p.a(-2138160478)
            Else

                lblResumen.Text &= p.a(-2138160450)
            End If
        End If
    End Sub

    'Validar página del controlador
    Private Sub wzcSerie_SelectedPageChanging(ByVal sender As Object, ByVal e As WizardPageChangingEventArgs) _
    Handles wzcSerie.SelectedPageChanging
        ' Setting e.Page back to the file page cancels the move forward when the file or its
        ' serial key does not pass.
        If e.PrevPage Is wzpArchivo AndAlso e.Direction = Direction.Forward Then
            If Not ValidarArchivo(bedArchivo.Text) Then
                e.Page = wzpArchivo
                Exit Sub
            End If
            ' The lookup uses the series code just read from the file. An Id of 0 leaves both
            ' controls enabled for a new series. An Id of, say, 5 disables them and selects the
            ' stored operation type.
            Dim series As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(p_SerieInfo.Serie)
            If Not IsNothing(series) Then
                cboTipoComprobante.Enabled = series.Id = 0
                chkTimbraFactura.Enabled = cboTipoComprobante.Enabled
                If series.Id > 0 Then
                    cboTipoComprobante.SelectedValue = series.OperationType
                End If
            End If

        End If

        ' Only the displayed text and the bound value are stored; the type is fixed when the user
        ' leaves this page.
        If e.PrevPage Is wzpTipoSerie AndAlso e.Direction = Direction.Forward Then
            Dim ValorControlador As String = cboTipoComprobante.SelectedText
            ' IsRetencion is True only when the displayed type text equals this string.
            p_SerieInfo.IsRetencion = String.Equals(cboTipoComprobante.Text, p.a(-2138160486))
            ' The value comes from the column set as ValueMember in CargarTiposComprobante.
            p_SerieInfo.OperationType = CType(cboTipoComprobante.SelectedValue, TypeCFD)

        End If
        'Valida guardar serie y los folios del documento

        If e.PrevPage Is wzpResumen AndAlso e.Direction = Direction.Forward Then
            ' Only a successful save lets the wizard reach the final page; any other result keeps
            ' it on the summary.
            If Not GuardarSerie(p_SerieInfo) Then
                e.Page = wzpResumen
            End If
        End If
    End Sub

    Private Sub bedArchivo_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs) _
    Handles bedArchivo.ButtonClick
        Try
            ' Clearing the name stops the dialog from opening with the previously chosen path.
            ofdArchivo.FileName = String.Empty
            ofdArchivo.Filter = p.a(-2138074640)
            If ofdArchivo.ShowDialog() = DialogResult.OK Then
                bedArchivo.Text = ofdArchivo.FileName
            End If
        Catch ex As Exception
            MessageBox.Show(If(ex.Message, String.Empty))
        End Try

    End Sub
#End Region
#End Region

    Private Sub CargarTiposComprobante()
        Try
            ' If loading fails, the error text is shown and the combo is left unbound. The first
            ' row is selected only when the table has at least one row.
            Dim dtbl As DataTable = (New CLS_TipoComprobanteBAL).GetTiposComprobanteTable()
            p_dtbdList = dtbl.Copy()
            cboTipoComprobante.DataSource = dtbl
            cboTipoComprobante.DisplayMember = p.a(-2138074931)
            cboTipoComprobante.ValueMember = p.a(-2138058951)
            If Not dtbl Is Nothing AndAlso dtbl.Rows.Count > 0 Then
                cboTipoComprobante.SelectedIndex = 0
            End If

        Catch ex As Exception
            MessageBox.Show(If(ex.Message, String.Empty))
        End Try
    End Sub

    ''' <summary>
    ''' Any exception is shown as a message and the function ends without a Return, so it yields
    ''' False and the wizard stays on the file page.
    ''' </summary>
    Private Function ValidarArchivo(ByVal pFile As String) As Boolean
        Try
            Dim BalSerie As New CLS_SerieBAL
            p_SerieInfo = ObtenerSerieInfo(pFile)
            Return BalSerie.IsValidSerialKey(p_SerieInfo)
        Catch ex As Exception
            MessageBox.Show(If(ex.Message, String.Empty), p.a(-2138059437), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    'Obtiene la información de la serie
    Private Function ObtenerSerieInfo(ByVal pCadena As String) As CLS_SerieInfo
        Dim xml As XmlDocument
        Try
            ' A fresh instance is created on every call, so a missing file returns an empty series
            ' with no fields set.
            p_SerieInfo = New CLS_SerieInfo
            ' Si el archivo existe 
            If File.Exists(pCadena.Trim()) Then
                Dim doc As XmlDocument = New XmlDocument
                ' With no resolver, the loader does not fetch external resources that the document
                ' refers to.
                doc.XmlResolver = Nothing
                xml = doc
                xml.Load(pCadena)
                Dim Folios As XmlNodeList = xml.SelectNodes(p.a(-2138074686))
                Dim Rfc As String
                Dim Serie As String
                Dim NumAprobacion As Double
                Dim AnoAprobacion As Double
                Dim FirstFolio As Double
                Dim LastFolio As Double
                Dim SerialKey As String
                Dim Folio As String

                ' Child nodes are read by position: 0 is the RFC, 1 the series, 2 the approval
                ' number, 3 the year, 4 the first folio, 6 the last folio and 7 the serial key.
                ' Each matched node overwrites the fields, so the last node wins. Val reads
                ' leading digits and yields 0 for non-numeric text; for example, "12abc" gives 12.
                For Each Nodo As XmlNode In Folios
                    Rfc = Nodo.ChildNodes(0).InnerText
                    Serie = Nodo.ChildNodes(1).InnerText
                    NumAprobacion = Val(Nodo.ChildNodes(2).InnerText)
                    AnoAprobacion = Val(Nodo.ChildNodes(3).InnerText)
                    FirstFolio = Val(Nodo.ChildNodes(4).InnerText)
                    LastFolio = Val(Nodo.ChildNodes(6).InnerText)
                    SerialKey = Nodo.ChildNodes(7).InnerText
                    ' The whole document, not just the node, is kept as the folio XML.
                    Folio = xml.InnerXml
                    p_SerieInfo.Rfc = Rfc
                    p_SerieInfo.Serie = Serie.Trim()
                    p_SerieInfo.ApprovalNumber = CInt(NumAprobacion)
                    p_SerieInfo.ApprovalYear = CInt(AnoAprobacion)
                    p_SerieInfo.FirstFolio = CLng(FirstFolio)
                    p_SerieInfo.LastFolio = CLng(LastFolio)
                    p_SerieInfo.SerialKey = SerialKey
                    p_SerieInfo.XmlFolios = Folio
                    ' Active is set only when at least one node matched.
                    p_SerieInfo.Active = True
                Next
            End If
            Return p_SerieInfo

        Catch ex As Exception
            MessageBox.Show(If(ex.Message, String.Empty))
        End Try
    End Function

    ''' <summary>
    ''' Guarda los Folios y la serie retornada
    ''' </summary>
    ''' <param name="pSerieInfo">CLS_SerieInfo, parámetro de clase</param>
    ''' <returns>True,False según fue el proceso</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' // 20161017 - Guarda la serie y los folios al mismo tiempo
    ''' </history>
    Private Function GuardarSerie(ByVal pSerieInfo As CLS_SerieInfo) As Boolean
        Try
            Dim BalSerie As New CLS_SerieBAL
            ' The stamping flag is stored as one of two fixed strings.
            If chkTimbraFactura.Checked Then
                pSerieInfo.TimbraFactura = p.a(-2138159181)
            Else
                pSerieInfo.TimbraFactura = p.a(-2138159189)
            End If
            Dim NewFolio As New CLS_FoliosInfo
            NewFolio.ApprovalNumber = pSerieInfo.ApprovalNumber
            NewFolio.ApprovalYear = pSerieInfo.ApprovalYear
            NewFolio.FirstFolio = pSerieInfo.FirstFolio
            NewFolio.LastFolio = pSerieInfo.LastFolio
            NewFolio.SerialKey = pSerieInfo.SerialKey
            NewFolio.XmlFolios = pSerieInfo.XmlFolios
            ' The list is cleared first so it holds exactly one folio record, built from the
            ' series and saved together with it.
            pSerieInfo.Folios.Clear()
            pSerieInfo.Folios.Add(NewFolio)

            Dim ValidaFolioInicial As String = String.Empty

            Try

                ' An empty result means the starting folio raised no objection. Any exception is
                ' replaced by a fixed message, so the user is still asked before saving.
                ValidaFolioInicial = (New CLS_SerieBAL).FoliosAreValidForSAT(Me.p_SerieInfo.Rfc, p_SerieInfo.ApprovalNumber, p_SerieInfo.ApprovalYear, Me.p_SerieInfo.Serie, p_SerieInfo.FirstFolio)
            Catch
                ValidaFolioInicial = p.a(-2138160276)
            End Try

            ' Save runs only when there is no message or the user answers Yes. Answering No falls
            ' through, returning False and keeping the wizard on the summary. Save counts as
            ' successful only when it returns a value greater than 0.
            If String.IsNullOrEmpty(ValidaFolioInicial) OrElse _
            (MessageBox.Show(String.Format(p.a(-2138160210), ValidaFolioInicial), p.a(-2138056173), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                If BalSerie.Save(pSerieInfo, False) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Exceptions are shown and the function returns False by default.
            MessageBox.Show(If(ex.Message, String.Empty), p.a(-2138059437), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
End Class
