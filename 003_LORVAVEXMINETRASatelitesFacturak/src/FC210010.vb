' Dialog that lets the user pick a voucher type and a series, and hands back through OperationBook
' the current-voucher id stored on the chosen series row. On first activation Init loads the
' types, optionally limited to the ids in ViewOperation. It also loads the series table, narrowed
' to the user's own series when such assignments exist. Changing the type re-filters the series
' view to that type and, if given, to the ids in ViewSeries. The process button checks both
' selections, rejects types whose operation kind is NONE, stores the id and closes with
' DialogResult OK, which the caller should check before reading OperationBook.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.EVRERA

Public Class FC210010

#Region "Propiedades Internas"
    ''' <summary>
    ''' Filled only by btnProcess_Click from the selected series row; it keeps its prior value when
    ''' the dialog is closed any other way.
    ''' </summary>
    Private _OperationBook As Integer
    Private _ViewSeries As String
    Private _ViewOperation As String
#End Region

#Region "Propiedades"
    Public Property OperationBook() As Integer
        Get
            Return _OperationBook
        End Get
        Set(ByVal Value As Integer)
            _OperationBook = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared without a type, so it returns Object; it gives the series combo's displayed text,
    ''' which can be "&lt;PRED.&gt;" for the default series.
    ''' </summary>
    Public ReadOnly Property Serie()
        Get
            Return cboSerie.Text
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated series ids placed verbatim inside an IN (...) row filter, e.g. "1,4"; blank
    ''' or whitespace means no series restriction.
    ''' </summary>
    Public Property ViewSeries As String
        Get
            Return _ViewSeries
        End Get
        Set(ByVal value As String)
            _ViewSeries = value
        End Set
    End Property

    ''' <summary>
    ''' Comma-separated voucher type ids matched as exact strings against each type's Id; blank or
    ''' whitespace shows every type.
    ''' </summary>
    Public Property ViewOperation As String
        Get
            Return _ViewOperation
        End Get
        Set(ByVal value As String)
            _ViewOperation = value
        End Set
    End Property


#End Region

#Region "Eventos de Inicialización"
    Private Sub FC210010_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' bStart is cleared before Init runs, so later activations skip initialisation;
        ' bEnableEvents guards against re-entry while work is in progress.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Me.Cursor = Cursors.WaitCursor
                    ' Inicializa la Ventana
                    '
                    FormNameBarStaticItem.Caption = Me.Name
                    Call Init()
                Catch ex As Exception
                    MessageBox.Show(String.Format("No puede inicializar el formulario despues del siguiente error..." & vbNewLine & vbNewLine &
                                                  "Error:{0}", ex.Message), TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    Me.Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End If
    End Sub
#End Region

#Region "Eventos de Cambio de Selección"
    Private Sub cboTiposComprobantes_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTiposComprobantes.SelectedValueChanged
        Dim iCboTiposComprobantesSelectedValue As Integer
        Try
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            ' Proceso
            '
            If Not cboTiposComprobantes.DataSource Is Nothing Then
                With cboTiposComprobantes
                    If Not .SelectedValue Is Nothing Then
                        ' A zero, negative or non-numeric selection leaves the previous series
                        ' filter in place.
                        If IsNumeric(.SelectedValue) AndAlso CType(.SelectedValue, Integer) > 0 Then
                            iCboTiposComprobantesSelectedValue = CType(.SelectedValue, Integer)
                            If Not cboSerie.DataSource Is Nothing Then
                                ' The filter is applied only when the series source is a
                                ' DataTable, as Init binds it; it acts on DefaultView, so the
                                ' combo shows only matching rows. Example: type 3 with ViewSeries
                                ' "1,4" gives "<IDTIPOCOMPROBANTE> IN (3) AND <IDSERIE> IN (1,4)".
                                If GetType(DataTable).Equals(cboSerie.DataSource.GetType()) Then
                                    If Not String.IsNullOrEmpty(ViewSeries) AndAlso Not ViewSeries.Trim = String.Empty Then
                                        CType(cboSerie.DataSource, DataTable).DefaultView.RowFilter = (CAMPO_COMBO_INT_IDTIPOCOMPROBANTE & " IN (" & iCboTiposComprobantesSelectedValue & ") AND " & CAMPO_COMBO_INT_IDSERIE & " IN (" & ViewSeries & ")")
                                    Else
                                        CType(cboSerie.DataSource, DataTable).DefaultView.RowFilter = (CAMPO_COMBO_INT_IDTIPOCOMPROBANTE & " IN (" & iCboTiposComprobantesSelectedValue & ")")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha producido el siguiente error... " & vbNewLine & vbNewLine &
                                            "Error:{0}", ex.Message), TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

#End Region

#Region "Eventos de Acción"
    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        If bEnableEvents Then
            Try
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                ' Proceso
                '
                If Not cboTiposComprobantes.DataSource Is Nothing AndAlso Not cboSerie.DataSource Is Nothing Then
                    If Not cboTiposComprobantes.SelectedValue Is Nothing AndAlso Not cboSerie.SelectedValue Is Nothing Then
                        If Not cboSerie.SelectedItem Is Nothing Then
                            ' Bound to a DataTable, the combo's SelectedItem is a DataRowView; any
                            ' other item type makes the button do nothing.
                            If GetType(DataRowView).Equals(cboSerie.SelectedItem.GetType()) Then
                                Dim bllTipoComprobante As New CLS_TipoComprobanteBAL
                                Dim objTipoComprobante As New CLS_TipoComprobanteInfo
                                objTipoComprobante = bllTipoComprobante.GetTipoComprobante(CType(cboTiposComprobantes.SelectedValue, Integer))
                                ' Even after this early Return, the Finally block still restores
                                ' the cursor and bEnableEvents.
                                If objTipoComprobante.TipoOperacion = TipoOperacion.NONE Then
                                    Const strOperacion As String = "ESTE TIPO DE COMPROBANTE NO ES UNA OPERACIÓN"
                                    MessageBox.Show(String.Format("No puede emitir un " & strOperacion), INFORMACION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return
                                End If
                                ' The result comes from the row's current-voucher column, not from
                                ' the combo's ValueMember id.
                                _OperationBook = CType(CType(cboSerie.SelectedItem, DataRowView).Item(CAMPO_COMBO_INT_ID_COMPROBANTEVIGENTE), Integer)
                                DialogResult = Windows.Forms.DialogResult.OK
                                Me.Close()
                            End If
                        End If
                    Else
                        MessageBox.Show("Seleccione el tipo de comprobante y la serie", ADVERTENCIA, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    ' Reached when either combo has no data source.
                    MessageBox.Show("No se pudieron encontrar datos para generar el CFD en la fecha actual. Intente con otras fechas. ", TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Se ha producido el siguiente error... " & vbNewLine & vbNewLine &
                                              "Error:{0}", ex.Message), TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub
#End Region

#Region "Metodos Privados"
    Private Sub Init()
        Try
            Dim bllTipoComprobante As New BusinessLayer.CLS_TipoComprobanteBAL
            Dim bllSerie As New CLS_SerieBAL
            ' Both the null/empty check and the trimmed check must pass for ViewOperation to
            ' filter the types.
            If Not String.IsNullOrEmpty(ViewOperation) Then
                If Not ViewOperation.Trim = String.Empty Then
                    Dim ColOperaciones As New Generic.List(Of CLS_TipoComprobanteInfo)

                    Dim ListOperaciones As Generic.List(Of CLS_TipoComprobanteInfo) = bllTipoComprobante.GetTiposComprobanteParaEmision
                    ' Items are not trimmed, so "2, 5" matches only Id 2. Kept types follow the
                    ' order of the business-layer list, not the order in the string.
                    Dim arrOperaciones() As String = ViewOperation.Split(CType(",", Global.System.Char))
                    For Each obj As CLS_TipoComprobanteInfo In ListOperaciones
                        For Each item As String In arrOperaciones
                            If item = obj.Id.ToString() Then
                                ColOperaciones.Add(obj)
                                Exit For
                            End If
                        Next
                    Next
                    ' Can be an empty list when no id in ViewOperation matches.
                    cboTiposComprobantes.DataSource = ColOperaciones
                Else
                    cboTiposComprobantes.DataSource = bllTipoComprobante.GetTiposComprobanteParaEmision
                End If
            Else
                cboTiposComprobantes.DataSource = bllTipoComprobante.GetTiposComprobanteParaEmision
            End If
            cboTiposComprobantes.ValueMember = CAMPO_COMBO_INT_ID
            cboTiposComprobantes.DisplayMember = CAMPO_COMBO_STR_DESCRIPCION

            ' Load Data Into the ComboBox
            '
            Dim tblSeries As DataTable
            tblSeries = bllSerie.GetSeriesTable()
            Dim bllBook As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
            ' The eBOOK header table for voucher issuing decides whether per-user series apply; an
            ' empty name keeps the full series table.
            Dim HeaderTableName As String = bllBook.GetBook(CODIGO_EBOOK_FCTRK_EMISION_COMPROBANTE).HeaderTableName
            If Not String.IsNullOrEmpty(HeaderTableName) Then
                Dim bllUserSerie As New BusinessLayer.CLS_UserSerieBAL
                ' Only when some user-series records exist is the table replaced by the series
                ' assigned to the current login. Apostrophes in the login are doubled so it stays
                ' inside the SQL string literal.
                If bllUserSerie.GetUserSerie(HeaderTableName).Count > 0 Then
                    tblSeries = bllUserSerie.GetUserSerieAsDataTable( _
                        "SELECT * FROM viewSeries WHERE IdSerie IN (SELECT IdSerie FROM tblUserSeries WHERE Usuario = '" & Replace(gUsuario.Login, "'", "''") & "')")
                End If
            End If

            Dim i As Integer
            ' Rows with series id 0 are relabelled "<PRED.>" before binding, so the combo shows
            ' that label. With no such rows, LBound is 0 and UBound is -1, so the loop body never
            ' runs.
            Dim arrRdr() As DataRow = tblSeries.Select(CAMPO_COMBO_INT_IDSERIE & " = 0")
            For i = LBound(arrRdr) To UBound(arrRdr)
                arrRdr(i)(CAMPO_COMBO_STR_DESCRIPCION) = "<PRED.>"
            Next ' i
            cboSerie.DataSource = tblSeries
            cboSerie.ValueMember = CAMPO_COMBO_INT_ID
            ' After binding, the selection handler is called directly so the series list is
            ' filtered for whichever type the combo selected on binding.
            cboSerie.DisplayMember = CAMPO_COMBO_STR_DESCRIPCION

            'Ejecuto el Evento del combo.
            '
            Call cboTiposComprobantes_SelectedValueChanged(cboTiposComprobantes, New System.EventArgs())

        Catch ex As Exception
            ' Errors here are caught inside Init, so the Activated handler's own error message is
            ' not shown for them.
            MessageBox.Show("No se puede inicializar correctamente ya que: " & ex.Message)
        End Try

    End Sub

#End Region

End Class
