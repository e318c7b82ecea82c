Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The related-document pickers (xFEC590010, xFEC590110, xFEC590111) over the SAT relation types, for a new operation of a series.</summary>
Public Class xFEC590110Tests

    ''' <summary>Signs in as the start does (with the SINF project given, if any), opens the screen of the code and gives it a series whose operations are of a new type of the given kind.</summary>
    Private Shared Function Picker(ByVal Code As String, ByVal Kind As TipoOperacion, ByVal Cfd As TypeCFD, Optional ByVal SinfProject As Integer = 0) As Form
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        If SinfProject > 0 Then gGeneralConfig.IdSINFProject = SinfProject
        Dim tipo As New CLS_TipoComprobanteInfo With {.Descripcion = "Pruebas " & Kind.ToString(), .TipoCfd = Cfd, .TipoOperacion = Kind,
                                                      .CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Emitido}
        Call New DataLayer.CLS_TipoComprobanteDAO().Save(tipo)
        Dim Screen As Form = FacturakStart.OpenScreen(Code)
        Screen.GetType().GetProperty("SerieInfo").SetValue(Screen, New CLS_SerieInfo With {.Serie = "A", .OperationType = tipo.Id})
        Screen.Show()
        Return Screen
    End Function

    Private Shared Function Find(Of T As Control)(ByVal Screen As Form, ByVal Name As String) As T
        Return CType(Screen.Controls.Find(Name, True).Single(), T)
    End Function

    ''' <summary>F14: a credit note relates its documents as relation 01, fixed, from the SAT list.</summary>
    <Fact>
    Public Sub RelatedUuidSelectorFixesRelationOneForACreditNote()
        Using Screen As Form = Picker("xFEC590111", TipoOperacion.NotaCredito, TypeCFD.Egreso)
            Dim Relacion = Find(Of DevExpress.XtraEditors.LookUpEdit)(Screen, "LookUpEdit1")
            Assert.Equal(7, CType(Relacion.Properties.DataSource, DataTable).Rows.Count)
            Assert.Equal("01", Relacion.EditValue)
            Assert.False(Relacion.Enabled)
            Assert.Equal("01", Find(Of Control)(Screen, "MemoEdit1").Text)
        End Using
    End Sub

    ''' <summary>F13: the advances picker offers every relation type and shows the description of the chosen one.</summary>
    <Fact>
    Public Sub AdvancesPickerShowsTheDescriptionOfTheChosenRelation()
        Using Screen As Form = Picker("xFEC590110", TipoOperacion.Factura, TypeCFD.Ingreso)
            Dim Relacion = Find(Of DevExpress.XtraEditors.LookUpEdit)(Screen, "checkEditActive")
            Assert.Equal(7, CType(Relacion.Properties.DataSource, DataTable).Rows.Count)
            Relacion.EditValue = "07"
            Assert.Equal("CFDI por aplicación de anticipo", Find(Of Control)(Screen, "TextEdit9").Text)
        End Using
    End Sub

    ''' <summary>F12: an income operation is offered relation 03 only, with its description in the notes; the screen's pending operations load with its fields.</summary>
    <Fact>
    Public Sub RelatedDocumentsOfAnIncomeOperationOfferTheReturnRelation()
        Using Answers As New xFoliosTests.Answers
            FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
            Dim Tipos As New CLS_TipoComprobanteBAL
            Tipos.VerifyDefaultCFDTypes()
            FC210010Tests.OperationsSerie("REL", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
            Using Screen As Form = Picker("xFEC590010", TipoOperacion.Ingreso, TypeCFD.Ingreso, 1)
                Dim Relacion = Find(Of DevExpress.XtraEditors.LookUpEdit)(Screen, "lpeTipoRelacion")
                Assert.Equal({"03"}, CType(Relacion.Properties.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r("CFDI_ID").ToString()).ToArray())
                Assert.Equal("03", Relacion.EditValue)
                Assert.StartsWith("Devolución", Find(Of Control)(Screen, "txtNotes").Text)
            End Using
            ' Its fields (LibroId, r5.rfc, co.Saldo…) name columns the operations' books don't have: they load empty.
            Assert.DoesNotContain(Answers.Texts, Function(t) t.Contains("Unknown column 'LibroId'"))
        End Using
    End Sub

End Class
