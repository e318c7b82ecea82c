' Lets the user pick a year and month, removes that month's issued vouchers through the business
' layer, and then inserts payment records and their related documents parsed from each voucher's
' XML. The click handler does the work in a fixed order. It builds the monthly book name, loads
' the vouchers, and deletes them by their joined SecuenciaId values. It then walks the same rows
' under a wait form, calling setComprobantes for each one. setComprobantes reads the shared
' mBookName and ConnectionString fields, so both must be set before that loop. The bEnableEvents
' flag keeps handlers from re-entering while work is in progress.
Imports LORVAVEX.MINETRA.WinForms 
Imports LORVAVEX.PROCNASA.[GLOBAL]
Imports System.Data.SqlClient 
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.Data
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity



Partial Public Class xFEP170010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Vouchers loaded by the last BtnLoad click; the same table supplies the keys passed to
    ''' DeleteComprobantes and the rows walked by ShowWaitForm.
    ''' </summary>
    Dim mdtComprobantesABorrar As DataTable
    ''' <summary>
    ''' Prefix of the per-month book name; BtnLoad_Click appends the year and the two-digit month.
    ''' </summary>
    Public Const m_BookNamePrefix = "eFact_Cfds"
    ''' <summary>
    ''' Book name for the selected month, set in BtnLoad_Click before ShowWaitForm runs;
    ''' setComprobantes looks up a book id only when it is non-empty.
    ''' </summary>
    Dim mBookName As String = String.Empty
    ''' <summary>
    ''' Filled from CONFIG on load and handed to every business and data object built in
    ''' setComprobantes; it stays unset if CONFIG supplies none.
    ''' </summary>
    Dim mConnectionString As String

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    Public Property ConnectionString() As String
        Get
            Return mConnectionString
        End Get
        Set(ByVal Value As String)
            mConnectionString = Value
        End Set
    End Property

    Private Sub xFED090010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The body runs only on the first Load: bStart is cleared before anything else, so even
        ' the early exit below keeps it from running again.
        If bStart = True Then
            bStart = False
        Else
            Exit Sub
        End If

        ' Re-entrancy guard shared with the button handler; Finally restores it whether or not
        ' setup fails.
        If bEnableEvents = True Then
            bEnableEvents = False
        Else
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Shows the form's Name in the ribbon's status item.
        Me.FormNameBarStaticItem.Caption = Name

        Try

            ' When CONFIG is missing or its connection string is empty, the current value is kept.
            If (CONFIG IsNot Nothing) AndAlso (Not String.IsNullOrEmpty(CONFIG.SystemConnectionString)) Then
                Me.ConnectionString = CONFIG.SystemConnectionString

            End If


            ' The selection defaults to today, so a click without changes works on the current
            ' month; BtnLoad later finds the MonthName text among the combo's items.
            Me.spnAno.Value = Now.Year
            Me.cboMes.Text = MonthName(Now.Month)



        Catch exs As System.Exception
            MessageBox.Show(exs.Message)
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    Private Sub BtnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Dim LogicObject As CLS_ComprobanteBAL
        Dim year As Integer
        Dim month As Integer


        ' Ignores the click while another handler runs; the Exit Sub paths below leave from inside
        ' Try, so Finally still re-enables events and resets the cursor.
        If bEnableEvents = True Then
            bEnableEvents = False
        Else
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Try

            LogicObject = New Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL

            year = Convert.ToInt32(spnAno.Value)

            ' Month is the position of the combo text in its item list plus one; text not in the
            ' list gives IndexOf -1, so month becomes 0 and is rejected below.
            month = cboMes.Properties.Items.IndexOf(cboMes.Text) + 1

            ' Years up to 2008 are refused before any data is read.
            If year <= 2008 Then
                MessageBox.Show("Solo está permitido consultar facturacion a partir del 2010 en adelante...", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If month <= 0 Then
                MessageBox.Show("Favor de seleccionar el mes.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' For example, year 2021 and month 3 give "eFact_Cfds202103"; the "00" format pads the
            ' month to two digits and leaves a four-digit year unchanged.
            mBookName = m_BookNamePrefix & Format(year, "00") & Format(month, "00")

            mdtComprobantesABorrar = LogicObject.GetComprobantesEmitidosTableOperationType(year, month)

            ' An empty month only shows a notice. Otherwise deletion runs first and the insert
            ' loop runs afterwards over the same rows, so both steps cover the same vouchers.
            If mdtComprobantesABorrar.Rows.Count > 0 Then

                Dim secuencias As String

                secuencias = concatenaSecuencias(mdtComprobantesABorrar)

                ' secuencias is the pipe-joined SecuenciaId values, for example "A|B|C" for three
                ' rows.
                LogicObject.DeleteComprobantes(year, month, secuencias)

                ShowWaitForm(mdtComprobantesABorrar)

            Else
                MessageBox.Show(String.Format("No hay datos de facturación para desconectar en: AÑO:[{0}] Y MES: [{1}]", year, month), "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch exs As System.Exception
            MessageBox.Show(exs.Message)
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs setComprobantes on each row in order and shows a running count; the second of five rows
    ''' shows "Desconectando comprobante 2 de 5". An exception ends the loop, but Finally still
    ''' closes the wait form and shows the completion message, so that message also appears after an
    ''' error.
    ''' </summary>
    Private Function ShowWaitForm(dt As DataTable)

        Dim wfm As New SplashScreenManager(Me, GetType(LORVAVEX.MINETRA.WinForms.WaitForm1), False, False)

        Try

            SetProgramMessage("desconectando del eBook...")

            wfm.ShowWaitForm()

            Dim iCount As Integer = 1

            For Each row As DataRow In dt.Rows

                ' The SecuenciaId value is the XML document that setComprobantes parses, and it is
                ' also the key joined for deletion.
                Dim keyId As String = row("SecuenciaId")
                Dim emiSecuencialDelEmisor As String = row("SecuencialDelEmisor")
                Dim comIdDocumento As String = row("IdDocumento")
                Dim comTipoDeComprobante As String = row("TipoDeComprobante")


                wfm.SetWaitFormCaption("Desconectando del eBook...")
                wfm.SetWaitFormDescription(String.Format("Desconectando comprobante {0} de {1} ", iCount, dt.Rows.Count))

                setComprobantes(keyId, _
                                     emiSecuencialDelEmisor, _
                                     comIdDocumento, _
                                     comTipoDeComprobante)

                iCount += 1
            Next


        Catch exs As Exception
            MessageBox.Show(String.Format("Ocurrio el siguiente error : {0} ", exs.Message))
        Finally
            wfm.CloseWaitForm()
            MessageBox.Show(String.Format("La desconexión del mes {0} del {1} ha finalizado. ", cboMes.Text, spnAno.Value), "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
            SetProgramMessage(String.Empty)
        End Try

    End Function


    ''' <summary>
    ''' Parses keyId as XML into a DataSet. For each row of its Pagos10Pago table it fills one
    ''' payment entity from whichever columns exist and inserts it with Insert2. It then inserts
    ''' each DoctoRelacionado row whose IdPago matches that payment, linked through the id Insert2
    ''' returned. Errors are shown and swallowed here, so the caller's loop goes on with the next
    ''' voucher.
    ''' </summary>
    Private Function setComprobantes(keyId As String, _
                                     emiSecuencialDelEmisor As String, _
                                     comIdDocumento As String, _
                                     comTipoDeComprobante As String)

        Try

            Dim complPagoBal As New Satelites.Facturak.Business.CLS_ComplementosPagosBAL
            complPagoBal.ConnectionString = ConnectionString

            Dim pagoId As Integer = 0


            Dim pagoEntytity As New EntityObjects.Complementos.CLS_Pago
            Dim doctoRel As New EntityObjects.Complementos.CLS_DoctoRelacionado


            ' ReadXml infers its tables from the element names; only the Pagos10Pago and
            ' DoctoRelacionado tables are read below, and they are tied together through their
            ' IdPago values.
            Dim stReader As New System.IO.StringReader(keyId)

            Dim dataSet As New DataSet

            dataSet.ReadXml(stReader)

            Dim dr As DataRow

            Dim bIsColumn As Boolean

            Dim doctoRelRow As DataRow

            If dataSet IsNot Nothing Then
                ' With no Pagos10Pago table, or an empty one, nothing is inserted for this
                ' voucher.
                If dataSet.Tables.Contains("Pagos10Pago") AndAlso (dataSet.Tables("Pagos10Pago").Rows.Count > 0) Then

                    For Each dr In dataSet.Tables("Pagos10Pago").Rows

                        ' Each column is copied only if the inferred table has it; a missing
                        ' element leaves that property unassigned.
                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("FechaPago") ' For future enhancemente
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.FechaPago = dr("FechaPago").ToString
                        End If

                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("FormaDePagoP")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.FormaDePagoP = dr("FormaDePagoP").ToString
                        End If

                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("MonedaP")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.MonedaP = dr("MonedaP").ToString
                        End If

                        ' This second pass over FormaDePagoP overwrites the first and turns an
                        ' empty value into 0.
                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("FormaDePagoP")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.FormaDePagoP = IIf(dr("FormaDePagoP").ToString = String.Empty, 0, dr("FormaDePagoP").ToString)
                        End If


                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("Monto")
                        If CBool(bIsColumn.ToString) Then
                            ' An empty Monto becomes 0 before it is assigned.
                            pagoEntytity.Monto = IIf(dr("Monto").ToString = String.Empty, 0, dr("Monto").ToString)
                        End If

                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("NumOperacion")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.NumOperacion = dr("NumOperacion").ToString
                        End If

                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("RfcEmisorCtaOrd")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.RfcEmisorCtaOrd = dr("RfcEmisorCtaOrd").ToString
                        End If

                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("NomBancoOrdExt")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.NomBancoOrdExt = dr("NomBancoOrdExt").ToString
                        End If

                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("CtaOrdenante")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.CtaOrdenante = dr("CtaOrdenante").ToString
                        End If

                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("RfcEmisorCtaBen")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.RfcEmisorCtaBen = dr("RfcEmisorCtaBen").ToString
                        End If

                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("CtaBeneficiario")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.CtaBeneficiario = dr("CtaBeneficiario").ToString
                        End If

                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("TipoCadPago")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.TipoCadPago = dr("TipoCadPago").ToString
                        End If

                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("CertPago")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.CertPago = dr("CertPago").ToString
                        End If


                        bIsColumn = dataSet.Tables("Pagos10Pago").Columns.Contains("CadPago")
                        If CBool(bIsColumn.ToString) Then
                            pagoEntytity.CadPago = dr("CadPago").ToString
                        End If

                        ' CInt throws on a non-numeric SecuencialDelEmisor, and the Catch below
                        ' then ends processing of this voucher.
                        pagoEntytity.OperacionId = CInt(emiSecuencialDelEmisor)

                        pagoEntytity.RFC = comTipoDeComprobante

                        ' BtnLoad_Click sets mBookName before this loop runs, and the book id is
                        ' looked up again for every payment row.
                        If Me.mBookName <> String.Empty Then

                            Dim cfdBloq As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_Conf_Bloq
                            cfdBloq.ConnectionString = ConnectionString

                            Dim bookId As Integer = cfdBloq.GetBookId(Me.mBookName)

                            pagoEntytity.ComprobanteId = comIdDocumento
                            pagoEntytity.ComprobanteBookId = bookId

                        End If

                        ' save the Pago
                        pagoId = complPagoBal.Insert2(pagoEntytity, True)

                        ' Related documents are matched to the current payment by comparing IdPago
                        ' as strings; every related row is scanned once per payment.
                        If (dataSet IsNot Nothing) AndAlso dataSet.Tables.Contains("DoctoRelacionado") AndAlso (dataSet.Tables("DoctoRelacionado").Rows.Count > 0) Then


                            For Each doctoRelRow In dataSet.Tables("DoctoRelacionado").Rows

                                If doctoRelRow("IdPago").ToString = dr("IdPago").ToString Then

                                    bIsColumn = dataSet.Tables("DoctoRelacionado").Columns.Contains("IdDocumento")
                                    If CBool(bIsColumn.ToString) Then
                                        doctoRel.IdDocumento = doctoRelRow("IdDocumento").ToString
                                    End If

                                    bIsColumn = dataSet.Tables("DoctoRelacionado").Columns.Contains("Serie")
                                    If CBool(bIsColumn.ToString) Then
                                        doctoRel.Serie = doctoRelRow("Serie").ToString
                                    End If


                                    bIsColumn = dataSet.Tables("DoctoRelacionado").Columns.Contains("Folio")
                                    If CBool(bIsColumn.ToString) Then
                                        doctoRel.Folio = doctoRelRow("Folio").ToString
                                    End If

                                    bIsColumn = dataSet.Tables("DoctoRelacionado").Columns.Contains("MonedaDR")
                                    If CBool(bIsColumn.ToString) Then
                                        doctoRel.MonedaDR = doctoRelRow("MonedaDR").ToString
                                    End If

                                    ' MXN gets an exchange rate of 1, but a TipoCambioDR column,
                                    ' when present, replaces it below, with an empty value
                                    ' becoming 0.
                                    If doctoRel.MonedaDR.Equals("MXN") Then
                                        doctoRel.TipoCambioDR = "1"
                                    End If

                                    bIsColumn = dataSet.Tables("DoctoRelacionado").Columns.Contains("TipoCambioDR")
                                    If CBool(bIsColumn.ToString) Then
                                        doctoRel.TipoCambioDR = IIf(doctoRelRow("TipoCambioDR").ToString = String.Empty, 0, doctoRelRow("TipoCambioDR"))
                                    End If

                                    bIsColumn = dataSet.Tables("DoctoRelacionado").Columns.Contains("MetodoDePagoDR")
                                    If CBool(bIsColumn.ToString) Then
                                        doctoRel.MetodoDePagoDR = doctoRelRow("MetodoDePagoDR").ToString
                                    End If

                                    bIsColumn = dataSet.Tables("DoctoRelacionado").Columns.Contains("NumParcialidad")
                                    If CBool(bIsColumn.ToString) Then
                                        doctoRel.NumParcialidad = doctoRelRow("NumParcialidad").ToString
                                    End If

                                    bIsColumn = dataSet.Tables("DoctoRelacionado").Columns.Contains("ImpSaldoAnt")
                                    If CBool(bIsColumn.ToString) Then
                                        doctoRel.ImpSaldoAnt = IIf(doctoRelRow("ImpSaldoAnt").ToString = String.Empty, 0, doctoRelRow("ImpSaldoAnt").ToString)
                                    End If

                                    bIsColumn = dataSet.Tables("DoctoRelacionado").Columns.Contains("ImpPagado")
                                    If CBool(bIsColumn.ToString) Then
                                        doctoRel.ImpPagado = IIf(doctoRelRow("ImpPagado").ToString = String.Empty, 0, doctoRelRow("ImpPagado").ToString)
                                    End If

                                    bIsColumn = dataSet.Tables("DoctoRelacionado").Columns.Contains("ImpSaldoInsoluto")
                                    If CBool(bIsColumn.ToString) Then
                                        doctoRel.ImpSaldoInsoluto = IIf(doctoRelRow("ImpSaldoInsoluto").ToString = String.Empty, 0, doctoRelRow("ImpSaldoInsoluto").ToString)
                                    End If

                                    ' Links the document to the payment just inserted through the
                                    ' id Insert2 returned.
                                    doctoRel.OperacionId = pagoId
                                    complPagoBal.Insert3(doctoRel, True)

                                End If

                            Next

                        End If

                    Next

                End If

            End If

        Catch ex As Exception
            ' The error is shown and swallowed, so payments already inserted for this voucher
            ' remain and the caller moves on to the next row.
            MessageBox.Show(String.Format("Ocurrio el siguiente error durante la inserción: {0}", ex.Message))
        End Try


    End Function

    ''' <summary>
    ''' Joins the SecuenciaId of every row with "|" for DeleteComprobantes; rows A, B and C give
    ''' "A|B|C". After an error the message is shown and the function returns Nothing.
    ''' </summary>
    Private Function concatenaSecuencias(dt As DataTable) As String

        Try

            Dim result As String
            Dim secuencias As String()

            ReDim secuencias(dt.Rows.Count - 1)

            Dim idx As Integer = 0

            For Each dr As DataRow In dt.Rows

                secuencias(idx) = dr("SecuenciaId")

                idx += 1

            Next

            result = Join(secuencias, "|")

            Return result

        Catch ex As Exception

            MessageBox.Show(String.Format("Ocurrio el siguiente error {0}", ex.Message))


        End Try


    End Function


    ''' <summary>
    ''' The name is lowered before matching, so case does not matter. Any name not listed returns 0.
    ''' </summary>
    Private Function getTipoOperacion(nombre As String) As Integer

        ' For example, "Desconexión de CFDs" lowers to "desconexión de cfds" and returns 5;
        ' accents must match exactly, since only case is folded.
        Select Case nombre.ToLower
            Case "cancelación de cfds"
                Return 1
            Case "inserción de cfds"
                Return 2
            Case "consulta de acuse x folio fiscal"
                Return 3
            Case "consulta de acuse x rango folio fiscal"
                Return 4
            Case "desconexión de cfds"
                Return 5
            Case "otros"
                Return 6
            Case "expedición de cfds"
                Return 7
            Case "expedición de cfds anexo 20"
                Return 8
            Case "expedición de cfdi"
                Return 9
            Case "expedición de cfd-i anexo 20"
                Return 10
            Case "descargar cfdi timbrados (uuid)"
                Return 11
            Case "descargar cfdi timbrados (solicitud descarga)"
                Return 12
            Case Else
                Return 0
        End Select
        
    End Function

    ''' <summary>
    ''' Closes the form from the ribbon's close button.
    ''' </summary>
    Private Sub BtnCerrar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnCerrar.ItemClick
        Me.Close()
    End Sub

End Class
