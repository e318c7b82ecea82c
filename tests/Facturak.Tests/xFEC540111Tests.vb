Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The comprobantes list (xFEC540111): the comprobantes of a year and period.</summary>
Public Class xFEC540111Tests

    ''' <summary>A control of the screen's designer, which gives it no name.</summary>
    Private Shared Function Member(ByVal Screen As Form, ByVal Name As String) As Object
        Return Screen.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Screen)
    End Function

    ''' <summary>F27: choosing a period lists the comprobantes of the year and period, keyed by UUID for their payments.</summary>
    <Fact>
    Public Sub ChoosingAPeriodListsItsComprobantes()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "CP", .FolioNumber = "3", .UUID = Uuid, .InvoiceDate = Today,
                                           .ReceptorRfc = "XAXX010101000", .ReceptorName = "PUBLICO EN GENERAL", .Total = 580})
        Using Screen As Form = FacturakStart.OpenScreen("xFEC540111")
            Screen.Show()
            CType(Member(Screen, "spnNumero"), DevExpress.XtraEditors.SpinEdit).Value = Today.Year
            CType(Member(Screen, "cboAnos"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Today.Month - 1
            Dim Comprobantes = CType(CType(Member(Screen, "grdEncabezado"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Contains(Comprobantes.Rows.Cast(Of DataRow)(), Function(r) r("UUID").ToString() = Uuid AndAlso r("FolioSeries").ToString() = "CP")
            Assert.NotNull(Comprobantes.DataSet.Relations("Relacion"))
        End Using
    End Sub

End Class
