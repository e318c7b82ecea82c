Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace Forms

    ''' <summary>
    ''' The other half of the billing-cut screen: the grid, its view, the progress panel and the fast-edit button under the
    ''' names its code reads (the designer builds them as GridControl1, BandedGridView1, ProgressBarControl1 and
    ''' BarButtonItem15), the loads its code calls, and the ribbon's "Corte de Facturacion" buttons joined to their actions.
    ''' </summary>
    Partial Public Class xFEC840011

        Private ReadOnly Property GridControl As DevExpress.XtraGrid.GridControl
            Get
                Return GridControl1
            End Get
        End Property

        Private ReadOnly Property BandedGridView As BandedGridView
            Get
                Return BandedGridView1
            End Get
        End Property

        Private ReadOnly Property XFacturasFijaBandedGridView As BandedGridView
            Get
                Return BandedGridView1
            End Get
        End Property

        Private ReadOnly Property splashProgressBar As LORVAVEX.MINETRA.WinForms.XtraProgressControl
            Get
                Return ProgressBarControl1
            End Get
        End Property

        Private ReadOnly Property tlFastEdit As BarButtonItem
            Get
                Return BarButtonItem15
            End Get
        End Property

        ''' <summary>The layout of the view is kept in the temporary folder, one file per screen; Nuevo and Abrir open a new or the focused document of the catalogue in its book screen.</summary>
        Private Sub JoinBillingCutActions(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
            If m_sLayoutName IsNot Nothing Then Return
            m_sLayoutName = IO.Path.Combine(IO.Path.GetTempPath(), Name.ToLower() & ".xml")
            AddHandler BarButtonItem11.ItemClick, AddressOf xFEC61003_MassiveEdit
            AddHandler BarButtonItem15.ItemClick, AddressOf xFEC61003_FastEdit
            RibbonPageGroup6.ItemLinks.Add(splcmRenombrarFormatoImpresion)
            PreviewBarButtonItem = New BarButtonItem With {.Caption = "Nuevo"}
            OpenBarButtonItem = New BarButtonItem With {.Caption = "Abrir"}
            RibbonControl.Items.AddRange({PreviewBarButtonItem, OpenBarButtonItem})
            RibbonPageGroup6.ItemLinks.AddRange({PreviewBarButtonItem, OpenBarButtonItem})
            AddHandler PreviewBarButtonItem.ItemClick, AddressOf Preview
            AddHandler OpenBarButtonItem.ItemClick, AddressOf Abrir
        End Sub

        ''' <summary>Loads the documents of the catalogue book into the grid.</summary>
        Private Sub CargarDatos()
            LoadDataGrid()
        End Sub

        ''' <summary>The lookups of the grid: the expedition types that the copy renews by.</summary>
        Private Sub CargarSeries()
            LoadLKPExpeditionType()
        End Sub

        Private Sub ActualizarFiltro()
            CargarDatos()
        End Sub

        ''' <summary>A document is copied while it is in force: no FechaAVigencia, or one that has not passed.</summary>
        Private Function ColaboradorIsVigent(ByVal Row As DataRow) As Boolean
            If Not Row.Table.Columns.Contains("FechaAVigencia") OrElse Not IsDate(Row("FechaAVigencia")) Then Return True
            Return CDate(Row("FechaAVigencia")).Date >= Today
        End Function

        ''' <summary>Hidden strings of the screen: given back as they are written, decoding nothing.</summary>
        Private Shared Function retString(ByVal Text As String, ByVal Kind As Integer) As String
            Return Text
        End Function

        ''' <summary>Writes each line of the edited list ("[employee number]", one a checked document) to its document, then closes the editor.</summary>
        Private Sub ctrlFacFija_Acept(sender As Object, e As EventArgs)
            Try
                Dim Lines = ctrlFacFija.getNewtext().Split({vbCrLf, vbLf}, StringSplitOptions.None)
                Dim Document As New CLS_Book_Document(New CLS_Book().GetBook("HEC740007"))
                For Index As Integer = 0 To Math.Min(Lines.Length, cgSelection.SelectedCount) - 1
                    Document.SetNumDocto(CInt(cgSelection.GetSelectedRow(Index)("NumDocto")))
                    Document.dtDet.Rows(0)("NumDeEmpleado") = Lines(Index).Trim().Trim("["c, "]"c)
                    Document.Save()
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
            ctrlFacFija_Cancel(sender, e)
            CargarDatos()
        End Sub

        Private Sub ctrlFacFija_Cancel(sender As Object, e As EventArgs)
            splcmRenombrarFormatoImpresion.EditValue = Nothing
            splcmRenombrarFormatoImpresion.Visibility = BarItemVisibility.Never
            tlFastEdit.Visibility = BarItemVisibility.Always
            tlFastEdit.Caption = "Modificar Datos"
            GridControl.Enabled = True
        End Sub

        Private Sub ctrlReemplazarTexto_Acept(sender As Object, e As EventArgs)
            ctrlReemplazarTexto_Cancel(sender, e)
            CargarDatos()
        End Sub

        Private Sub ctrlReemplazarTexto_Cancel(sender As Object, e As EventArgs)
            splcmFastEditText.Visibility = BarItemVisibility.Never
            tlFastEditText.Visibility = BarItemVisibility.Always
            GridControl.Enabled = True
        End Sub

    End Class

    ''' <summary>The books of the documents that the billing cut opens and deletes, by their type: its catalogue book.</summary>
    Friend NotInheritable Class SystemDocument
        Friend NotInheritable Class eDocumentType
            Public Const factura_electronica As String = "HEC740007"
        End Class
    End Class

End Namespace
