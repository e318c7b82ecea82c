Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The payment-complement capture (xFEC1130010) on the database stand-in.</summary>
Public Class xFEC1130010Tests

    ''' <summary>A payments series (its operations book with the fields its operations write) that sorts before the others.</summary>
    Private Shared Function PaymentsSeries() As CLS_SerieInfo
        Dim Fields As New CLS_Template_Field_Collection
        Dim Sample As New CLS_OperacionInfo
        Sample.Detalle.Add(New EntityObjects.CLS_OperacionDetalleInfo)
        For Each Section In {New With {.Method = "HeaderValues", .Type = "E"c}, New With {.Method = "DetailValues", .Type = "D"c}}
            Dim Values = GetType(CLS_OperacionDAO).GetMethod(Section.Method, BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {Sample})
            For Each Value As CLS_FieldValues In If(Section.Type = "E"c, CType(Values, List(Of CLS_FieldValues)), CType(Values, List(Of List(Of CLS_FieldValues)))(0))
                Dim Kind As Integer = CInt(Value.Type)
                Fields.Add(New CLS_Template_Fields With {.FieldName = Value.FieldName, .Description = Value.FieldName, .Length = 100, .SectionType = Section.Type,
                                                         .FieldType = If(Kind >= 10 AndAlso Kind < 20, "NUMERO", If(Kind >= 20 AndAlso Kind < 30, "FECHA", If(Kind = 30, "SINO", "TEXTO")))})
            Next
        Next
        Call New CLS_Book().VerifyBookStruct(New CLS_BookStructure("Facturak", New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.Name = "eFact_SAAPAG09",
            .Description = "Serie AAPAG", .ActualFolio = 1, .InitialFolio = 1}, "Operaciones de la serie AAPAG", New CLS_Template With {.Description = "eFact_SAAPAG09", .Fields = Fields}), False)
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Pagos As CLS_TipoComprobanteInfo = Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS")
        Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "AAPAG", .OperationType = Pagos.Id, .Active = True, .FirstFolio = 1, .LastFolio = 500, .NextFolio = 1}, True)
        Return New CLS_SerieBAL().GetSeriesBySerie("AAPAG")
    End Function

    ''' <summary>F20: the capture opens with the payment operation of its complement saved in the payments series, and adds the complement's payment rows.</summary>
    <Fact>
    Public Sub CaptureOpensWithItsPaymentOperationAndAddsPayments()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Serie As CLS_SerieInfo = PaymentsSeries()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC1130010")
            Screen.Show()
            Application.DoEvents()
            Dim Operacion As CLS_OperacionInfo = CType(Screen, xFEC1130010).OperacionPago
            Assert.True(Operacion.Id > 0)
            Assert.Equal("AAPAG", New CLS_OperacionBAL().GetOperacion(Serie, Operacion.Id).FolioSerie)
            CType(xFoliosTests.Part(Screen, "bcConsultar"), DevExpress.XtraEditors.SimpleButton).PerformClick()
            CType(xFoliosTests.Part(Screen, "bcConsultar"), DevExpress.XtraEditors.SimpleButton).PerformClick()
            Dim Complementos = CType(CType(xFoliosTests.Part(Screen, "GridControl_DatosGeneralesComplemento"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Equal({"1", "2"}, Complementos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ID"))).ToArray())
            Assert.Empty(Answers.Texts)
        End Using
    End Sub

End Class
