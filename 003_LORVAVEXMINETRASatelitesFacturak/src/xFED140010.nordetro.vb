' Shows a tabular book limited to one operation and one serie, and saves its header rows back
' stamped with those two ids. OperationID and SerieName must be set before the form loads, because
' Load reads both. Load resolves SerieName to a serie record, keeps that record's BookId as the
' serie id and builds the grid filter from it. It then binds the book named by
' CLS_LeyendasFiscalesBAL.BookName, closing the form if that book is missing. Saving writes the
' same operation and serie ids into every current header row, upper-cases the Serie text, updates
' the book and closes.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer


Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos


Imports LORVAVEX.MINETRA.CoreFoundation.eBook.ServiceLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.ServiceLayer
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Imports System.Runtime.CompilerServices


Public Class xFED140010


    ''' <summary>
    ''' Holds the serie's BookId from Load; it is used both as SerieId in the grid filter and as the
    ''' SerieId written on save.
    ''' </summary>
    Private m_specificId As Integer
    Private m_operationId As Integer

    Property OperationID As Integer
        Get
            Return m_operationId
        End Get
        Set(value As Integer)
            m_operationId = value
        End Set
    End Property

    Private m_serieName As String

    Property SerieName As String
        Get
            Return m_serieName
        End Get
        Set(value As String)
            m_serieName = value
        End Set
    End Property


#Region " Constructors and Private members "

    Public Sub New()

        ' Esta llamada es necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Private Sub xFED140010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormNameBarStaticItem.Caption = Me.Name

            Dim l_bookBll As New CLS_Book

            Dim l_serie As CLS_SerieInfo = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(SerieName)

            ' If no serie matches SerieName, this throws and the Catch below shows the load error,
            ' but the form stays open.
            Me.m_specificId = l_serie.BookId

            ' For example, OperationID 5 and BookId 12 give "FEDCFDI.OperationId=5 AND
            ' FEDCFDI.SerieId=12".
            Me.TabularBookUC.PredefinedFilter = "FEDCFDI.OperationId=" & Me.OperationID & " AND FEDCFDI.SerieId=" & Me.m_specificId

            Dim l_book As CLS_BookInfo = l_bookBll.GetBook(CLS_LeyendasFiscalesBAL.BookName)
            If Not l_book Is Nothing AndAlso l_book.Id > 0 Then
                Me.TabularBookUC.BookId = l_book.Id
            Else
                MessageBox.Show(String.Format(Resources.Messages.BookNotFoundMessage, "Libro Normas"), "eFacturas",
                                Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                Me.Close()
            End If
            Application.DoEvents()

        Catch ex As Exception
            MessageBox.Show(String.Format(Resources.Messages.LoadFormErrorMessage, ex.Message), "eFacturas", Windows.Forms.MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub NewBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles NewBarButtonItem.ItemClick
        Try

            If Not Me.TabularBookUC.BookDataset Is Nothing _
                            AndAlso Not Me.TabularBookUC.BookDataset.HeaderTable Is Nothing _
                            AndAlso Me.TabularBookUC.BookDataset.HeaderTable.Rows.Count <> 0 Then
                ' The empty filter with CurrentRows returns every row that is not deleted, so
                ' deleted rows are not restamped.
                Dim l_rows As DataRow() = Me.TabularBookUC.BookDataset.HeaderTable.Select(String.Empty, Nothing, DataViewRowState.CurrentRows)
                For Each l_row As DataRow In l_rows
                    l_row.Item("OperationId") = Me.OperationID
                    l_row.Item("SerieId") = Me.m_specificId
                    ' A database null passes this test, and its ToString turns it into an empty
                    ' string.
                    If Not l_row.Item("Serie") Is Nothing Then
                        ' For example, " ab1 " is stored as "AB1".
                        l_row.Item("Serie") = l_row.Item("Serie").ToString.Trim.ToUpper
                    End If
                Next
                Me.TabularBookUC.Update()
            End If

            ' The success message and Close run even when there were no header rows to save.
            MessageBox.Show(Resources.Messages.ComplementoSavedSuccessMessage, "eFacturas",
                                Windows.Forms.MessageBoxButtons.OK)
            Me.Close()

        Catch unhandledEx As Exception
            ' On failure the form is not closed.
            MessageBox.Show(String.Format(Resources.Messages.SaveComplementoErrorMessage, unhandledEx.Message), "eFacturas", Windows.Forms.MessageBoxButtons.OK)
        End Try
    End Sub

#End Region

End Class
