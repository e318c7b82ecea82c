Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The billing cut (xFEC840011) on the database stand-in.</summary>
Public Class xFEC840011Tests

    ''' <summary>A document typed in the catalogue's book screen (Nuevo), two lines one after another (a third begun and dropped with Esc, and the empty new item row then left, add none), its validity date and header fields, shows its invoice fields; Aplicar copies each checked document of the catalogue, with its values (its invoice's and its operation's), into the book of a user's series, chosen by its name, with its lines, and renews its validity by its expedition type.</summary>
    <Fact>
    Public Sub ApplyCopiesTheCheckedDocumentAndRenewsItsValidity()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("CORTE" & Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper(), New CLS_TipoComprobanteBAL().GetTiposComprobante().First().Id)
        Dim Folio As String = "F-" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim Number As Integer
        Dim Copy As DataRow = Apply(Serie, Folio, Number)
        Assert.Equal({Folio, "1160", "Cliente del corte", "1160"}, {CStr(Copy("FolioFactura")), CDec(Copy("MontoFactura")).ToString("0"), CStr(Copy("RazonSocial")), CDec(Copy("TotalaPagar")).ToString("0")})
        ' The lines typed are copied with the document, as the operation's lines.
        Dim Lines = New CLS_OperacionBAL().GetOperacion(Serie, CInt(Copy("NUM_DOC"))).Detalle
        Assert.Equal({"Servicio del corte 600", "Segundo servicio 400"}, Lines.Select(Function(l) l.Descripcion & " " & l.ValorUnitario.ToString("0")))
        Dim Renewed As New CLS_Book_Document(New CLS_Book().GetBook("HEC740007"))
        Renewed.SetNumDocto(Number)
        Assert.Equal(#2/28/2099#, CDate(Renewed.dtEnc.Rows(0)("FechaAVigencia")).Date)
    End Sub

    ''' <summary>
    ''' A document with the folio given, of 1160 to a customer, with lines of 600 and 400 and 16% VAT, typed in the catalogue's book screen (Nuevo) and applied (Aplicar) to the
    ''' series given; its copy's header row (Number, the document's number).
    ''' </summary>
    Friend Shared Function Apply(ByVal Serie As CLS_SerieInfo, ByVal Folio As String, ByRef Number As Integer) As DataRow
        Dim Posted As Integer
        Dim Answers As ScreenAnswers = Nothing
        Dim Fill = Sub(Dialog As Form)
                       If TypeOf Dialog Is LORVAVEX.MINETRA.WinForms.eBook.xEBC110014 Then
                           ' The lines are typed on the display's keyboard, in the detail grid's new item row from its
                           ' Cantidad: Down posts the first and focuses a new item row, Home and Right lead to its Cantidad, Enter moves
                           ' along the second and, on its last cell, posts it; a third is begun, Esc drops it and Up leaves its empty row.
                           ' The screen is saved once both are posted.
                           Answers.Known.Add(Dialog)
                           Dim Grid = CType(Dialog.Controls.Find("DetailGridControl", True).Single(), DevExpress.XtraGrid.GridControl)
                           Dialog.Activate()
                           Application.DoEvents()
                           Dialog.ActiveControl = Grid.Controls.OfType(Of DataGridView)().Single()
                           CType(Grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).FocusedColumn = CType(Grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName("Cantidad")
                           Dim Keys = Process.Start("sh", "-c ""xdotool type 1; xdotool key Tab; xdotool type pz; xdotool key Tab; xdotool type 'Servicio del corte'; xdotool key Tab; xdotool type 600; xdotool key Tab; xdotool type 600; xdotool key Tab; xdotool type 16; xdotool key Down Home Right Right; " &
                                                    "xdotool type 1; xdotool key Return; xdotool type pz; xdotool key Return; xdotool type 'Segundo servicio'; xdotool key Return; xdotool type 400; xdotool key Return; xdotool type 400; xdotool key Return; xdotool type 16; xdotool key Return Return Return Return Return Return; xdotool type 7; xdotool key Tab Escape Up""")
                           ' Then the header: the validity date is typed in its empty editor, and from the RFC Tab leads to the business name.
                           Dim Header As Control = Dialog.Controls.Find("HeaderPanel", True).Single()
                           Dim Editor = Function(Name As String) Header.Controls(Name).Controls.OfType(Of DevExpress.XtraEditors.BaseEdit)().Single()
                           Dim Headers = New Queue(Of String())({New String() {"FechaAVigencia", "xdotool type 31/01/2099; xdotool key Tab; xdotool type 0"}, New String() {"RFC", "xdotool type XAXX010101000; xdotool key Tab Tab; xdotool type 'Cliente del corte'"}})
                           Dim Waits As Integer
                           Dim Typed As New Timer With {.Interval = 100, .Enabled = True}
                           AddHandler Typed.Tick, Sub()
                                                      Posted = CType(Grid.DataSource, DataTable).Rows.Count
                                                      Waits += 1
                                                      If (Posted < 2 OrElse Not Keys.HasExited) AndAlso Waits < 300 Then Return
                                                      If Headers.Count > 0 AndAlso Waits < 300 Then
                                                          Dim Field = Headers.Dequeue()
                                                          Editor(Field(0)).Focus()
                                                          Keys = Process.Start("sh", "-c """ & Field(1) & """")
                                                          Return
                                                      End If
                                                      Typed.Dispose()
                                                      Type(Dialog, {"FolioFactura", Folio}, {"MontoFactura", 1160D}, {"TotalaPagar", 1160D})
                                                  End Sub
                       Else
                           CObj(Dialog).LookUpEdit.EditValue = CObj(Dialog).LookUpEdit.Properties.GetKeyValueByDisplayText(Serie.Serie)
                       End If
                   End Sub
        Answers = New ScreenAnswers(Fill)
        Using Answers
            Using Screen As Form = FacturakStart.OpenScreen("Forms.xFEC840011")
                Screen.Show()
                Application.DoEvents()
                Ribbon(Screen, "Nuevo").PerformClick()
                Dim View = CType(CType(Screen.Controls.Find("GridControl1", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                Dim Checks = CType(Field(Screen, "cgSelection"), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                Dim Handle As Integer = Enumerable.Range(0, View.DataRowCount).Single(Function(h) Folio.Equals(View.GetRowCellValue(h, "FolioFactura")))
                Number = CInt(View.GetDataRow(Handle)("NUM_DOC"))
                Checks.SelectRow(Handle, True)
                Ribbon(Screen, "Aplicar").PerformClick()
                Assert.Contains("Se actualizaron los datos para 1 documentos", Answers.Texts)
            End Using
        End Using
        Assert.Equal(2, Posted)
        Return New CLS_BookDataset(Serie.BookId).HeaderTable.Rows.Cast(Of DataRow).Single(Function(r) Folio.Equals(r("FolioFactura")))
    End Function

    ''' <summary>A new document of the book, typed in its book screen (xEBC110014) with the header values given; its number.</summary>
    Friend Shared Function Document(ByVal Book As CLS_BookInfo, ByVal ParamArray Values()() As Object) As Integer
        Using Screen As New LORVAVEX.MINETRA.WinForms.eBook.xEBC110014 With {.BookId = Book.Id, .OnlyOneDocument = True}
            Screen.Show()
            Application.DoEvents()
            Type(Screen, Values)
            Return Screen.DocumentNumber
        End Using
    End Function

    ''' <summary>Types the header values given in the book screen shown and saves them with its Guardar.</summary>
    Friend Shared Sub Type(ByVal Screen As Form, ByVal ParamArray Values()() As Object)
        Dim Header As Control = Screen.Controls.Find("HeaderPanel", True).Single()
        For Each Value In Values
            Header.Controls(CStr(Value(0))).Controls.OfType(Of DevExpress.XtraEditors.BaseEdit)().Single().EditValue = Value(1)
        Next
        Ribbon(Screen, "Guardar").PerformClick()
    End Sub

    Friend Shared Function Field(ByVal Owner As Object, ByVal Name As String) As Object
        Return Owner.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Owner)
    End Function

    Friend Shared Function Ribbon(ByVal Screen As Form, ByVal Caption As String) As DevExpress.XtraBars.BarItem
        Return Screen.Controls.Find("RibbonControl", True).OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().First(Function(i) i.Caption = Caption)
    End Function

    ''' <summary>Answers Yes to each message box shown while it lives, keeping its text, and accepts each other dialog after Fill.</summary>
    Friend NotInheritable Class ScreenAnswers
        Implements IDisposable

        Public ReadOnly Texts As New List(Of String)
        ''' <summary>The answer given to message boxes.</summary>
        Public Answer As DialogResult = DialogResult.Yes
        Private ReadOnly Fill As Action(Of Form)
        ''' <summary>The forms left alone: those open when it was made, and dialogs that Fill leaves to close themselves.</summary>
        Public ReadOnly Known As New HashSet(Of Form)
        Private WithEvents Ticker As New Timer With {.Interval = 100, .Enabled = True}

        Public Sub New(Optional ByVal Fill As Action(Of Form) = Nothing)
            Me.Fill = Fill
            Known.UnionWith(Application.OpenForms.Cast(Of Form)())
        End Sub

        Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
            Dim Boxes = Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso Not Known.Contains(x)).ToList()
            For Each Box As Form In Boxes
                If Box.GetType().Name = "MessageBoxForm" Then
                    Texts.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
                    Box.DialogResult = Answer
                ElseIf Fill IsNot Nothing Then
                    ' A box is filled once it is on top, as a user finds it: the messages of its load are answered first.
                    If Box IsNot Boxes.Last() Then Continue For
                    Fill(Box)
                    If Known.Contains(Box) Then Continue For
                    Box.DialogResult = DialogResult.OK
                End If
                Box.Close()
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Ticker.Dispose()
        End Sub
    End Class

End Class
