Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>ValidaNET's print rules (xFEC710010) as the start opens it.</summary>
Public Class xFEC710010Tests

    ''' <summary>A saved print rule is listed with its template, printer and copies.</summary>
    <Fact>
    Public Sub PrintRulesScreenListsTheSavedRules()
        ' The start takes the login, password and option; Using disposes the screen it returns
        ' when the test ends.
        Using Rules As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC710010"})
            ' The GUID suffix makes the name unique, so the Single lookup below matches only this
            ' run's rule even if earlier runs left rules stored.
            Dim Name As String = "Regla " & Guid.NewGuid().ToString("N")
            Dim Rule As New CLS_RuleInfo With {.Nombre = Name, .TemplateName = "Factura", .PrinterName = "PDF", .Copias = 2}
            Rule.Rules.Add(New CLS_RuleInfo.CLS_RuleFieldsInfo With {.RuleFieldName = "Serie", .RuleFieldValue = "A"})
            ' The rule is stored before the screen is shown, and the grid's data is read only
            ' after Show.
            Call New CLS_PrintRuleBAL().Save(Rule)
            Rules.Show()
            ' Single fails the test if the rule is missing from the grid's data or listed twice.
            Dim Listed = CType(CType(Rules.Controls.Find("GridControlRules", True)(0), DevExpress.XtraGrid.GridControl).DataSource, IEnumerable(Of CLS_RuleInfo)).Single(Function(r) r.Nombre = Name)
            Assert.Equal("PDF", Listed.PrinterName)
            Assert.Equal(2, Listed.Copias)
            Assert.Equal("A", Listed.Rules.Single().RuleFieldValue)
        End Using
    End Sub

End Class
