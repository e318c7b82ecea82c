Namespace EntityObjects

    ''' <summary>Una moneda del catálogo del SAT (c_Moneda): clave, descripción y decimales.</summary>
    Public Class CLS_CFDIMonedaInfo
        Public Property ClaveMoneda As String
        Public Property Descripcion As String
        Public Property Decimales As Integer = 2
    End Class

    ''' <summary>Las monedas del catálogo; las pantallas que las usan como tabla la reciben con las columnas ClaveMoneda, Descripcion y Decimales.</summary>
    Public Class CLS_CFDIMonedaList
        Inherits List(Of CLS_CFDIMonedaInfo)

        Public Shared Widening Operator CType(ByVal Monedas As CLS_CFDIMonedaList) As DataTable
            Dim table As New DataTable("Monedas")
            table.Columns.Add("ClaveMoneda") : table.Columns.Add("Descripcion") : table.Columns.Add("Decimales", GetType(Integer))
            For Each moneda As CLS_CFDIMonedaInfo In Monedas
                table.Rows.Add(moneda.ClaveMoneda, moneda.Descripcion, moneda.Decimales)
            Next
            Return table
        End Operator
    End Class

End Namespace

Namespace Business

    ''' <summary>El catálogo de monedas del SAT (libro CFDIMoneda: Clave, Descripcion, Decimales); sin el libro, las monedas de ayuda del sistema.</summary>
    Public Class CLS_CFDIMonedaBAL

        Public Const BookName As String = "CFDIMoneda"

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        Public Function GetMonedas() As EntityObjects.CLS_CFDIMonedaList
            Dim table As String = DataLayer.HeaderTableName(ConnectionString, BookName)
            Dim rows As DataTable = If(String.IsNullOrEmpty(table), LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_Currency.GetSimpleHelpTable(),
                                       DataLayer.QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0 order by Clave", table)))
            Dim monedas As New EntityObjects.CLS_CFDIMonedaList
            For Each row As DataRow In rows.Rows
                Dim decimales As Integer
                If Not rows.Columns.Contains("Decimales") OrElse Not Integer.TryParse(row("Decimales").ToString(), decimales) Then decimales = 2
                monedas.Add(New EntityObjects.CLS_CFDIMonedaInfo With {.ClaveMoneda = row("Clave").ToString().Trim(), .Descripcion = row("Descripcion").ToString().Trim(), .Decimales = decimales})
            Next
            Return monedas
        End Function

    End Class

End Namespace
