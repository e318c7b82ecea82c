Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The certificates control (Controls.xCertificados) as the start opens it.</summary>
Public Class xCertificadosTests

    ''' <summary>F52: the saved certificates are listed, and deleting the focused one removes it from the book.</summary>
    <Fact>
    Public Sub FocusedCertificateIsDeleted()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:Controls.xCertificados"})
            Dim Certificates As New CLS_CertificadoBAL()
            Dim Id As Integer = Certificates.Save(New CLS_CertificadoInfo With {.SerialNumber = Guid.NewGuid().ToString("N").Substring(0, 20), .ValidFrom = Today, .ValidTo = Today.AddYears(4), .Data = "", .KeyFileBytes = {1}})
            Screen.Show()
            Dim Control = CType(Screen.Controls(0), Controls.xCertificados)
            Dim View = CType(xFoliosTests.Part(Control, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
            View.FocusedRowHandle = Control.dt.Rows.IndexOf(Control.dt.Select("CertificadoId = " & Id).Single())
            Control.DeleteCertificate()
            Assert.Contains(String.Format("¿Esta seguro de querer eliminar el certificado No. {0}?", Id), Answers.Texts)
            Assert.Null(Certificates.GetCertificado(Id))
            Assert.Empty(Control.dt.Select("CertificadoId = " & Id))
        End Using
    End Sub

End Class
