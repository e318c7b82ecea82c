Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

''' <summary>
''' Reglas de las plantillas de correo: for each template of the eFact_EmailCfg book, what its mail carries and how
''' it is sent (PDF, XML, web service, Outlook, report); saved through CLS_MailTemplateDAO.Update.
''' </summary>
Public Class xFEC840010

    ''' <summary>
    ''' LoadRules fills this and Save walks it; the grid edits these same objects, so Save writes
    ''' the values as edited.
    ''' </summary>
    Private Templates As List(Of CLS_MailTemplateInfo)

    Private Sub xFEC840010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadRules()
    End Sub

    Private Sub LoadRules()
        Try
            Templates = New CLS_MailTemplateDAO().GetMailTemplates()
            ' Save here only updates, so templates are added in xFEC220012 and only their rules
            ' are changed on this screen.
            Me.GridControlTemplates.DataSource = Templates
            ' The address and text of each mail are hidden, leaving the rule columns. A column is
            ' hidden only if the grid made one for that name, so a name with no column is skipped.
            For Each Column As String In {"Email", "DisplayName", "Subject", "Body"}
                If Me.GridViewTemplates.Columns(Column) IsNot Nothing Then Me.GridViewTemplates.Columns(Column).Visible = False
            Next
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Me.Name, ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemSave_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSave.ItemClick
        Try
            Dim DAO As New CLS_MailTemplateDAO()
            For Each Template As CLS_MailTemplateInfo In Templates
                ' Each template is updated by its own call; an exception stops the loop with the
                ' earlier ones already sent and skips the reload.
                DAO.Update(Template)
            Next
            ' Reloading makes the grid show the book as it stands; LoadRules handles its own
            ' errors, so the message follows even if the reload fails.
            LoadRules()
            SetProgramMessage("Reglas guardadas.")
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Me.Name, ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemRefresh_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemRefresh.ItemClick
        LoadRules()
    End Sub

    Private Sub BarButtonItemClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemClose.ItemClick
        Me.Close()
    End Sub

End Class
