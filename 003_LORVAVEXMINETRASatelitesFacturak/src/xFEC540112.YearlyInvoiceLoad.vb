' Loads one year's issued invoices into the master grid of a ribbon form, and checks a license
' serial. CargaFacturasPorAnio drives the load: it resolves which eBook database to query, then
' calls ObtenComprobantesAnio for the v33 CFD version or the comprobante business layer directly
' for other versions. It then filters, trims and enriches the rows and builds a DataSet that
' relates each invoice's ffSerie to payment-reception comprobantes. Both loaders read cbDate,
' StrBusquedaOperac and StrOIMD from form state, and bEnableEvents keeps a load from starting
' while another is running.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Facturak


Partial Public Class xFEC540112
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private ColCancelacion As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Grid check-mark selection, cleared in Finally after each load that gets past the re-entry
    ''' guard, so no marks carry over to rows of the newly bound table.
    ''' </summary>
    Private chkOperacion As WinForms.Common.GridCheckMarksSelection

    ''' <summary>
    ''' A blank or whitespace StrBusquedaOperac selects the plain invoice queries; any other value
    ''' selects the operation queries filtered by it. StrOIMD is passed only to the
    ''' database-specific operation queries.
    ''' </summary>
    Private StrBusquedaOperac, StrOIMD As String
    ''' <summary>
    ''' Only chooses the window title wording, "Contables" or "sin Efecto Contable".
    ''' </summary>
    Private bContables As Boolean

    ''' <summary>
    ''' Carga las facturas emitidas del año indicado
    ''' </summary>
    Public Sub CargaFacturasPorAnio(ByVal anio As Integer, ByVal OptionC As Integer)
        ' Re-entry guard: while a load is running, the flag is False and this call does nothing.
        ' The Return comes before the Try, so Finally restores the flag only for calls that pass
        ' this point.
        If Not Me.bEnableEvents Then Return
        Me.bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            'Mostramos la pantalla de carga
            If Not SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.ShowWaitForm()
            End If
            ' Index 0 of cbDate means all periods and any other index means one period; here it
            ' only changes the wait text, and ObtenComprobantesAnio reads the period itself.
            If cbDate.SelectedIndex > 0 Then
                SplashScreenManager1.SetWaitFormDescription("Encontrando los Comprobantes por Periodo de Comercial Ejemplo")
            Else
                SplashScreenManager1.SetWaitFormDescription("Encontrando los Comprobantes de Comercial Ejemplo")
            End If
            ' Tabla de datos 
            Dim Dt_Data As DataTable
            ' Objeto de comprobantes para cargar los datos 
            Dim objComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
            ' The PAC key is kept as text and converted with CInt only on the non-v33 paths; a
            ' non-numeric key throws there and ends in the Catch.
            Dim FPAC As String = CStr(ObtenClavePAC(btnSelectPAC.Text))

            Me.Text = String.Format("Registro de Ventas {0} del Año {1} ", CStr(IIf(bContables, "Contables", "sin Efecto Contable")), anio)
            ' Years up to 2008 are rejected: 2008 shows the warning and leaves the grid as it was,
            ' while 2009 proceeds.
            If anio > 2008 Then
                ' The shared configuration is loaded lazily on first use and reused by later
                ' loads.
                If gGeneralConfig Is Nothing Then
                    gGeneralConfig = (New CLS_GeneralConfigBAL).LoadGeneralConfiguracion()
                End If

                Dim objProject As CHK_NET.EntityObjects.CLS_ProjectInfo = New CHK_NET.EntityObjects.CLS_ProjectInfo()
                Dim EbookDatabase As String

                EbookDatabase = FindProjectSinfGuardata("eBOOKDatabase")
                ' The project lookup runs only when the configured eBOOKDatabase name is blank;
                ' otherwise objProject stays the fresh CLS_ProjectInfo created above and the
                ' configured name is used.
                If String.IsNullOrWhiteSpace(EbookDatabase) Then
                    ' An unset project id falls back to the global project code before any lookup.
                    If gGeneralConfig.IdSINFProject = 0 Then
                        gGeneralConfig.IdSINFProject = CInt(EVRERA.GLOBAL.CONFIG.ProjectCode)
                    End If
                    Dim lsProxy As New Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                    lsProxy.LicenseServiceActive()

                    objProject = New Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(gGeneralConfig.IdSINFProject)

                    ' The license service is asked for the project only when the local lookup
                    ' returns Nothing.
                    If objProject Is Nothing Then
                        objProject = lsProxy.GetProject(gGeneralConfig.IdSINFProject)
                    End If
                End If

                ' Cargamos las facturas del año capturado
                If String.IsNullOrEmpty(StrBusquedaOperac.Trim) Then

                    ' For v33 the database name is chosen in this order: a project with Id > 0
                    ' supplies its EbookDatabase; otherwise the configured name; otherwise an
                    ' empty string. An empty string makes ObtenComprobantesAnio use the query
                    ' overloads that take no database name.
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v33 Then
                        If Not objProject Is Nothing AndAlso objProject.Id > 0 Then
                            Dt_Data = ObtenComprobantesAnio(anio, objProject.EbookDatabase, "Facturas")
                        Else
                            If Not String.IsNullOrWhiteSpace(EbookDatabase) Then
                                Dt_Data = ObtenComprobantesAnio(anio, EbookDatabase, "Facturas")
                            Else
                                Dt_Data = ObtenComprobantesAnio(anio, String.Empty, "Facturas")
                            End If
                        End If

                    Else

                        ' Other CFD versions query the whole year by PAC key and ignore the cbDate
                        ' period.
                        Dt_Data = objComprobanteBAL.GetComprobantesEmitidosTable(anio, CInt(FPAC))
                    End If

                Else
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v33 Then
                        If Not objProject Is Nothing AndAlso objProject.Id > 0 Then
                            Dt_Data = ObtenComprobantesAnio(anio, objProject.EbookDatabase, "Operaciones")
                        Else
                            If Not String.IsNullOrWhiteSpace(EbookDatabase) Then
                                Dt_Data = ObtenComprobantesAnio(anio, EbookDatabase, "Operaciones")
                            Else
                                Dt_Data = ObtenComprobantesAnio(anio, String.Empty, "Operaciones")
                            End If
                        End If

                    Else

                        ' Same whole-year query as above, restricted to the operations matching
                        ' StrBusquedaOperac.
                        Dt_Data = objComprobanteBAL.GetComprobantesEmitidosWithOperationTable(anio, CInt(FPAC), Me.StrBusquedaOperac)

                    End If

                End If

                ' OptionC > 0 keeps only rows that have an eFolioFiscal, and zero or less keeps
                ' only rows without one. Select returns a separate array, so removing rows while
                ' looping over it is allowed.
                If OptionC > 0 Then
                    For Each dr As System.Data.DataRow In Dt_Data.Select("[eFolioFiscal] IS NULL")
                        Dt_Data.Rows.Remove(dr)
                    Next
                Else
                    For Each dr As System.Data.DataRow In Dt_Data.Select("[eFolioFiscal] IS NOT NULL")
                        Dt_Data.Rows.Remove(dr)
                    Next
                End If

                SplashScreenManager1.SetWaitFormDescription("Se encontraron los Comprobantes de la empresa Comercial Ejemplo")
                Dim IsNotInSer As Boolean = False
                If Dt_Data IsNot Nothing Then
                    ' An invoice whose CveTipoOperacion equals any Serie from GetSeriesPAG is
                    ' dropped from the result. Every other invoice adds its ffSerie to the filter
                    ' text passed to GetComprobantesByUUIDs.
                    Dim Dt_Series As DataTable = New BusinessLayer.CLS_SerieBAL().GetSeriesPAG
                    Dim Lr_Comp58 As New List(Of DataRow)
                    Dim NomSerie As String = String.Empty
                    For Each row2 As System.Data.DataRow In Dt_Data.Rows

                        For Each row As System.Data.DataRow In Dt_Series.Rows

                            If row2.Item("CveTipoOperacion").ToString = row.Item("Serie").ToString Then

                                Lr_Comp58.Add(row2)
                                IsNotInSer = True
                                Exit For

                            Else
                                ' IsNotInSer ends as True only when a match triggered Exit For, so
                                ' its value after the inner loop decides for the current row
                                ' alone.
                                IsNotInSer = False
                            End If

                        Next

                        ' Example: unmatched rows with ffSerie A and then B give NomSerie =
                        ' ffSerie.ToString='A' or ffSerie.ToString='B'.
                        If IsNotInSer = False Then
                            If String.IsNullOrEmpty(NomSerie) Then
                                NomSerie = String.Format("ffSerie.ToString='{0}'", row2.Item("ffSerie").ToString)
                            Else
                                NomSerie = String.Concat(NomSerie, String.Format(" or ffSerie.ToString='{0}'", row2.Item("ffSerie").ToString))
                            End If
                        End If

                    Next

                    Dim DtValRpu As DataTable = New BusinessLayer.Complementos.CLS_RecepcionPagosBAL().GetComprobantesByUUIDs(NomSerie, CLS_ComprobanteInfo.eCFDDirection.Issued)

                    ' Matched rows are removed only after the outer loop, because changing
                    ' Dt_Data.Rows while enumerating it with For Each would throw.
                    For Each Ln_V As DataRow In Lr_Comp58
                        Dt_Data.Rows.Remove(Ln_V)
                    Next

                    ' A result with no columns gets an ffSerie column, because the relation built
                    ' below needs that child column.
                    If DtValRpu.Columns.Count = 0 Then
                        DtValRpu.Columns.Add("ffSerie", System.Type.GetType("System.String"))
                    End If


                    ' Adds a readable status text beside the numeric eStatusCancelacion; rows
                    ' whose status is null keep a null text.
                    If Dt_Data.Columns.Contains("eStatusCancelacion") Then
                        If Not Dt_Data.Columns.Contains("eStatusCancelacionTexto") Then
                            Dt_Data.Columns.Add("eStatusCancelacionTexto", GetType(String))
                        End If

                        For Each xRow As DataRow In Dt_Data.Rows
                            If Not IsDBNull(xRow("eStatusCancelacion")) Then
                                xRow("eStatusCancelacionTexto") =
                                    BusinessLayer.CLS_CancelacionCFDI.GetEstatusCancelacion(CType(CInt(xRow("eStatusCancelacion")), CLS_ComprobanteInfo.eEstatusCancelacion))
                            End If
                        Next
                    End If 'If Dt_Data.Columns.Contains("eStatusCancelacion") Then

                    ' The relation and the grid binding below find the tables by these names.
                    Dt_Data.TableName = "FacturasEmitidas"
                    DtValRpu.TableName = "ComprobantesRpu"
                    SplashScreenManager1.SetWaitFormDescription("Cargando los Complementos Asociados...")

                    ' Declared As Object, so GetDiccionarioOperacion is resolved late-bound at run
                    ' time.
                    Dim objOper As Object = New CLS_OperacionBAL
                    Dim DtOperacion As DataTable = objOper.GetDiccionarioOperacion(Me.StrBusquedaOperac)

                    For Each Rw As DataRow In Dt_Data.Rows
                        ' Both values are written into the filter without quotes. Only the first
                        ' matching dictionary row is copied into CveOperacion and
                        ' DescripcionOperacion, and rows with no match keep their existing values.
                        Dim DttOp() As System.Data.DataRow = DtOperacion.Select(String.Format("IdDiccionario ={0} And Clave = {1}", Rw("IdDiccionario"), Rw("CveTipoOperacion")))
                        If DttOp IsNot Nothing Then
                            If DttOp.Length > 0 Then
                                Rw("CveOperacion") = DttOp(0)("CveOperacion")
                                Rw("DescripcionOperacion") = DttOp(0)("DescripcionOperacion")
                            End If

                        End If
                    Next

                    Dim dataSet As New System.Data.DataSet("KardexXFacturas")
                    dataSet.Tables.Add(Dt_Data)
                    dataSet.Tables.Add(DtValRpu)
                    ' Relates each invoice's ffSerie to the payment comprobantes with the same
                    ' ffSerie. Passing False creates no unique or foreign-key constraints, so
                    ' repeated ffSerie values in either table are accepted.
                    Dim Relacion = New System.Data.DataRelation("RelacionCFDIs", Dt_Data.Columns("ffSerie"), DtValRpu.Columns("ffSerie"), False)
                    dataSet.Relations.Add(CType(Relacion, System.Data.DataRelation))
                    ' Binding the parent table of a DataSet that holds RelacionCFDIs lets the grid
                    ' reach the matching ComprobantesRpu rows through that relation.
                    grdControlMaestro.DataSource = dataSet.Tables("FacturasEmitidas")
                End If
            Else
                MessageBox.Show("El año capturado debe ser mayor a 2008.", "Registro de Ventas", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ' The wait form is closed before the error box is shown, so the message is not hidden
            ' behind it. Finally checks visibility again before closing.
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
            MessageBox.Show(ex.Message, "Registro de Ventas", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            ' Runs after success, after an error, and after the year warning alike: it clears
            ' check marks, blanks the program message, hides the wait form, and restores events
            ' and the cursor.
            Me.chkOperacion.ClearSelection()
            MyBase.SetProgramMessage(String.Empty)
            'si la pantalla de espera está visible, la ocultamos 
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
            'Activamos los eventos 
            Me.bEnableEvents = True
            'Restauramos el cursor a su estado normal 
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Returns the issued invoices for the period chosen in cbDate, or for periods 1 to 6 when
    ''' index 0 is selected. Any exception ends the loading and is passed on to the caller.
    ''' </summary>
    Public Function ObtenComprobantesAnio(ByVal anio As Integer, ByVal Ebookdatabase As String, ByVal Tipo As String) As DataTable

        ' Starts as an empty table, so the first query replaces it instead of being merged in; the
        ' Rows.Count = 0 tests below rely on this.
        Dim Dt_Data As New DataTable
        Dim ValIsCol As Integer
        Dim Iterador As Integer

        Try
            Dim objComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL

            ' The selected index is passed unchanged as the period argument to the business-layer
            ' queries.
            If cbDate.SelectedIndex > 0 Then
                Iterador = cbDate.SelectedIndex

                If Dt_Data IsNot Nothing AndAlso Dt_Data.Rows.Count = 0 Then
                    If Tipo = "Facturas" Then
                        ' A non-blank database name selects the queries ending in 33, which take
                        ' that name; a blank name selects the overloads without it.
                        If Not String.IsNullOrWhiteSpace(Ebookdatabase) Then
                            Dt_Data = objComprobanteBAL.GetComprobantesEmitidosTable33(anio, Iterador, Ebookdatabase)
                        Else

                            Dt_Data = objComprobanteBAL.GetComprobantesEmitidosTable(anio, Iterador)
                        End If


                    Else
                        If Not String.IsNullOrWhiteSpace(Ebookdatabase) Then
                            ' Only the database-specific operation query also receives StrOIMD.
                            Dt_Data = objComprobanteBAL.GetComprobantesEmitidosWithOperationTable33(anio, Iterador, Me.StrBusquedaOperac, Me.StrOIMD, Ebookdatabase)
                        Else
                            Dt_Data = objComprobanteBAL.GetComprobantesEmitidosWithOperationTable(anio, Iterador, Me.StrBusquedaOperac)
                        End If

                    End If 'If Tipo = "Facturas" Then

                Else
                    Dim Dt_Compl As DataTable
                    If Tipo = "Facturas" Then
                        If Not String.IsNullOrWhiteSpace(Ebookdatabase) Then
                            Dt_Compl = objComprobanteBAL.GetComprobantesEmitidosTable33(anio, Iterador, Ebookdatabase)

                        Else
                            Dt_Compl = objComprobanteBAL.GetComprobantesEmitidosTable(anio, Iterador)

                        End If

                    Else

                        If Not String.IsNullOrWhiteSpace(Ebookdatabase) Then
                            Dt_Compl = objComprobanteBAL.GetComprobantesEmitidosWithOperationTable33(anio, Iterador, Me.StrBusquedaOperac, Me.StrOIMD, Ebookdatabase)
                        Else
                            Dt_Compl = objComprobanteBAL.GetComprobantesEmitidosWithOperationTable(anio, Iterador, Me.StrBusquedaOperac)

                        End If 'If Not String.IsNullOrWhiteSpace(Ebookdatabase)

                    End If 'If Tipo = "Facturas" Then

                    If Dt_Compl IsNot Nothing Then
                        ' Merge appends the rows and, when the table has a primary key, updates
                        ' rows with a matching key instead of duplicating them.
                        If Dt_Compl.Rows.Count > 0 Then Dt_Data.Merge(Dt_Compl)
                    End If

                End If

            Else

                ' With all periods selected, each result replaces Dt_Data while it is still empty,
                ' and later results are merged. Example: empty periods 1–2, 10 rows in period 3
                ' and 4 in period 5 give a 14-row table whose schema comes from period 3's result.
                For ValIsCol = 1 To 6
                    If Dt_Data IsNot Nothing AndAlso Dt_Data.Rows.Count = 0 Then
                        If Tipo = "Facturas" Then
                            If Not String.IsNullOrWhiteSpace(Ebookdatabase) Then
                                Dt_Data = objComprobanteBAL.GetComprobantesEmitidosTable33(anio, ValIsCol, Ebookdatabase)
                            Else
                                Dt_Data = objComprobanteBAL.GetComprobantesEmitidosTable(anio, ValIsCol)
                            End If

                        Else
                            If Not String.IsNullOrWhiteSpace(Ebookdatabase) Then
                                Dt_Data = objComprobanteBAL.GetComprobantesEmitidosWithOperationTable33(anio, ValIsCol, Me.StrBusquedaOperac, Me.StrOIMD, Ebookdatabase)
                            Else
                                Dt_Data = objComprobanteBAL.GetComprobantesEmitidosWithOperationTable(anio, ValIsCol, Me.StrBusquedaOperac)
                            End If

                        End If 'If Tipo = "Facturas" Then
                    Else
                        Dim dt_doc As DataTable

                        If Tipo = "Facturas" Then
                            If Not String.IsNullOrWhiteSpace(Ebookdatabase) Then
                                dt_doc = objComprobanteBAL.GetComprobantesEmitidosTable33(anio, ValIsCol, Ebookdatabase)

                            Else
                                dt_doc = objComprobanteBAL.GetComprobantesEmitidosTable(anio, ValIsCol)

                            End If

                        Else

                            If Not String.IsNullOrWhiteSpace(Ebookdatabase) Then
                                dt_doc = objComprobanteBAL.GetComprobantesEmitidosWithOperationTable33(anio, ValIsCol, Me.StrBusquedaOperac, Me.StrOIMD, Ebookdatabase)
                            Else
                                dt_doc = objComprobanteBAL.GetComprobantesEmitidosWithOperationTable(anio, ValIsCol, Me.StrBusquedaOperac)
                            End If

                        End If 'If Tipo = "Facturas" Then

                        If dt_doc IsNot Nothing Then
                            ' Empty results are skipped, and non-empty ones are merged under the
                            ' same primary-key rule as above.
                            If dt_doc.Rows.Count > 0 Then Dt_Data.Merge(dt_doc)
                        End If

                    End If
                Next

            End If
        Catch
            ' Throw without an argument rethrows the exception with its original stack trace.
            Throw
        End Try

        Return Dt_Data

    End Function

    ''' <summary>
    ''' Returns True only when the configured license serial equals one of two fixed values.
    ''' </summary>
    Private Function aum() As Boolean

        Try

            Dim lvcReq As String = EVRERA.GLOBAL.CONFIG.LicenseCode
            Dim lvcSerReq As String = EVRERA.GLOBAL.CONFIG.LicenseSerial
            ' Or evaluates both comparisons, with no short-circuit; a match with either value
            ' returns True.
            If lvcSerReq = "LICENSE-SERIAL-PLACEHOLDER-1" Or
               lvcSerReq = "LICENSE-SERIAL-PLACEHOLDER-2" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' After the error box, execution reaches End Function without a Return, so the
            ' function yields the Boolean default, False.
            MessageBox.Show("Error al obtener Acceso del Sistema, intente de nuevo." & ex.Message)
        End Try

    End Function


End Class
