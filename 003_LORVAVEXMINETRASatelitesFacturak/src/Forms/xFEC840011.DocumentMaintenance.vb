' Lists the fixed-contract electronic invoices in a banded grid and lets the user preview, open or
' delete them, each action going through the document viewer form or the book document classes and
' then reloading the grid. The one-time load creates any missing fixed-contract invoices, loads
' series and data, attaches multi-row check selection and reads the view template id that later
' dialogs receive. Ribbon actions share the bEnableEvents flag: each clears it on entry and
' restores it in Finally, so a second action is ignored while one is running. The grid layout is
' persisted to the file named by m_sLayoutName, restored on load and saved on closing.
Imports System.IO

Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.eBook

Namespace Forms
Partial Public Class xFEC840011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region " Componentes del Formulario "

    Private DocumentSelectBandedGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents RefreshBarEditItem As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents AdministradorRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RefreshBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents WaitingControl As WinForms.XtraProgressControl
    Friend WithEvents BranchPopupContainerEdit As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents PreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SearchRepositoryItemTextEdit As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents DocumentosRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' The declared types do not always match the names: this identifier item is a memo-ex editor,
    ''' BilletsCount is a popup container and Quantity is a plain text editor, so go by the type
    ''' when changing them.
    ''' </summary>
    Friend WithEvents IdentifierRepositoryItemComboBox As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents ConceptRepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents OrderByRepositoryItemPopupContainerEdit As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents ConceptRepositoryItemRichTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit
    Friend WithEvents LavelBarEditItem As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BilletsCountRepositoryItemTextEdit As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents ConfigurationRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents OpenBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CountBarEditItem As DevExpress.XtraBars.BarEditItem
    Friend WithEvents CountRepositoryItemPopupContainerEdit As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents QuantityRepositoryItemPopupEdit As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

#End Region


    Private WithEvents FMESplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager

#Region " Variables "

    ''' <summary>
    ''' Check-mark selection helper bound to the grid view, created only after the grid has data;
    ''' the same instance is also assigned to cgSelection.
    ''' </summary>
    Private m_gLayoutChecks As WinForms.Common.GridBandedCheckMarksSelection
    Private m_sLayoutName As String
    ''' <summary>
    ''' Stays 0 until the general configuration is read; because the dialogs only pass it when
    ''' greater than 0, 0 leaves the viewer's own template in place.
    ''' </summary>
    Private m_iTemplateId As Integer

#End Region

#Region " Eventos del Formulario "
    ''' <summary>
    ''' Reapplies the filter when the bar edit value changes. Unlike the ribbon actions it does not
    ''' check bEnableEvents, and its errors are shown as an information notice.
    ''' </summary>
    Private Sub RefreshBarEditItem_EditValueChanged(sender As Object, e As EventArgs) Handles RefreshBarEditItem.EditValueChanged
        Me.Cursor = Cursors.WaitCursor
        Try
            ActualizarFiltro()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Saving here means the next load's RestoreLayoutFromXml picks up the user's column
    ''' arrangement.
    ''' </summary>
    Private Sub xFEC840011_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Grabar Layout del GridView
        Me.XFacturasFijaBandedGridView.SaveLayoutToXml(m_sLayoutName)
    End Sub

    Private Sub xFEC840011_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' bStart is cleared first, so this setup runs once even if Load fires again; if
        ' bEnableEvents is false at this point the setup is skipped.
        If bStart Then
            bStart = False

            If bEnableEvents Then
                bEnableEvents = False

                Me.Cursor = Cursors.WaitCursor
                ' Processes pending messages so the wait cursor is shown before the long load
                ' begins.
                Application.DoEvents()

                FormNameBarStaticItem.Caption = Me.Name
                UserNameBarStaticItem.Caption = String.Empty
                Try
                    ' Showing the form before the slow calls makes the window appear while data is
                    ' still loading.
                    Me.Show()
                    Me.Size = New Size(790, 580)
                    'Restauracion de Layout del Grid
                    If File.Exists(m_sLayoutName) Then
                        XFacturasFijaBandedGridView.RestoreLayoutFromXml(m_sLayoutName)
                    Else
                        ' With no saved file yet, the designer layout is written out so the file
                        ' exists for later restores.
                        XFacturasFijaBandedGridView.SaveLayoutToXml(m_sLayoutName)
                    End If

                    'Carga las Series de Facturación
                    Dim SeriesInfoList = New BusinessLayer.CLS_SerieBAL().GetSeries
                    ' Without at least one invoicing series, nothing is verified or loaded, and
                    ' m_iTemplateId stays 0.
                    If SeriesInfoList IsNot Nothing AndAlso SeriesInfoList.Count > 0 Then
                        '=============================================
                        Dim oFF = New BusinessLayer.CLS_FacturasFijasBAL

                        SetProgramMessage("Verificando y/o creando Facturas de Contratos Fijos")
                        ' Runs before CargarDatos so any fixed-contract invoices it creates
                        ' already appear in the first grid load.
                        oFF.VerifyFacturasFijas()
                        '=============================================

                        CargarSeries()

                        CargarDatos()

                        'MANEJO DE SELECCION MULTIPLE
                        m_gLayoutChecks = New GridBandedCheckMarksSelection(XFacturasFijaBandedGridView)
                        cgSelection = m_gLayoutChecks
                        'VISTA A USAR PARA FACTURAS FIJAS
                        Dim configGeneral = New CLS_GeneralConfigBAL With {
                            .ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
                        }.LoadGeneralConfiguracion()
                        ' Read last, so an exception in an earlier step leaves the template id at
                        ' 0.
                        m_iTemplateId = configGeneral.IdVistaFacturasFijas

                    Else
                        MessageBox.Show("Primero tiene que definir una Serie de Facturación para poder generar documentos.")
                    End If
                Catch ex As Exception
                    ' Any failure stops the remaining steps; Finally still clears the status text,
                    ' re-enables events and restores the cursor.
                    MessageBox.Show(String.Format("Error al cargar el Formulario. Error: {0}", ex.Message))
                Finally
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True

                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

#End Region

#Region " Manejo de Eventos "

    ''' <summary>
    ''' Reloads the grid directly, without consulting or changing bEnableEvents.
    ''' </summary>
    Private Sub Refrescar(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        CargarDatos()
    End Sub

    Private Sub Preview(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Consultando documento..")
                ' The electronic-invoice book id is looked up on every call instead of being
                ' cached.
                Dim BookId = New CLS_Book().GetId(SystemDocument.eDocumentType.factura_electronica)
                ' Opened with OnlyOneDocument but no DocumentNumber, unlike Abrir; Using disposes
                ' the dialog after it closes.
                Using xForm = New xEBC110014 With {
                      .BookId = BookId,
                      .OnlyOneDocument = True
                    }
                    xForm.WindowState = FormWindowState.Maximized
                    If m_iTemplateId > 0 Then xForm.TemplateId = m_iTemplateId
                    ' The grid is reloaded only when the dialog returns OK, so cancelling keeps
                    ' the current rows.
                    If xForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        CargarDatos()
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al cargar par." & vbCrLf & vbCrLf &
                                "{0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True

                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub Abrir(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor
            Try
                ' With no focused row nothing happens, but Finally still restores the flag and
                ' cursor.
                If XFacturasFijaBandedGridView.GetFocusedRow IsNot Nothing Then
                    ' The document number comes from the clmnumdocto cell of the focused row; a
                    ' DBNull value would make CInt throw, which the Catch reports.
                    Dim iNumdocto As Integer = CInt(XFacturasFijaBandedGridView.GetFocusedRowCellValue(clmnumdocto))
                    Dim BookId = New CLS_Book().GetId(SystemDocument.eDocumentType.factura_electronica)
                    Using xForm = New xEBC110014 With {
                      .BookId = BookId,
                      .OnlyOneDocument = True,
                      .DocumentNumber = iNumdocto
                    }
                        If m_iTemplateId > 0 Then xForm.TemplateId = m_iTemplateId
                        xForm.WindowState = FormWindowState.Maximized
                        If xForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            CargarDatos()
                        End If
                    End Using
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al abrir el documento. " & vbCrLf & vbCrLf & " {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True

                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub Borrar(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor
            Try
                If XFacturasFijaBandedGridView.GetFocusedRow IsNot Nothing Then
                    Dim iNumdocto As Integer = CInt(XFacturasFijaBandedGridView.GetFocusedRowCellValue(clmnumdocto))
                    ' For a focused row whose number is 125 the prompt reads "Desea eliminar el
                    ' documento F-125?"; answering No leaves everything unchanged.
                    If MessageBox.Show($"Desea eliminar el documento F-{iNumdocto}?",
                                    "Confirmacion de eliminacion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        SetProgramMessage("Consultando documento..")
                        ' The book record is fetched first because the document object is built
                        ' from it.
                        Dim bBookinfo = New CLS_Book().GetBook(SystemDocument.eDocumentType.factura_electronica)
                        Dim bDoc = New CLS_Book_Document(bBookinfo)
                        ' The number must be set before Delete so the call targets the focused
                        ' row's document.
                        bDoc.SetNumDocto(iNumdocto)
                        SetProgramMessage("Eliminando documento..")
                        bDoc.Delete()

                        MessageBox.Show("Pase eliminado satisfactoriamente.", "Eliminacion de pase exitosa", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ' Reload only after a successful delete; if Delete throws, the Catch shows
                        ' the error and the grid keeps its rows.
                        CargarDatos()
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al eliminar la Factura. " & vbCrLf & vbCrLf & " {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True

                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


#End Region

End Class
End Namespace
