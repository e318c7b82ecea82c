' Supplies the lookup help for this form and fills in related data once a value is picked.
' gr_ButtonPressed, gr_HelpRequested and gr_KeyUp send the control to EvalueteTag and show any
' error in a message box. gr_LookUpEditHelp turns a field template into a CLS_TabEstInfo column
' description, builds a filter clause and runs CLS_PERFORMHELP against the control.
' gr_SelectRelated reads the control's Tag and fills the branch or client text boxes from the
' business layer, keeping the chosen records in the two fields below. bEnableEvents is the shared
' flag that stops a lookup from starting again while one is running.
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors

Imports LORVAVEX.MINETRA.eFacturas.EntityObjects
Imports LORVAVEX.MINETRA.eFacturas.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid

Partial Public Class xFEC501011
    Inherits eBookGeneralRibbonForm


    ''' <summary>
    ''' Holds the last client found by gr_SelectRelated. During a lookup it briefly holds a probe
    ''' object with only Id set, and that probe stays here if no client matches.
    ''' </summary>
    Private clienteRelacionado As CLS_ClienteInfo
    ''' <summary>
    ''' Set to the first branch returned by oSucursalBAL.GetSucursales when a HEADTABLE control gets
    ''' a value. It is not reset when that control is cleared.
    ''' </summary>
    Private sucursalSeleccionada As CLS_SurcursalInfo

#Region "General Help"
    ''' <summary>
    ''' pTableName is a book key, not a table name: the table that is queried is the book's header
    ''' table. pFields supplies the columns, at most six of them, in template order.
    ''' </summary>
    Private Sub gr_LookUpEditHelp(ByVal pSender As Object, ByVal pTableName As String, ByVal pFields As CLS_Template_Field_Collection)
        Dim nTabEst As CLS_TabEstInfo
        Dim nField As CLS_Template_Fields
        Dim oTabEstFields As CLS_Template_Field_Collection = New CLS_Template_Field_Collection
        Dim nFilter As String = String.Empty

        ' If events are already disabled, for example during another lookup or during the
        ' programmatic tab below, the whole call does nothing.
        If bEnableEvents Then
            Try
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                ' The help window reads from the header table of the book found by pTableName, so
                ' two books that share a header table show the same rows.
                Dim nBook As String = New CLS_Book().GetBook(pTableName).HeaderTableName
                Dim nTableName As String = nBook
                'Se copia la tabla definida como tabla de ayuda.
                nTabEst = New CLS_TabEstInfo()

                With nTabEst
                    .Description = "Select Help"
                    .TableName = nTableName

                    If (Not pFields Is Nothing) Then
                        If pFields.Count > 0 Then
                            ' Only the collection returned by getBaseFields is shown. If it comes
                            ' back empty or Nothing, nTabEst keeps no columns beyond its defaults.
                            oTabEstFields = CLS_Template_Field_Collection.getBaseFields(pFields)
                            If ((Not oTabEstFields Is Nothing) AndAlso (oTabEstFields.Count > 0)) Then
                                Dim Index As Integer = 0
                                For Each nField In oTabEstFields
                                    ' Nothing entries are skipped without using up a slot. With a
                                    ' template of [A, Nothing, B], B becomes Field2/Header2 rather
                                    ' than Field3.
                                    If (Not nField Is Nothing) Then
                                        ' Slots 0 to 5 map to Field1 to Field6. A seventh or later
                                        ' field still raises Index but matches no Case, so it is
                                        ' dropped.
                                        Select Case Index
                                            Case 0
                                                .Field1 = nField.FieldName
                                                .Header1 = nField.Description
                                            Case 1
                                                .Field2 = nField.FieldName
                                                .Header2 = nField.Description
                                            Case 2
                                                .Field3 = nField.FieldName
                                                .Header3 = nField.Description
                                            Case 3
                                                .Field4 = nField.FieldName
                                                .Header4 = nField.Description
                                            Case 4
                                                .Field5 = nField.FieldName
                                                .Header5 = nField.Description
                                            Case 5
                                                .Field6 = nField.FieldName
                                                .Header6 = nField.Description
                                        End Select
                                        Index = Index + 1
                                    End If
                                Next
                            End If
                        End If
                    End If
                End With

                ' PredefinedFilter is appended after an "and", so it must be a bare condition. For
                ' example "Activo = 1" becomes "and Activo = 1". If the value is blank, no clause
                ' is added.
                Dim FilterClause As String = IIf(PredefinedFilter.Trim() <> String.Empty, "and " & PredefinedFilter, String.Empty)

                ' Users who lack the User permission but have ModelFEC only see rows whose
                ' Vendedor matches their own login.
                If gUsuario.Permisos(eBOOK.CatalogosTypes.User) = False AndAlso gUsuario.Permisos(eBOOK.CatalogosTypes.ModelFEC) = True Then
                    ' Single quotes in the login are doubled so the value stays inside the SQL
                    ' string literal. A login of ab'c gives " and Vendedor = 'ab''c'", and after
                    ' the filter above the full clause is "and Activo = 1 and Vendedor = 'ab''c'".
                    FilterClause &= " and Vendedor = '" & Replace(gUsuario.Login, "'", "''") & "'"
                Else
                    FilterClause &= String.Empty
                End If

                Dim nPerformHelp As New CLS_PERFORMHELP(pSender, nTabEst, False, FilterClause, 0)
                nPerformHelp.PerformHelp()


                ' When the help leaves a value in the control, events are switched on only while
                ' focus moves to the next control, so that control's handlers can react. They are
                ' switched off again before Finally runs.
                If pSender.Text <> String.Empty Then
                    bEnableEvents = True
                    ProcessTabKey(True)
                    bEnableEvents = False
                End If

                nTabEst = Nothing
            Catch ex As Exception
                ' The original exception is not passed on as an inner exception. Only its message
                ' text reaches the caller, after the Spanish prefix.
                Throw New Exception(String.Format("Ha ocurrido un error al desplegar la ayuda correspondiente del Control del libro." & vbNewLine & "{0}", ex.Message))
            Finally
                ' This runs on success and on failure, so the cursor and the event flag are always
                ' restored. Without it, one failed lookup would leave every later lookup disabled.
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The behaviour depends on the control's Tag. HEADTABLE fills the branch box and RELATEDTO
    ''' fills the client boxes. Any other Tag, or a sender that is not a Control, does nothing.
    ''' </summary>
    Private Sub gr_SelectRelated(ByVal pSender As Object)
        Try
            If Not pSender Is Nothing Then
                Dim Ctrl As Control = TryCast(pSender, Control)
                If Not Ctrl Is Nothing Then
                    Dim nTag As String = Ctrl.Tag
                    If nTag = "HEADTABLE" Then
                        If Not String.IsNullOrEmpty(pSender.Text) Then
                            ' The branch does not depend on the text that was entered. Any
                            ' non-empty value selects the first branch returned. If no branches
                            ' are returned, the text box and the field stay as they were.
                            Dim nSucursales As List(Of CLS_SurcursalInfo) = oSucursalBAL.GetSucursales()
                            If ((Not nSucursales Is Nothing) AndAlso (nSucursales.Count > 0)) Then
                                Me.sucursalSeleccionada = nSucursales(0)
                                Me.txtSucursal.Text = nSucursales(0).Nombre
                            End If
                        Else
                            ' Only the text box is cleared here. sucursalSeleccionada keeps the
                            ' earlier branch.
                            Me.txtSucursal.Text = String.Empty
                        End If
                    ElseIf nTag = "RELATEDTO" Then

                        If Not String.IsNullOrEmpty(pSender.Text) Then

                            If Me.lblnCargarCliente = True Then
                                Dim nClientes As List(Of CLS_ClienteInfo) = New List(Of CLS_ClienteInfo)

                                clienteRelacionado = New CLS_ClienteInfo()

                                ' The client Id comes from the control's EditValue, not from its
                                ' Text. The sender is late-bound, so any object that has Text and
                                ' EditValue members is accepted.
                                clienteRelacionado.Id = pSender.EditValue

                                nClientes = oClienteBAL.FindBy(clienteRelacionado)

                                If nClientes.Count > 0 Then
                                    ' Only the first matching client is used. Each value is
                                    ' trimmed before it is shown.
                                    Me.txtRfc.Text = nClientes(0).Rfc.ToString().Trim
                                    Me.txtNombreComercial.Text = nClientes(0).NombreComercial.ToString().Trim
                                    Me.txtRazonSocial.Text = nClientes(0).RazonSocial.ToString().Trim
                                    Me.txtRegimenFiscal.Text = nClientes(0).RegimenFiscalReceptor.ToString().Trim
                                    Me.txtEmail.Text = nClientes(0).Email.ToString().Trim
                                    ' The postal code comes from the client's fiscal address and
                                    ' is not trimmed, unlike the fields above.
                                    Me.txtCodigoPostal.Text = nClientes(0).DomicilioFical.CodigoPostal()

                                    ' An empty UsoCFDI on the client keeps whatever the user
                                    ' already had in txtUsoCFDI instead of blanking it.
                                    Me.txtUsoCFDI.Text = If(String.IsNullOrEmpty(nClientes(0).UsoCFDI.ToString().Trim) = True, Me.txtUsoCFDI.Text, nClientes(0).UsoCFDI.ToString().Trim)
                                    ' This replaces the Id-only probe with the full client record
                                    ' that was found.
                                    Me.clienteRelacionado = nClientes(0)
                                End If
                            End If

                            Me.lblnCargarCliente = True

                        Else
                            ' Clearing the control empties the client boxes, but txtUsoCFDI and
                            ' clienteRelacionado keep their values.
                            Me.txtNombreComercial.Text = String.Empty
                            Me.txtRazonSocial.Text = String.Empty
                            Me.txtEmail.Text = String.Empty
                            Me.txtRfc.Text = String.Empty
                            Me.txtRegimenFiscal.Text = String.Empty
                            Me.txtCodigoPostal.Text = String.Empty
                        End If
                    End If
                    pSender.Tag = nTag
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Ha ocurrido un error al realizar la selección de la información relacionada." & vbNewLine & "{0}", ex.Message))
        End Try
    End Sub

#End Region

#Region "Extended Help Creations"

    ''' <summary>
    ''' Builds the file lookup columns in display order: layer, file, size, file date and date
    ''' added, with BaseField values 1 to 5.
    ''' </summary>
    Private Function GetFilesHelpFields() As CLS_Template_Field_Collection
        Dim nField As CLS_Template_Fields

        Try
            Dim nTemplateField As CLS_Template_Field_Collection = New CLS_Template_Field_Collection()
            Dim nTemplateFields As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nTemplateFields

            ' Each entry is a separate CLS_Template_Fields instance. If nField were reused without
            ' New, the collection would hold the same object several times with the last values
            ' set.
            nField.FieldName = "Layer"
            nField.Description = "Capa"
            nField.BaseField = 1
            nTemplateField.Add(nField)

            Dim nFieldsPAEEX_Files As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nFieldsPAEEX_Files

            nField.FieldName = "File"
            nField.Description = "File"
            nField.BaseField = 2
            nTemplateField.Add(nField)

            Dim nFieldsPAEEX_Cierre As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nFieldsPAEEX_Cierre

            nField.FieldName = "Size"
            nField.Description = "Tamaño"
            nField.BaseField = 3
            nTemplateField.Add(nField)

            nField = New CLS_Template_Fields()
            nField.FieldName = "Date_File"
            nField.Description = "Fecha"
            nField.BaseField = 4
            nTemplateField.Add(nField)

            nField = New CLS_Template_Fields()
            nField.FieldName = "Date_Added"
            nField.Description = "Agregado"
            nField.BaseField = 5
            nTemplateField.Add(nField)

            Return nTemplateField

        Catch ex As Exception
            Throw New Exception(String.Format("Ha ocurrido un error al inicializar las propiedades del formulario." & vbNewLine & "{0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Builds a two-column lookup template of year and month, with BaseField values 1 and 2.
    ''' </summary>
    Private Function GetPeriodHelpFields() As CLS_Template_Field_Collection
        Dim nField As CLS_Template_Fields

        Try
            Dim nTemplateField As CLS_Template_Field_Collection = New CLS_Template_Field_Collection()
            Dim nTemplateFields As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nTemplateFields

            nField.FieldName = "Year"
            nField.Description = "Year"
            nField.BaseField = 1
            nTemplateField.Add(nField)

            Dim nFieldsPAEEX_Cierre As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nFieldsPAEEX_Cierre

            nField.FieldName = "Month"
            nField.Description = "Mes"
            nField.BaseField = 2
            nTemplateField.Add(nField)

            Return nTemplateField

        Catch ex As Exception
            Throw New Exception(String.Format("Ha ocurrido un error al inicializar las propiedades del formulario." & vbNewLine & "{0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Builds a four-column template for period tax files, with BaseField values 1 to 4 in the
    ''' order they are added.
    ''' </summary>
    Private Function GetPeriodTaxHelpFields() As CLS_Template_Field_Collection
        Dim nField As CLS_Template_Fields

        Try
            Dim nTemplateField As CLS_Template_Field_Collection = New CLS_Template_Field_Collection()
            Dim nTemplateFields As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nTemplateFields

            nField.FieldName = "File"
            nField.Description = "File"
            nField.BaseField = 1
            nTemplateField.Add(nField)

            Dim nFieldsPAEEX_Files As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nFieldsPAEEX_Files

            nField.FieldName = "Descripción"
            nField.Description = "Mes"
            nField.BaseField = 2
            nTemplateField.Add(nField)

            Dim nFieldsPAEEX_Cierre As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nFieldsPAEEX_Cierre

            nField.FieldName = "Description"
            nField.Description = "Description"
            nField.BaseField = 3
            nTemplateField.Add(nField)

            nField = New CLS_Template_Fields()
            nField.FieldName = "Description_Tax"
            nField.Description = "Description_Tax"
            nField.BaseField = 4
            nTemplateField.Add(nField)

            Return nTemplateField

        Catch ex As Exception
            Throw New Exception(String.Format("Ha ocurrido un error al inicializar las propiedades del formulario." & vbNewLine & "{0}", ex.Message))
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Builds a three-column template of code, name and type. Every column here is given BaseField
    ''' 1.
    ''' </summary>
    Private Function GetCodeHelpFields() As CLS_Template_Field_Collection
        Dim nField As CLS_Template_Fields

        Try
            Dim nTemplateField As CLS_Template_Field_Collection = New CLS_Template_Field_Collection()
            Dim nTemplateFields As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nTemplateFields

            nField.FieldName = "Code"
            nField.Description = "Código"
            nField.BaseField = 1
            nTemplateField.Add(nField)

            Dim nFieldsPAEEX_Files As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nFieldsPAEEX_Files

            nField.FieldName = "FirstName"
            nField.Description = "Descripción"
            nField.BaseField = 1
            nTemplateField.Add(nField)

            Dim nFieldsPAEEX_Cierre As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nFieldsPAEEX_Cierre

            nField.FieldName = "Type"
            nField.Description = "Tipo"
            nField.BaseField = 1
            nTemplateField.Add(nField)

            Return nTemplateField

        Catch ex As Exception
            Throw New Exception(String.Format("Ha ocurrido un error al inicializar las propiedades del formulario." & vbNewLine & "{0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Builds a year and month template. Both columns are given BaseField 1.
    ''' </summary>
    Private Function GetYearMonthHelpFields() As CLS_Template_Field_Collection
        Dim nField As CLS_Template_Fields

        Try
            Dim nTemplateField As CLS_Template_Field_Collection = New CLS_Template_Field_Collection()
            Dim nTemplateFields As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nTemplateFields

            nField.FieldName = "Year"
            nField.Description = "Year"
            nField.BaseField = 1
            nTemplateField.Add(nField)

            Dim nFieldsPAEEX_Files As CLS_Template_Fields = New CLS_Template_Fields()
            nField = nFieldsPAEEX_Files

            nField.FieldName = "Month"
            nField.Description = "Mes"
            nField.BaseField = 1
            nTemplateField.Add(nField)

            Return nTemplateField

        Catch ex As Exception
            Throw New Exception(String.Format("Ha ocurrido un error al inicializar las propiedades del formulario." & vbNewLine & "{0}", ex.Message))
        End Try
    End Function

#Region "Others Routines"

    ''' <summary>
    ''' Errors are shown as a warning instead of being passed on, so a failed lookup does not escape
    ''' the event handler.
    ''' </summary>
    Private Sub gr_ButtonPressed(ByVal pSender As Object, ByVal e As ButtonPressedEventArgs)
        Try
            Me.EvalueteTag(pSender)
        Catch ex As Exception
            MessageBox.Show(String.Format("Help: {0}", ex.Message), "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub gr_HelpRequested(ByVal pSender As Object, ByVal e As EventArgs)
        Try
            Me.EvalueteTag(pSender)
        Catch ex As Exception
            MessageBox.Show(String.Format("Help: {0}", ex.Message), "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' F4 opens the same help as the edit button and the help request.
    ''' </summary>
    Private Sub gr_KeyUp(ByVal pSender As Object, ByVal e As KeyEventArgs)
        Try
            If e.KeyCode = Keys.F4 Then
                Me.EvalueteTag(pSender)
            End If

            If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
                ' Delete or Backspace clears the whole EditValue, not just one character, so a
                ' partly edited lookup value cannot remain.
                pSender.EditValue = String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Help: {0}", ex.Message), "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub gr_LostFocus(ByVal pSender As Object, e As EventArgs)
        Try
            ' The comparison is exact and case-sensitive, so only the text "ESPECIFICO" locks
            ' chkAplicar.
            If Me.txtTipo.Text = "ESPECIFICO" Then
                If Me.chkAplicar.Checked Then
                    ' The box is unchecked and Calcular is run only if it was checked before, so
                    ' totals are recalculated only when the state really changes.
                    Me.chkAplicar.Checked = False

                    Me.Calcular()
                End If

                Me.chkAplicar.Enabled = False
            Else
                ' Any other type, including empty text, lets the user toggle chkAplicar again.
                Me.chkAplicar.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Validar Campo: {0}", ex.Message), "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

End Class
