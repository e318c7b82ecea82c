' Loads a year's issued invoices into the header grid, and reads the license serial.
' CargaFacturasPorAnio picks a data source and asks ObtenComprobantesAnio or CLS_ComprobanteBAL
' for the rows. It keeps only one status, drops rows whose series matches a GetSeriesPAG series,
' and adds cancellation text and pending-cancellation data. It then links each invoice to its
' payment receipts by UUID in a DataSet. That DataSet feeds grdEncabezado. The load runs only
' while bEnableEvents is True and turns that flag off for its duration, so a call made during a
' load does nothing.
#Region "Imports nameSpace"
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Controls
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
#End Region
Partial Public Class xFEC540111
    Inherits eBookGeneralRibbonForm

#Region "Miembros"
    Dim p As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Selection helper for the invoice grid; its checkmarks are cleared after every load attempt
    ''' so no selection survives a rebind.
    ''' </summary>
    Dim mCheckMarksFacturas As GridCheckMarksSelection
    Dim mCampoOperacion As String
    ''' <summary>
    ''' Order number passed only to GetComprobantesEmitidosWithOperationTable33, that is, only on
    ''' the non-blank database plus operation-filter path.
    ''' </summary>
    Dim mNumeroOrden As String
    Dim Ma As Boolean
#End Region
#Region "bl"
    ''' <summary>
    ''' OptionC chooses which status survives: 0 or less keeps rows with IdEstatus = 1, and any
    ''' positive value keeps rows with IdEstatus = 3.
    ''' </summary>
    Public Sub CargaFacturasPorAnio(ByVal anio As Integer, OptionC As Integer)

        ' Doubles as a re-entrance guard: a call made while a load is running, or while events are
        ' off, returns without doing anything.
        If (Me.bEnableEvents) Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If (Not Me.SplashScreenManager1.IsSplashFormVisible) Then
                    Me.SplashScreenManager1.ShowWaitForm()
                End If
                ' Index 0 of cboMes means no single month, which ObtenComprobantesAnio reads as
                ' months 1 to 6.
                If (Me.cboMes.SelectedIndex > 0) Then
                    Me.SplashScreenManager1.SetWaitFormDescription("Buscando facturas...")
                Else
                    Me.SplashScreenManager1.SetWaitFormDescription("Buscando todas las facturas...")
                End If

                Dim tablaFacturas As DataTable
                Dim cfdiDAL = New CLS_ComprobanteBAL
                ' The month combo text, passed through ShortString_, becomes the numeric series
                ' used only by the non-CFDI queries.
                Dim serie As String = Me.ShortString_(CType(Me.cboMes, DevExpress.XtraEditors.TextEdit).Text)

                Me.Text = String.Format("Facturas emitidas al mes de {0} del {1}", IIf(Ma = True, "DICIEMBRE", "DICIEMBRE"), anio)
                If (anio <= 2008) Then
                    MessageBox.Show("El Ejercicio debe ser mayor a 2008 ya que es el primer año a partir del cual se almacenaron Facturas electrónicas en el sistema.", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else

                    ' The general configuration is shared global state, loaded once on first need
                    ' and reused by later loads.
                    If (gGeneralConfig Is Nothing) Then
                        gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
                    End If

                    Dim projData As New CLS_ProjectInfo

                    ' When this lookup is blank, project info is fetched from the system store, or
                    ' from the license service if the system has none. When it is non-blank,
                    ' projData stays the newly built instance and the database name below comes
                    ' from this string.
                    Dim EbookDatabase = FindProjectSinfGuardata("EbookDatabase")

                    If (String.IsNullOrWhiteSpace(EbookDatabase)) Then
                        ' An unset project id of 0 is replaced by the global project code before
                        ' the lookups use it.
                        If gGeneralConfig.IdSINFProject = 0 Then
                            gGeneralConfig.IdSINFProject = PROCNASA.GLOBAL.CONFIG.ProjectCode
                        End If
                        Dim licenseSer As New CLS_LicenseServiceProxy
                        licenseSer.LicenseServiceActive()
                        Dim projData2 As CLS_ProjectInfo = New CLS_Project().GetProjectFromSys(gGeneralConfig.IdSINFProject)

                        If projData2 Is Nothing Then
                            Dim liccc As CLS_ProjectInfo = licenseSer.GetProject(gGeneralConfig.IdSINFProject)
                            projData = liccc
                        Else
                            projData = projData2
                        End If
                    End If

                    ' A blank mCampoOperacion selects the plain queries. Otherwise the queries also take the
                    ' operation filter mCampoOperacion.
                    If (String.IsNullOrEmpty(mCampoOperacion.Trim)) Then
                        If (gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI) Then
                            ' Source precedence for CFDI: a project with Id > 0 supplies the
                            ' database name, then the looked-up string. Failing both, an empty
                            ' name sends ObtenComprobantesAnio to the non-33 queries.
                            If (projData IsNot Nothing AndAlso projData.Id > 0) Then
                                tablaFacturas = Me.ObtenComprobantesAnio(anio, projData.EbookDatabase, "")
                            ElseIf (Not String.IsNullOrWhiteSpace(EbookDatabase)) Then
                                tablaFacturas = Me.ObtenComprobantesAnio(anio, EbookDatabase, "")
                            Else
                                tablaFacturas = Me.ObtenComprobantesAnio(anio, String.Empty, "")
                            End If

                        Else
                            ' Here serie must be numeric text. If CInt fails, the Catch shows the error, ends
                            ' the load and the grid is not rebound.
                            tablaFacturas = cfdiDAL.GetComprobantesEmitidosTable(anio, CInt(serie))
                        End If
                    Else
                        If (gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI) Then
                            If (projData IsNot Nothing AndAlso projData.Id > 0) Then
                                tablaFacturas = Me.ObtenComprobantesAnio(anio, projData.EbookDatabase, "operation")
                            ElseIf (Not String.IsNullOrWhiteSpace(EbookDatabase)) Then
                                tablaFacturas = Me.ObtenComprobantesAnio(anio, EbookDatabase, "operation")
                            Else
                                ' With no database name on either side, this call passes an empty
                                ' Tipo, so the operation filter is not applied here.
                                tablaFacturas = Me.ObtenComprobantesAnio(anio, String.Empty, "")
                            End If

                        Else
                            tablaFacturas = cfdiDAL.GetComprobantesEmitidosWithOperationTable(anio, CInt(serie), mCampoOperacion)
                        End If
                    End If

                    Dim filas2 As DataTable = tablaFacturas
                    Dim itemsSelect1()

                    If OptionC <= 0 Then
                        ' Select returns the rows to discard, not the ones to keep; for example
                        ' OptionC = 0 selects every row whose IdEstatus is not 1.
                        itemsSelect1 = filas2.Select("IdEstatus<>1")

                    Else
                        itemsSelect1 = filas2.Select("IdEstatus<>3")
                    End If

                    ' Removing from Rows while looping is allowed here because Select returned a
                    ' separate array, not the live collection.
                    For Each fil As DataRow In itemsSelect1
                        filas2.Rows.Remove(fil)
                    Next

                    tablaFacturas = filas2

                    Dim tablaFacturasPago As DataTable = Nothing
                    Me.SplashScreenManager1.SetWaitFormDescription("Obteniendo información adicional...")

                    ' Per-row match flag: a match sets it True and leaves the inner loop, and any
                    ' non-matching series sets it back to False. So after the inner loop it is
                    ' True only if this row's Serie matched.
                    Dim bienDebiHaberEstar As Boolean = False

                    If (tablaFacturas IsNot Nothing) Then

                        Dim Dt As DataTable = New CLS_SerieBAL().GetSeriesPAG


                        ' Matching rows are only collected here and removed after the loop,
                        ' because removing from Rows inside its own For Each would throw.
                        Dim facturasEliminar As New List(Of DataRow)
                        Dim uuids As String = String.Empty
                        Dim dr3 As DataRow

                        For Each dr2 As DataRow In tablaFacturas.Rows

                            For Each drw As DataRow In Dt.Rows

                                If (dr2(ColumnasConsulta.Serie).ToString() = drw("PAC_Password").ToString()) Then

                                    facturasEliminar.Add(dr2)
                                    bienDebiHaberEstar = True
                                    Exit For
                                Else
                                    bienDebiHaberEstar = False
                                End If


                            Next

                            ' Only invoices kept in the grid contribute their UUID. Quotes are
                            ' doubled for the query text, so UUIDs A and O'B give 'A','O''B'.
                            If Not bienDebiHaberEstar Then
                                If String.IsNullOrEmpty(uuids) Then
                                    uuids = String.Format("'{0}'", dr2(ColumnasConsulta.UUID).ToString().Replace("'", "''"))
                                Else
                                    uuids = String.Concat(uuids, String.Format(",'{0}'", dr2(ColumnasConsulta.UUID).ToString().Replace("'", "''")))
                                End If

                            End If

                        Next


                        ' One call fetches the payment receipts for all collected UUIDs as the
                        ' child table of the relation built below.
                        tablaFacturasPago = (New CLS_RecepcionPagosBAL()).GetComprobantesByUUIDs(uuids, CLS_ComprobanteInfo.eCFDDirection.Emitido)


                        For Each dr3 In facturasEliminar

                            tablaFacturas.Rows.Remove(dr3)

                        Next


                        ' A payment result with no columns still gets a UUID column so the
                        ' DataRelation can be created against it.
                        If (tablaFacturasPago.Columns.Count = 0) Then
                            tablaFacturasPago.Columns.Add(ColumnasConsulta.UUID, GetType(String))

                        End If

                        ' Converts the cancellation enum value into readable text in
                        ' EstatusCancelacion; rows with a null status keep a null there.
                        If (tablaFacturas.Columns.Contains(ColumnasConsulta.CancelacionEstatus)) Then
                            If (Not tablaFacturas.Columns.Contains(ColumnasConsulta.EstatusCancelacion)) Then
                                tablaFacturas.Columns.Add(ColumnasConsulta.EstatusCancelacion, GetType(String))
                            End If

                            For Each dr As DataRow In tablaFacturas.Rows
                                If (Not IsDBNull(dr(ColumnasConsulta.CancelacionEstatus))) Then
                                    dr(ColumnasConsulta.EstatusCancelacion) = CLS_CancelacionCFDI.GetEstatusCancelacion(CType(dr(ColumnasConsulta.CancelacionEstatus), CLS_ComprobanteInfo.eEstatusCancelacion))
                                End If
                            Next
                        End If

                        ' The names matter: the grid's DataSource is looked up by "Facturas"
                        ' below.
                        tablaFacturas.TableName = "Facturas"
                        tablaFacturasPago.TableName = "FacturasPorPago"

                        Me.SplashScreenManager1.SetWaitFormDescription("Ajustando el estado de Cancelaciones pendientes...")

                        ' Declared As Object, so the call below is late-bound and resolved at run
                        ' time.
                        Dim auditoria As Object = New CLS_OperacionBAL()
                        Dim cfdis As DataTable = auditoria.GetAllCancelacionesPendientesTable(Me.mCampoOperacion)

                        Dim rssd() As DataRow

                        ' For each invoice, the first matching pending-cancellation row overwrites
                        ' its OperacionCancelacion and Estatus; invoices without a match keep the
                        ' values they loaded with.
                        For Each drwFactura As DataRow In tablaFacturas.Rows

                            rssd = cfdis.Select(String.Format("RazonSocialEmisorRFC='{0}' AND UUID='{1}'", drwFactura(ColumnasConsulta.EmisorNombre).ToString().Replace("'", "''"), drwFactura(ColumnasConsulta.Serie).ToString().Replace("'", "''")))

                            If (rssd IsNot Nothing AndAlso rssd.Length > 0) Then

                                drwFactura(ColumnasConsulta.OperacionCancelacion) = rssd(0)(ColumnasConsulta.OperacionCancelacion)
                                drwFactura(ColumnasConsulta.Estatus) = rssd(0)(ColumnasConsulta.Estatus)
                            End If

                        Next

                        Dim ds As New DataSet("Factuas")
                        ds.Tables.Add(tablaFacturas)
                        ds.Tables.Add(tablaFacturasPago)

                        ' The False argument creates no unique or foreign-key constraints, so
                        ' repeated invoice UUIDs or payments with no parent invoice don't throw.
                        ' The grid can then show each invoice's payments as detail rows through
                        ' this relation.
                        Dim clfamacionFac = New DataRelation("ClasificacionFactura", tablaFacturas.Columns(ColumnasConsulta.UUID), tablaFacturasPago.Columns(ColumnasConsulta.UUID), False)
                        ds.Relations.Add(clfamacionFac)

                        Me.SplashScreenManager1.SetWaitFormDescription("Actualizando información ...")
                        Me.grdEncabezado.DataSource = ds.Tables("Facturas")
                    End If

                End If
            Catch ex As Exception
                ' The wait form is closed before the message box so the error is shown on its own.
                If (Me.SplashScreenManager1.IsSplashFormVisible) Then
                    Me.SplashScreenManager1.CloseWaitForm()
                End If
                MessageBox.Show(ex.Message, "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally

                ' This runs on success, on the early return for the year warning, and after any
                ' exception shown above. It leaves no stale checkmarks, no open wait form, and
                ' events enabled again.
                mCheckMarksFacturas.ClearSelection()
                ' Clears the status text left by the load.
                Me.SetProgramMessage(String.Empty)
                If (Me.SplashScreenManager1.IsSplashFormVisible) Then
                    Me.SplashScreenManager1.CloseWaitForm()
                End If
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Returns the receipts for one month when a month is selected, otherwise for months 1 to 6. A
    ''' non-blank Ebookdatabase selects the "33" queries. A non-empty Tipo selects the queries
    ''' filtered by mCampoOperacion, plus mNumeroOrden for the "33" queries.
    ''' </summary>
    Public Function ObtenComprobantesAnio(ByVal anio As Integer, Ebookdatabase As String, Tipo As String) As DataTable

        ' Starts empty; the first query result replaces it while it has no rows, and later
        ' non-empty results are merged into it.
        Dim dtLista As New DataTable
        Dim retornoDT As DataTable

        Try
            Dim cfdiDAL = New CLS_ComprobanteBAL
            ' The selected index is used directly as the month number, so index 3 queries month 3.
            ' On this path dtLista is still empty, so the first branch is the one taken.
            If Me.cboMes.SelectedIndex > 0 Then
                Dim mes As Integer = Me.cboMes.SelectedIndex
                If dtLista IsNot Nothing AndAlso dtLista.Rows.Count = 0 Then
                    ' Inner choice: a non-blank Ebookdatabase picks the "33" query that takes the
                    ' database name. Outer choice: an empty Tipo picks the unfiltered query,
                    ' otherwise the mCampoOperacion-filtered one.
                    Dim dtMes As DataTable = If(Tipo = "", If(Not String.IsNullOrWhiteSpace(Ebookdatabase), cfdiDAL.GetComprobantesEmitidosTable33(anio, mes, Ebookdatabase), cfdiDAL.GetComprobantesEmitidosTable(anio, mes)), If(Not String.IsNullOrWhiteSpace(Ebookdatabase), cfdiDAL.GetComprobantesEmitidosWithOperationTable33(anio, mes, mCampoOperacion, mNumeroOrden, Ebookdatabase), cfdiDAL.GetComprobantesEmitidosWithOperationTable(anio, mes, mCampoOperacion)))
                    dtLista = dtMes
                Else
                    Dim dtMes2 As DataTable = If(Tipo = "", If(Not String.IsNullOrWhiteSpace(Ebookdatabase), cfdiDAL.GetComprobantesEmitidosTable33(anio, mes, Ebookdatabase), cfdiDAL.GetComprobantesEmitidosTable(anio, mes)), If(Not String.IsNullOrWhiteSpace(Ebookdatabase), cfdiDAL.GetComprobantesEmitidosWithOperationTable33(anio, mes, mCampoOperacion, mNumeroOrden, Ebookdatabase), cfdiDAL.GetComprobantesEmitidosWithOperationTable(anio, mes, mCampoOperacion)))

                    If dtMes2 IsNot Nothing AndAlso dtMes2.Rows.Count > 0 Then
                        dtLista.Merge(dtMes2)
                    End If
                End If

            Else
                ' Only months 1 to 6 are read. Say month 1 returns 0 rows, month 2 returns 5 and
                ' month 3 returns 4. Month 1 replaces dtLista with an empty table and month 2
                ' replaces it again because it is still empty. Month 3 is merged in, giving 9
                ' rows.
                For mes As Integer = 1 To 6
                    If dtLista IsNot Nothing AndAlso dtLista.Rows.Count = 0 Then

                        Dim dtMes2 As DataTable = If(Tipo = "", If(Not String.IsNullOrWhiteSpace(Ebookdatabase), cfdiDAL.GetComprobantesEmitidosTable33(anio, mes, Ebookdatabase), cfdiDAL.GetComprobantesEmitidosTable(anio, mes)), If(Not String.IsNullOrWhiteSpace(Ebookdatabase), cfdiDAL.GetComprobantesEmitidosWithOperationTable33(anio, mes, mCampoOperacion, mNumeroOrden, Ebookdatabase), cfdiDAL.GetComprobantesEmitidosWithOperationTable(anio, mes, mCampoOperacion)))
                        dtLista = dtMes2

                    Else
                        Dim dtMes As DataTable = If(Tipo = "", If(Not String.IsNullOrWhiteSpace(Ebookdatabase), cfdiDAL.GetComprobantesEmitidosTable33(anio, mes, Ebookdatabase), cfdiDAL.GetComprobantesEmitidosTable(anio, mes)), If(Not String.IsNullOrWhiteSpace(Ebookdatabase), cfdiDAL.GetComprobantesEmitidosWithOperationTable33(anio, mes, mCampoOperacion, mNumeroOrden, Ebookdatabase), cfdiDAL.GetComprobantesEmitidosWithOperationTable(anio, mes, mCampoOperacion)))

                        ' Empty monthly results are skipped rather than merged.
                        If dtMes IsNot Nothing AndAlso dtMes.Rows.Count > 0 Then
                            dtLista.Merge(dtMes)
                        End If
                    End If
                Next
            End If

            retornoDT = dtLista
        Catch ex As Exception
            ' Any exception is passed on to the caller.
            Throw
        End Try

        Return retornoDT


    End Function
    ''' <summary>
    ''' Returns True only when the license serial is exactly "Full" or "Eval"; any other serial
    ''' gives False.
    ''' </summary>
    Private Function auj() As Boolean

        Try
            Dim key = PROCNASA.GLOBAL.CONFIG.LicenseCode

            Dim mye = PROCNASA.GLOBAL.CONFIG.LicenseSerial

            If mye = "Full" Or mye = "Eval" Then
                Return True
            Else
                Return False

            End If
        Catch ex As Exception
            ' A failure reading the configuration is reported to the user instead of being passed
            ' on to the caller.
            MessageBox.Show("Error " + ex.Message)

        End Try

    End Function
#End Region

End Class
