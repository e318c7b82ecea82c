Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Report of the list of CFDIs (Rpt_Fctrk_CFDsListado) that the screens place in their designers, load from the print template, bind to their data
''' and export or print. Its layout is the template that the screen loads.
''' </summary>
Public Class CachedRpt_Fctrk_CFDsListado
    Inherits ReportDocument

End Class
