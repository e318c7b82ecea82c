' Handles the ribbon action that regenerates the payment on the focused row of the
' related-documents grid, then brings everything that depends on it into line. The focused row
' gives two things: a grid row handle, used to pick the payment from ProcPagos, and an Id_Pagos,
' kept in IdPagoSeleccionado and IdPagoActual. CLS_RecepcionPagos.GenerarPagoMulti builds the new
' payment from the old one, its matching operation and the shared ProcPagos list. When the
' document count is unchanged, changed paid amounts go into the operation balances and into the
' saldo columns of the same and later payments. When the count differs, documents no longer
' present are returned to their operations, their rows are deleted and later partial payments are
' renumbered. Operations move between OperacionReturnedList and Auto_OperacionList as their
' TotalImporte crosses zero, and the wait form is closed at the shared Finalizar label.
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.genProcessClass
Imports DevExpress
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.Satelites.Facturak.BCFDiCore
Imports CHK_Win = LORVAVEX.MINETRA.Validaciones.Windows
Partial Public Class xFEC1130012
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Format Events"


#End Region

#Region "Documentos Relacionados"

    ''' <summary>
    ''' Does nothing but refresh the grid when it has no rows. Every rejection exits through GoTo
    ''' Finalizar, so the wait form opened here is closed on each path.
    ''' </summary>
    Private Sub BtnAgregarPago_ItemClick(sender As Object, e As ItemClickEventArgs)

        ' This instance is replaced by the ProcPagos entry below, or by Nothing, before it is
        ' read.
        Dim DocRel As New Complementos.CLS_Pago
        Dim gvFocusedRowIndex As Integer = gvDoctoRelacionados.FocusedRowHandle

        ' Holds the regenerated payment. If GenerarPagoMulti returns Nothing, no balance or grid
        ' row is touched.
        Dim NewPago As Complementos.CLS_Pago : NewPago = New Complementos.CLS_Pago

        If gvDoctoRelacionados.RowCount > 0 Then

            ' The wait form is opened only if it is not already showing, and Finalizar closes it
            ' under the same visibility check.
            If Not SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.ShowWaitForm()
            End If

            SplashScreenManager1.SetWaitFormDescription("Preparando información...")

            ' The generator receives the form's wait form and status bar item.
            Dim R_Pagos As CLS_RecepcionPagos = New CLS_RecepcionPagos With {
            .SplashScreenManager1 = SplashScreenManager1,
            .ProgramMessageBarStaticItem = ProgramMessageBarStaticItem
            }

            ' Reads the ID_Pagos column of the focused row. This is the payment's own identifier,
            ' separate from its position in the grid.
            Dim gvRowHandle = gvDoctoRelacionados.GetRowCellValue(gvFocusedRowIndex, ID_Pagos)

            ' IdPagoSeleccionado keeps the Id_Pagos of the focused row. IdPagoActual copies it later, and rows with a higher
            ' Id_Pagos are treated as later partial payments of the same documents.
            IdPagoSeleccionado = CInt(gvRowHandle.ToString)

            If gvFocusedRowIndex >= 0 Then

                If ProcPagos.Count > 0 Then

                    ' The focused row handle is used directly as a position in ProcPagos.
                    If ProcPagos.Count >= gvFocusedRowIndex Then

                        ' ProcPagos is read by grid row handle, so the grid's row order is taken to match
                        ' ProcPagos.
                        DocRel = ProcPagos.Item(gvFocusedRowIndex)

                    Else

                        DocRel = Nothing

                    End If

                Else

                    DocRel = Nothing

                End If

                'Buscamos si hemos hecho operaciones con este documento
                Dim OpDocs As New List(Of CLS_OperacionInfo)

                ' Only the first document of the payment is looked up, and the search stops at the
                ' first match. Auto_OperacionList is searched only when OperacionReturnedList has none.
                For Each OD As CLS_OperacionInfo In OperacionReturnedList
                    If DocRel.Documentos(0).IdDocumento = OD.UUID Then
                        OpDocs.Add(OD)
                        Exit For
                    End If
                Next

                If OpDocs Is Nothing Or OpDocs.Count = 0 Then
                    For Each OD As CLS_OperacionInfo In Auto_OperacionList
                        If DocRel.Documentos(0).IdDocumento = OD.UUID Then
                            OpDocs.Add(OD)
                            Exit For
                        End If
                    Next
                End If

                ' SucursalA only receives a lookup result. PF_SucursalInfo is replaced only when
                ' that lookup returns something.
                Dim SucursalA As New CLS_SurcursalInfo

                If PF_SucursalInfo Is Nothing = False Then
                    ' The branch is reloaded only when the remembered SucursalIDAux no longer
                    ' matches the Id of the loaded branch.
                    If SucursalIDAux.Trim <> PF_SucursalInfo.Id.ToString.Trim Then
                        SucursalA = PG_SurcursalBAL.GetSucursal(SucursalIDAux)
                        If IsNothing(SucursalA) = False Then
                            PF_SucursalInfo = SucursalA
                        End If
                    End If
                End If


                ' Used only by the branch for a changed document count. It holds operations that
                ' moved from OperacionReturnedList to Auto_OperacionList, so they are not credited
                ' twice and can be removed from the returned list afterwards.
                Dim AuxSukOp As New List(Of CLS_OperacionInfo)

                ' Passes the operation found for the first document, the old payment, the whole
                ' ProcPagos list and the current branch. The result is compared with DocRel below.
                NewPago = R_Pagos.GenerarPagoMulti(OpDocs, DocRel, ProcPagos, InfoExtraPago, String.Empty, True, PF_SucursalInfo)


                ' Shows the name and Id held by PF_SucursalInfo after the generator runs, so the
                ' text box and SucursalIDAux stay in step.
                If PF_SucursalInfo Is Nothing = False Then
                    txtSucursalID.Text = PF_SucursalInfo.Nombre
                    SucursalIDAux = PF_SucursalInfo.Id
                End If


                If DocRel IsNot Nothing Then

                    If NewPago IsNot Nothing Then

                        'Verificamos si son los mismos documentos relacionados
                        If DocRel.Documentos.Count = NewPago.Documentos.Count Then

                            ' Collects only operations whose UUID matches a document of the old
                            ' payment. Only these have their balances changed in the next step.
                            Dim CopyOperacionList As New List(Of CLS_OperacionInfo)
                            For Each Op As CLS_OperacionInfo In OperacionReturnedList
                                ' Documents are paired by position: index i in DocRel and in
                                ' NewPago is taken as the same document slot.
                                For i = 0 To NewPago.Documentos.Count - 1
                                    If DocRel.Documentos(i).IdDocumento = Op.UUID Then
                                        ' An operation from OperacionReturnedList cannot have its paid amount raised.
                                        ' Any increase stops the whole update here, before
                                        ' CopyOperacionList is applied, so no operation or grid
                                        ' row has been changed yet.
                                        If CDbl(NewPago.Documentos(i).ImpPagado) > CDbl(DocRel.Documentos(i).ImpPagado) Then
                                            MessageBox.Show("El Documento " & Op.UUID & " fue modificado hacia arriba, además del autopago para finanzas.", "Error en la operación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                            GoTo Finalizar
                                        Else

                                            CopyOperacionList.Add(Op)
                                        End If
                                    End If

                                Next
                            Next

                            ' Operations in Auto_OperacionList may take an increase, but only if
                            ' their remaining TotalImporte covers it.
                            For Each Op As CLS_OperacionInfo In Auto_OperacionList

                                For i = 0 To NewPago.Documentos.Count - 1
                                    If DocRel.Documentos(i).IdDocumento = Op.UUID Then
                                        Dim DiffOp As Double = 0.0

                                        ' DiffOp is the size of the change in either direction,
                                        ' but it is tested only when the amount went up. Example:
                                        ' old 100, new 130 gives DiffOp 30; that is rejected when
                                        ' TotalImporte is 25 and accepted when it is 40.
                                        If CDbl(DocRel.Documentos(i).ImpPagado) < CDbl(NewPago.Documentos(i).ImpPagado) Then
                                            DiffOp = (NewPago.Documentos(i).ImpPagado - DocRel.Documentos(i).ImpPagado)
                                        Else
                                            DiffOp = DocRel.Documentos(i).ImpPagado - NewPago.Documentos(i).ImpPagado
                                        End If

                                        If CDbl(DocRel.Documentos(i).ImpPagado) < CDbl(NewPago.Documentos(i).ImpPagado) Then

                                            If DiffOp > Op.TotalImporte Then
                                                ' Si no tiene para restarle entonces no se puede modificar
                                                MessageBox.Show("El Documento " & Op.UUID & " no puede ser modificado hacia arriba, la diferencia es mayor al autopago para finanzas.", "Error en la operación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                GoTo Finalizar
                                            End If

                                        End If

                                        CopyOperacionList.Add(Op)

                                    End If
                                Next

                            Next

                            ' SavedFocus starts at the row handle of the edited payment and is
                            ' stepped forward later to reach later payments in ProcPagos.
                            Dim SavedFocus As Integer = gvFocusedRowIndex

                            ' IdPagoActual marks the edited payment. Rows with a higher Id_Pagos
                            ' count as later partial payments in the loop below.
                            IdPagoActual = IdPagoSeleccionado
                            For Each Op As CLS_OperacionInfo In CopyOperacionList

                                For i = 0 To NewPago.Documentos.Count - 1

                                    ' Only slots where the old and new payments hold the same
                                    ' document ID are applied.
                                    If DocRel.Documentos(i).IdDocumento = NewPago.Documentos(i).IdDocumento Then

                                        If Op.UUID = NewPago.Documentos(i).IdDocumento Then

                                            Dim isForAdd As Boolean
                                            ' isForAdd is decided from the balance before the
                                            ' change. It chooses both the formula and the list
                                            ' move made afterwards.
                                            If Op.TotalImporte <= 0 Then
                                                isForAdd = True
                                            Else
                                                isForAdd = False
                                            End If

                                            ' Por lo que allí le sumaremos restamos la cantidad (ya que se asume que ya tiene menos)

                                            If isForAdd Then
                                                Op.TotalImporte = Op.TotalImporte + Convert.ToDouble(If(Op.Moneda = "USD",
                                                                                  (DocRel.Documentos(i).ImpPagado - NewPago.Documentos(i).ImpPagado) * Op.Paridad,
                                                                                    DocRel.Documentos(i).ImpPagado - NewPago.Documentos(i).ImpPagado))
                                            Else
                                                ' For a balance above zero, a lower new amount gives
                                                ' money back and a higher one consumes it. Example:
                                                ' TotalImporte 50, old 80, new 100 leaves 30, and
                                                ' TotalImporte 20 leaves 0, which moves the
                                                ' operation to OperacionReturnedList.
                                                If CDbl(DocRel.Documentos(i).ImpPagado) > CDbl(NewPago.Documentos(i).ImpPagado) Then
                                                    Op.TotalImporte = Op.TotalImporte + Convert.ToDouble(If(Op.Moneda = "USD",
                                                                                  ((DocRel.Documentos(i).ImpPagado - NewPago.Documentos(i).ImpPagado) * Op.Paridad),
                                                                                    DocRel.Documentos(i).ImpPagado - NewPago.Documentos(i).ImpPagado))
                                                Else
                                                    Op.TotalImporte = Op.TotalImporte - Convert.ToDouble(If(Op.Moneda = "USD",
                                                                                  ((NewPago.Documentos(i).ImpPagado - DocRel.Documentos(i).ImpPagado) * Op.Paridad),
                                                                                    NewPago.Documentos(i).ImpPagado - DocRel.Documentos(i).ImpPagado))
                                                End If
                                            End If

                                            ' An exhausted operation that regained balance moves
                                            ' to Auto_OperacionList. One with balance that dropped
                                            ' to zero or below moves to OperacionReturnedList.
                                            If isForAdd = True AndAlso Convert.ToDouble(Op.TotalImporte) > 0.0 Then
                                                Auto_OperacionList.Add(Op)
                                                OperacionReturnedList.Remove(Op)
                                            ElseIf isForAdd = False AndAlso Op.TotalImporte <= 0 Then
                                                OperacionReturnedList.Add(Op)
                                                Auto_OperacionList.Remove(Op)
                                            End If

                                        End If

                                    End If

                                Next

                            Next


                            Dim ParcialidadSaver As Integer = 0
                            ' m runs once per collected operation and is used as a position into
                            ' both DocRel.Documentos and NewPago.Documentos.
                            For m = 0 To CopyOperacionList.Count - 1

                                ' SavedFocus and ParcialidadSaver are reset for each operation, so
                                ' each document's walk through the rows starts again at the edited
                                ' payment.
                                SavedFocus = gvFocusedRowIndex

                                ParcialidadSaver = 0
                                ' Parcia is the amount the edited payment's row gave back. Later
                                ' rows of the same document add it to both saldo columns.
                                Dim Parcia As Double

                                For Each Dr As DataRow In DtDocRelacionados.Rows
                                    ' SavedFocus starts at the focused row and moves up one each
                                    ' time Id_Pagos changes after the first match. This assumes
                                    ' each payment's rows are contiguous and in the same order as
                                    ' ProcPagos.
                                    If ParcialidadSaver > 0 Then

                                        If ParcialidadSaver <> CInt(Dr(Id_Pagos)) Then
                                            SavedFocus += 1
                                            ParcialidadSaver = Dr(Id_Pagos)
                                        End If

                                    End If

                                    ' Parcia is only set by the row whose Id_Pagos equals IdPagoActual.
                                    ' Later payments' rows rely on that row coming first, which is
                                    ' what the row-order comment below refers to.
                                    If Dr(Id_Pagos) > IdPagoActual Then
                                        If Dr("IdDocumento") = NewPago.Documentos(m).IdDocumento Then

                                            ' Rows are changed only when the paid amount of this
                                            ' document actually changed.
                                            If CDbl(DocRel.Documentos(m).ImpPagado) <> CDbl(NewPago.Documentos(m).ImpPagado) Then
                                                Dr(gcSaldoAnt) = CDbl(Dr(gcSaldoAnt)) + Parcia
                                                Dr(gcSaldoIns) = CDbl(Dr(gcSaldoIns)) + Parcia

                                                For y = 0 To Me.ProcPagos(SavedFocus).Documentos.Count - 1
                                                    If Me.ProcPagos(SavedFocus).Documentos(y).IdDocumento = NewPago.Documentos(m).IdDocumento Then
                                                        ' The ProcPagos entry reached through SavedFocus is
                                                        ' given the same saldos as the grid row, so the two
                                                        ' stay in step.
                                                        Me.ProcPagos(SavedFocus).Documentos(y).ImpSaldoAnt = CDbl(Dr(gcSaldoAnt))
                                                        Me.ProcPagos(SavedFocus).Documentos(y).ImpSaldoInsoluto = CDbl(Dr(gcSaldoIns))
                                                        Exit For
                                                    End If
                                                Next

                                            End If

                                        End If

                                    ElseIf Dr(Id_Pagos) = IdPagoActual Then

                                        If Dr("IdDocumento") = NewPago.Documentos(m).IdDocumento Then

                                            If CDbl(DocRel.Documentos(m).ImpPagado) <> CDbl(NewPago.Documentos(m).ImpPagado) Then
                                                ' Setting ParcialidadSaver here starts the
                                                ' SavedFocus counting for the later rows that
                                                ' follow.
                                                ParcialidadSaver = Dr(Id_Pagos)

                                                ' Example: the row held 100 and the new amount is
                                                ' 80, so Parcia is 20. Saldo insoluto goes from 50
                                                ' to 70, and each later row of the same document
                                                ' gains 20 in both saldo columns.
                                                Parcia = CDbl(Dr(gcImporte)) - CDbl(NewPago.Documentos(m).ImpPagado) 'Por el ordenamiento de filas


                                                Dr(gcImporte) = NewPago.Documentos(m).ImpPagado
                                                Dr(gcSaldoIns) = CDbl(Dr(gcSaldoIns)) + Parcia

                                                For y = 0 To Me.ProcPagos(SavedFocus).Documentos.Count - 1
                                                    If Me.ProcPagos(SavedFocus).Documentos(y).IdDocumento = NewPago.Documentos(m).IdDocumento Then
                                                        Me.ProcPagos(SavedFocus).Documentos(y).ImpSaldoAnt = CDbl(Dr(gcSaldoAnt))
                                                        Me.ProcPagos(SavedFocus).Documentos(y).ImpSaldoInsoluto = CDbl(Dr(gcSaldoIns))
                                                        Exit For
                                                    End If
                                                Next

                                            End If

                                        End If

                                    End If

                                Next
                            Next

                            ' Called only after balances, grid rows and ProcPagos saldos have been
                            ' adjusted, with the old and new payments, the focused row handle and
                            ' the selected Id_Pagos.
                            ReemplazarPago(DocRel, NewPago, gvFocusedRowIndex, IdPagoSeleccionado)

                        Else

                            'Buscamos cuales se movieron a otro pago
                            Dim NewOID As New List(Of CLS_OperacionInfo)
                            'Si moveremos
                            Dim MovsStatus As Boolean = False
                            Dim IsNewDoctoList As New List(Of Complementos.CLS_DoctoRelacionado)
                            'Buscamos si hay nuevos docs
                            For Each DocR As Complementos.CLS_DoctoRelacionado In DocRel.Documentos

                                For i = 0 To NewPago.Documentos.Count - 1
                                    If DocR.IdDocumento = NewPago.Documentos(i).IdDocumento Then
                                        'Pasó
                                        MovsStatus = True
                                        Exit For
                                    Else
                                        MovsStatus = False
                                    End If
                                Next

                                If MovsStatus = False Then
                                    IsNewDoctoList.Add(DocR)
                                End If

                            Next

                            For Each NewD As Complementos.CLS_DoctoRelacionado In IsNewDoctoList

                                For Each Op As CLS_OperacionInfo In OperacionReturnedList
                                    If NewD.IdDocumento = Op.UUID Then
                                        ' Returns the dropped document's paid amount to its
                                        ' operation. An operation from OperacionReturnedList that gets a positive
                                        ' balance joins the automatic list, where the loop below does not return
                                        ' the amount again.
                                        Op.TotalImporte = Op.TotalImporte + NewD.ImpPagado
                                        ' NewOID records every operation that had an amount
                                        ' returned by either loop.
                                        NewOID.Add(Op)
                                        If Op.TotalImporte > 0 Then
                                            Auto_OperacionList.Add(Op)
                                            AuxSukOp.Add(Op)
                                        End If
                                    End If
                                Next

                                For Each Op As CLS_OperacionInfo In Auto_OperacionList

                                    ' AuxSukOp keeps an operation just moved from the returned
                                    ' list from being credited a second time by this loop.
                                    If NewD.IdDocumento = Op.UUID AndAlso Not AuxSukOp.Contains(Op) Then
                                        Op.TotalImporte = Op.TotalImporte + NewD.ImpPagado
                                        NewOID.Add(Op)
                                    End If
                                Next

                            Next
                            ' Removal waits until after the loop because OperacionReturnedList is enumerated above.
                            ' Removing from a list inside its For Each throws
                            ' InvalidOperationException.
                            For Each IOP As CLS_OperacionInfo In AuxSukOp
                                OperacionReturnedList.Remove(IOP)
                            Next

                            ' Rows with an Id_Pagos above IdPagoActual belong to later payments of
                            ' the same documents.
                            IdPagoActual = IdPagoSeleccionado
                            Dim BorrarFila As New List(Of DataRow)
                            Dim Parcia As Double
                            Dim DocMINIST As New List(Of Complementos.CLS_DoctoRelacionado)

                            For Each D As Complementos.CLS_DoctoRelacionado In IsNewDoctoList
                                ' Parcia is reset for each dropped document. It is filled only by
                                ' that document's row in the edited payment, so later rows see it
                                ' only if that row comes first.
                                Parcia = 0
                                For Each Dr As DataRow In DtDocRelacionados.Rows
                                    ' Later rows of a dropped document lose one partial-payment
                                    ' number and gain back its amount. Example: a 30 payment
                                    ' removed from payment 2 turns a payment 3 row with number 3,
                                    ' saldo ant 70 and insoluto 40 into 2, 100 and 70.
                                    If Dr(Id_Pagos) > IdPagoActual Then
                                        If Dr("IdDocumento") = D.IdDocumento Then
                                            Dr(gcNumParcialidad) -= 1 'Por el ordenamiento de filas
                                            Dr(gcSaldoAnt) = CDbl(Dr(gcSaldoAnt)) + Parcia

                                            Dr(gcSaldoIns) += Parcia
                                            ' Quitamos una

                                            For i = 0 To ProcPagos(Dr(Id_Pagos) - 1).Documentos.Count
                                                If ProcPagos(Dr(Id_Pagos) - 1).Documentos(i).IdDocumento = D.IdDocumento Then
                                                    ProcPagos(Dr(Id_Pagos) - 1).Documentos(i).NumParcialidad = CInt(Dr(gcNumParcialidad))
                                                    ProcPagos(Dr(Id_Pagos) - 1).Documentos(i).ImpSaldoAnt = CDbl(Dr(gcSaldoAnt))
                                                    ProcPagos(Dr(Id_Pagos) - 1).Documentos(i).ImpSaldoInsoluto = CDbl(Dr(gcSaldoIns))
                                                    Exit For
                                                End If
                                            Next

                                        End If

                                    ElseIf Dr(Id_Pagos) = IdPagoActual Then


                                        If Dr("IdDocumento") = D.IdDocumento Then

                                            ' The row's importe becomes Parcia for later rows, and
                                            ' the row is queued for deletion.
                                            Parcia = Dr(gcImporte)
                                            BorrarFila.Add(Dr)

                                            For i = 0 To ProcPagos(IdPagoActual - 1).Documentos.Count
                                                If ProcPagos(IdPagoActual - 1).Documentos(i).IdDocumento = D.IdDocumento Then
                                                    ' The edited payment's Monto drops by the removed
                                                    ' document's importe.
                                                    ProcPagos(IdPagoActual - 1).Monto = ProcPagos(IdPagoActual - 1).Monto - Parcia
                                                    DocMINIST.Add(ProcPagos(IdPagoActual - 1).Documentos(i))
                                                    Exit For
                                                End If
                                            Next

                                        End If

                                    End If
                                Next

                            Next

                            ' Rows are deleted only after the loops because DtDocRelacionados.Rows
                            ' was being enumerated, and removing rows inside that For Each throws
                            ' InvalidOperationException.
                            For Each Dr As DataRow In BorrarFila
                                DtDocRelacionados.Rows.Remove(Dr)
                            Next

                            ' Reached only after dropped documents are returned to their
                            ' operations, later rows are renumbered and the old rows are deleted.
                            ReemplazarPago(DocRel, NewPago, gvFocusedRowIndex, IdPagoSeleccionado)

                        End If

                    End If

                End If

            End If

        End If

' Reached by normal completion and by every GoTo on a rejected increase. Changes already made to
' DtDocRelacionados are not undone here.
Finalizar:
        ' Refreshes the grid so edits made directly on the DataTable rows and the deleted rows
        ' show up.
        gvDoctoRelacionados.GridControl.RefreshDataSource()

        If SplashScreenManager1.IsSplashFormVisible Then
            SplashScreenManager1.CloseWaitForm()
        End If

    End Sub


#End Region

End Class
