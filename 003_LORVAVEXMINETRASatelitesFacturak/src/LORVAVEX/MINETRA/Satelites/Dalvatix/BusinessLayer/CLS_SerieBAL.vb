Namespace Global.LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
    ''' <summary>
    ''' The series of the Dalvatix text-file invoices (xFEC130110): the same series and folio control as Facturak's.
    ''' </summary>
    Public Class CLS_SerieBAL
        Inherits LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieBAL
    End Class
End Namespace
