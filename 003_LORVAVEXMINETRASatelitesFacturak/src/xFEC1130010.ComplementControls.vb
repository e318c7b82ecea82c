Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

''' <summary>
''' The grids that the payment-complement capture's code reads (the month's invoices, the complement's payments and
''' their related documents) and its stamp button, which its designer doesn't create; its buttons joined to their
''' handlers; the month list and the related documents shown per payment.
''' </summary>
Partial Public Class xFEC1130010

    Friend WithEvents GridControl1 As GridControl
    Friend WithEvents GridView3 As GridView
    Friend WithEvents GridControl_DatosGeneralesComplemento As GridControl
    Friend WithEvents Grd_Partidas_CFDI_DatosGeneralesComplemento As GridView
    Friend WithEvents GridControl_DocRelacionados As GridControl
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem

    Private Sub InitializeComplementControls()
        Me.GridControl1 = New GridControl With {.Name = "GridControl1", .Dock = DockStyle.Fill}
        Me.GridView3 = New GridView(Me.GridControl1) With {.Name = "GridView3"}
        Me.GridControl1.MainView = Me.GridView3
        ' The month's invoices' fields, beside the check marks that the load adds.
        For Each Field In {({"Serie", "Serie"}), ({"FolioNumber", "Folio"}), ({"UUID", "Folio fiscal"}), ({"InvoiceDate", "Fecha"}), ({"ReceptorRFC", "RFC"}),
                           ({"ReceptorName", "Cliente"}), ({"Total", "Total"}), ({"Saldo Anterior", "Saldo"})}
            Me.GridView3.Columns.AddVisible(Field(0), Field(1))
        Next
        Me.GridControl_DatosGeneralesComplemento = New GridControl With {.Name = "GridControl_DatosGeneralesComplemento", .Dock = DockStyle.Fill}
        Me.Grd_Partidas_CFDI_DatosGeneralesComplemento = New GridView(Me.GridControl_DatosGeneralesComplemento) With {.Name = "Grd_Partidas_CFDI_DatosGeneralesComplemento"}
        Me.GridControl_DatosGeneralesComplemento.MainView = Me.Grd_Partidas_CFDI_DatosGeneralesComplemento
        Me.GridControl_DocRelacionados = New GridControl With {.Name = "GridControl_DocRelacionados", .Dock = DockStyle.Fill}
        Me.GridControl_DocRelacionados.MainView = New GridView(Me.GridControl_DocRelacionados)
        Dim Grids As New TableLayoutPanel With {.Dock = DockStyle.Fill, .RowCount = 3, .ColumnCount = 1}
        For Row As Integer = 0 To 2
            Grids.RowStyles.Add(New RowStyle(SizeType.Percent, 33.3F))
        Next
        Grids.Controls.Add(Me.GridControl1, 0, 0)
        Grids.Controls.Add(Me.GridControl_DatosGeneralesComplemento, 0, 1)
        Grids.Controls.Add(Me.GridControl_DocRelacionados, 0, 2)
        Me.GridReporte.Visible = False
        Me.GridLista.Visible = False
        Me.ClientPanel.Controls.Add(Grids)
        Grids.BringToFront()

        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Timbrar complemento", .Name = "BarButtonItem1"}
        Me.RibbonControl.Items.Add(Me.BarButtonItem1)
        Me.rpgLista.ItemLinks.Add(Me.BarButtonItem1)

        AddHandler Me.bbiBuscar.ItemClick, AddressOf SearchComprobantes_Click
        AddHandler Me.btnMostrar.Click, AddressOf SearchComprobantes_Click
        AddHandler Me.bcConsultar.Click, AddressOf ShowComplementos_Click
        ' The designer's btnEliminar is the button named btnInsertar ("Añade"), and its bcInsertar the one named btnEliminar.
        AddHandler Me.btnEliminar.Click, AddressOf AddComplemento_Click
        AddHandler Me.bcInsertar.Click, AddressOf BorrarFila
        AddHandler Me.BarButtonItem1.ItemClick, AddressOf BarButtonItem1_ItemClick
    End Sub

    ''' <summary>The month list of the search (the designer's twelve items, named) and the complement's tables bound to their grids.</summary>
    Private Sub InitControls()
        For Mes As Integer = 1 To 12
            Me.ComboBoxEditMes.Properties.Items(Mes - 1) = MonthName(Mes)
        Next
        Me.GridControl_DatosGeneralesComplemento.DataSource = Me.DtComplementos
        Me.GridControl_DocRelacionados.DataSource = Me.DtDocRelacionados
    End Sub

    ''' <summary>The number (1 to 12) of a month by its name, 0 when the text names no month.</summary>
    Private Function GetMonthNumber(ByVal Mes As String) As Integer
        For Numero As Integer = 1 To 12
            If String.Compare(MonthName(Numero), Mes.Trim(), True) = 0 Then Return Numero
        Next
        Return 0
    End Function

    ''' <summary>Shows the related documents of a payment under its complement row ID, in place of those it had.</summary>
    Private Sub MostrarPago(ByVal Pago As CLS_Pago, ByVal ID As String)
        For Each Row As DataRow In Me.DtDocRelacionados.Select(String.Format("ID = '{0}'", ID))
            Me.DtDocRelacionados.Rows.Remove(Row)
        Next
        For Each Docto As CLS_DoctoRelacionado In Pago.Documentos
            AgregarNuevoDocumentoRelacionado(Docto, ID)
        Next
    End Sub

End Class
