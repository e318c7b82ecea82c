' Edits one print rule: a name, a report template, a copy count, a printer, and an ordered list of
' field name/value pairs kept in a grid. On load the screen is prepared first, with printers,
' templates, an empty three-column rule table and the list of selectable fields. Only then is an
' existing Ruler_Info copied in, or a new one created. The user double-clicks fields to add grid
' rows, types their values and reorders rows with the up and down buttons. Saving validates the
' controls, copies them back into Ruler_Info, rebuilds its Rules from the grid rows in table order
' and passes it to CLS_PrintRuleBAL.Save.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Public Class xFEC830010


    ''' <summary>
    ''' Rule being edited. Set it before the form loads to edit an existing rule, otherwise Load
    ''' creates an empty one. Save writes the screen back into this same instance.
    ''' </summary>
    Public Property Ruler_Info As CLS_RuleInfo

    Private Sub xFEC830010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Me.Name
            ' Must run before LoadObjectToScreen, which adds rows to the grid table and selects a
            ' printer and a template; the table and both lists are created here.
            Call LoadScreenParameters()
            If Not Ruler_Info Is Nothing Then
                Call LoadObjectToScreen()
            Else
                Ruler_Info = New CLS_RuleInfo
            End If
        Catch exc As Exception
            Call String.Format("Error al cargar la pantalla. Error: {0}",
                              exc.Message)
        End Try
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_Save.ItemClick
        GridControl1.Focus()
        Application.DoEvents()
        Try
            ' valida que existan los controles.
            If ControlIsValid() = True Then
                Dim o_DAL As New CLS_PrintRuleBAL
                '<<<<<<<<precode insert o update>>>>>>>>> 
                Ruler_Info.Nombre = TextEdit1.Text
                Ruler_Info.TemplateName = SearchLookUpEdit1.Text
                ' EditValue holds the TemplateId of the chosen row, because LoadTemplates sets
                ' ValueMember to TemplateId and DisplayMember to TemplateName.
                Ruler_Info.TemplateId = Me.SearchLookUpEdit1.EditValue
                Ruler_Info.Copias = Convert.ToInt32(Me.SpinEdit1.Value)
                Ruler_Info.PrinterName = Me.LookUpEdit1.Text
                Dim LTable As DataTable = CType(Me.GridControl1.DataSource, DataTable)
                ' Rules is emptied and rebuilt from every grid row in table order, so the order
                ' set with the up and down buttons is the order saved. The RuleId column is not
                ' read.
                Ruler_Info.Rules.Clear()
                If Not LTable Is Nothing Then
                    If LTable.Rows.Count > 0 Then
                        For Each oRow As DataRow In LTable.Rows
                            Dim itemadd As New CLS_RuleInfo.CLS_RuleFieldsInfo()

                            itemadd.RuleFieldName = oRow.Item("RuleFieldName")
                            itemadd.RuleFieldValue = oRow.Item("RuleFieldValue")
                            Ruler_Info.Rules.Add(itemadd)
                        Next
                    End If


                End If
                '<<<<<<<<ir al Dal save>>>>>>>>

                o_DAL.Save(Ruler_Info)

                MessageBox.Show("El registro se guardó exitosamente.", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' The form closes only after Save returns. A validation or save error lands in the
                ' Catch below and leaves the form open with its entries.
                Me.Close()
            End If

        Catch exc As Exception
            MessageBox.Show(String.Format("Error al grabar el registro. Error: {0}", exc.Message), "eFacturas Win Forms v4.0", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

    End Sub


    Private Sub ListBoxControl1_DoubleClick(sender As Object, e As EventArgs) Handles ListBoxControl1.DoubleClick
        Try
            ' The grid's source is the DataTable built in LoadScreenParameters. The new row gets
            ' only a field name, leaving RuleFieldValue as DBNull for the user to fill in.
            Dim ltable As DataTable = Me.GridControl1.DataSource


            Dim nRow As DataRow = ltable.NewRow

            ' With nothing selected, SelectedItem is Nothing, so ToString throws and the Catch
            ' shows the select-a-record message. Nothing stops the same field from being added
            ' twice.
            nRow.Item("RuleFieldName") = Me.ListBoxControl1.SelectedItem.ToString

            ltable.Rows.Add(nRow)
        Catch ex As Exception
            MessageBox.Show("Debe de seleccionar el registro que desea ingresar." & ex.Message)
        End Try
    End Sub

    Private Sub ButtonEditSearch_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' bEnableEvents blocks re-entry while the handler runs. The Finally restores it and the
        ' cursor even when an error occurs.
        If Me.bEnableEvents = True Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Passing Nothing opens the form modally, so LoadTemplates runs only after it
                ' closes and reloads the template lookup from the current template table.
                PerformFormatosDeImpresion(Nothing)
                Call LoadTemplates()
            Catch exc As Exception
                MessageBox.Show(String.Format("Error al mostrar la barra de estados. Error: {0}", exc.Message))
            Finally
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


    Private Sub btn_Find_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_Find.ItemClick
        ' Resets the inputs and empties the grid rows. Ruler_Info itself is not touched, so a
        ' later save still writes into the same instance.
        Call ClearScreen()
    End Sub

    Private Sub btn_Delete_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles cmd_Limpiar.ItemClick

        ' Removes the selected rows from the grid's bound DataTable, so they are left out of Rules
        ' on the next save.
        GridView1.DeleteSelectedRows()
    End Sub
    Private Sub LoadScreenParameters()
        Try
            ' ClearScreen runs while the grid has no DataSource yet, so its table step is skipped.
            Call ClearScreen()
            ' agrega las impresoras al control
            With Me.LookUpEdit1
                .Visible = True '
                With .Properties.Items
                    .BeginUpdate()
                    Try
                        ' Each installed printer name becomes an item after trimming. The Finally
                        ' makes sure EndUpdate runs even if enumerating the printers fails.
                        For Each printer As String In Drawing.Printing.PrinterSettings.InstalledPrinters
                            LookUpEdit1.Properties.Items.Add(printer.Trim)
                        Next
                    Finally
                        .EndUpdate()
                    End Try
                End With
                ' No printer is preselected, and ControlIsValid rejects a save until one is
                ' chosen.
                LookUpEdit1.SelectedIndex = -1
            End With

            ' metodo que consulta las plantillas de reportes y las agrega a     
            ' control de busqueda.
            Call LoadTemplates()
            ' crea tabla 
            Dim LtempTable As New DataTable("LtempTable")
            ' Column order matters: LoadObjectToScreen writes by index 1 and 2, so RuleFieldName
            ' and RuleFieldValue must stay second and third.
            LtempTable.Columns.Add(New DataColumn("RuleId", GetType(Integer)))
            LtempTable.Columns.Add(New DataColumn("RuleFieldName", GetType(String)))
            LtempTable.Columns.Add(New DataColumn("RuleFieldValue", GetType(String)))
            Me.GridControl1.DataSource = LtempTable
            ' Fills the list of selectable fields. It only appends, and it runs once per load.
            Call GetFields()


        Catch exc As Exception
            MessageBox.Show(If(exc.Message, String.Empty))
        End Try
    End Sub

    ''' <summary>
    ''' Copies Ruler_Info into the controls. Each rule becomes a new grid row, in list order, with
    ''' RuleId left empty.
    ''' </summary>
    Private Sub LoadObjectToScreen()
        Dim Buffer As CLS_RuleInfo = Ruler_Info
        '<<<<<<<<Codigo asignacion de campos>>>>>>>>

        With Buffer

            TextEdit1.Text = .Nombre
            SearchLookUpEdit1.EditValue = Convert.ToDecimal(.TemplateId)
            SpinEdit1.Value = .Copias
            LookUpEdit1.SelectedItem = .PrinterName
            If Not Buffer.Rules Is Nothing Then
                If Buffer.Rules.Count > 0 Then
                    For Each itemx As CLS_RuleInfo.CLS_RuleFieldsInfo In Buffer.Rules
                        ' GridView1 exposes the bound table through a DataView, so the DataTable
                        ' is reached through its Table property.
                        Dim oTable As DataTable = CType(GridView1.DataSource, DataView).Table
                        Dim rowadd As DataRow = oTable.NewRow

                        rowadd.Item(1) = itemx.RuleFieldName

                        rowadd.Item(2) = itemx.RuleFieldValue
                        oTable.Rows.Add(rowadd)
                    Next
                End If
            End If


            '<<<<<<<<Otras asignaciones>>>>>>>>
            Me.LookUpEdit1.Visible = True
        End With
        Buffer = Nothing

    End Sub


    Private Sub ClearScreen()
        Try
            ' <<<<<<<<inicalizacion de controles de pantallas>>>>>>>>

            TextEdit1.Text = String.Empty
            ' Template and printer return to no selection and copies to 1.
            SearchLookUpEdit1.EditValue = Nothing
            SpinEdit1.Value = 1
            LookUpEdit1.SelectedIndex = -1
            Dim oTable As DataTable = CType(Me.GridControl1.DataSource, DataTable)
            If Not oTable Is Nothing Then
                If oTable.Rows.Count > 0 Then
                    ' Clear removes the rows but keeps the columns, so the grid can take new
                    ' fields straight away.
                    oTable.Clear()
                End If
            End If
            Application.DoEvents()
        Catch exc As Exception
            MessageBox.Show(String.Format("Error al limpiar la pantalla. Error: {0}", exc.Message))
        End Try

    End Sub

    Private Sub GetFields()
        Try

            Dim oDs As DataSet

            ' The field list comes from the report data of the first series. A report DataSet is
            ' requested for an empty CLS_ComprobanteInfo, and only the column names of two of its
            ' tables are read.
            Dim s As List(Of CLS_SerieInfo) = (New CLS_SerieBAL).GetSeries

            If Not s Is Nothing AndAlso s.Count > 0 Then

                Dim oDal_Report As New CLS_ComprobanteBAL
                Dim objComprobante As New CLS_ComprobanteInfo
                oDs = oDal_Report.GetReportDataSource(objComprobante, s.Item(0))
                ' si el datset tiene tablas genera los datatable

                If Not oDs Is Nothing Then
                    If oDs.Tables.Count > 0 Then
                        Dim mTable As DataTable = oDs.Tables("eFacturas_FacturaElectronica")
                        Dim ofield As String
                        For Each mColumn As DataColumn In mTable.Columns
                            ' Each field is listed as "eFacturas_FacturaElectronica.ColumnName",
                            ' the Table.Field form the print rules are matched by. This text is
                            ' what gets stored as RuleFieldName.
                            ofield = String.Format("{0}.{1}", mTable.TableName, mColumn.ColumnName)
                            Me.ListBoxControl1.Items.Add(ofield)
                        Next

                        mTable = oDs.Tables("eFacturas_FacturaElectronicaPercepcionesDeduccionesConceptos")
                        For Each mColumn As DataColumn In mTable.Columns
                            ' The second table's fields use the same Table.Field form, with the
                            ' table name written out literally.
                            ofield = String.Format("{0}.{1}", "eFacturas_FacturaElectronicaPercepcionesDeduccionesConceptos", mColumn.ColumnName)
                            Me.ListBoxControl1.Items.Add(ofield)
                        Next
                    End If
                End If
            Else
                ' Without any series no field list can be built, so the list box stays empty and
                ' only a warning is shown.
                DevExpress.XtraEditors.XtraMessageBox.Show("No existen series para reportes", "Consulta de Reportes", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch exc As Exception
            MessageBox.Show(String.Concat("Error al llenar la pantalla. Error: ", exc.Message))
        End Try


    End Sub

    ''' <summary>
    ''' Checks the name, the template, the printer and at least one grid row, in that order. The
    ''' first failure focuses its control and throws with its message, which btn_Save's Catch
    ''' displays, so this returns True or throws, never False.
    ''' </summary>
    Private Function ControlIsValid() As Boolean
        Try
            If String.IsNullOrEmpty(Me.TextEdit1.Text) Then
                Me.TextEdit1.Focus()
                Throw New Exception("No ha especificado el nombre del formato, por favor verifique")
            End If
            ' A template counts as missing when EditValue is Nothing or the editor still shows the
            ' placeholder text.
            If SearchLookUpEdit1.EditValue = Nothing OrElse SearchLookUpEdit1.Text = "Seleccione reporte" Then
                Me.SearchLookUpEdit1.Focus()
                Throw New Exception("No ha especificado la plantilla, por favor verifique")
            End If
            If Me.LookUpEdit1.SelectedIndex < 0 Then
                Me.LookUpEdit1.Focus()
                Throw New Exception("No ha especificado la impresora , por favor verifique")
            End If


            If CType(Me.GridControl1.DataSource, DataTable).Rows.Count <= 0 Then
                Me.GridControl1.Focus()
                Throw New Exception("El grid de detalle debe estar cargado por lo menos con un registro")
            End If

            Return True

        Catch exc As Exception


            Throw New Exception(exc.Message)
        End Try
    End Function

    Private Sub LoadTemplates()
        Try
            ' If loading fails, the lookup keeps whatever source it had before and only a message
            ' is shown.
            Dim oTable As DataTable = (New CLS_PrintTemplateBAL).GetPrintTemplatesTable()
            With Me.SearchLookUpEdit1
                .Properties.DataSource = oTable
                .Properties.NullText = "Seleccione alguna plantilla"
                .Properties.DisplayMember = "TemplateName"
                .Properties.ValueMember = "TemplateId"
            End With
        Catch exc As Exception
            MessageBox.Show(String.Format("Error al llenar la información de reporte. Error: {0}", exc.Message))
        End Try

    End Sub

    Public Sub PerformFormatosDeImpresion(Parent As System.Windows.Forms.Form)
        ' With a parent form, the new form opens as a non-modal MDI child and this returns at
        ' once. With Nothing, it opens as a dialog and this waits until it closes.
        Dim frm As New xFEC710011
        If Not Parent Is Nothing Then
            frm.MdiParent = Parent
            frm.Show()
        Else
            frm.ShowDialog()
        End If
    End Sub

    Private Sub btn_btnUp_Click(sender As Object, e As EventArgs) Handles btn_Limpiar.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Exit Sub inside the Try still runs the Finally, so the cursor is reset even when
            ' there is nothing to move.
            If Me.GridView1.GetFocusedRow Is Nothing Then Exit Sub
            ' The first row, index 0, cannot move up.
            If Me.GridView1.GetFocusedDataSourceRowIndex <= 0 Then Exit Sub


            ' Rows swap contents rather than positions. Example: row 0 holds A and row 1 holds B,
            ' with focus on B. iRow1 is B's row, MovePrev focuses row 0 so iRow2 is A's row, and
            ' after the swap row 0 holds B and keeps the focus, so repeated clicks keep raising
            ' the same field.
            Dim iRow1 As DataRow = Me.GridView1.GetFocusedDataRow
            Me.GridView1.MovePrev()
            Dim iRow2 As DataRow = Me.GridView1.GetFocusedDataRow


            Dim avar1 As String = iRow1.Item("RuleFieldName")
            Dim value As Object = String.Empty
            ' A DBNull value is carried over as an empty string, so after a swap both rows hold
            ' text rather than DBNull.
            If Not IsDBNull(iRow1.Item("RuleFieldValue")) Then value = iRow1.Item("RuleFieldValue").ToString
            Dim avar2 As String = iRow2.Item("RuleFieldName")
            Dim value2 As String = String.Empty
            If Not IsDBNull(iRow2.Item("RuleFieldValue")) Then value2 = iRow2.Item("RuleFieldValue").ToString

            iRow1.BeginEdit()

            iRow1.Item("RuleFieldName") = avar2
            iRow1.Item("RuleFieldValue") = value2
            iRow1.EndEdit()
            iRow2.BeginEdit()
            iRow2.Item("RuleFieldName") = avar1

            iRow2.Item("RuleFieldValue") = value

            iRow2.EndEdit()

        Catch ex As Exception

            MessageBox.Show(String.Format("No se puede desplazar el registro a subir. Error: {0}", ex.Message))

        Finally

            Me.SetProgramMessage(String.Empty)
            Me.bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btn_BtnDown_Click(sender As Object, e As EventArgs) Handles btn_Add_Field.Click

        Me.Cursor = Cursors.WaitCursor
        Try
            If Me.GridView1.GetFocusedRow Is Nothing Then Exit Sub
            ' The last row, index RowCount - 1, cannot move down.
            If Me.GridView1.GetFocusedDataSourceRowIndex >= Me.GridView1.RowCount - 1 Then Exit Sub

            ' Mirrors the up button: MoveNext makes iRow2 the row below, the two rows exchange
            ' name and value, and focus stays on the lower row, which now holds the moved field.
            Dim iRow1 As DataRow = Me.GridView1.GetFocusedDataRow
            Me.GridView1.MoveNext()
            Dim iRow2 As DataRow = Me.GridView1.GetFocusedDataRow
            Dim avar1 As String = iRow1.Item("RuleFieldName")
            Dim value As Object = String.Empty
            If Not IsDBNull(iRow1.Item("RuleFieldValue")) Then value = iRow1.Item("RuleFieldValue").ToString
            Dim avar2 As String = iRow2.Item("RuleFieldName")
            Dim value2 As String = String.Empty
            If Not IsDBNull(iRow2.Item("RuleFieldValue")) Then value2 = iRow2.Item("RuleFieldValue").ToString

            iRow1.BeginEdit()

            iRow1.Item("RuleFieldName") = avar2
            iRow1.Item("RuleFieldValue") = value2
            iRow1.EndEdit()
            iRow2.BeginEdit()
            iRow2.Item("RuleFieldName") = avar1

            iRow2.Item("RuleFieldValue") = value

            iRow2.EndEdit()

        Catch ex As Exception

            MessageBox.Show(String.Format("No se puede desplazar el registro a bajar. Error: {0}", ex.Message))

        Finally

            Me.SetProgramMessage(String.Empty)
            Me.bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub


End Class
