Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The certificates control (Controls.xCertificados) as the start opens it.</summary>
Public Class xCertificadosTests

    ''' <summary>The certificates added are listed under the list's columns; "Activar / Desactivar" deactivates the focused active one and "Eliminar" removes the other from the book.</summary>
    <Fact>
    Public Sub FocusedCertificateIsDeactivatedAndTheOtherDeleted()
        ' The start runs only to log in; its form is disposed straight away, and the certificates
        ' are added and listed afterwards.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        For Each Serial As String In {"30001000000500003011", "30001000000500003012"}
            ' Both certificates share one key password and differ only in serial. AddCertificate
            ' returns its messages, so an empty result means the certificate was accepted.
            Assert.Empty(xFEC790010Tests.AddCertificate(xFEC500010Tests.NewCsd("12345678a", Serial)))
        Next
        Dim Certificates As New CLS_CertificadoBAL()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("Controls.xCertificados")
            Screen.Show()
            Dim Control = CType(Screen.Controls(0), Controls.xCertificados)
            Dim View = CType(xFoliosTests.Part(Control, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
            ' Rows are found by serial because the book may already hold other certificates;
            ' Single fails if a serial is missing or listed twice.
            Dim First As DataRow = Control.dt.Select("NumeroSerie = '30001000000500003011'").Single(), Second As DataRow = Control.dt.Select("NumeroSerie = '30001000000500003012'").Single()
            Dim Ids As Integer() = {CInt(First("CertificadoId")), CInt(Second("CertificadoId"))}
            Try
                ' Indexes of rows in dt are used as grid row handles, which matches only while the
                ' view shows dt's rows unsorted and unfiltered.
                Assert.Equal("ESCUELA KEMPER URGATE", View.GetRowCellDisplayText(Control.dt.Rows.IndexOf(First), "CompaniaNombre"))
                Assert.Equal(CDate(First("FechaVencimiento")).ToString("d"), View.GetRowCellDisplayText(Control.dt.Rows.IndexOf(First), "FechaVencimiento"))
                View.FocusedRowHandle = Control.dt.Rows.IndexOf(First)
                ' Controls.Find with searchAllChildren locates the button by its control name at
                ' any depth inside the control.
                CType(Control.Controls.Find("Activar / Desactivar", True).Single(), DevExpress.XtraEditors.SimpleButton).PerformClick()
                Assert.False(Certificates.GetCertificado(Ids(0)).Active)
                Assert.Equal("Inactivo", Control.dt.Select("CertificadoId = " & Ids(0)).Single()("Estado"))
                View.FocusedRowHandle = Control.dt.Rows.IndexOf(Control.dt.Select("CertificadoId = " & Ids(1)).Single())
                CType(Control.Controls.Find("Eliminar", True).Single(), DevExpress.XtraEditors.SimpleButton).PerformClick()
                ' The confirmation text that Answers records names the certificate's Id, not its
                ' serial.
                Assert.Contains(String.Format("¿Esta seguro de querer eliminar el certificado No. {0}?", Ids(1)), Answers.Texts)
                Assert.Null(Certificates.GetCertificado(Ids(1)))
                Assert.Empty(Control.dt.Select("CertificadoId = " & Ids(1)))
            Finally
                ' The Finally block deletes both Ids so no test certificate stays in the book
                ' after a failed assertion; by then the second one may already have been removed.
                For Each Id As Integer In Ids
                    Certificates.Delete(New CLS_CertificadoInfo With {.Id = Id})
                Next
            End Try
        End Using
    End Sub

End Class
