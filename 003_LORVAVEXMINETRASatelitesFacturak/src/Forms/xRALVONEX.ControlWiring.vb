Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace Forms

    ''' <summary>
    ''' The other half of the fixed-invoice screen: its grid, view and progress panel under the names its code reads (the
    ''' designer builds them as FacturaGridControl, FacturaGridView and XtraProgressControl1), the reloads and settings its
    ''' code calls, the editors of the frequent text and the status, and the ribbon's buttons joined to their actions.
    ''' </summary>
    Partial Public Class xRALVONEX

        Private ReadOnly Property GridControl As DevExpress.XtraGrid.GridControl
            Get
                Return FacturaGridControl
            End Get
        End Property

        Private ReadOnly Property GridView As BandedGridView
            Get
                Return FacturaGridView
            End Get
        End Property

        Private ReadOnly Property FacturasFijasBandedGridView As BandedGridView
            Get
                Return FacturaGridView
            End Get
        End Property

        Private ReadOnly Property _grid As BandedGridView
            Get
                Return FacturaGridView
            End Get
        End Property

        Private ReadOnly Property GridViewOperaciones As BandedGridView
            Get
                Return FacturaGridView
            End Get
        End Property

        ''' <summary>The grid, which some of the code also drives as its wait form.</summary>
        Private ReadOnly Property gdcMaster As Object
            Get
                Return FacturaGridControl
            End Get
        End Property

        Private ReadOnly Property UltraWaitingForm As LORVAVEX.MINETRA.WinForms.XtraProgressControl
            Get
                Return XtraProgressControl1
            End Get
        End Property

        Private ReadOnly Property HoverPanel As LORVAVEX.MINETRA.WinForms.XtraProgressControl
            Get
                Return XtraProgressControl1
            End Get
        End Property

        Private ReadOnly Property tProgress As LORVAVEX.MINETRA.WinForms.XtraProgressControl
            Get
                Return XtraProgressControl1
            End Get
        End Property

        ''' <summary>The columns of the fixed invoices that the checks and the notes read.</summary>
        Private ReadOnly _config As New FacturasFijasConfig

        Private Const importeCurrencyFormart As String = "C2"
        Private Const BookCodeNominaHeader As String = "eFact_FacturasFijas"
        Private Const emailTemplateCodeNomina As String = "FACTURASFIJAS"
        Private Const sufijoPlantillaNomina As String = "yyyyMMddHHmmss"
        Private Const bodyKeyFacturas As String = "[FACTURAS]"
        Private Const bodyKeyPreguntas As String = "[PREGUNTAS]"
        ''' <summary>The e-mail of a header of the book {0} by its number {1}.</summary>
        Private Const MemoSelectPattern As String = "SELECT Email FROM {0} WHERE NUM_DOC = '{1}'"

        ''' <summary>The layout file, the book of the notes, the ribbon's buttons and the check marks that the actions read under their several names.</summary>
        Private Sub JoinFixedInvoiceActions(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
            If sLayoutFilePath IsNot Nothing Then Return
            sLayoutFilePath = IO.Path.Combine(IO.Path.GetTempPath(), Name.ToLower() & ".xml")
            _vBook = BusinessLayer.CLS_FacturasFijasBAL.BookName
            AddHandler BarButtonItem11.ItemClick, AddressOf GeneraDocto
            AddHandler BarButtonItem4.ItemClick, AddressOf SendEmailButton_ItemClick
            AddHandler BarButtonItem5.ItemClick, AddressOf BarButtonItem5_ItemClick
            AddHandler BarButtonItem8.ItemClick, AddressOf Reload
            AddHandler BarButtonItem16.ItemClick, AddressOf frmNotes_Click
            AddHandler BarButtonItem18.ItemClick, AddressOf PreImpresion
            AddHandler BarButtonItem19.ItemClick, AddressOf ExcelGen
        End Sub

        ''' <summary>Every reading of the check marks of the grid goes through the one selection the load makes.</summary>
        Private Sub ShareCheckMarks()
            _GridBandedCheckMarksSelection = oBandedCheckMarks
            dXBSStamp = oBandedCheckMarks
            seleccionMarcas = oBandedCheckMarks
            GridInvoices = oBandedCheckMarks
            itCheckBandedSelection = oBandedCheckMarks
            CheckMarkGridSelection = oBandedCheckMarks
        End Sub

        Private Sub ConfigureGrid()
            SetCatalogs()
        End Sub

        ''' <summary>With a view of the fixed invoices (IdVistaFacturasFijas), shows only the columns of its fields.</summary>
        Private Sub ApplyTemplateView()
            ShareCheckMarks()
            If nIdVistaFacturasFijas <= 0 Then Return
            Dim Names = New CLS_Template(nIdVistaFacturasFijas).Fields.Select(Function(f) f.FieldName).ToList()
            For Each Column As DevExpress.XtraGrid.Columns.GridColumn In FacturasFijasBandedGridView.Columns
                If Not String.IsNullOrEmpty(Column.FieldName) AndAlso Column IsNot oBandedCheckMarks.CheckMarkColumn Then Column.Visible = Names.Contains(Column.FieldName, StringComparer.OrdinalIgnoreCase)
            Next
        End Sub

        Private Sub LoadFacturasFijas()
            UpdateGrid()
        End Sub

        Private Sub RefreshFacturasFijas()
            UpdateGrid()
        End Sub

        Private Sub RefreshData()
            UpdateGrid()
        End Sub

        Private Sub RefreshGridInvoices()
            UpdateGrid()
        End Sub

        Private Sub ConsultaFacturas()
            UpdateGrid()
        End Sub

        Private Sub LoadData()
            UpdateGrid()
        End Sub

        ''' <summary>The PDF of the preview of the fixed invoices, written to the file that the e-mail attaches.</summary>
        Private Sub SendEmailMessageFix(ByVal File As String)
            ExportarVistaPreviaPdf(File)
        End Sub

        ''' <summary>Writes the new frequent text to the product of each checked document, then closes its editor.</summary>
        Private Sub Acept(sender As Object, e As EventArgs)
            Try
                Dim Document As New CLS_Book_Document(New CLS_Book().GetBook(BusinessLayer.CLS_FacturasFijasBAL.BookName))
                For Index As Integer = 0 To _GridBandedCheckMarksSelection.SelectedCount - 1
                    Document.SetNumDocto(CInt(_GridBandedCheckMarksSelection.GetSelectedRow(Index)("NumDocto")))
                    Document.dtDet.Rows(0)("ProdNombre") = _CTRL_FacturasFijas.getNewtext()
                    Document.Save()
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
            Cancel(sender, e)
            UpdateGrid()
        End Sub

        Private Sub Cancel(sender As Object, e As EventArgs)
            bbiGenerateFrecuentes.EditValue = Nothing
            bbiGenerateFrecuentes.Visibility = BarItemVisibility.Never
            bbiSearchFrecuentes.Visibility = BarItemVisibility.Always
            bbiSearchFrecuentes.Caption = "Frecuentes"
            GridControl.Enabled = True
        End Sub

        Private Sub Acceptc(sender As Object, e As EventArgs)
            Cancelr(sender, e)
            UpdateGrid()
        End Sub

        Private Sub Cancelr(sender As Object, e As EventArgs)
            bbiChangeStatus.Visibility = BarItemVisibility.Never
            bbiSearchStatus.Visibility = BarItemVisibility.Always
            bbiSearchStatus.Caption = "Estatus"
            GridControl.Enabled = True
        End Sub

        Private NotInheritable Class FacturasFijasConfig
            Public ReadOnly Fields As New FacturasFijasFields
        End Class

        Private NotInheritable Class FacturasFijasFields
            Public ReadOnly NumDocto As New DataColumn("NumDocto")
            Public ReadOnly StatusDoc As New DataColumn("Status")
            Public ReadOnly ProcDate As New DataColumn("FechaProceso")
            Public ReadOnly InvoiceDateDet As New DataColumn("InvoiceDate")
            Public ReadOnly Replace As New DataColumn("ProdNombre")
            Public ReadOnly CountNotes As New DataColumn("NumDocto")
        End Class

        ''' <summary>The books of the external forms: the issued CFDI.</summary>
        Private NotInheritable Class CLS_EXTERNAL_FORMS_BUSSINES
            Public Const DBNAME_CFDI As String = "CFDI"
        End Class

    End Class

End Namespace
