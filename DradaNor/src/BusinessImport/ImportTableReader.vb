' Turns a user's import file into an ImportWorkbook whose sheets hold rows as string arrays, with
' no typing or cleanup beyond trimming. Read picks a reader by extension, or by the first bytes
' for unknown extensions. It then sets Path and a HeaderRow guess on every sheet, so each reader
' only fills Sheets and Format. Workbooks are read straight from the zip: shared strings, date
' styles and workbook relationships are loaded once as small DOM documents and passed into a
' streaming per-sheet reader. Delimited text and vCards both decode through ReadAllTextSmart and
' each yield a single sheet.
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml

Namespace BusinessImport
    ''' <summary>Reads a spreadsheet (.xlsx/.xlsm/.xltx from the zipped OpenXML parts, .xls via Excel when
    ''' installed), a delimited text file, or a vCard (.vcf) into a plain <see cref="ImportWorkbook"/>
    ''' of raw cell strings. Ragged, mixed and sparse rows are normal input, so rows pass through RAW and
    ''' the intake fixes them up later. The reader just extracts.</summary>
    ''' <remarks>Excel-COM is used only to convert a legacy .xls to a temporary .xlsx; the data itself is
    ''' always read from the OpenXML parts, with no Excel needed for .xlsx.</remarks>
    Public Module ImportTableReader

        ''' <summary>Hard row cap. 20k plenty for an intake, cuts junk lines in huge+ files.</summary>
        Public Const MaxRows As Integer = 20000

        ''' <summary>Column count of an OpenXML worksheet (A..XFD); a ref past it is not a real cell.</summary>
        Private Const MaxColumns As Integer = 16384

        ''' <summary>
        ''' Fixed column order for vCard sheets. It is both the header row ReadVcf writes and the
        ''' key list each card row is built from, so a new column only ever gets a value if ReadVcf
        ''' also has a Case that sets it.
        ''' </summary>
        Private ReadOnly VcfColumns As String() = {"Name", "First name", "Last name", "Company", "Job title",
            "Email", "Email 2", "Phone", "Mobile", "Street", "City", "State", "Postcode", "Country", "Website", "Notes"}

        ''' <summary>Opens "<paramref name="path"/>" and dispatches on extension.</summary>
        Public Function Read(ByVal path As String) As ImportWorkbook
            ' Both checks run before any reader, so a bad path surfaces as these exceptions rather
            ' than a parse failure.
            If String.IsNullOrWhiteSpace(path) Then Throw New ArgumentException("No file path was given.")
            If Not File.Exists(path) Then Throw New FileNotFoundException("File not found: " & path)
            Dim wb As ImportWorkbook
            ' Lower-casing makes ".XLSX" match. A path with no extension gives "" and falls
            ' through to the byte sniff in Case Else.
            Select Case System.IO.Path.GetExtension(path).ToLowerInvariant()
                Case ".xlsx", ".xlsm", ".xltx" : wb = ReadXlsx(path)
                ' Legacy Excel 97-2003 .xls has NO OpenXML xml, only the old CFB binary. We don't parse
                ' binary by hand: if a real Excel is installed use it ONLY as the converter (not for data),
                ' else ask for a save-as to .xlsx. The converted file comes back through the same OpenXML reader.
                Case ".xls" : wb = ReadXlsViaExcel(path)
                Case ".vcf", ".vcard" : wb = ReadVcf(path)
                ' Known formats we can't open: ask for an export to .xlsx or .csv.
                Case ".ods", ".numbers"
                    ' The message names the format from the extension without its dot, e.g.
                    ' "budget.ods is a ODS file. ...".
                    Throw New InvalidDataException(System.IO.Path.GetFileName(path) & " is a " & System.IO.Path.GetExtension(path).TrimStart("."c).ToUpperInvariant() _
                        & " file. Open it and use Save As (or Export) to make an .xlsx or .csv, then try again.")
                ' Any other extension (.csv, .tsv, .txt, ...): sniff the magic number so a zipped .xlsx or a
                ' legacy .xls (CFB) is still found, else read the file as delimited text.
                Case Else
                    ' ReadHead returns fewer bytes for a short file, which is why each test checks
                    ' Length first. A file under four bytes always ends up in ReadDelimited.
                    Dim magic = ReadHead(path, 8)
                    ' The two-byte zip signature sends the file to the OpenXML reader even when it
                    ' is named .csv or .txt.
                    If magic.Length >= 4 AndAlso magic(0) = &H50 AndAlso magic(1) = &H4B Then
                        wb = ReadXlsx(path)
                    ElseIf magic.Length >= 8 AndAlso magic(0) = &HD0 AndAlso magic(1) = &HCF Then
                        wb = ReadXlsViaExcel(path)
                    Else
                        wb = ReadDelimited(path)
                    End If
            End Select
            ' Set here, after dispatch, so the workbook reports the caller's path even when
            ' ReadXlsViaExcel read a temporary .xlsx.
            wb.Path = path
            ' Tell the importer where the header row is LIKELY to be on each sheet
            ' (it doesn't pick/fix anything, analysing happens at the intake level).
            For Each sh In wb.Sheets : sh.HeaderRow = GuessHeaderRow(sh) : Next
            Return wb
        End Function

        ''' <summary>Finds the row that LOOKS like the header: the first one (scanning the top 30 rows) that
        ''' is full-ish and has mostly text, not numbers. Real tabular columns have names, so a header is mostly
        ''' words. Sparse rows are skipped because they don't reach the fill threshold derived from the fullest row.
        ''' Returns -1 for an empty sheet and 0 when no row qualifies. Just a NUDGE for the importer.</summary>
        Public Function GuessHeaderRow(ByVal s As ImportSheet) As Integer
            ' Only the top 30 rows count, both for finding the fullest row and for the candidate
            ' scan.
            Dim rowsToScan = Math.Min(s.Rows.Count, 30)
            If rowsToScan = 0 Then Return -1
            Dim maxFilled As Integer = 0
            For i = 0 To rowsToScan - 1 : maxFilled = Math.Max(maxFilled, Filled(s.Rows(i))) : Next
            ' Top rows that exist but are all blank are treated like an empty sheet.
            If maxFilled = 0 Then Return -1
            ' Half the fullest row, rounded up, with a floor of 2 once the fullest row has 2 or
            ' more cells. Fullest 7 gives max(2, 4) = 4; fullest 3 gives 2; fullest 1 gives 1.
            Dim minFill As Integer = Math.Max(If(maxFilled >= 2, 2, 1), CInt(Math.Ceiling(maxFilled * 0.5)))
            For i = 0 To rowsToScan - 1
                Dim r = s.Rows(i)
                Dim f = Filled(r)
                If f < minFill Then Continue For
                ' Ends as the number of non-blank cells that do NOT parse as a number, i.e. the
                ' word-like cells the header test needs.
                Dim numericLike As Integer = 0
                For Each c In r
                    Dim d As Double
                    ' "$" and "," are stripped before an invariant-culture parse, so "$1,200.50"
                    ' counts as a number while "Qty" or "Due date" counts toward numericLike.
                    If Not String.IsNullOrWhiteSpace(c) _
                       AndAlso Not Double.TryParse(c.Replace("$", "").Replace(",", ""), NumberStyles.Any,
                                                   CultureInfo.InvariantCulture, d) Then numericLike += 1
                Next
                ' At least 60% of the filled cells, rounded up, must be non-numeric. With 5 filled
                ' cells 3 are needed; with 4 filled cells ceil(2.4) = 3 are needed.
                If numericLike >= Math.Max(1, CInt(Math.Ceiling(f * 0.6))) Then Return i
            Next
            ' No row passed, so the top row is offered as the default.
            Return 0
        End Function

        ''' <summary>
        ''' Counts cells that are not Nothing, empty or whitespace; used for both the header guess
        ''' and trailing-row trimming.
        ''' </summary>
        Private Function Filled(ByVal r As String()) As Integer
            Dim n As Integer = 0
            For Each c In r
                If Not String.IsNullOrWhiteSpace(c) Then n += 1
            Next
            Return n
        End Function

        Private Function ReadXlsx(ByVal path As String) As ImportWorkbook
            Dim wb As New ImportWorkbook With {.Format = "xlsx"}
            ' FileShare.ReadWrite and Delete let the workbook be read while another program still
            ' has it open.
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                Using zip As New ZipArchive(fs, ZipArchiveMode.Read)
                    ' Shared strings, date styles and relationships are loaded once here and
                    ' reused by every sheet part.
                    Dim sst = ReadSharedStrings(zip)
                    Dim dateStyles = ReadDateStyles(zip)
                    Dim rels = ReadRels(zip, "xl/_rels/workbook.xml.rels")
                    Dim wbDoc = LoadXml(zip, "xl/workbook.xml")
                    If wbDoc Is Nothing Then Throw New InvalidDataException(System.IO.Path.GetFileName(path) & " is not an Excel workbook this can read.")
                    Dim ns = NsManager(wbDoc)
                    ' Sheets come in workbook order. Each sheet's relationship id is looked up in
                    ' the workbook rels to find its part inside the zip.
                    For Each sheetEl As XmlElement In wbDoc.SelectNodes("//x:sheets/x:sheet", ns)
                        Dim name = sheetEl.GetAttribute("name")
                        Dim rid = sheetEl.GetAttribute("id", "http://schemas.openxmlformats.org/officeDocument/2006/relationships")
                        Dim target As String = Nothing
                        ' A sheet whose relationship id has no rels entry is skipped without
                        ' error.
                        If Not rels.TryGetValue(rid, target) Then Continue For
                        ' Targets are relative to "xl/" unless they start with "/":
                        ' "worksheets/sheet1.xml" becomes "xl/worksheets/sheet1.xml", and
                        ' "/xl/worksheets/sheet2.xml" becomes "xl/worksheets/sheet2.xml".
                        Dim entryPath = If(target.StartsWith("/"), target.TrimStart("/"c), "xl/" & target)
                        Dim sheet = ReadXlsxSheet(zip, entryPath, sst, dateStyles)
                        If Not sheet Is Nothing Then
                            sheet.Name = name
                            ' Empty sheets are dropped, so a workbook whose sheets are all empty
                            ' reaches the throw below.
                            If sheet.Rows.Count > 0 Then wb.Sheets.Add(sheet)
                        End If
                    Next
                End Using
            End Using
            If wb.Sheets.Count = 0 Then
                Throw New InvalidDataException(System.IO.Path.GetFileName(path) & " has no rows to read.")
            End If
            Return wb
        End Function

        ''' <summary>
        ''' Streams one worksheet part instead of loading it as a DOM. Non-empty values are
        ''' collected as row index -&gt; column index -&gt; text, so a sparse sheet only costs
        ''' memory for filled cells; the dense rows are built afterwards.
        ''' </summary>
        Private Function ReadXlsxSheet(ByVal zip As ZipArchive, ByVal entryPath As String, ByVal sst As List(Of String), ByVal dateStyles As HashSet(Of Integer)) As ImportSheet
            Dim entry = zip.GetEntry(entryPath)
            If entry Is Nothing Then Return Nothing
            Dim sheet As New ImportSheet
            Dim cells As New SortedDictionary(Of Integer, Dictionary(Of Integer, String))
            ' "r" attr = reliable geometry, "t" attr = value type ("s" shared string, "inlineStr", else numeric/date).
            Dim settings As New XmlReaderSettings With {.IgnoreWhitespace = False, .DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}
            Using es = entry.Open()
                Using xr = XmlReader.Create(es, settings)
                    Dim curRow As Integer = -1
                    Dim nextCol As Integer = 0
                    While xr.Read()
                        If xr.NodeType <> XmlNodeType.Element Then Continue While
                        If xr.LocalName = "row" Then
                            Dim rv As Integer
                            ' Row "r" is 1-based and becomes a 0-based index. A missing or
                            ' unparsable r means previous row + 1, so a first row without r
                            ' becomes 0.
                            curRow = If(Integer.TryParse(xr.GetAttribute("r"), rv), rv - 1, curRow + 1)
                            nextCol = 0
                            ' The cap is on the row index taken from r, not on how many rows were
                            ' seen: a sheet whose first row is numbered 25000 yields nothing.
                            If curRow >= MaxRows Then Exit While
                        ElseIf xr.LocalName = "c" Then
                            Dim ref = xr.GetAttribute("r")
                            Dim t = xr.GetAttribute("t")
                            Dim sAttr = xr.GetAttribute("s")
                            ' "C7" gives 2. Only the leading letters are read, and -1 comes back
                            ' for a missing or bad ref.
                            Dim cidx = ColumnFromRef(ref)
                            ' ReadCellValue consumes the reader through the cell's end tag, so the
                            ' loop resumes at whatever follows the cell.
                            Dim val = ReadCellValue(xr, t, sAttr, sst, dateStyles)
                            ' A cell met before any row element lands in row 0.
                            If curRow < 0 Then curRow = 0
                            If cidx < 0 Then
                                ' A cell with a bad ref is placed in the column after the
                                ' previous cell of its row, empty cells included.
                                cidx = nextCol
                            End If
                            nextCol = cidx + 1
                            ' Empty values are not stored. Positions still come from refs, so a
                            ' gap stays a gap.
                            If Not val Is Nothing AndAlso val.Length > 0 Then
                                Dim row As Dictionary(Of Integer, String) = Nothing
                                If Not cells.TryGetValue(curRow, row) Then
                                    row = New Dictionary(Of Integer, String) : cells(curRow) = row
                                End If
                                row(cidx) = val
                            End If
                        End If
                    End While
                End Using
            End Using
            If cells.Count = 0 Then Return sheet
            ' Rows are rebuilt from 0 to the highest stored row. Rows with no stored values become
            ' empty arrays, so list position equals sheet row number minus one.
            For r = 0 To cells.Keys.Max()
                Dim row As Dictionary(Of Integer, String) = Nothing
                If cells.TryGetValue(r, row) AndAlso row.Count > 0 Then
                    ' Each row array runs to its highest used column, with gaps filled by "".
                    ' Values at columns 1 and 3 give {"", "B-value", "", "D-value"}.
                    Dim last = row.Keys.Max() + 1
                    Dim arr(last - 1) As String
                    For Each kv In row : arr(kv.Key) = kv.Value : Next
                    For i = 0 To last - 1
                        If arr(i) Is Nothing Then arr(i) = ""
                    Next
                    sheet.Rows.Add(arr)
                Else
                    sheet.Rows.Add(New String() {})
                End If
            Next
            TrimTrailingBlankRows(sheet)
            Return sheet
        End Function

        ''' <summary>On the <see cref="XmlReader"/> for one "c" cell, returns its typed text (shared string /
        ''' number / date). Ended clean at the matching "c" end regardless of child shape.</summary>
        Private Function ReadCellValue(ByVal xr As XmlReader, ByVal t As String, ByVal sAttr As String,
                                       ByVal sst As List(Of String), ByVal dateStyles As HashSet(Of Integer)) As String
            ' A self-closing cell such as <c r="A1"/> has no content. It returns without moving
            ' the reader, leaving the outer loop where it was.
            If xr.IsEmptyElement Then Return ""
            ' d is the depth of the "c" element, and the loop stops on the end tag at that depth.
            Dim rawV As String = Nothing, inline As New StringBuilder, d = xr.Depth
            While xr.Read()
                If xr.NodeType = XmlNodeType.EndElement AndAlso xr.Depth = d Then Exit While
                If xr.NodeType <> XmlNodeType.Element Then Continue While
                If xr.LocalName = "v" Then
                    ' ReadElementContentAsString moves past the end of "v" and may land on the "c"
                    ' end tag itself. The depth check right after is needed because the next Read
                    ' would otherwise step over it into the following cell.
                    rawV = xr.ReadElementContentAsString()
                    If xr.NodeType = XmlNodeType.EndElement AndAlso xr.Depth = d Then Exit While
                ElseIf xr.LocalName = "t" Then
                    ' Every "t" under the cell is appended, so rich-text runs of an inline string
                    ' join into one value.
                    inline.Append(xr.ReadElementContentAsString())
                    If xr.NodeType = XmlNodeType.EndElement AndAlso xr.Depth = d Then Exit While
                End If
            End While
            Select Case t
                Case "s"
                    Dim idx As Integer
                    ' An unparsable or out-of-range shared-string index gives "" instead of
                    ' throwing.
                    If Not rawV Is Nothing AndAlso Integer.TryParse(rawV, idx) AndAlso idx >= 0 AndAlso idx < sst.Count Then Return sst(idx).Trim()
                    Return ""
                Case "inlineStr" : Return inline.ToString().Trim()
                Case "str", "e" : Return If(rawV, "").Trim()
                ' Only "1" means TRUE; anything else, including a missing value, gives "FALSE".
                Case "b" : Return If(rawV = "1", "TRUE", "FALSE")
                Case Else
                    ' Cells with no "v" fall back to any inline text, which is usually "".
                    If rawV Is Nothing Then Return inline.ToString().Trim()
                    Dim n As Double
                    ' Values that are not numbers in the invariant culture are kept as text.
                    If Not Double.TryParse(rawV, NumberStyles.Float, CultureInfo.InvariantCulture, n) Then Return rawV.Trim()
                    Dim si As Integer
                    ' A value is treated as a date only if its style index is a date style and the
                    ' serial is in the range FromOADate accepts (above 0, below 2958466). A whole
                    ' serial prints as yyyy-MM-dd; a serial ending in .5 also gets "12:00".
                    If Not sAttr Is Nothing AndAlso Integer.TryParse(sAttr, si) AndAlso dateStyles.Contains(si) AndAlso n > 0 AndAlso n < 2958466.0 Then
                        Dim dt = DateTime.FromOADate(n)
                        Return If(dt.TimeOfDay = TimeSpan.Zero, dt.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture), dt.ToString("yyyy-MM-dd HH:mm", CultureInfo.InvariantCulture))
                    End If
                    ' G15 rounds away binary noise, e.g. 0.30000000000000004 prints as "0.3",
                    ' while large values use exponent form such as "1E+20".
                    Return n.ToString("G15", CultureInfo.InvariantCulture)
            End Select
        End Function

        ''' <summary>
        ''' List positions match the shared-string indexes used by cells with t="s". Each entry
        ''' joins its own "t" with the "t" of any rich-text runs. A missing part gives an empty
        ''' list, so every shared-string cell then reads "".
        ''' </summary>
        Private Function ReadSharedStrings(ByVal zip As ZipArchive) As List(Of String)
            Dim strings As New List(Of String)
            Dim d = LoadXml(zip, "xl/sharedStrings.xml")
            If d Is Nothing Then Return strings
            Dim ns = NsManager(d)
            For Each si As XmlElement In d.SelectNodes("//x:si", ns)
                Dim sb As New StringBuilder
                For Each t As XmlElement In si.SelectNodes("x:t | x:r/x:t", ns) : sb.Append(t.InnerText) : Next
                strings.Add(sb.ToString())
            Next
            Return strings
        End Function

        ''' <summary>
        ''' Returns positions within cellXfs, which is what a cell's "s" attribute indexes, whose
        ''' number format shows a date or time.
        ''' </summary>
        Private Function ReadDateStyles(ByVal zip As ZipArchive) As HashSet(Of Integer)
            Dim dateStyles As New HashSet(Of Integer)
            Dim d = LoadXml(zip, "xl/styles.xml") : If d Is Nothing Then Return dateStyles
            Dim ns = NsManager(d)
            Dim customDateFmts As New HashSet(Of Integer)
            For Each nf As XmlElement In d.SelectNodes("//x:numFmts/x:numFmt", ns)
                Dim id As Integer
                If Int32.TryParse(nf.GetAttribute("numFmtId"), id) Then
                    ' Quoted literals, bracketed sections and backslash-escaped characters are
                    ' removed before the letter test. So "[$-409]mmm yy" is tested as "mmm yy",
                    ' and "0.0\" m\"" as "0.0".
                    Dim code = Regex.Replace(nf.GetAttribute("formatCode").ToLowerInvariant(), """[^""]*""|\[[^\]]*\]|\\.", "")
                    ' "d" or "y" marks a date. A bare "m" counts only without any "0", so "mm:ss"
                    ' qualifies but "0.0m" does not. Any "#" disqualifies the format.
                    If code.Contains("d") OrElse code.Contains("y") OrElse (code.Contains("m") AndAlso Not code.Contains("0")) Then
                        If Not code.Contains("#") Then customDateFmts.Add(id)
                    End If
                End If
            Next
            ' i tracks each xf's position, because that position is the style index cells refer
            ' to.
            Dim i As Integer = 0
            For Each xf As XmlElement In d.SelectNodes("//x:cellXfs/x:xf", ns)
                Dim id As Integer
                ' Ids 14-22 and 45-47 are the built-in date and time formats of SpreadsheetML, so
                ' they need no numFmt entry.
                If Int32.TryParse(xf.GetAttribute("numFmtId"), id) AndAlso ((id >= 14 AndAlso id <= 22) OrElse (id >= 45 AndAlso id <= 47) OrElse customDateFmts.Contains(id)) Then dateStyles.Add(i)
                i += 1
            Next
            Return dateStyles
        End Function

        ''' <summary>
        ''' Maps relationship Id to Target. A repeated Id keeps the last Target; a missing part
        ''' gives an empty map, so every sheet is then skipped.
        ''' </summary>
        Private Function ReadRels(ByVal zip As ZipArchive, ByVal entryPath As String) As Dictionary(Of String, String)
            Dim rels As New Dictionary(Of String, String), d = LoadXml(zip, entryPath)
            If d Is Nothing Then Return rels
            For Each r As XmlElement In d.GetElementsByTagName("Relationship")
                rels(r.GetAttribute("Id")) = r.GetAttribute("Target")
            Next
            Return rels
        End Function

        ''' <summary>Reads + PARSES one zipped .xml part as a whole DOM doc, safely (no DTD, no
        ''' external resolver). Fine for a workbook.xml / styles.xml TINY config part, NEVER for a
        ''' worksheet part (huge, streamed in ReadXlsxSheet to avoid loading a big sheet into memory).</summary>
        Private Function LoadXml(ByVal zip As ZipArchive, ByVal entryPath As String) As XmlDocument
            ' A missing part returns Nothing. Callers treat shared strings, styles and rels as
            ' optional, but throw for workbook.xml.
            Dim entry = zip.GetEntry(entryPath)
            If entry Is Nothing Then Return Nothing
            Dim d As New XmlDocument With {.XmlResolver = Nothing}
            ' With DTD processing prohibited, a part that carries a DOCTYPE makes Load throw an
            ' XmlException.
            Using es = entry.Open(), xr = XmlReader.Create(es, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})
                d.Load(xr)
            End Using
            Return d
        End Function

        Private Function NsManager(ByVal doc As XmlDocument) As XmlNamespaceManager
            ' XPath has no default namespace, so every query here uses this "x" prefix for the
            ' SpreadsheetML namespace.
            Dim ns As New XmlNamespaceManager(doc.NameTable)
            ns.AddNamespace("x", "http://schemas.openxmlformats.org/spreadsheetml/2006/main")
            Return ns
        End Function

        ''' <summary>Column letters to zero-based index (B -> 1, AA -> 26), so cells self-place in the
        ''' grid even when empty cells are omitted and shift the columns over.
        ''' Returns -1 for a bad ref (which then lands a cell as "append").</summary>
        Public Function ColumnFromRef(ByVal ref As String) As Integer
            ' Letters are read until the first non-letter, case-insensitively: "AB12" gives 1*26 +
            ' 2 = 28, returned as 27. A ref starting with a digit returns -1.
            If String.IsNullOrEmpty(ref) Then Return -1
            Dim n As Integer = 0, seen As Boolean = False
            For Each ch In ref.ToUpperInvariant()
                If ch < "A"c OrElse ch > "Z"c Then Exit For
                n = n * 26 + (Asc(ch) - Asc("A"c) + 1)
                ' Checked inside the loop so a long letter run stops before overflowing: "XFD" is
                ' the last valid column and "XFE" returns -1.
                If n > MaxColumns Then Return -1
                seen = True
            Next
            Return If(seen, n - 1, -1)
        End Function

        ''' <summary>Zero-based index to spreadsheet column letters (0 -> A, 1 -> B, 25 -> Z, 26 -> AA): the
        ''' inverse of <see cref="ColumnFromRef"/>.</summary>
        Public Function ColumnLetter(ByVal index As Integer) As String
            ' Bijective base 26. Index 27 gives n = 28: remainder 1 yields "B" and n becomes 1,
            ' then remainder 0 yields "A", giving "AB". Indexes below 0 return "".
            Dim s As String = "" : Dim n = index + 1
            While n > 0 : Dim r = (n - 1) Mod 26 : s = ChrW(Asc("A"c) + r) & s : n = (n - 1) \ 26 : End While
            Return s
        End Function

        ''' <summary>.xls via real Excel COM. Excel only converts to a temp .xlsx; we NEVER parse .xls/CFB
        ''' by hand, and the temp goes right back into the SAME OpenXML reader as a real .xlsx.
        ''' No Excel, we ask for a save-as.</summary>
        Private Function ReadXlsViaExcel(ByVal path As String) As ImportWorkbook
            ' The ProgID lookup returns Nothing when Excel is not registered on this machine,
            ' which is when the save-as message is shown.
            Dim xType = System.Type.GetTypeFromProgID("Excel.Application")
            If xType Is Nothing Then
                Throw New InvalidDataException(System.IO.Path.GetFileName(path) & " is an old Excel 97-2003 file and Excel is not installed on this PC. " _
                    & "Open it in any spreadsheet program, Save As .xlsx or .csv, then try again.")
            End If
            ' A fresh GUID per call, so concurrent imports never share a temp file.
            Dim tmp As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "selrodex-import-" & Guid.NewGuid().ToString("N") & ".xlsx")
            Dim xl As Object = Nothing
            Dim books As Object = Nothing, wb As Object = Nothing
            Try
                xl = Activator.CreateInstance(xType)
                ' Turns off Excel's dialogs so the hidden instance is not left waiting on a prompt
                ' during SaveAs.
                CallByName(xl, "DisplayAlerts", CallType.Let, False)
                ' ReadOnly so it never puts a lock/"don't save" prompt on the user's open doc. xlOpenXMLWorkbook = 51.
                books = CallByName(xl, "Workbooks", CallType.Get)
                wb = CallByName(books, "Open", CallType.Method, path, 0, True)
                CallByName(wb, "SaveAs", CallType.Method, tmp, 51)
            Catch ex As Exception
                ' Any COM failure becomes an InvalidDataException naming the file, the same type
                ' the other unreadable-file cases throw.
                Throw New InvalidDataException("Excel could not convert " & System.IO.Path.GetFileName(path) & ": " & ex.Message)
            Finally
                If Not wb Is Nothing Then
                    ' Closes without saving; only the copy at tmp was written.
                    Try : CallByName(wb, "Close", CallType.Method, False) : Catch : End Try
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(wb)
                End If
                If Not books Is Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(books)
                If Not xl Is Nothing Then
                    ' Quit is best effort. Releasing the COM object lets the Excel process end
                    ' even if Quit failed.
                    Try : CallByName(xl, "Quit", CallType.Method) : Catch : End Try
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(xl)
                End If
            End Try
            Try
                ' The temp file goes through the normal .xlsx path and is relabelled "xls". Read
                ' then sets Path back to the user's file.
                Dim inner = ReadXlsx(tmp)
                inner.Format = "xls"
                Return inner
            Finally
                ' Deleted even when reading throws, and a failed delete is ignored so it cannot
                ' hide the real result.
                Try : File.Delete(tmp) : Catch : End Try
            End Try
        End Function

        ''' <summary>Reads a delimited text file raw: each record to its real Strings via
        ''' <see cref="Microsoft.VisualBasic.FileIO.TextFieldParser"/>, STRUCTURE mirrors the file. We
        ''' pass ALL rows through RAW: no guessing columns, no throws; a malformed line is split plainly
        ''' on the delimiter instead.</summary>
        Private Function ReadDelimited(ByVal path As String) As ImportWorkbook
            ' The whole file is decoded first, so delimiter sniffing and parsing see the same
            ' text.
            Dim text = ReadAllTextSmart(path)
            Dim delim = SniffDelimiter(text)
            Dim sheet As New ImportSheet With {.Name = System.IO.Path.GetFileNameWithoutExtension(path)}
            Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(New StringReader(text))
                parser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                parser.SetDelimiters(delim)
                parser.HasFieldsEnclosedInQuotes = True
                parser.TrimWhiteSpace = True
                ' Stops at MaxRows stored rows, blank ones included.
                Do While Not parser.EndOfData AndAlso sheet.Rows.Count < MaxRows
                    Try
                        Dim f = parser.ReadFields()
                        ' A Nothing result is stored as an empty row so row positions keep
                        ' following the records.
                        sheet.Rows.Add(If(f, New String() {}))
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ' A line the parser rejects, such as one with an unbalanced quote, is
                        ' split plainly on the delimiter. Its fields are neither trimmed nor
                        ' unquoted.
                        sheet.Rows.Add(parser.ErrorLine.Split(New String() {delim}, StringSplitOptions.None))
                    End Try
                Loop
            End Using
            TrimTrailingBlankRows(sheet)
            ' Only tab and comma have their own format names; ";" and "|" report "text".
            Dim format = If(delim = vbTab, "tsv", If(delim = ",", "csv", "text"))
            Return New ImportWorkbook With {.Format = format, .Sheets = New List(Of ImportSheet) From {sheet}}
        End Function

        ''' <summary>The delimiter with the most repeated, CONSISTENT count per line = the real spine (, or
        ''' tab or ;  or |), so a prose "10,000" comma does NOT win the comma vote and flip the
        ''' whole file. Irregular note/address lines still land in a cell, RAW.</summary>
        Private Function SniffDelimiter(ByVal text As String) As String
            ' Comma is the result when no candidate appears outside quotes in any sampled line.
            Dim candidates() = {",", vbTab, ";", "|"}
            ' Only the first 20 non-empty lines are sampled.
            Dim lines = text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Take(20).ToList()
            Dim best = ","
            Dim bestScore As Double = -1.0
            For Each d In candidates
                Dim counts = lines.Select(Function(l) CountOutsideQuotes(l, d(0))).ToList()
                Dim nonzero = counts.Where(Function(c) c > 0).ToList()
                If nonzero.Count = 0 Then Continue For
                ' The most common count across the sample, + 10x that count = a spine applied to MANY
                ' lines consistently, beats a high one-off singleton from prose punctuation.
                Dim dominant = nonzero.GroupBy(Function(c) c).OrderByDescending(Function(g) g.Count()).First()
                ' Lines with counts {3, 3, 3, 3, 5} give a dominant count of 3 seen 4 times, so
                ' 4*10 + 3 = 43. A single line with one ";" scores 11. Ties keep the earlier
                ' candidate because the test is strictly greater.
                Dim score As Double = dominant.Count() * 10.0 + dominant.Key
                If score > bestScore Then
                    bestScore = score : best = d
                End If
            Next
            Return best
        End Function

        ''' <summary>Count of '<paramref name="ch"/>' outside a double-quoted field, so a delimiter
        ''' embedded in a quoted field doesn't count as a split.</summary>
        Private Function CountOutsideQuotes(ByVal line As String, ByVal ch As Char) As Integer
            ' Each quote flips the in-quotes state, so a doubled "" inside a field flips twice and
            ' leaves the state unchanged.
            Dim c As Integer = 0, q As Boolean = False
            For Each k In line
                If k = """"c Then
                    q = Not q
                ElseIf k = ch AndAlso Not q Then
                    c += 1
                End If
            Next
            Return c
        End Function

        ''' <summary>File to text, honoring a UTF-8/UTF-16 BOM. Without a BOM the bytes are decoded as strict
        ''' UTF-8, and a file that isn't valid UTF-8 (a Windows legacy .csv is usually the local ANSI code
        ''' page) falls back to the ANSI code page.</summary>
        Public Function ReadAllTextSmart(ByVal path As String) As String
            Dim bytes() As Byte
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                ' Reading is capped at 200 MB; bytes past the cap are never read, and the cap
                ' keeps the length within Integer range.
                Dim n = CInt(Math.Min(fs.Length, 200 * 1024 * 1024)) ' 200 MB guard
                ReDim bytes(n - 1)
                Dim pos As Integer = 0
                ' FileStream.Read may return fewer bytes than asked, so the loop repeats until n
                ' bytes arrive or the stream ends.
                While pos < n
                    Dim r = fs.Read(bytes, pos, n - pos)
                    If r <= 0 Then Exit While
                    pos += r
                End While
            End Using
            ' Each BOM is checked and then skipped so it does not end up as a character in the
            ' first cell.
            If bytes.Length >= 3 AndAlso bytes(0) = &HEF AndAlso bytes(1) = &HBB AndAlso bytes(2) = &HBF Then
                Return Encoding.UTF8.GetString(bytes, 3, bytes.Length - 3)
            ElseIf bytes.Length >= 2 AndAlso bytes(0) = &HFF AndAlso bytes(1) = &HFE Then
                Return Encoding.Unicode.GetString(bytes, 2, bytes.Length - 2)
            ElseIf bytes.Length >= 2 AndAlso bytes(0) = &HFE AndAlso bytes(1) = &HFF Then
                Return Encoding.BigEndianUnicode.GetString(bytes, 2, bytes.Length - 2)
            End If
            ' No BOM: ONLY a real UTF-8 file decodes in strict mode. A Windows-1252 / plain
            ' ANSI legacy .csv would be rejected as bad UTF-8, so it falls back to ANSI.
            Try
                ' throwOnInvalidBytes = True makes invalid UTF-8 raise DecoderFallbackException
                ' instead of producing replacement characters.
                Return New UTF8Encoding(False, True).GetString(bytes)
            Catch ex As DecoderFallbackException
                ' On .NET Framework, Encoding.Default is the system's ANSI code page.
                Return System.Text.Encoding.Default.GetString(bytes)
            End Try
        End Function

        ''' <summary>Reads a vCard file (<c>.vcf</c>) into one sheet: a header row, then one row per card,
        ''' one column per field. Unfolds the soft-wrapped lines, decodes quoted-printable values, and splits
        ''' structured fields (N's first/last name, ADR's semicolon parts, ORG's company) into their columns.</summary>
        Private Function ReadVcf(ByVal path As String) As ImportWorkbook
            Dim text = ReadAllTextSmart(path)
            ' Line folding is undone: a line break followed by one space or tab is removed along
            ' with that character, so "NOTE:ab" plus a next line " cd" becomes "NOTE:abcd".
            Dim raw = JoinSoftLineBreaks(text.Replace(vbCrLf, vbLf)).Replace(vbLf & " ", "").Replace(vbLf & vbTab, "")
            Dim sheet As New ImportSheet With {.Name = System.IO.Path.GetFileNameWithoutExtension(path)}
            ' The header row is written first, so GuessHeaderRow normally picks row 0 for this
            ' sheet.
            sheet.Rows.Add(VcfColumns.ToArray())
            Dim card As Dictionary(Of String, String) = Nothing
            For Each ln In raw.Split(ControlChars.Lf)
                Dim line = ln.TrimEnd(ControlChars.Cr)
                If line.Length = 0 Then Continue For
                Dim up = line.ToUpperInvariant()
                ' A BEGIN always starts a fresh card, so an earlier card with no END is dropped.
                If up = "BEGIN:VCARD" Then
                    card = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                ElseIf up = "END:VCARD" Then
                    ' Builds the row in VcfColumns order, with "" for columns this card never set.
                    If Not card Is Nothing Then sheet.Rows.Add(VcfColumns.Select(Function(c) If(card.ContainsKey(c), card(c), "")).ToArray())
                    card = Nothing
                ElseIf Not card Is Nothing Then
                    ' A line with no colon, or one that starts with a colon, has no property name
                    ' and is skipped.
                    Dim c = line.IndexOf(":"c)
                    If c <= 0 Then Continue For
                    Dim name = line.Substring(0, c), value = line.Substring(c + 1)
                    Dim bits = name.Split(";"c)
                    Dim prop = bits(0).ToUpperInvariant()
                    ' A group prefix is dropped, so "item1.EMAIL" is handled as EMAIL.
                    If prop.Contains(".") Then prop = prop.Substring(prop.LastIndexOf("."c) + 1)
                    ' The parameters are joined and upper-cased for substring tests:
                    ' "TEL;type=cell;voice" gives "TYPE=CELL;VOICE".
                    Dim ptypes = String.Join(";", bits.Skip(1)).ToUpperInvariant()
                    ' Decoding runs before unescaping, so escapes produced by the decoded bytes
                    ' are also handled.
                    If ptypes.Contains("QUOTED-PRINTABLE") Then value = DecodeQuotedPrintable(value)
                    value = value.Replace("\n", " ").Replace("\N", " ").Replace("\,", ",").Replace("\;", ";").Replace("\\", "\").Trim()
                    Select Case prop
                        Case "FN" : SetOnce(card, "Name", value)
                        ' The N value follows the vCard order family;given;..., so "Last;First"
                        ' puts the first part in Last name and the second in First name.
                        Case "N" : Dim np = value.Split(";"c) : If np.Length > 0 Then SetOnce(card, "Last name", np(0).Trim())
                            If np.Length > 1 Then SetOnce(card, "First name", np(1).Trim())
                        Case "ORG" : SetOnce(card, "Company", value.Split(";"c)(0).Trim())
                        Case "TITLE" : SetOnce(card, "Job title", value)
                        ' The first EMAIL fills Email and the second fills Email 2. Later ones are
                        ' kept out by SetOnce.
                        Case "EMAIL" : If Not card.ContainsKey("Email") Then card("Email") = value Else SetOnce(card, "Email 2", value)
                        ' Any CELL or MOBILE in the parameters routes the number to Mobile; every
                        ' other TEL goes to Phone. The first of each wins.
                        Case "TEL" : If ptypes.Contains("CELL") OrElse ptypes.Contains("MOBILE") Then SetOnce(card, "Mobile", value) Else SetOnce(card, "Phone", value)
                        ' ADR parts follow the vCard order: PO box; extended; street; locality;
                        ' region; postal code; country.
                        Case "ADR" : Dim addressParts = value.Split(";"c)
                            ' The first three parts are joined by single spaces with blank parts
                            ' left out, so ";;1 Main St" gives "1 Main St".
                            Dim street = String.Join(" ", New String() {If(addressParts.Length > 0, addressParts(0), ""), If(addressParts.Length > 1, addressParts(1), ""), If(addressParts.Length > 2, addressParts(2), "")}.Where(Function(x) x.Trim().Length > 0)).Trim()
                            SetOnce(card, "Street", street)
                            If addressParts.Length > 3 Then SetOnce(card, "City", addressParts(3).Trim())
                            If addressParts.Length > 4 Then SetOnce(card, "State", addressParts(4).Trim())
                            If addressParts.Length > 5 Then SetOnce(card, "Postcode", addressParts(5).Trim())
                            If addressParts.Length > 6 Then SetOnce(card, "Country", addressParts(6).Trim())
                        Case "URL" : SetOnce(card, "Website", value)
                        Case "NOTE" : SetOnce(card, "Notes", value)
                    End Select
                End If
            Next
            ' A card still open when the file ends is written out as a row as well.
            If Not card Is Nothing Then sheet.Rows.Add(VcfColumns.Select(Function(c) If(card.ContainsKey(c), card(c), "")).ToArray())
            Return New ImportWorkbook With {.Format = "vcf", .Sheets = New List(Of ImportSheet) From {sheet}}
        End Function

        ''' <summary>Keeps the FIRST non-blank value for a column of the card: never overwrites an existing one.</summary>
        Private Sub SetOnce(ByVal card As Dictionary(Of String, String), ByVal key As String, ByVal value As String)
            ' A blank value is skipped, so a later non-blank value for the same column can still
            ' fill it.
            If String.IsNullOrWhiteSpace(value) Then Return
            If Not card.ContainsKey(key) Then card(key) = value.Trim()
        End Sub

        ''' <summary>Joins quoted-printable lines that end in a soft line break ("=") with the line after.</summary>
        Private Function JoinSoftLineBreaks(ByVal s As String) As String
            Dim lines = s.Split(ControlChars.Lf)
            Dim sb As New StringBuilder
            Dim inQp As Boolean = False
            For i = 0 To lines.Length - 1
                Dim ln = lines(i)
                If Not inQp Then
                    Dim c = ln.IndexOf(":"c)
                    inQp = c > 0 AndAlso ln.Substring(0, c).ToUpperInvariant().Contains("QUOTED-PRINTABLE")
                End If
                If inQp AndAlso ln.EndsWith("=") AndAlso i < lines.Length - 1 Then
                    sb.Append(ln, 0, ln.Length - 1)
                Else
                    sb.Append(ln) : If i < lines.Length - 1 Then sb.Append(ControlChars.Lf)
                    inQp = False
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>Decodes quoted-printable UTF-8 for =XX escapes, so a non-ASCII name/company reads correct, not =C3=BC garbage.</summary>
        Private Function DecodeQuotedPrintable(ByVal s As String) As String
            ' Escaped bytes and the UTF-8 bytes of literal characters are collected together and
            ' decoded once. This lets a multi-byte character split across escapes rejoin:
            ' "caf=C3=A9" becomes "café".
            Dim bytes As New List(Of Byte)
            Dim i As Integer = 0
            Do While i < s.Length
                Dim b As Byte
                ' An "=" not followed by two hex digits is kept as a literal character.
                If s(i) = "="c AndAlso i + 2 < s.Length AndAlso
                   Byte.TryParse(s.Substring(i + 1, 2), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, b) Then
                    bytes.Add(b) : i += 3
                Else
                    bytes.AddRange(Encoding.UTF8.GetBytes(s(i).ToString())) : i += 1
                End If
            Loop
            Return Encoding.UTF8.GetString(bytes.ToArray())
        End Function

        ''' <summary>The first <paramref name="n"/> bytes of the file for magic number sniffing.</summary>
        Private Function ReadHead(ByVal path As String, ByVal n As Integer) As Byte()
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                ' A single Read is enough for magic-number checks. A shorter file shrinks the
                ' buffer to the bytes actually read, and an empty file gives an empty array.
                Dim buf(n - 1) As Byte, got = fs.Read(buf, 0, n)
                If got < n Then ReDim Preserve buf(Math.Max(0, got) - 1)
                Return buf
            End Using
        End Function

        ''' <summary>
        ''' Removes blank rows from the end only, stopping at the first row with a non-blank cell.
        ''' Blank rows inside the data stay, and a fully blank sheet ends with no rows.
        ''' </summary>
        Private Sub TrimTrailingBlankRows(ByVal s As ImportSheet)
            While s.Rows.Count > 0 AndAlso Filled(s.Rows(s.Rows.Count - 1)) = 0
                s.Rows.RemoveAt(s.Rows.Count - 1)
            End While
        End Sub

    End Module
End Namespace
