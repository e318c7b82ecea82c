' A ribbon form lists documents in the Vista1 grid, where the user ticks rows. Preview, XML, PDF
' and email actions then run on the ticked rows through one shared CLS_Invoices object. Load runs
' its setup once: it builds the checkmark selection and the global configuration, fills the period
' and list controls, sets the default year and month, sets the column filters and restores the
' saved grid layout. Closing the form saves that layout. Load and each ribbon action clear
' bEnableEvents on entry and restore it in Finally, so other guarded handlers are ignored while
' one is working.
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns

Partial Public Class xFEC540110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents xa As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ya As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents za As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gvCancelados As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Ba As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ca As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Da As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ea As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Fa As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ga As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ia As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ja As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ka As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents La As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ma As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Na As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents Oa As CachedRpt_Fctrk_Retencion
    Friend WithEvents Pa As CachedRpt_Fctrk_Retencion
    Friend WithEvents Qa As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ra As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Sa As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Ta As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents Ua As DevExpress.XtraSplashScreen.SplashScreenManager

#Region "Private Fields"

    ''' <summary>
    ''' Stays Nothing until Load builds it, and the Is Nothing check there keeps it bound to Vista1
    ''' only once.
    ''' </summary>
    Private oCheckMarksSelection As GridCheckMarksSelection

    ''' <summary>
    ''' Does the grid work for this form: restoring and saving the layout, preview, XML, PDF and
    ''' email. The ribbon handlers call it without a Nothing check, so they depend on Load having
    ''' reached the line that creates it.
    ''' </summary>
    Private oInvoices As CLS_Invoices

    ''' <summary>
    ''' Read once in Load to pick the window title: True gives one of two payroll-receipt titles,
    ''' chosen by bWorkForCurrentClient, and False gives "Retenciones".
    ''' </summary>
    Private bIsReciboNet As Boolean

    ''' <summary>
    ''' Must be set before Load, which passes it to CLS_SubSet.GetSubSetConfiguration. Any
    ''' non-Nothing result makes botnEmbosar visible.
    ''' </summary>
    Private sViewSeries As String

    Private sFieldOperation As String

#End Region

#Region "Public Properites"

    Public Property IsReciboNet() As Boolean
        Get
            Return Me.bIsReciboNet
        End Get
        Set(value As Boolean)
            Me.bIsReciboNet = value
        End Set
    End Property


    Public Property ViewSeries() As String
        Get
            Return sViewSeries
        End Get
        Set(value As String)
            sViewSeries = value
        End Set
    End Property

    Public Property FieldOperation() As String
        Get
            Return sFieldOperation
        End Get
        Set(value As String)
            sFieldOperation = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' bStart limits the setup to the first Load, and bEnableEvents keeps guarded handlers quiet
    ''' while controls are filled. The Finally block runs even after the Exit Sub in Catch, so the
    ''' flag and cursor are always restored.
    ''' </summary>
    Private Sub FrmRetenciones_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                FormNameBarStaticItem.Caption = Me.Name
                Try
                    Vista1.ShowFindPanel()
                    ' Regularmente se inicializa esta configración aquí, pero dejé la validación para asegurarme que no se repita,
                    ' Pero sin embargo deben de quedarse la variable a nivel local, ya que conceptualmente los datos no se guardan
                    ' en la base de datos, como pudiera ser la lista general de CFDA
                    ' y qeu por el manejo de eventos es más fácil iniciarla a nivel de forma
                    If oCheckMarksSelection Is Nothing Then
                        ' The checkmark selection is attached to Vista1 and passed to every
                        ' ribbon action, which read the ticked rows from it.
                        oCheckMarksSelection = New GridCheckMarksSelection(Vista1)
                    End If
                    ' The configuration is global and loaded only when no earlier code has loaded
                    ' it. Later it is read for SavePDFInDB.
                    If MOD_General.gGeneralConfig Is Nothing Then
                        gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
                    End If

                    ' The init, period and list steps run before the year and month are set below.
                    ' Those assignments therefore happen while bEnableEvents is still False.
                    ctl_Init_AfterLoad()
                    ctl_Load_PeriodoRefFecha()
                    ctl_Populate_ListRemision()

                    ' Defaults the period to today, for example a March date gives the current
                    ' year and the current culture's name for month 3.
                    Me.Minetra_SpinEditAnno.Value = Now.Year
                    Me.Lista_Meses.Text = MonthName(Now.Month)

                    ' Every column's auto-filter row matches substrings instead of prefixes, so
                    ' typing "123" also finds "A1234".
                    For ColumnNbr As Integer = 0 To Convert.ToInt32(Vista1.Columns.Count) - 1
                        Vista1.Columns(ColumnNbr).OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
                    Next

                    ' oInvoices is created only after the earlier setup steps succeed. If any of them
                    ' throws, oInvoices stays Nothing and the closing handler skips saving the layout.
                    oInvoices = New CLS_Invoices()

                    ' Loads the layout saved by FormClosing for this form and grid. It runs after
                    ' the filter conditions above are set.
                    oInvoices.RestoreDevexpressLayout(Me, Me.Vista1)

                    ' IIf evaluates both branches before choosing, which is harmless here because
                    ' they are plain strings.
                    Me.Text = IIf(IsReciboNet, IIf(bWorkForCurrentClient, "Consulta de Recibos de Nómina Recibidas", "Consulta de Recibos de Nómina"), "Retenciones")
                    ' PRESENTACION DE RECIBOS DE NOMINA
                    Dim SubConfig As CLS_SubSet = New CLS_SubSet()
                    If Not IsNothing(SubConfig.GetSubSetConfiguration(Me.ViewSeries)) Then
                        Me.botnEmbosar.Visibility = BarItemVisibility.Always
                    End If
                    ' BarItem36 is shown only when the general configuration has SavePDFInDB set,
                    ' and hidden otherwise.
                    Me.BarItem36.Visibility = IIf(gGeneralConfig.SavePDFInDB, BarItemVisibility.Always, BarItemVisibility.Never)
                Catch Ex As Exception
                    ' After this message bStart is already False, so reopening the window does not
                    ' retry the setup; the form stays open with whatever was initialised.
                    MessageBox.Show(String.Format("Error al intentar cargar los valores predeterminados de la forma: " & vbCr & vbCr & "{0}", Ex.Message))
                    Exit Sub
                Finally
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    Private Sub FrmRetenciones_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The layout is saved only when loading got far enough to create oInvoices.
        If oInvoices IsNot Nothing Then
            oInvoices.SaveDevexpressLayout(Me, Me.Vista1)
        End If
    End Sub


#Region "eBook Grid"
    ''' <summary>
    ''' Has no Handles clause, so it only runs if it is attached elsewhere. Negative row handles,
    ''' such as group or special rows, are skipped. A row whose "Cancelado" cell is True is painted
    ''' with a Salmon-to-SeaShell background.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs)
        Dim View As GridView = CType(sender, GridView)
        If (e.RowHandle >= 0) Then

            If CType(View.GetRowCellValue(e.RowHandle, View.Columns("Cancelado")), Boolean) Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same colouring for the gvCancelados view, but it reads the "RowColor" column instead of
    ''' "Cancelado". A value that cannot convert to Boolean throws inside the style event.
    ''' </summary>
    Private Sub GridView1_RowStyleCancel(sender As Object, e As RowStyleEventArgs) Handles gvCancelados.RowStyle
        Dim View As GridView = CType(sender, GridView)
        If (e.RowHandle >= 0) Then

            If CType(View.GetRowCellValue(e.RowHandle, View.Columns("RowColor")), Boolean) Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If

        End If
    End Sub

#End Region

#Region "Ribbon"

    ''' <summary>
    ''' Each ribbon action hands the current checkmark selection to oInvoices, which decides which
    ''' ticked rows to act on.
    ''' </summary>
    Private Sub botnPVP_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ButtonVistaPrevia.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Mostrando representación")
                oInvoices.PrintPreview(oCheckMarksSelection)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al intentar mostrar el PDF de la representación de la factura seleccionada " & vbCr & vbCr & "{0}", ex.Message))
                Exit Sub
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub botnSeeXML_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ButtonDetalle.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Mostrando XML")
                ' Passes the form as well, unlike PrintPreview, so the XML view can be tied to
                ' this window.
                oInvoices.ShowXML(oCheckMarksSelection, Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al intentar mostrar el CFDi en XML de la factura seleccionada " & vbCr & vbCr & "{0}", ex.Message))
                Exit Sub
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause in this class, so it runs only if wired elsewhere. It follows the same
    ''' guard, cursor and message pattern as the other actions.
    ''' </summary>
    Private Sub BarItem26_ItemClick(sender As Object, e As ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Mostrando PDF")
                oInvoices.ShowPDF(oCheckMarksSelection, Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al intentar mostrar el PDF de la representación de la factura seleccionada " & vbCr & vbCr & "{0}", ex.Message))
                Exit Sub
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


    Private Sub butnReenviarCorreo_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ButtonEnvioXemail.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Enviando email")
                ' Moves focus to the next control, which ends editing in the focused editor before
                ' the ticked rows are read for sending.
                Me.ProcessTabKey(True)
                ' ProgressControl1 receives progress while the ticked documents are re-sent.
                oInvoices.ReSendByEmail(oCheckMarksSelection, ProgressControl1, False)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al intentar mostrar la Representación PDF " & vbCr & vbCr & "{0}", ex.Message))
                Exit Sub
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


#End Region

End Class
