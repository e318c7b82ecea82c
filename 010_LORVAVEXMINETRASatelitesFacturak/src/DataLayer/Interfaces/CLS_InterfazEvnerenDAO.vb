' Builds and runs a SQL query that lists received CFD documents registered within a date range,
' together with their operation type and supplier key. Table names are resolved at run time
' through CLS_MAESTRA.GetHeaderTableName. The company's fiscal address reference is placed in
' every row as the Sociedad column.
Imports System.Data.OleDb
Imports System.Text

Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Namespace DataLayer.Interfaces
  Public Class CLS_InterfazEvnerenDAO : Inherits CLS_BaseDataObject
#Region "CLS_InterfazEvnerenDAO: METODOS"
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Returns one row per received document with num_doc above zero whose FHA_ALTA falls from
    ''' FechaInicial through the whole of FechaFinal. Any exception is rethrown to the caller.
    ''' </summary>
    Public Function GetComprobantesReceived(ByVal FechaInicial As DateTime, ByVal FechaFinal As DateTime) As DataTable
      Dim mCommand As String
      Dim mTableDatesFCHA As String
      Dim mTableDatesOperType As String
      Dim mTableEmisores As String
      Dim mQuery As New StringBuilder
      Dim mResults As New DataTable
      Try
        Dim mGetData As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
        mTableDatesFCHA = mGetData.GetHeaderTableName("eFact_ReceivedCFD")
        mTableDatesOperType = mGetData.GetHeaderTableName("eFact_OperType")
        mTableEmisores = mGetData.GetHeaderTableName("eSupplier")

        Dim mCompany As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
        mCompany = (New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL).GetCompaniaInfo

        ' Documents whose operation type has no match get Tipo 1.
        mQuery.Append(String.Format("select  isnull(f.CFDType,1) as Tipo"))
        mQuery.AppendLine(String.Format(",a.[FHA_ALTA]"))
        mQuery.AppendLine(String.Format(",a.[USUARIO]"))
        ' Single quotes are doubled so the company reference stays inside the SQL string literal.
        mQuery.Append(String.Format(",'{0}' as Sociedad", Replace(mCompany.DomicilioFical.Referencia, "'", "''")))
        mQuery.AppendLine(String.Format(",a.InvoiceDate as FechaDocumento"))
        mQuery.AppendLine(String.Format(",'' as FechaContabilizacion"))
        ' Series and number are joined, so series 'A' and number 15 give 'A15'.
        mQuery.AppendLine(String.Format(",isnull(a.FolioSeries,'') + convert(nvarchar(50),isnull(a.FolioNumber,'')) as Referencia"))
        mQuery.AppendLine(String.Format(",a.Total"))
        mQuery.AppendLine(String.Format(",a.Moneda"))
        mQuery.AppendLine(String.Format(",a.TasaIVA as ImpuestoTasa"))
        mQuery.AppendLine(String.Format(",a.IVA as ImpuestoImporte"))
        mQuery.AppendLine(String.Format(",a.UUID"))
        mQuery.AppendLine(String.Format(",a.NoDeOrden "))
        mQuery.AppendLine(String.Format(",a.EmisorRFC "))
        mQuery.AppendLine(String.Format(",a.EmisorName "))
        mQuery.AppendLine(String.Format(",ISNULL(s.ClaveProveedor,'') as ClaveProveedor "))
        mQuery.Append(String.Format("from {0} a ", mTableDatesFCHA))
        ' Left joins keep documents that have no matching operation type or supplier, and an
        ' unmatched supplier yields an empty ClaveProveedor.
        mQuery.Append(String.Format("left join {0} f on a.OperationType = f.NUM_DOC ", mTableDatesOperType))
        mQuery.Append(String.Format("left join {0} s on a.EmisorRFC = s.RFC ", mTableEmisores))
        ' The bounds carry no time; the upper bound is midnight of the day after FechaFinal, so
        ' entries at any time on the final day are included.
        mQuery.Append(String.Format("where (a.num_doc>0) and (a.[FHA_ALTA] >= '{0}' and a.[FHA_ALTA] < '{1}')", FechaInicial.ToString("yyyy-MM-dd"), FechaFinal.Date.AddDays(1).ToString("yyyy-MM-dd")))
        mCommand = mQuery.ToString
        mResults = Me.ExecuteDatatable(mCommand, Nothing, Nothing)
      Catch ex As Exception
        Throw ex
      End Try
      Return mResults
    End Function
#End Region
  End Class
End Namespace
