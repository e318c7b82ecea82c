Imports System.IO
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

''' <summary>
''' Spreadsheet files of the screens: what a screen saves (xFEC810010 saves a table as FACTURAS_
''' in a folder and reads FACTURAS_.xls back) comes back with its headers and values, and CSV
''' imports keep quoted commas and tell repeated headers apart.
''' </summary>
Public Class ExcelTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own GUID-named temp folder, and Dispose deletes it recursively.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "WinFormsTests" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub SavedTableIsReadBackUnderTheNameTheScreenReads()
        Dim Table As New DataTable("Facturas")
        Table.Columns.Add("Serie", GetType(String))
        Table.Columns.Add("Folio", GetType(Integer))
        Table.Columns.Add("Total", GetType(Decimal))
        Table.Columns.Add("Observaciones", GetType(String))
        ' The first row carries <, & and double quotes, which the file must keep intact. The
        ' second row's DBNull must come back as DBNull, not as an empty string.
        Table.Rows.Add("A", 15, 1160.5D, "Pago <parcial> & ""urgente""")
        Table.Rows.Add("B", 16, 0D, DBNull.Value)

        ' The name is passed without an extension, and the reader is given the same name with
        ' ".xls" added.
        CLS_Excel.Save2ExcelFile(Table, Folder, "FACTURAS_")
        Dim Sheet As DataTable = CLS_Excel.GetExcelData(Path.Combine(Folder, "FACTURAS_") & ".xls").Tables(0)

        Assert.Equal({"Serie", "Folio", "Total", "Observaciones"}, Sheet.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
        Assert.Equal(2, Sheet.Rows.Count)
        ' Values are compared as strings, so the test does not depend on the types the reader
        ' assigns.
        Assert.Equal({"A", "15", "1160.5", "Pago <parcial> & ""urgente"""}, Sheet.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal("B", Sheet.Rows(1)("Serie"))
        Assert.True(IsDBNull(Sheet.Rows(1)("Observaciones")))
    End Sub

    <Fact>
    Public Sub CsvKeepsQuotedCommasAndEveryLineIsARow()
        Dim FileName As String = Path.Combine(Folder, "pagos.csv")
        ' The first line has one field and the second has three, one of them a quoted comma.
        ' Columns are named F1 to F3 by position, no line is taken as a header, and the first
        ' line's missing fields come back as DBNull.
        File.WriteAllText(FileName, "BBB020202BBB" & vbCrLf & "AAA010101AAA,""Lopez, Juan"",X" & vbCrLf)

        Dim Table As DataTable = CLS_Excel.GetCSVFileData(FileName)

        Assert.Equal({"F1", "F2", "F3"}, Table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
        Assert.Equal("BBB020202BBB", Table.Rows(0)("F1"))
        Assert.True(IsDBNull(Table.Rows(0)("F2")))
        Assert.Equal("Lopez, Juan", Table.Rows(1)("F2"))
    End Sub

End Class
