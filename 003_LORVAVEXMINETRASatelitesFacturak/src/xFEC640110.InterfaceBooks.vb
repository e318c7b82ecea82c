' Attaches to a ribbon form the click handlers that open book editing for one interface document,
' plus small UI toggles. Each interface handler first checks the book structure returned by its
' interface class, then opens the book form modally for a single document. Exceptions are shown in
' a message box.
#Region "Imports"
Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces

Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.MINETRA.WinForms.Interfaces
Imports LORVAVEX.MINETRA.WinForms.Controls
Imports LORVAVEX.MINETRA.Consola

#End Region

Partial Public Class xFEC640110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Uses the stored-procedure interface: it checks that book's structure, looks up the book id,
    ''' and opens the form on the one document id returned by the same interface object. The Using
    ''' block disposes the dialog once it closes.
    ''' </summary>
    Private Sub IvaImportacion_Click()
        Try

            Dim objInterfaz As New CLS_InterfazStoreProcedureBAL
            Dim objLibro As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
            Dim VerificarEstructura As Boolean
            objLibro.VerifyBookStruct(CLS_InterfazStoreProcedureBAL.GetBookStructure(Global.m.awd()), VerificarEstructura)
            Using XfrmLibro As New eBook.xEBC110014
                With XfrmLibro
                    .BookId = objLibro.GetId(Global.p.a(-2138239288))
                    .DocumentNumber = objInterfaz.GetDocumentId()
                    .OnlyOneDocument = True
                    .WindowState = FormWindowState.Normal
                    .ShowDialog()
                End With
            End Using
        Catch ex As Exception
            ' An exception from the check, the lookup or the dialog ends here, and its message is
            ' formatted into the text that is shown.
            MessageBox.Show(String.Format(Global.p.a(-2138239323), ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the stored-procedure handler, but the structure and document id come from the
    ''' Dynamics GP interface class.
    ''' </summary>
    Private Sub CuentasFacturas_Click()
        Try

            Dim objInterfaz As New CLS_InterfazMsDynamicsGPBAL
            Dim objLibro As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
            Dim VerificarEstructura As Boolean
            objLibro.VerifyBookStruct(CLS_InterfazMsDynamicsGPBAL.GetBookStructure(Global.m.awd()), VerificarEstructura)
            Using XfrmLibro As New eBook.xEBC110014
                With XfrmLibro
                    .BookId = objLibro.GetId(Global.p.a(-2138239346))
                    .DocumentNumber = objInterfaz.GetDocumentId()
                    .OnlyOneDocument = True
                    .WindowState = FormWindowState.Normal
                    .ShowDialog()
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format(Global.p.a(-2138239130), ex.Message))
        End Try
    End Sub

    Private Sub Opcion_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Only the fourth entry (index 3) enables the check box. Any other index disables it,
        ' including -1 when nothing is selected.
        If OpcionComboBoxEdit.SelectedIndex = 3 Then
            OpcionCheckEdit.Enabled = True
        Else
            OpcionCheckEdit.Enabled = False
        End If
    End Sub

    Private Sub MostrarFormulario_Click(sender As Object, e As EventArgs)
        ' The form is shown without blocking, so the handler returns at once and each click opens
        ' another instance.
        Dim frm As New Forms.xFEC140010
        frm.Show()
    End Sub

End Class
