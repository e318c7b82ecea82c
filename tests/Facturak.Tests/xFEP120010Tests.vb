Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The sending of a CFDI to a special customer's receipt service (xFEP120010), on the receipt service stand-in.</summary>
Public Class xFEP120010Tests

    ''' <summary>F35: a CFDI the service refuses (not stamped) keeps the service's reply as its constancy and stays not sent.</summary>
    <Fact>
    Public Sub RefusedCfdiKeepsTheReplyAndStaysNotSent()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Comprobantes As New CLS_ComprobanteBAL
        Comprobantes.CreateComprobanteBook(Today.Year)
        Dim Comprobante As New CLS_ComprobanteInfo With {.FolioSeries = "SOR", .FolioNumber = CStr(Now.Ticks Mod 1000000), .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .InvoiceDate = Today,
                                                         .CFDXML = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0"" Total=""116.00""/>", .ReceptorRfc = "XAXX010101000", .Total = 116D}
        Comprobantes.Save(Comprobante)
        Using Screen As New xFEP120010 With {.Comprobante = Comprobante}, Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "bbiValidar"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("no está timbrado", Answers.Texts.Single())
        End Using
        Dim Saved As CLS_ComprobanteInfo = Comprobantes.GetComprobante(New CLS_ComprobanteInfo With {.Id = Comprobante.Id, .ComprobanteBookId = Comprobante.ComprobanteBookId})
        Assert.False(Saved.IsSent)
        Assert.Contains("Codigo_2", Saved.ReceptorResponse)
    End Sub

    ''' <summary>
    ''' F35: Enviar of the pending-to-send screen (xFEC510010) hands each checked comprobante of a client with the Soriana
    ''' addenda (a type the installation registers) to the special customer's sender, whose dialog, validated, keeps the
    ''' receipt service's reply for each.
    ''' </summary>
    <Fact>
    Public Sub SpecialCustomersComprobantesGoThroughItsSender()
        Dim Rfc As String = "SOR" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpperInvariant() & "AB1"
        Dim Issued = xFEC510010Tests.FromOperations(xFEC540011Tests.IssueTwo())
        Dim Comprobantes As New CLS_ComprobanteBAL
        For Each Comprobante In Issued
            Comprobante.ReceptorRfc = Rfc
            Comprobantes.Save(Comprobante)
        Next
        Functions.InsertinBook(CLS_AddendaBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Rfc", Rfc), New CLS_FieldValues("AddendaType", "Soriana")}, Nothing)
        ' Each sender's dialog is validated and closed as the user does, its messages answered.
        Dim Texts As New List(Of String), Seen As New HashSet(Of Form)
        Using Ticker As New Timer With {.Interval = 100, .Enabled = True}, Screen As Form = FacturakStart.OpenScreen("xFEC510010")
            AddHandler Ticker.Tick, Sub()
                                        For Each Box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso Seen.Add(f)).ToList()
                                            If Box.GetType().Name = "MessageBoxForm" Then
                                                Texts.Add(CStr(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box)))
                                                Box.DialogResult = DialogResult.Yes
                                            Else
                                                Box.BeginInvoke(Sub()
                                                                    CType(xFoliosTests.Part(Box, "bbiValidar"), DevExpress.XtraBars.BarItem).PerformClick()
                                                                    Box.Close()
                                                                End Sub)
                                            End If
                                        Next
                                    End Sub
            Screen.Show()
            Dim Listed = CType(CType(Screen.Controls.Find("gcDatos", True).Single(), DevExpress.XtraGrid.GridControl).DataSource, DataView).Cast(Of DataRowView)().ToList()
            Dim Selection = CType(Screen.GetType().GetField("MySelections", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Issued.ForEach(Sub(c) Selection.SelectRow(Listed.FindIndex(Function(r) r("UUID").ToString() = c.UUID), True))
            CType(xFoliosTests.Part(Screen, "bbiEnviarComprobante"), DevExpress.XtraBars.BarItem).PerformClick()
        End Using
        Assert.Equal(2, Texts.Where(Function(t) t.Contains("no está timbrado")).Count())
        Assert.All(Issued, Sub(c) Assert.Contains("Codigo_2", Comprobantes.GetComprobante(c.UUID).ReceptorResponse))
    End Sub

End Class
