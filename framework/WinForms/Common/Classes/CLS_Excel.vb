Imports System.IO
Imports System.IO.Compression
Imports System.Security
Imports System.Xml

Namespace LORVAVEX.MINETRA.WinForms.Common.Classes

    ''' <summary>
    ''' Spreadsheet files of the screens: a grid's visible columns and rows, or a DataTable, are
    ''' written as an Office Open XML workbook (one sheet, first row the headers), and the reads
    ''' bring a workbook back as DataTables whose first row gives the column names, and a CSV file as rows of columns F1, F2…
    ''' </summary>
    Partial Public Class CLS_Excel

        ''' <summary>
        ''' Writes and reads spreadsheet files without Excel. WriteWorkbook builds a minimal Office
        ''' Open XML package by hand in a zip: content types, package and workbook relationships,
        ''' the workbook, and one worksheet of inline cells. ReadWorkbook follows the workbook
        ''' relationships to each sheet, resolving shared strings and column letters into DataTable
        ''' columns. The save dialogs only choose a name; the content written is the same package
        ''' whatever extension the name carries. CSV reading is separate and uses TextFieldParser.
        ''' </summary>
        Private Const XlsxFilter As String = "Libro de Excel (*.xlsx)|*.xlsx"
        Private Const XlsFilter As String = "Libro de Excel 97-2003 (*.xls)|*.xls"
        ''' <summary>
        ''' SpreadsheetML namespace, used for every element written and every XName lookup while
        ''' reading. Elements in any other namespace are not found.
        ''' </summary>
        Private Const MainNs As String = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        ''' <summary>
        ''' Relationships namespace, the one in which each sheet's r:id attribute lives.
        ''' </summary>
        Private Const RelNs As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"

        ''' <summary>Asks where to save a workbook of the older format (up to 65,000 rows).</summary>
        Public Shared Function AskForExcelFileNameToSave() As String
            Return AskFileName(XlsFilter, ".xls")
        End Function

        ''' <summary>Asks where to save a workbook of the current format (more than 65,000 rows).</summary>
        Public Shared Function AskForExcelFileNameToSave2() As String
            Return AskFileName(XlsxFilter, ".xlsx")
        End Function

        ''' <summary>
        ''' OverwritePrompt asks before replacing an existing file. AddExtension appends Extension
        ''' when the user types no extension. A cancel returns an empty text, which callers use to
        ''' stop.
        ''' </summary>
        Private Shared Function AskFileName(ByVal Filter As String, ByVal Extension As String) As String
            Using dlg As New SaveFileDialog With {.Filter = Filter, .DefaultExt = Extension, .AddExtension = True, .OverwritePrompt = True}
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
            End Using
            Return String.Empty
        End Function

        ''' <summary>Writes a DataTable, headers first, to FileName.</summary>
        Public Shared Sub Save2ExcelFile(ByVal Table As DataTable, ByVal FileName As String)
            ' Headers here use ColumnName rather than Caption.
            WriteWorkbook(Table, FileName, False)
        End Sub

        ''' <summary>Writes a DataTable to the file FileName in the folder Folder.</summary>
        Public Shared Sub Save2ExcelFile(ByVal Table As DataTable, ByVal Folder As String, ByVal FileName As String)
            ' A name with no extension gets .xls appended. A name with any extension is kept
            ' exactly as given.
            If String.IsNullOrEmpty(Path.GetExtension(FileName)) Then FileName &= ".xls"
            WriteWorkbook(Table, Path.Combine(Folder, FileName), False)
        End Sub

        ''' <summary>Opens the file with the program the system associates with it.</summary>
        Public Shared Sub OpenExcelFile(ByVal FileName As String)
            ' UseShellExecute is set explicitly so the document opens through its shell
            ' association instead of being run as a program.
            Process.Start(New ProcessStartInfo(FileName) With {.UseShellExecute = True})
        End Sub

        ''' <summary>Reads every sheet of a workbook; the first row of each sheet names the columns.</summary>
        Public Shared Function GetExcelData(ByVal FileName As String) As DataSet
            Return ReadWorkbook(FileName)
        End Function

        ''' <summary>
        ''' Same result as GetExcelData; both simply call ReadWorkbook.
        ''' </summary>
        Public Shared Function GetExcelDataSet(ByVal FileName As String) As DataSet
            Return ReadWorkbook(FileName)
        End Function

        ''' <summary>Reads a comma separated file with no header line (the front-desk exports): every line is a row, the columns are F1, F2… as its readers name them.</summary>
        Public Shared Function GetCSVFileData(ByVal FileName As String) As DataTable
            Dim Table As New DataTable(Path.GetFileNameWithoutExtension(FileName))
            ' HasFieldsEnclosedInQuotes lets a quoted field contain commas. Encoding.Default is
            ' the system's default code page.
            Using Parser As New FileIO.TextFieldParser(FileName, Text.Encoding.Default)
                Parser.SetDelimiters(",")
                Parser.HasFieldsEnclosedInQuotes = True
                While Not Parser.EndOfData
                    Dim Fields() As String = Parser.ReadFields()
                    ' Lines may differ in length, so columns grow to the widest line seen so far.
                    ' For example, lines of 2 and then 4 fields give F1 to F4, and the first row
                    ' keeps F3 and F4 as DBNull.
                    While Table.Columns.Count < Fields.Length
                        Table.Columns.Add("F" & (Table.Columns.Count + 1))
                    End While
                    Table.Rows.Add(Fields)
                End While
            End Using
            Return Table
        End Function

        ''' <summary>
        ''' Keeps header names distinct. An empty name becomes Columna plus the next position, and a
        ''' repeated name gets a counter starting at 2. With Nombre already present, a second Nombre
        ''' becomes Nombre2 and a third becomes Nombre3.
        ''' </summary>
        Private Shared Function UniqueName(ByVal Table As DataTable, ByVal Name As String) As String
            If String.IsNullOrEmpty(Name) Then Name = "Columna" & (Table.Columns.Count + 1)
            Dim Candidate As String = Name
            Dim n As Integer = 1
            While Table.Columns.Contains(Candidate)
                n += 1
                Candidate = Name & n
            End While
            Return Candidate
        End Function

        Private Shared Sub WriteWorkbook(ByVal Table As DataTable, ByVal FileName As String, ByVal UseCaptions As Boolean)
            ' ZipFile.Open in Create mode requires a new file, so any existing file is deleted
            ' first to be replaced.
            If File.Exists(FileName) Then File.Delete(FileName)
            Using Zip As ZipArchive = ZipFile.Open(FileName, ZipArchiveMode.Create)
                AddEntry(Zip, "[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>")
                AddEntry(Zip, "_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
                Dim SheetName As String = If(String.IsNullOrEmpty(Table.TableName), "Hoja1", Table.TableName)
                ' Excel accepts sheet names of at most 31 characters, so longer table names are
                ' cut.
                If SheetName.Length > 31 Then SheetName = SheetName.Substring(0, 31)
                ' SecurityElement.Escape turns <, >, &, quotes and apostrophes into entities so
                ' the name can stand inside the attribute.
                AddEntry(Zip, "xl/workbook.xml", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><workbook xmlns=""" & MainNs & """ xmlns:r=""" & RelNs & """><sheets><sheet name=""" & SecurityElement.Escape(SheetName) & """ sheetId=""1"" r:id=""rId1""/></sheets></workbook>")
                AddEntry(Zip, "xl/_rels/workbook.xml.rels", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>")
                ' The sheet is written through XmlWriter, which escapes cell text. The part name
                ' sheet1.xml must match the content types and relationship entries written above.
                Using Writer As XmlWriter = XmlWriter.Create(Zip.CreateEntry("xl/worksheets/sheet1.xml").Open())
                    Writer.WriteStartElement("worksheet", MainNs)
                    Writer.WriteStartElement("sheetData", MainNs)
                    ' The header row uses Captions for the grid export, which sets only Caption,
                    ' and ColumnNames everywhere else.
                    WriteRow(Writer, Table.Columns.Cast(Of DataColumn)().Select(Function(c) CObj(If(UseCaptions, c.Caption, c.ColumnName))).ToArray())
                    ' Cells are written with no r reference, so each cell's column is its position
                    ' in the row.
                    For Each Row As DataRow In Table.Rows
                        WriteRow(Writer, Row.ItemArray)
                    Next
                    Writer.WriteEndElement()
                    Writer.WriteEndElement()
                End Using
            End Using
        End Sub

        Private Shared Sub WriteRow(ByVal Writer As XmlWriter, ByVal Values() As Object)
            Writer.WriteStartElement("row", MainNs)
            For Each Value As Object In Values
                Writer.WriteStartElement("c", MainNs)
                ' Nothing and DBNull produce an empty c element, which keeps the following cells
                ' in their columns.
                If Value Is Nothing OrElse IsDBNull(Value) Then
                ElseIf TypeOf Value Is Boolean Then
                    Writer.WriteAttributeString("t", "b")
                    Writer.WriteElementString("v", MainNs, If(CBool(Value), "1", "0"))
                ElseIf IsNumeric(Value) AndAlso Not TypeOf Value Is String Then
                    Writer.WriteElementString("v", MainNs, Convert.ToString(Value, Globalization.CultureInfo.InvariantCulture))
                Else
                    Writer.WriteAttributeString("t", "inlineStr")
                    Writer.WriteStartElement("is", MainNs)
                    ' Dates are stored as text in a fixed format rather than as serial numbers.
                    Writer.WriteElementString("t", MainNs, If(TypeOf Value Is Date, CDate(Value).ToString("yyyy-MM-dd HH:mm:ss"), Value.ToString()))
                    Writer.WriteEndElement()
                End If
                Writer.WriteEndElement()
            Next
            Writer.WriteEndElement()
        End Sub

        Private Shared Sub AddEntry(ByVal Zip As ZipArchive, ByVal Name As String, ByVal Content As String)
            ' UTF8Encoding(False) writes UTF-8 without a byte order mark.
            Using Writer As New StreamWriter(Zip.CreateEntry(Name).Open(), New Text.UTF8Encoding(False))
                Writer.Write(Content)
            End Using
        End Sub

        Private Shared Function ReadWorkbook(ByVal FileName As String) As DataSet
            Dim Result As New DataSet()
            Using Zip As ZipArchive = ZipFile.OpenRead(FileName)
                Dim SharedStrings As New List(Of String)
                ' The shared strings part is optional. Without it the list stays empty.
                Dim SharedEntry = Zip.GetEntry("xl/sharedStrings.xml")
                If SharedEntry IsNot Nothing Then
                    Dim Doc As XDocument = XDocument.Load(SharedEntry.Open())
                    For Each si In Doc.Root.Elements(XName.Get("si", MainNs))
                        ' An item split into rich-text runs is rebuilt by joining the text of
                        ' every t element inside it.
                        SharedStrings.Add(String.Concat(si.Descendants(XName.Get("t", MainNs)).Select(Function(t) t.Value)))
                    Next
                End If
                Dim Workbook As XDocument = XDocument.Load(Zip.GetEntry("xl/workbook.xml").Open())
                Dim Rels As XDocument = XDocument.Load(Zip.GetEntry("xl/_rels/workbook.xml.rels").Open())
                For Each Sheet In Workbook.Descendants(XName.Get("sheet", MainNs))
                    Dim RelId As String = Sheet.Attribute(XName.Get("id", RelNs)).Value
                    ' The sheet's r:id selects the relationship whose Target names the worksheet
                    ' part.
                    Dim Target As String = Rels.Root.Elements().First(Function(r) r.Attribute("Id").Value = RelId).Attribute("Target").Value
                    ' Targets are relative to xl/ unless they start with /. For example,
                    ' worksheets/sheet1.xml becomes xl/worksheets/sheet1.xml, and /xl/x.xml
                    ' becomes xl/x.xml.
                    Dim EntryName As String = If(Target.StartsWith("/"), Target.TrimStart("/"c), "xl/" & Target)
                    Result.Tables.Add(ReadSheet(XDocument.Load(Zip.GetEntry(EntryName).Open()), Sheet.Attribute("name").Value, SharedStrings))
                Next
            End Using
            Return Result
        End Function

        Private Shared Function ReadSheet(ByVal Sheet As XDocument, ByVal Name As String, ByVal SharedStrings As List(Of String)) As DataTable
            Dim Table As New DataTable(Name)
            Dim First As Boolean = True
            ' The first row element becomes the header row, whatever row number it carries.
            For Each RowElement In Sheet.Descendants(XName.Get("row", MainNs))
                Dim Values As New Dictionary(Of Integer, String)
                Dim NextIndex As Integer = 0
                For Each Cell In RowElement.Elements(XName.Get("c", MainNs))
                    Dim Reference As String = CStr(Cell.Attribute("r"))
                    ' A cell without an r reference takes the position after the previous cell. A
                    ' cell with one takes the position its column letters give, so gaps are kept.
                    Dim Index As Integer = If(String.IsNullOrEmpty(Reference), NextIndex, ColumnIndex(Reference))
                    NextIndex = Index + 1
                    Dim Kind As String = CStr(Cell.Attribute("t"))
                    Dim Text As String
                    If Kind = "inlineStr" Then
                        Text = String.Concat(Cell.Descendants(XName.Get("t", MainNs)).Select(Function(t) t.Value))
                    Else
                        Text = CStr(Cell.Element(XName.Get("v", MainNs)))
                        ' For kind s, the value is an index into SharedStrings rather than the
                        ' text itself.
                        If Kind = "s" AndAlso Text IsNot Nothing Then Text = SharedStrings(CInt(Text))
                    End If
                    Values(Index) = Text
                Next
                If First Then
                    First = False
                    ' The header spans positions 0 to the highest index used, and gaps get
                    ' generated names. Header cells at A and C holding Nombre and Fecha give the
                    ' columns Nombre, Columna2, Fecha. An empty first row gives no columns at all.
                    For i As Integer = 0 To If(Values.Count = 0, -1, Values.Keys.Max())
                        Table.Columns.Add(UniqueName(Table, If(Values.ContainsKey(i), Values(i), String.Empty)))
                    Next
                Else
                    Dim Row As DataRow = Table.NewRow()
                    For Each Pair In Values
                        ' A data cell beyond the header's last column adds generated columns until
                        ' its position exists.
                        While Pair.Key >= Table.Columns.Count
                            Table.Columns.Add(UniqueName(Table, String.Empty))
                        End While
                        ' Every value is stored as text, and a cell with no value becomes DBNull.
                        Row(Pair.Key) = If(Pair.Value, CObj(DBNull.Value))
                    Next
                    Table.Rows.Add(Row)
                End If
            Next
            Return Table
        End Function

        Private Shared Function ColumnIndex(ByVal Reference As String) As Integer
            Dim Index As Integer = 0
            For Each ch As Char In Reference
                If Not Char.IsLetter(ch) Then Exit For
                Index = Index * 26 + (AscW(Char.ToUpperInvariant(ch)) - AscW("A"c) + 1)
            Next
            ' Letters are read in base 26 with A as 1, stopping at the first digit, and the result
            ' is made 0-based. For example, AB12 gives 1*26+2 = 28, so the method returns 27.
            Return Index - 1
        End Function

    End Class

End Namespace
