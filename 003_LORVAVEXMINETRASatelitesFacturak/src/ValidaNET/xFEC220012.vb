Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

''' <summary>
''' Plantillas de correo: the mail templates of the eFact_EmailCfg book (one per operation type), edited in the grid
''' and saved through CLS_MailTemplateDAO (new rows inserted, the others updated).
''' </summary>
Public Class xFEC220012

    ''' <summary>
    ''' Like any public property of a screen, this can be set from the command line as
    ''' UrlDocumentation=… after the screen's code, through FacturakStart.CreateScreen.
    ''' </summary>
    Public Property UrlDocumentation As String = String.Empty

    ''' <summary>
    ''' LoadTemplates fills this and Save walks it; the grid's BindingList wraps this same list, so
    ''' rows edited or added in the grid are the ones Save writes.
    ''' </summary>
    Protected Templates As List(Of CLS_MailTemplateInfo)

    Private Sub xFEC220012_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadTemplates()
    End Sub

    Protected Sub LoadTemplates()
        Try
            Templates = New CLS_MailTemplateDAO().GetMailTemplates()
            ' AllowNew lets the grid add rows, and a row added this way has no stored Id yet.
            Me.GridControlTemplates.DataSource = New ComponentModel.BindingList(Of CLS_MailTemplateInfo)(Templates) With {.AllowNew = True}
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Me.Name, ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemSave_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSave.ItemClick
        Try
            Dim DAO As New CLS_MailTemplateDAO()
            For Each Template As CLS_MailTemplateInfo In Templates
                ' An Id of 0 or less marks a template not yet in the book, so it is inserted; any
                ' other is updated in place.
                If Template.Id > 0 Then
                    DAO.Update(Template)
                Else
                    DAO.Insert(Template)
                End If
            Next
            ' Reloading makes the grid and Templates show the book as it stands after the save.
            ' LoadTemplates handles its own errors, so the message below follows even if the
            ' reload fails.
            LoadTemplates()
            SetProgramMessage("Plantillas guardadas.")
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Me.Name, ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemRefresh_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemRefresh.ItemClick
        LoadTemplates()
    End Sub

    Private Sub BarButtonItemClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemClose.ItemClick
        Me.Close()
    End Sub

End Class
