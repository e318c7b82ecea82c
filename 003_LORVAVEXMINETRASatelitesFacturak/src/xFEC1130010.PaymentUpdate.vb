' Merges a newly built payment into an existing slot of listaPagos and refreshes the screen. The
' merge only happens when the two payments differ in document count. The amounts are added
' together, and every other field, including the documents, comes from the new payment. The
' entry's label is then reset, the payment is shown again, and both grids' check marks are
' cleared.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports LORVAVEX.MINETRA.Core
Imports LORVAVEX.MINETRA.Data
Imports LORVAVEX.MINETRA.Presentation
Imports LORVAVEX.MINETRA.Logic
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Core.ManagerTypeApplication
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasCore
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasLogic
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.CFDLibrary
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Presentation.ReportesEssentialPresentation
Imports DevExpress.XtraReports.UI
Imports LORVAVEX.MINETRA.Data.GenericDao
Imports LORVAVEX.MINETRA.Facturak
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.Satelites.BlobStorage
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.xFEC1130010
Imports System.Linq
Imports LORVAVEX.MINETRA.Logic.CXC
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Partial Public Class xFEC1130010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' These are the check-mark selection helpers for two grids. ActualizarPago clears both after a
    ''' merge, so earlier ticks do not carry over.
    ''' </summary>
    Private gridCheckMarksSelection1 As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private gridCheckMarksSelection2 As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    ''' <summary>
    ''' Holds one label per payment at the same index as listaPagos. ActualizarPago writes
    ''' etiquetaCliente into the slot it merges, so this list needs at least indice + 1 items.
    ''' </summary>
    Private listaEtiquetasPago As New List(Of String)
    Private etiquetaCliente As String

    Private Sub ActualizarPago(ByVal pagoAnterior As CLS_Pago, ByVal pagoNuevo As CLS_Pago, ByVal indice As Integer)
        ' When both payments have the same number of documents, nothing is copied, redisplayed or
        ' cleared.
        If pagoAnterior.Documentos.Count = pagoNuevo.Documentos.Count Then Return
        ' The entry at indice must already exist. Every field except Monto is overwritten with the
        ' new payment's value.
        listaPagos(indice).CadPago = pagoNuevo.CadPago
        listaPagos(indice).CertPago = pagoNuevo.CertPago
        listaPagos(indice).ComprobanteBookId = pagoNuevo.ComprobanteBookId
        listaPagos(indice).ComprobanteId = pagoNuevo.ComprobanteId
        listaPagos(indice).CtaBeneficiario = pagoNuevo.CtaBeneficiario
        listaPagos(indice).CtaOrdenante = pagoNuevo.CtaOrdenante
        listaPagos(indice).CuentaPago = pagoNuevo.CuentaPago
        listaPagos(indice).FechaPago = pagoNuevo.FechaPago
        listaPagos(indice).FormaDePagoP = pagoNuevo.FormaDePagoP
        listaPagos(indice).GranTotalPago = pagoNuevo.GranTotalPago
        listaPagos(indice).Id = pagoNuevo.Id
        listaPagos(indice).Impuestos = pagoNuevo.Impuestos
        listaPagos(indice).IsGenerated = pagoNuevo.IsGenerated
        listaPagos(indice).MonedaP = pagoNuevo.MonedaP
        ' Monto is text, so both values are parsed with CDbl, added, and stored back as text. For
        ' example, "100.50" and "49.50" become "150" under a dot-decimal culture. An empty or
        ' non-numeric Monto throws here, before any later step runs.
        listaPagos(indice).Monto = CStr(CDbl(pagoAnterior.Monto) + CDbl(pagoNuevo.Monto))
        listaPagos(indice).NomBancoOrdExt = pagoNuevo.NomBancoOrdExt
        listaPagos(indice).NumOperacion = pagoNuevo.NumOperacion
        listaPagos(indice).OperacionId = pagoNuevo.OperacionId
        listaPagos(indice).RFC = pagoNuevo.RFC
        listaPagos(indice).RfcEmisorCtaBen = pagoNuevo.RfcEmisorCtaBen
        listaPagos(indice).RfcEmisorCtaOrd = pagoNuevo.RfcEmisorCtaOrd
        listaPagos(indice).SelloPago = pagoNuevo.SelloPago
        listaPagos(indice).TipoCadPago = pagoNuevo.TipoCadPago
        listaPagos(indice).TipoCambioP = pagoNuevo.TipoCambioP
        listaPagos(indice).TotalPropina = pagoNuevo.TotalPropina
        ' The old document collection is emptied before the entry takes the new one. Anything else
        ' holding the old collection also sees it empty.
        listaPagos(indice).Documentos.Clear()
        listaPagos(indice).Documentos = pagoNuevo.Documentos
        listaEtiquetasPago(indice) = etiquetaCliente
        ' The payment number shown is 1-based, so indice 0 appears as "1".
        MostrarPago(pagoNuevo, CStr(indice + 1))
        ActualizarPagos(pagoNuevo)
        gridCheckMarksSelection1.ClearSelection()
        gridCheckMarksSelection2.ClearSelection()
    End Sub
End Class
