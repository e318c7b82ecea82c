Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Report of the withholdings CFDI (Rpt_Fctrk_Retencion) that the screens place in their designers, load from the print template, bind to their data
''' and export or print. Its layout is the template that the screen loads.
''' </summary>
Public Class CachedRpt_Fctrk_Retencion
    Inherits ReportDocument

End Class
