' Builds an unattached copy of one DataTable row, renumbering its NUM_DOC column by the row's
' position.
Imports LORVAVEX.MINETRA.Satelites.Facturak.Logic
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports System.Runtime.InteropServices
Imports System.Data.Common
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.Satelites.Facturak.Properties
Imports System.Drawing
Imports System.Xml.Serialization
Imports DevExpress.Data.XtraReports.Native
Imports System.ServiceModel
Imports LORVAVEX.MINETRA.Satelites.SISFEL.Logic
Imports LORVAVEX.MINETRA.Satelites.SISFEL.Entity

Namespace Data
    Partial Public Class CLS_gMaestraDAL

#Region "+Metodos+"


        Public Function AddGenericRowG(ByVal dt As DataTable, ByVal i As Integer) As DataRow
            Dim dr As DataRow = dt.NewRow
            For Each dc As DataColumn In dt.Columns
                ' Row i must exist, or dt.Rows(i) throws; each column's value is copied by name.
                dr(dc.ColumnName) = dt.Rows(i)(dc.ColumnName)
                ' NUM_DOC becomes the 1-based position, so i = 0 gives 1.
                If dc.ColumnName = "NUM_DOC" Then
                    dr(dc.ColumnName) = i + 1
                End If
            Next
            ' NewRow leaves the row outside dt.Rows; the caller must add it.
            Return dr
        End Function


#End Region

    End Class
End Namespace
