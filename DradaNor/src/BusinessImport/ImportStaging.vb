' Stages imported rows for review and then turns the reviewed rows into requests. StageFromSheet
' maps a parsed sheet's columns, and StageFromRows takes ready field/value pairs. Both hand
' StageRows a list of cell dictionaries keyed by field name, each paired with its 1-based source
' row. StageRows fills defaults, reshapes split or combined fields, cleans each value through
' ImportFields, and links suppliers, materials and stock items. Match then compares each row with
' the account's records and with earlier rows, setting Status, Include, MatchPublicId and
' Existing. ChangedFields, Describe and BuildRequest read that StagedRow state afterwards, and
' BuildRequest emits invented supplier creates ahead of the rows that refer to them.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Selrodex.Business.Client.Models

Namespace BusinessImport

    ''' <summary>
    ''' Turns a parsed sheet (or pre-cleaned rows) into rows for review. It knows the list
    ''' layout of each kind, finds the header row of a sheet, joins what is spread across
    ''' several cells, pulls an address apart, splits a size into separate fields, builds
    ''' the supplier and material links, and spots rows that are already on the account,
    ''' that would change one there, or that state the same thing twice.
    ''' </summary>
    Public Module ImportStaging

        ''' <summary>Maps a parsed sheet onto rows: finds each mapped column, skips repeated
        ''' header rows, total rows and group labels, and carries a group label onto the
        ''' records below it.</summary>
        Public Function StageFromSheet(kind As ImportKindDef, sheet As ImportSheet, headerRow As Integer,
                                       mapping As IDictionary(Of String, String),
                                       defaults As IDictionary(Of String, String),
                                       keepUnmapped As Boolean, existing As ExistingData,
                                       ByRef notes As List(Of String), ByRef rowsRead As Integer, ByRef rowsSkipped As Integer) As List(Of StagedRow)
            ' notes is replaced, not appended to, so any list the caller passed in is discarded.
            notes = New List(Of String)()
            ' With no header row the header list is empty. Columns can then be resolved only by
            ' letter or number, and unmapped columns can never be kept as notes, because that
            ' needs a non-blank header.
            Dim headers = If(headerRow >= 0,
                             Enumerable.Range(0, sheet.ColumnCount).Select(Function(c) (sheet.Cell(headerRow, c)).Trim()).ToList(),
                             New List(Of String)())
            Dim columns As New Dictionary(Of Integer, String)()
            ' Each mapping entry pairs a column selector (header, letter or number) with a target
            ' field name. If two selectors resolve to the same column, the later entry's target
            ' overwrites the earlier one.
            For Each kvp In mapping
                Dim index As Integer = ResolveColumn(kvp.Key, headers, sheet.ColumnCount)
                If index < 0 Then
                    notes.Add("Column '" & kvp.Key & "' was not found in the sheet.")
                    Continue For
                End If
                ' Targets are normalised the way field names are, so "Sell Price" becomes
                ' "sell_price". "skip" and "notes" are reserved targets that need not exist on the
                ' kind.
                Dim targetKey As String = (If(kvp.Value, "")).Trim().ToLowerInvariant().Replace(" ", "_")
                If targetKey <> "skip" AndAlso targetKey <> "notes" AndAlso kind.Find(targetKey) Is Nothing Then
                    notes.Add("'" & kvp.Value & "' is not a " & kind.Label & " field; column '" & kvp.Key & "' kept in the notes.")
                    targetKey = "notes"
                End If
                columns(index) = targetKey
            Next

            ' Data starts on the row after the header row, or at row 0 when no header row was
            ' given.
            Dim firstData As Integer = If(headerRow >= 0, headerRow + 1, 0)
            ' What a record's fields usually run to, so a lone word at the top can be a group
            ' label rather than the start of a record.
            Dim filledCounts As New List(Of Integer)()
            ' First pass: count the filled cells of every non-blank data row. The count is used
            ' only to judge what a normal record looks like.
            For r As Integer = firstData To sheet.Rows.Count - 1
                Dim filled As Integer = sheet.Rows(r).Count(Function(c) Not String.IsNullOrWhiteSpace(c))
                If filled > 0 Then filledCounts.Add(filled)
            Next
            filledCounts.Sort()
            ' This takes the middle of the sorted counts. For counts 1,5,6,6 it reads index 4\2=2,
            ' which is 6. For counts 1,1,5 it reads index 1, which is 1, so typical is below 2 and
            ' single-cell rows are kept as records, not labels.
            Dim typical As Integer = If(filledCounts.Count = 0, 0, filledCounts(filledCounts.Count \ 2))

            ' A row is two kinds of thing. A record fills in much of its layout. A group label
            ' fills in one cell: a single word that names the group the records below fall into.
            Dim raws As New List(Of Tuple(Of Integer, Dictionary(Of String, String)))()
            Dim section As String = Nothing
            rowsRead = 0
            rowsSkipped = 0
            ' Second pass: build one cell dictionary per record row, tracking the current group
            ' label as rows are read top to bottom.
            For r As Integer = firstData To sheet.Rows.Count - 1
                Dim cells = sheet.Rows(r)
                Dim filled As Integer = cells.Count(Function(c) Not String.IsNullOrWhiteSpace(c))
                ' Blank rows count as neither read nor skipped.
                If filled = 0 Then Continue For
                rowsRead += 1
                If IsRepeatedHeader(cells, headers) OrElse IsTotalRow(cells) Then
                    rowsSkipped += 1
                    Continue For
                End If
                ' A lone cell is a group label only when records normally fill two or more cells
                ' and the text is at most 80 characters. The label then stays in force for every
                ' later record until the next label replaces it.
                If filled = 1 AndAlso typical >= 2 Then
                    Dim only As String = cells.First(Function(c) Not String.IsNullOrWhiteSpace(c)).Trim()
                    If only.Length <= 80 Then
                        section = only
                        rowsSkipped += 1
                        Continue For
                    End If
                End If

                ' Keys are compared case-insensitively, so "Notes" and "notes" land in the same
                ' entry.
                Dim cellsOut As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For c As Integer = 0 To cells.Length - 1
                    Dim v As String = (If(cells(c), "")).Trim()
                    If v.Length = 0 Then Continue For

                    Dim targetKey As String = Nothing
                    ' A column with no mapping is kept as a note only when keepUnmapped is set and
                    ' the column has a non-blank header. Otherwise its values are dropped.
                    If Not columns.TryGetValue(c, targetKey) Then
                        If keepUnmapped AndAlso c < headers.Count AndAlso headers(c).Length > 0 Then
                            targetKey = "notes"
                        Else
                            Continue For
                        End If
                    End If

                    If targetKey = "skip" Then
                        Continue For
                    ElseIf targetKey = "notes" Then
                        ' Each note line reads "caption: value". The caption is the header, or
                        ' "Column " plus the sheet letter when the column has no header.
                        Dim cap As String = If(c < headers.Count AndAlso headers(c).Length > 0, headers(c), "Column " & ImportTableReader.ColumnLetter(c))
                        Append(cellsOut, "notes", cap & ": " & v, vbCrLf)
                    ElseIf targetKey = "sell_price" OrElse targetKey = "cost" OrElse targetKey = "purchase_cost" Then
                        If Not cellsOut.ContainsKey(targetKey) Then cellsOut(targetKey) = v
                        ' The tax hint is looked for once per row, first in the price text and
                        ' then in that column's header. It is stored as "yes" or "no" text and
                        ' cleaned later like any other cell.
                        If targetKey = "sell_price" AndAlso Not cellsOut.ContainsKey("price_includes_tax") Then
                            Dim hint = ImportFields.PriceTaxHint(v)
                            If hint Is Nothing AndAlso c < headers.Count Then hint = ImportFields.PriceTaxHint(headers(c))
                            If hint IsNot Nothing Then cellsOut("price_includes_tax") = If(hint.Value, "yes", "no")
                        End If
                    Else
                        ' Several columns mapped to one field are joined in column order. For
                        ' example, "12" and "Smith St" both mapped to address give "12 Smith St".
                        Append(cellsOut, targetKey, v, " ")
                    End If
                Next
                ' The label rides along under the reserved key "__section", which StageRows takes
                ' out again before cleaning.
                If section IsNot Nothing Then cellsOut("__section") = section
                ' SourceRow is r + 1, the row number as a person sees it in the sheet.
                raws.Add(Tuple.Create(r + 1, cellsOut))
            Next

            Return StageRows(kind, raws, defaults, existing, notes)
        End Function

        ''' <summary>
        ''' Adds to a cell with the given separator when it already holds text; otherwise the value
        ''' simply becomes the cell. Every multi-column and multi-note join in this module goes
        ''' through here.
        ''' </summary>
        Private Sub Append(cells As Dictionary(Of String, String), key As String, value As String, sep As String)
            Dim current As String = Nothing
            If cells.TryGetValue(key, current) AndAlso current.Length > 0 Then
                cells(key) = current & sep & value
            Else
                cells(key) = value
            End If
        End Sub

        ''' <summary>Resolves the selector a column was mapped by into a column number. A
        ''' column may be named by a header, a letter, or a number.</summary>
        Public Function ResolveColumn(key As String, headers As List(Of String), width As Integer) As Integer
            ' A blank selector never resolves, and the caller reports it as not found.
            If String.IsNullOrWhiteSpace(key) Then Return -1
            Dim k As String = key.Trim()

            ' The whole header, then the same with anything but letters and digits ignored.
            For c As Integer = 0 To headers.Count - 1
                ' An exact header match is tried first. A header that happens to read "A" or "3"
                ' is therefore found before the selector is taken as a letter or number.
                If String.Equals(headers(c), k, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            ' Lower-cases and keeps only a-z and 0-9, so "Unit Price ($)" and "unitprice" compare
            ' equal.
            Dim strip = Function(s As String) Regex.Replace(s.ToLowerInvariant(), "[^a-z0-9]", "")
            For c As Integer = 0 To headers.Count - 1
                If headers(c).Length > 0 AndAlso strip(headers(c)) = strip(k) Then Return c
            Next
            ' A column letter, then a column number, counted the way a sheet is.
            If Regex.IsMatch(k, "^[A-Za-z]{1,2}$") Then
                ' ImportTableReader turns the letter into a column index. The index must fall
                ' inside the wider of the sheet width and the header count.
                Dim byLetter As Integer = ImportTableReader.ColumnFromRef(k)
                If byLetter >= 0 AndAlso byLetter < Math.Max(width, headers.Count) Then Return byLetter
            End If
            Dim n As Integer
            ' Numbers are 1-based the way a person counts columns, so "3" gives index 2. Zero,
            ' negatives and numbers past the width are rejected.
            If Integer.TryParse(k, n) AndAlso n >= 1 AndAlso n <= Math.Max(width, headers.Count) Then Return n - 1
            Return -1
        End Function


        ''' <summary>A page repeated at each break often opens with its own header row written
        ''' out again. It is not a record, it is the page introducing itself.</summary>
        Private Function IsRepeatedHeader(row As String(), headers As List(Of String)) As Boolean
            ' Without a header row there is nothing to compare against, so no row is ever treated
            ' as a repeated header.
            If headers.Count = 0 Then Return False
            Dim matched As Integer = 0
            Dim filled As Integer = 0
            ' Only columns present in both the row and the header list are compared. Blank cells
            ' count toward neither total.
            For c As Integer = 0 To Math.Min(row.Length, headers.Count) - 1
                If Not String.IsNullOrWhiteSpace(row(c)) Then
                    filled += 1
                    If String.Equals(row(c).Trim(), headers(c), StringComparison.OrdinalIgnoreCase) Then matched += 1
                End If
            Next
            ' At least two filled cells are needed, and at least 60% of them, rounded up, must
            ' equal their header. With 5 filled and 3 matching, Ceiling(3.0)=3 passes; with 4
            ' filled and 2 matching, Ceiling(2.4)=3 fails.
            Return filled >= 2 AndAlso matched >= Math.Ceiling(filled * 0.6)
        End Function

        ''' <summary>A row that states a total of the rows above it, not a record.</summary>
        Private Function IsTotalRow(row As String()) As Boolean
            ' Only the first filled cell is tested.
            Dim first As String = row.FirstOrDefault(Function(c) Not String.IsNullOrWhiteSpace(c))
            ' Matches "Subtotal", "Sub-total:", "Grand total", "Totals", and "Total" followed by a
            ' space and anything. A record whose first filled cell begins with the word total and
            ' a space is therefore skipped as well.
            Return first IsNot Nothing AndAlso
                   Regex.IsMatch(first.Trim(), "^(sub[\s-]?total|grand\s+total|totals?|total\s+.*)\s*:?$",
                                 RegexOptions.IgnoreCase)
        End Function


        ''' <summary>Maps rows already given as field name and value pairs, so no header row
        ''' has to be found.</summary>
        Public Function StageFromRows(kind As ImportKindDef, rows As IList(Of Dictionary(Of String, String)),
                                      defaults As IDictionary(Of String, String), existing As ExistingData,
                                      ByRef notes As List(Of String)) As List(Of StagedRow)
            ' notes is replaced with a fresh list, as in StageFromSheet.
            notes = New List(Of String)()
            Dim raws As New List(Of Tuple(Of Integer, Dictionary(Of String, String)))()
            For r As Integer = 0 To rows.Count - 1
                Dim cells As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each kvp In rows(r)
                    ' Keys are normalised to field-name form, so "First Name" becomes
                    ' "first_name".
                    Dim key As String = (If(kvp.Key, "")).Trim().ToLowerInvariant().Replace(" ", "_")
                    ' Blank keys and blank values are dropped before anything else sees them.
                    If key.Length = 0 OrElse String.IsNullOrWhiteSpace(kvp.Value) Then Continue For
                    ' Keys that name no field of this kind are written into the notes under their
                    ' original spelling, one line each.
                    If key <> "notes" AndAlso kind.Find(key) Is Nothing Then
                        ' Keeps the key so the person's words are not lost.
                        Append(cells, "notes", kvp.Key & ": " & kvp.Value.Trim(), vbCrLf)
                    Else
                        ' Two keys that normalise to the same field are joined: with a space for
                        ' ordinary fields and on a new line for notes.
                        Append(cells, key, kvp.Value.Trim(), If(key = "notes", vbCrLf, " "))
                    End If
                Next
                ' A row left empty is dropped. Its position is still used for numbering, so later
                ' rows keep the number of their place in the input list.
                If cells.Count > 0 Then raws.Add(Tuple.Create(r + 1, cells))
            Next
            Return StageRows(kind, raws, defaults, existing, notes)
        End Function


        ''' <summary>
        ''' The shared back end of both staging paths. For each raw row it applies defaults,
        ''' reshapes combined fields, derives missing names, cleans every known field, links
        ''' supplier, material and stock item, and marks rows that have no name. After the loop it
        ''' reports unknown materials, runs Match on the staged rows, and numbers invented supplier
        ''' rows and staged rows together.
        ''' </summary>
        Private Function StageRows(kind As ImportKindDef, raws As List(Of Tuple(Of Integer, Dictionary(Of String, String))),
                                   defaults As IDictionary(Of String, String), existing As ExistingData,
                                   notes As List(Of String)) As List(Of StagedRow)
            Dim rows As New List(Of StagedRow)()
            ' One invented supplier row per distinct supplier name key, shared across the whole
            ' list. Two stock rows naming the same new supplier therefore point at the same Ref.
            Dim newSuppliers As New Dictionary(Of String, StagedRow)(StringComparer.OrdinalIgnoreCase)
            Dim addedSuppliers As New List(Of StagedRow)()
            ' Case-insensitive, so "Oak" and "oak" are reported only once.
            Dim unknownMaterial As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each raw In raws
                Dim cells As Dictionary(Of String, String) = raw.Item2

                ' Defaults fill what the rows gave no answer for.
                If defaults IsNot Nothing Then
                    ' A default fills a field only when the row has no entry for it, so the row's
                    ' own value always wins. Neither staging path stores blank values, so a
                    ' present key always carries text.
                    For Each kvp In defaults
                        Dim key As String = (If(kvp.Key, "")).Trim().ToLowerInvariant().Replace(" ", "_")
                        If key.Length > 0 AndAlso Not cells.ContainsKey(key) AndAlso Not String.IsNullOrWhiteSpace(kvp.Value) Then
                            cells(key) = kvp.Value
                        End If
                    Next
                End If

                ' SourceRow comes from the staging path: the sheet row number or the list
                ' position.
                Dim row As New StagedRow With {.SourceRow = raw.Item1, .Kind = kind.Name}

                ' Fields that arrive split or combined are brought to the kind's own fields.

                Dim given As String = Take(cells, "first_name")
                Dim surname As String = Take(cells, "last_name")
                ' "Ann" and "Lee" become "Ann Lee".
                Dim joined As String = ImportFields.CollapseSpaces(given & " " & surname)
                If joined.Length > 0 AndAlso Not cells.ContainsKey("contact_name") Then cells("contact_name") = joined

                ' A mobile fills phone only when there is no phone. Otherwise it is kept as a
                ' "Mobile:" note line, after passing through ImportFields.CleanPhone.
                Dim mobile As String = Take(cells, "mobile")
                If mobile IsNot Nothing Then
                    If Not cells.ContainsKey("phone") Then
                        cells("phone") = mobile
                    Else
                        Append(cells, "notes", "Mobile: " & ImportFields.CleanPhone(mobile), vbCrLf)
                    End If
                End If

                ' The one-line address is removed and, where the kind has address fields, pulled
                ' apart into them by SplitAddress.
                Dim addressText As String = Take(cells, "address")
                If addressText IsNot Nothing Then SplitAddress(kind, addressText, cells)

                ' A size such as a width by height is split by ImportFields.TrySize: the first
                ' figure is width, the second height and an optional third thickness. Fields the
                ' row already has are not overwritten. Figures are written with invariant culture
                ' so later cleaning reads a decimal point.
                Dim sizeText As String = Take(cells, "size")
                If sizeText IsNot Nothing Then
                    Dim dims As List(Of Decimal) = Nothing
                    If ImportFields.TrySize(sizeText, dims) Then
                        If Not cells.ContainsKey("width_mm") Then cells("width_mm") = dims(0).ToString(CultureInfo.InvariantCulture)
                        If Not cells.ContainsKey("height_mm") Then cells("height_mm") = dims(1).ToString(CultureInfo.InvariantCulture)
                        If dims.Count >= 3 AndAlso Not cells.ContainsKey("thickness_mm") Then cells("thickness_mm") = dims(2).ToString(CultureInfo.InvariantCulture)
                    Else
                        ' An unreadable size is kept word for word as a "Size:" note line.
                        Append(cells, "notes", "Size: " & sizeText, vbCrLf)
                    End If
                End If

                ' Gives rows from StageFromRows, which skip the sheet's own hint check, the same
                ' chance to take a tax hint from the price text. It runs only when the kind has
                ' that field.
                If kind.Find("price_includes_tax") IsNot Nothing AndAlso cells.ContainsKey("sell_price") AndAlso
                   Not cells.ContainsKey("price_includes_tax") Then
                    Dim hint = ImportFields.PriceTaxHint(cells("sell_price"))
                    If hint IsNot Nothing Then cells("price_includes_tax") = If(hint.Value, "yes", "no")
                End If

                ' The group heading the row sat under, the supplier and the material, pulled
                ' out so the name can be worked out next.
                Dim sectionLabel As String = Take(cells, "__section")
                Dim supplierName As String = Take(cells, "supplier")
                Dim materialText As String = Take(cells, "material")
                Dim stockRef As String = Take(cells, "stock_item")

                ' Derived values fill only fields the row itself left blank.
                If kind.Name = "client" AndAlso Not cells.ContainsKey("display_name") Then
                    Dim displayName As String = If(cells.ContainsKey("company"), cells("company"),
                                             If(cells.ContainsKey("contact_name"), cells("contact_name"), Nothing))
                    If displayName IsNot Nothing Then cells("display_name") = displayName
                End If
                If kind.Name = "supplier" AndAlso Not cells.ContainsKey("name") AndAlso cells.ContainsKey("contact_name") Then
                    cells("name") = cells("contact_name")
                End If
                ' A stock item with no name is named from its material, thickness and colour, in
                ' that order and skipping blanks. "Acrylic", "3" and "Clear" give "Acrylic 3
                ' Clear", and a plain-number thickness then becomes "Acrylic 3mm Clear". With none
                ' of these the SKU is used.
                If kind.Name = "stock" AndAlso Not cells.ContainsKey("name") Then
                    Dim parts As String = String.Join(" ", New List(Of String) From {materialText,
                                              GetValueOrDefault(cells, "thickness_mm"), GetValueOrDefault(cells, "color")}.Where(Function(p) Not String.IsNullOrWhiteSpace(p)).Select(Function(p) p.Trim()))
                    If cells.ContainsKey("thickness_mm") AndAlso Regex.IsMatch(cells("thickness_mm").Trim(), "^\d+(\.\d+)?$") Then
                        parts = parts.Replace(cells("thickness_mm").Trim(), cells("thickness_mm").Trim() & "mm")
                    End If
                    If parts.Length = 0 AndAlso cells.ContainsKey("sku") Then parts = cells("sku")
                    If parts.Length > 0 Then cells("name") = parts : row.Notes.Add("named from its material and size")
                End If
                ' The group label becomes a product's category only when the row has no category
                ' of its own.
                If kind.Name = "product" AndAlso sectionLabel IsNot Nothing AndAlso Not cells.ContainsKey("category") Then
                    cells("category") = sectionLabel
                End If
                If kind.Name = "stock" AndAlso sectionLabel IsNot Nothing Then
                    ' For stock the label becomes the item type only if ImportFields.ItemType
                    ' accepts it.
                    If Not cells.ContainsKey("item_type") AndAlso ImportFields.ItemType(sectionLabel) IsNot Nothing Then
                        cells("item_type") = sectionLabel
                    End If
                    ' The label becomes the material only when the row named none and it matches
                    ' one of the account's material types.
                    If materialText Is Nothing AndAlso existing IsNot Nothing AndAlso
                       ImportFields.MatchMaterial(sectionLabel, existing.MaterialTypes) IsNot Nothing Then
                        materialText = sectionLabel
                    End If
                End If
                ' For these kinds the group label has no field to go into, so it is kept as a
                ' "Group:" note line.
                If kind.Name = "client" OrElse kind.Name = "supplier" OrElse kind.Name = "equipment" Then
                    If sectionLabel IsNot Nothing Then Append(cells, "notes", "Group: " & sectionLabel, vbCrLf)
                End If
                Dim unreadCells As New List(Of String)()
                ' Every remaining cell with a real (non-Pseudo) field is cleaned by
                ' ImportFields.Clean, which yields a typed value, a problem or an explanation of
                ' how the text was read. A problem keeps the raw text for the notes and leaves the
                ' field unset. A value of Nothing also leaves it unset.
                For Each kv In cells
                    If kv.Key = "notes" Then Continue For
                    Dim field = kind.Find(kv.Key)
                    If field Is Nothing OrElse field.Type = ImportValueType.Pseudo Then Continue For
                    Dim problem As String = Nothing, understood As String = Nothing
                    Dim value As Object = ImportFields.Clean(field, kv.Value, problem, understood)
                    If problem IsNot Nothing Then
                        row.Notes.Add(problem & " (kept in notes)")
                        unreadCells.Add(field.Label & ": " & kv.Value)
                    Else
                        If understood IsNot Nothing Then row.Notes.Add(understood)
                        If value IsNot Nothing Then row.Values(field.Name) = value
                    End If
                Next

                ' Values that could not be read go into the notes, a line each, so no
                ' information is lost.
                Dim existingNotes As String = GetValueOrDefault(cells, "notes")
                Dim joinedNotes As String = String.Join(vbCrLf,
                    {existingNotes, String.Join(vbCrLf, unreadCells)}.Where(Function(s) Not String.IsNullOrWhiteSpace(s)))
                If joinedNotes.Length > 0 Then row.Values("notes") = joinedNotes

                ' Which supplier a stock row comes from.
                If kind.Name = "stock" AndAlso supplierName IsNot Nothing Then
                    ' Suppliers are matched by ImportFields.NameKey, and an empty key never
                    ' matches. This step reads existing without a Nothing check, so staging stock
                    ' needs ExistingData.
                    Dim key As String = ImportFields.NameKey(supplierName)
                    Dim found = existing.Suppliers.FirstOrDefault(Function(s) ImportFields.NameKey(s.Name) = key AndAlso key.Length > 0)
                    If found IsNot Nothing Then
                        row.SupplierPublicId = found.PublicId
                    ElseIf key.Length > 0 Then
                        Dim made As StagedRow = Nothing
                        ' A supplier not on the account gets one invented row, with Ref "s1", "s2"
                        ' and so on in the order first seen. Its SourceRow is the first stock row
                        ' that named it. The Ref is what BuildRequest uses to create the supplier
                        ' and tie the stock rows to it.
                        If Not newSuppliers.TryGetValue(key, made) Then
                            made = New StagedRow With {.Kind = "supplier", .SourceRow = raw.Item1,
                                       .Status = StagedStatus.[New], .Include = True,
                                       .Ref = "s" & (newSuppliers.Count + 1),
                                       .AddedFor = "new supplier named in the stock list"}
                            made.Values("name") = ImportFields.CollapseSpaces(supplierName)
                            newSuppliers(key) = made
                            addedSuppliers.Add(made)
                        End If
                        row.SupplierRef = made.Ref
                    End If
                End If

                ' The material a piece is cut from or a product is aimed at.
                If kind.Name = "stock" OrElse kind.Name = "product" Then
                    If materialText IsNot Nothing Then
                        ' The material text is looked up among the account's material types.
                        ' Without a match, the slug stays Nothing, the text is kept in the notes,
                        ' and it is added to the single summary line.
                        row.MaterialSlug = ImportFields.MatchMaterial(materialText, existing.MaterialTypes)
                        If row.MaterialSlug Is Nothing Then
                            unknownMaterial.Add(materialText)
                            row.Values("notes") = JoinNotes(row.Values.GetValueOrDefault("notes"), "Material: " & materialText)
                        End If
                    End If
                End If

                ' The stock item a product is made from, found on the account or kept in the notes.
                If kind.Name = "product" AndAlso stockRef IsNot Nothing Then
                    ' A product's stock item is found by SKU key or by name key. The first account
                    ' item matching either is used, and empty keys never match.
                    Dim nameKey As String = ImportFields.NameKey(stockRef)
                    Dim skuKey As String = ImportFields.SkuKey(stockRef)
                    Dim found = existing.Stock.FirstOrDefault(
                        Function(s) (skuKey.Length > 0 AndAlso ImportFields.SkuKey(s.Sku) = skuKey) OrElse
                                    (nameKey.Length > 0 AndAlso ImportFields.NameKey(s.Name) = nameKey))
                    If found IsNot Nothing Then
                        row.StockItemPublicId = found.PublicId
                    Else
                        row.Notes.Add("made from '" & stockRef & "', which is not in stock (kept in notes)")
                        row.Values("notes") = JoinNotes(row.Values.GetValueOrDefault("notes"), "Made from: " & stockRef)
                    End If
                End If

                ' A row with no name cannot be worked with.
                Dim nameField = kind.Find(kind.NameField)
                Dim nameValue = TryCast(row.Values.GetValueOrDefault(nameField.Name), String)
                If String.IsNullOrWhiteSpace(nameValue) Then
                    row.Status = StagedStatus.Problem : row.Include = False
                    row.Notes.Insert(0, "no " & nameField.Label.ToLowerInvariant())
                End If
                rows.Add(row)
            Next

            ' Materials not on the account's list keep their own words, and are reported
            ' once, not row by row.

            If unknownMaterial.Count > 0 Then
                ' At most twelve material names are listed, followed by ", ..." when there are
                ' more.
                notes.Add("Materials not in the material list (kept in each row's notes): " &
                          String.Join(", ", unknownMaterial.Take(12)) & If(unknownMaterial.Count > 12, ", ...", "") & ".")
            End If

            ' allRows is built before Match runs but holds the same row objects, so the statuses
            ' Match sets show through it. Invented supplier rows are placed first and are not
            ' passed to Match.
            Dim allRows As List(Of StagedRow) = addedSuppliers.Concat(rows).ToList()
            Match(kind, rows, existing)
            If addedSuppliers.Count > 0 Then
                notes.Add(addedSuppliers.Count & " supplier(s) named in the list are not on the account yet " &
                    "and will be added with it: " & String.Join(", ", addedSuppliers.Take(10).Select(Function(s) s.Name)) &
                    If(addedSuppliers.Count > 10, ", ...", "") & ".")
            End If

            ' The suppliers the stock list names come first, then the rows; each is numbered
            ' for display.
            For r As Integer = 0 To allRows.Count - 1
                ' Index is 1-based across the combined list. Two invented suppliers and five rows
                ' give the suppliers 1 and 2 and the rows 3 to 7.
                allRows(r).Index = r + 1
            Next
            Return allRows
        End Function

        ''' <summary>Adds a line to a row's notes, keeping what is already there.</summary>
        Private Function JoinNotes(existing As Object, line As String) As String
            ' A non-string existing value counts as no notes, so the line stands alone.
            Dim current As String = TryCast(existing, String)
            Return If(Not String.IsNullOrWhiteSpace(current), current & vbCrLf & line, line)
        End Function

        ''' <summary>Removes a cell and returns its trimmed text, or Nothing when it is blank.</summary>
        Private Function Take(cells As Dictionary(Of String, String), key As String) As String
            ' The cell is removed even when it is blank, so a blank cell never reaches cleaning.
            Dim value As String = Nothing
            If cells.TryGetValue(key, value) Then
                cells.Remove(key)
                Return If(String.IsNullOrWhiteSpace(value), Nothing, value.Trim())
            End If
            Return Nothing
        End Function

        ''' <summary>Pulls an address written on one line apart into street, city, state,
        ''' postcode and country. What cannot be read stays whole as the first line.</summary>
        Private Sub SplitAddress(kind As ImportKindDef, address As String, cells As Dictionary(Of String, String))
            ' Clients use "address_"-prefixed field names; other kinds use city, region,
            ' postal_code and country.
            Dim isClient As Boolean = kind.Name = "client"
            Dim lineKey As String = "address_line1"
            Dim cityKey As String = If(isClient, "address_city", "city")
            Dim stateKey As String = If(isClient, "address_state", "region")
            Dim postcodeKey As String = If(isClient, "address_postal_code", "postal_code")
            Dim countryKey As String = If(isClient, "address_country", "country")
            ' The address cell has already been taken out, so for a kind without an address_line1
            ' field the address text is not kept anywhere.
            If kind.Find(lineKey) Is Nothing Then Return

            ' Carriage returns become spaces and line feeds become commas, so an address written
            ' over several lines is read as a comma-separated one.
            Dim flat As String = ImportFields.CollapseSpaces(address.Replace(vbCr, " ").Replace(vbLf, ", "))
            ' Street, town, an Australian state given as a code or in full, a four-digit postcode,
            ' and optionally "Australia" and a final full stop. The town cannot contain a comma,
            ' so "12 Smith St, Newtown NSW 2042" splits into "12 Smith St", "Newtown", "NSW" and
            ' "2042".
            Dim m As System.Text.RegularExpressions.Match = Regex.Match(flat,
                "^(?<street>.+?)[,\s]+(?<city>[A-Za-z][A-Za-z .'\-]*?)[,\s]+(?<state>NSW|VIC|QLD|SA|WA|TAS|NT|ACT|New South Wales|Victoria|Queensland|South Australia|Western Australia|Tasmania|Northern Territory|Australian Capital Territory)[,\s]+(?<pc>\d{4})(?:[,\s]+(?<country>Australia))?\.?$",
                RegexOptions.IgnoreCase)
            If m.Success Then
                ' Address parts the row supplied separately win over those read from the one-line
                ' address.
                If Not cells.ContainsKey(lineKey) Then cells(lineKey) = m.Groups("street").Value.Trim().TrimEnd(","c)
                If Not cells.ContainsKey(cityKey) Then cells(cityKey) = m.Groups("city").Value.Trim()
                If Not cells.ContainsKey(stateKey) Then cells(stateKey) = m.Groups("state").Value.Trim()
                If Not cells.ContainsKey(postcodeKey) Then cells(postcodeKey) = m.Groups("pc").Value
                ' The country is filled only when the text actually ended with it, and is written
                ' in the one fixed spelling.
                If m.Groups("country").Success AndAlso Not cells.ContainsKey(countryKey) Then cells(countryKey) = "Australia"
            ElseIf Not cells.ContainsKey(lineKey) Then
                ' An address the pattern cannot read goes whole into the first line, unless that
                ' line was given separately.
                cells(lineKey) = flat
            End If
        End Sub

        ''' <summary>A record reduced to the keys it can be matched by: strong keys, its name,
        ''' and weak keys such as a phone or website.</summary>
        Private Class Known
            ''' <summary>
            ''' The record object from the account. It stays Nothing for keys built from a staged
            ''' row.
            ''' </summary>
            Public Dto As Object
            Public PublicId As String
            Public Name As String
            ''' <summary>
            ''' Strong keys are "tag:value" strings. One shared strong key is enough to call two
            ''' records the same.
            ''' </summary>
            Public Strong As New List(Of String)
            ''' <summary>
            ''' An empty string when there is no name to match by, which turns name matching off.
            ''' </summary>
            Public NameKey As String = ""
            ''' <summary>
            ''' Weak keys never make a match on their own. They only add a note to a row that is
            ''' otherwise new.
            ''' </summary>
            Public Weak As New List(Of String)
        End Class

        ''' <summary>Adds a tagged, lower-cased key when there is a value.</summary>
        Private Sub AddKey(list As List(Of String), [type] As String, value As String)
            If Not String.IsNullOrWhiteSpace(value) Then list.Add([type] & ":" & value.Trim().ToLowerInvariant())
        End Sub

        ''' <summary>A phone without its formatting.</summary>
        Private Sub AddWeakPhone(k As Known, phone As String)
            Dim digits As String = ImportFields.PhoneDigits(phone)
            ' Fewer than eight digits are ignored, so short numbers cannot tie records together.
            If digits.Length >= 8 Then k.Weak.Add("phone:" & digits)
        End Sub

        ''' <summary>A website down to its host at most.</summary>
        Private Function WebHost(url As String) As String
            If String.IsNullOrWhiteSpace(url) Then Return Nothing
            Dim m As System.Text.RegularExpressions.Match = Regex.Match(url.ToLowerInvariant(), "^(?:https?://)?(?:www\.)?([^/:\s]+)")
            Return If(m.Success, m.Groups(1).Value, Nothing)
        End Function

        ''' <summary>A stock item down to its name, then its thickness, width, and
        ''' height.</summary>
        Private Function StockKey(name As String, thickness As Object, width As Object, height As Object) As String
            ' A blank name gives "", so the item cannot be matched by name at all.
            Dim n As String = ImportFields.NameKey(name)
            If n.Length = 0 Then Return ""
            Dim parts As New List(Of String)
            parts.Add(DecText(thickness))
            parts.Add(DecText(width))
            parts.Add(DecText(height))
            ' The result is the name key, "|", and the three sizes joined with "x", with blank
            ' slots for missing ones, such as "|3x600x400" or "|3xx". The same name at another
            ' thickness is thus a different item.
            Return n & "|" & String.Join("x", parts)
        End Function

        ''' <summary>
        ''' Formats a size with up to three decimals and no trailing zeros, so 3, 3.0 and "3" all
        ''' give "3". Nothing, or anything that will not convert, gives "".
        ''' </summary>
        Private Function DecText(o As Object) As String
            If o Is Nothing Then Return ""
            Dim d As Decimal
            Try
                d = Convert.ToDecimal(o, CultureInfo.InvariantCulture)
            Catch
                Return ""
            End Try
            Return d.ToString("0.###", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The keys a staged row is known by, taken from its cleaned values.</summary>

        Private Function KeysOf(kind As String, v As Dictionary(Of String, Object)) As Known
            ' Reads only string values. A field cleaned into a number or another type reads as
            ' Nothing here. The tags match those KnownRecords builds, so a staged row and an
            ' account record are comparable key for key.
            Dim s As Func(Of String, String) = Function(name) TryCast(v.GetValueOrDefault(name), String)
            Dim k As New Known()
            Select Case kind
                Case "client"
                    AddKey(k.Strong, "email", s("email"))
                    AddKey(k.Strong, "abn", ImportFields.AbnKey(s("abn")))
                    k.NameKey = ImportFields.NameKey(s("display_name"))
                    AddWeakPhone(k, s("phone"))
                Case "supplier"
                    AddKey(k.Strong, "email", s("email"))
                    k.NameKey = ImportFields.NameKey(s("name"))
                    AddWeakPhone(k, s("phone"))
                    AddKey(k.Weak, "web", WebHost(s("website")))
                Case "stock"
                    AddKey(k.Strong, "sku", ImportFields.SkuKey(s("sku")))
                    k.NameKey = StockKey(s("name"), v.GetValueOrDefault("thickness_mm"), v.GetValueOrDefault("width_mm"), v.GetValueOrDefault("height_mm"))
                Case "equipment"
                    AddKey(k.Strong, "serial", ImportFields.SkuKey(s("serial_number")))
                    k.NameKey = ImportFields.NameKey(s("name"))
                Case "product"
                    AddKey(k.Strong, "sku", ImportFields.SkuKey(s("sku")))
                    k.NameKey = ImportFields.NameKey(s("name"))
            End Select
            Return k
        End Function

        ''' <summary>
        ''' The same thing when any strong key is shared. Otherwise when the name keys are equal and
        ''' non-empty, but only if the two carry no strong key of the same type. Two "Oak Board"
        ''' rows with SKUs A1 and B2 are different; one with a SKU and one without are the same.
        ''' </summary>
        Private Function SameThing(a As Known, b As Known) As Boolean
            If a.Strong.Intersect(b.Strong).Any() Then Return True
            If a.NameKey.Length = 0 OrElse a.NameKey <> b.NameKey Then Return False
            Return Not a.Strong.Select(Function(s) s.Split(":"c)(0)).Intersect(b.Strong.Select(Function(s) s.Split(":"c)(0))).Any()
        End Function
        ''' <summary>
        ''' Names what a match was made by: the type of the first shared strong key, with "sku" and
        ''' "abn" shown in capitals, or "name" when none is shared.
        ''' </summary>
        Private Function StrongWhat(k As Known, rowKeys As Known) As String
            Dim [shared] As String = k.Strong.Intersect(rowKeys.Strong).FirstOrDefault()
            Return If([shared] Is Nothing, "name", [shared].Split(":"c)(0).Replace("sku", "SKU").Replace("abn", "ABN"))
        End Function

        ''' <summary>
        ''' Returns the first key type, checked in the order email, ABN, SKU, serial, that both
        ''' sides carry with different values. Returns Nothing when no such type exists.
        ''' </summary>
        Private Function ConflictingKey(k As Known, rowKeys As Known) As String
            For Each tag In {"email", "abn", "sku", "serial"}
                Dim a As String = k.Strong.FirstOrDefault(Function(s) s.StartsWith(tag & ":"))
                Dim b As String = rowKeys.Strong.FirstOrDefault(Function(s) s.StartsWith(tag & ":"))
                If a IsNot Nothing AndAlso b IsNot Nothing AndAlso a <> b Then Return If(tag = "abn", "ABN", If(tag = "sku", "SKU", If(tag = "serial", "serial number", tag)))
            Next
            Return Nothing
        End Function

        ''' <summary>What is already on the account, reduced to the same keys.</summary>
        Private Function KnownRecords(kind As String, e As ExistingData) As List(Of Known)
            ' Builds the account's records with the same key rules as KeysOf. It also keeps each
            ' record object and public id, which Match passes on to the row for ChangedFields and
            ' BuildRequest.
            Dim k As New List(Of Known)()
            Select Case kind
                Case "client"
                    For Each c In e.Clients
                        Dim x As New Known With {.Dto = c, .PublicId = c.PublicId, .Name = c.DisplayName, .NameKey = ImportFields.NameKey(c.DisplayName)}
                        AddKey(x.Strong, "email", c.Email?.ToLowerInvariant()) : AddKey(x.Strong, "abn", ImportFields.AbnKey(c.Abn))
                        AddWeakPhone(x, c.Phone) : k.Add(x)
                    Next
                Case "supplier"
                    For Each s In e.Suppliers
                        Dim x As New Known With {.Dto = s, .PublicId = s.PublicId, .Name = s.Name, .NameKey = ImportFields.NameKey(s.Name)}
                        AddKey(x.Strong, "email", s.Email?.ToLowerInvariant())
                        AddWeakPhone(x, s.Phone) : AddKey(x.Weak, "web", WebHost(s.Website)) : k.Add(x)
                    Next
                Case "stock"
                    For Each it In e.Stock
                        Dim x As New Known With {.Dto = it, .PublicId = it.PublicId, .Name = it.Name, .NameKey = StockKey(it.Name, it.ThicknessMm, it.WidthMm, it.HeightMm)}
                        AddKey(x.Strong, "sku", ImportFields.SkuKey(it.Sku)) : k.Add(x)
                    Next
                Case "equipment"
                    For Each q In e.Equipment
                        Dim x As New Known With {.Dto = q, .PublicId = q.PublicId, .Name = q.Name, .NameKey = ImportFields.NameKey(q.Name)}
                        AddKey(x.Strong, "serial", ImportFields.SkuKey(q.SerialNumber)) : k.Add(x)
                    Next
                Case "product"
                    For Each p In e.Products
                        Dim x As New Known With {.Dto = p, .PublicId = p.PublicId, .Name = p.Name, .NameKey = ImportFields.NameKey(p.Name)}
                        AddKey(x.Strong, "sku", ImportFields.SkuKey(p.Sku)) : k.Add(x)
                    Next
            End Select
            Return k
        End Function


        ''' <summary>Works out whether each row is new, the same as a record on the account,
        ''' an update of one, a duplicate of an earlier row, or needs a person to check. A
        ''' match by a strong key wins over a match by name.</summary>
        Private Sub Match(kind As ImportKindDef, rows As List(Of StagedRow), existing As ExistingData)
            ' Rows are walked in order, and handled holds the first row of each thing with its
            ' keys. Problem rows are passed over, so a nameless row is never matched and never
            ' absorbs another.
            Dim records As List(Of Known) = KnownRecords(kind.Name, existing)
            Dim handled As New List(Of Tuple(Of StagedRow, Known))()
            For Each row In rows
                If row.Status = StagedStatus.Problem Then Continue For
                Dim rowKeys As Known = KeysOf(kind.Name, row.Values)
                ' A later row that SameThing ties to an earlier row becomes a Duplicate and is
                ' unticked. It is never compared with the account.
                Dim already = handled.FirstOrDefault(Function(s) SameThing(s.Item2, rowKeys))
                If already IsNot Nothing Then
                    row.Status = StagedStatus.Duplicate : row.Include = False : row.DuplicateOf = already.Item1.SourceRow
                    row.Notes.Insert(0, "same as row " & already.Item1.SourceRow & " of the file (its details were added to that row)")
                    ' Fields only the duplicate had are copied into the earlier row, while the
                    ' earlier row's own values are kept. The earlier row's status was set when it
                    ' was reached and is not revisited here.
                    For Each kvp In row.Values
                        If Not already.Item1.Values.ContainsKey(kvp.Key) Then already.Item1.Values(kvp.Key) = kvp.Value
                    Next
                    Continue For
                End If
                handled.Add(Tuple.Create(row, rowKeys))
                ' byStrongKey is the first record sharing a strong key. byName is the first with
                ' the same name key, looked for only when the row has a name. A strong-key match
                ' wins when both exist.
                Dim byStrongKey = records.FirstOrDefault(Function(x) x.Strong.Intersect(rowKeys.Strong).Any())
                Dim byName As Known = If(rowKeys.NameKey.Length = 0, Nothing,
                                   records.FirstOrDefault(Function(x) x.NameKey = rowKeys.NameKey))
                Dim hit As Known = If(byStrongKey, byName)
                ' With no match the row is new. A shared phone or website only adds a note,
                ' because weak keys are never treated as a match.
                If hit Is Nothing Then
                    row.Status = StagedStatus.[New] : row.Include = True
                    Dim byWeakKey As Known = records.FirstOrDefault(Function(x) x.Weak.Intersect(rowKeys.Weak).Any())
                    If byWeakKey IsNot Nothing Then row.Notes.Add("same phone or website as '" & byWeakKey.Name & "' already on your account")
                Else
                    ' The matched record is stored on the row so ChangedFields can compare field
                    ' by field and BuildRequest can send an update.
                    row.MatchPublicId = hit.PublicId
                    row.MatchName = hit.Name
                    row.Existing = hit.Dto
                    Dim conflicting As String = ConflictingKey(hit, rowKeys)
                    ' The checks run in order. Nothing to change, judged in overwrite mode
                    ' whatever mode the import uses, makes the row Same. Strong key and name
                    ' pointing at different records means Check. So does a differing strong key.
                    ' Otherwise it is an Update when matched by name, or by strong key with the
                    ' same name, and Check when the names differ.
                    If ChangedFields(kind, row, "overwrite").Count = 0 Then
                        row.Status = StagedStatus.Same : row.Include = False
                        row.Notes.Insert(0, "already on your account as '" & hit.Name & "', nothing new")
                    ElseIf byStrongKey IsNot Nothing AndAlso byName IsNot Nothing AndAlso byStrongKey IsNot byName Then
                        row.Status = StagedStatus.Check : row.Include = True
                        row.Notes.Insert(0, "matches '" & byStrongKey.Name & "' by " & StrongWhat(byStrongKey, rowKeys) & " but '" & byName.Name & "' by name")

                    ElseIf conflicting IsNot Nothing Then
                        row.Status = StagedStatus.Check : row.Include = True
                        row.Notes.Insert(0, "matches '" & hit.Name & "' but the " & conflicting & " differs")

                    ElseIf byStrongKey Is Nothing OrElse ImportFields.NameKey(hit.Name) = ImportFields.NameKey(TryCast(row.Values.GetValueOrDefault(kind.NameField), String)) Then
                        row.Status = StagedStatus.Update : row.Include = True
                        row.Notes.Insert(0, "already on your account as '" & hit.Name & "'")
                    Else
                        row.Status = StagedStatus.Check : row.Include = True
                        row.Notes.Insert(0, "matches '" & hit.Name & "' by " & StrongWhat(hit, rowKeys) & " (different name)")
                    End If
                End If
            Next
        End Sub


        ''' <summary>The fields this row would change, going by what the account already holds.</summary>
        Public Function ChangedFields(kind As ImportKindDef, row As StagedRow, mode As String) As List(Of String)
            ' A row with no matched record reports no changes, so new rows always give an empty
            ' list here.
            Dim changed As New List(Of String)()
            If row.Existing Is Nothing Then Return changed

            ' Only fields sent to the server count, meaning those with a ServerName, and fields
            ' set only on create are left out.
            For Each kvp In row.Values
                Dim field As ImportFieldDef = kind.Find(kvp.Key)
                If field Is Nothing OrElse field.ServerName Is Nothing OrElse field.CreateOnly Then Continue For
                Dim current As Object = ExistingValue(kind.Name, row.Existing, field.Name)
                ' "fill_blanks" counts a field only when the account's value is blank. Any other
                ' mode counts every value that differs.
                If mode = "fill_blanks" Then
                    If IsBlank(current) Then changed.Add(field.Name)
                ElseIf Not SameValue(current, kvp.Value) Then
                    ' Notes already contained in the account's notes (an ordinal, case-sensitive
                    ' test) are not a change. Re-importing "Gate code 12" onto notes that already
                    ' hold it adds nothing.
                    If field.Name = "notes" AndAlso TypeOf current Is String AndAlso _
                       CStr(current).Contains(CStr(kvp.Value)) Then Continue For
                    changed.Add(field.Name)
                End If
            Next
            ' The links are compared separately because they are kept outside row.Values.
            ' ExistingValue has a supplier only for stock, and a stock item only for products.
            If row.SupplierPublicId IsNot Nothing OrElse row.SupplierRef IsNot Nothing Then
                Dim current As Object = ExistingValue(kind.Name, row.Existing, "supplier")
                If (mode = "fill_blanks" AndAlso IsBlank(current)) _
                   OrElse (mode <> "fill_blanks" AndAlso Not String.Equals(TryCast(current, String), row.SupplierPublicId, StringComparison.Ordinal)) Then
                    changed.Add("supplier")
                End If
            End If
            If row.MaterialSlug IsNot Nothing Then
                Dim current As Object = ExistingValue(kind.Name, row.Existing, "material")
                If (mode = "fill_blanks" AndAlso IsBlank(current)) _
                   OrElse (mode <> "fill_blanks" AndAlso Not String.Equals(TryCast(current, String), row.MaterialSlug, StringComparison.OrdinalIgnoreCase)) Then
                    changed.Add("material")
                End If
            End If
            If row.StockItemPublicId IsNot Nothing Then
                Dim current As Object = ExistingValue(kind.Name, row.Existing, "stock_item")
                If (mode = "fill_blanks" AndAlso IsBlank(current)) _
                   OrElse (mode <> "fill_blanks" AndAlso Not String.Equals(TryCast(current, String), row.StockItemPublicId, StringComparison.Ordinal)) Then
                    changed.Add("stock_item")
                End If
            End If

            Return changed
        End Function
        Private Function IsBlank(v As Object) As Boolean
            ' Nothing, whitespace and numeric zero are blank. A cost of 0 cents can therefore be
            ' filled in fill_blanks mode, while a Boolean, even False, is never blank.
            If v Is Nothing Then Return True
            Dim s As String = TryCast(v, String)
            If s IsNot Nothing Then Return s.Trim().Length = 0
            If TypeOf v Is Long Then Return CLng(v) = 0
            If TypeOf v Is Decimal Then Return CDec(v) = 0D
            If TypeOf v Is Integer Then Return CInt(v) = 0
            Return False
        End Function

        Private Function SameValue(a As Object, b As Object) As Boolean
            ' Two blanks are equal whatever their types, so Nothing, "" and 0 all match one
            ' another.
            If IsBlank(a) AndAlso IsBlank(b) Then Return True
            If a Is Nothing OrElse b Is Nothing Then Return False
            Dim s As String = TryCast(a, String), s2 As String = TryCast(b, String)
            ' When either side is text, both are compared as trimmed text without regard to case:
            ' "Oak" equals "oak ", and 3 equals "3".
            If s IsNot Nothing OrElse s2 IsNot Nothing Then
                Return String.Equals((If(s, Convert.ToString(a, CultureInfo.InvariantCulture))).Trim(),
                                     (If(s2, Convert.ToString(b, CultureInfo.InvariantCulture))).Trim(), StringComparison.OrdinalIgnoreCase)
            End If
            Try
                ' Otherwise they are compared as decimals, so a Long 1500 equals a Decimal 1500.
                ' Values that will not convert fall back to Object.Equals.
                Return Convert.ToDecimal(a, CultureInfo.InvariantCulture) = Convert.ToDecimal(b, CultureInfo.InvariantCulture)
            Catch
                Return Object.Equals(a, b)
            End Try
        End Function

        ''' <summary>The value a field holds on the account's existing row.</summary>
        Public Function ExistingValue(kind As String, dto As Object, field As String) As Object
            ' The dto must be the record type for the kind. A field name with no entry for that
            ' kind returns Nothing, which ChangedFields treats as blank. Money fields are returned
            ' in cents.
            Select Case kind
                Case "client"
                    Dim c = DirectCast(dto, ClientDto)
                    Select Case field
                        Case "display_name" : Return c.DisplayName
                        Case "contact_name" : Return c.ContactName
                        Case "company" : Return c.Company
                        Case "email" : Return c.Email
                        Case "phone" : Return c.Phone
                        Case "abn" : Return c.Abn
                        Case "address_line1" : Return c.AddressLine1
                        Case "address_line2" : Return c.AddressLine2
                        Case "address_city" : Return c.AddressCity
                        Case "address_state" : Return c.AddressState
                        Case "address_postal_code" : Return c.AddressPostalCode
                        Case "address_country" : Return c.AddressCountry
                        Case "notes" : Return c.Notes
                    End Select
                Case "supplier"
                    Dim s = DirectCast(dto, SupplierDto)
                    Select Case field
                        Case "name" : Return s.Name
                        Case "contact_name" : Return s.ContactName
                        Case "email" : Return s.Email
                        Case "phone" : Return s.Phone
                        Case "website" : Return s.Website
                        Case "address_line1" : Return s.AddressLine1
                        Case "address_line2" : Return s.AddressLine2
                        Case "city" : Return s.City
                        Case "region" : Return s.Region
                        Case "postal_code" : Return s.PostalCode
                        Case "country" : Return s.Country
                        Case "payment_terms" : Return s.PaymentTerms
                        Case "lead_time_days" : Return If(s.LeadTimeDays.HasValue, CType(s.LeadTimeDays.Value, Object), Nothing)
                        Case "account_number" : Return s.AccountNumber
                        Case "notes" : Return s.Notes
                    End Select
                Case "stock"
                    Dim it = DirectCast(dto, InventoryItemDto)
                    Select Case field
                        Case "name" : Return it.Name
                        Case "item_type" : Return it.ItemType
                        Case "sku" : Return it.Sku
                        Case "material" : Return it.MaterialTypeSlug
                        Case "color" : Return it.Color
                        Case "finish" : Return it.Finish
                        Case "thickness_mm" : Return Box(it.ThicknessMm)
                        Case "width_mm" : Return Box(it.WidthMm)
                        Case "height_mm" : Return Box(it.HeightMm)
                        Case "length_mm" : Return Box(it.LengthMm)
                        Case "diameter_mm" : Return Box(it.DiameterMm)
                        Case "location" : Return it.Location
                        Case "unit" : Return it.Unit
                        Case "cost" : Return it.CostCents
                        Case "currency" : Return it.Currency
                        Case "qty_reorder_at" : Return Box(it.QtyReorderAt)
                        Case "supplier" : Return it.SupplierPublicId
                        Case "notes" : Return it.Notes
                        Case "description" : Return it.Description
                    End Select
                Case "equipment"
                    Dim q = DirectCast(dto, EquipmentDto)
                    Select Case field
                        Case "name" : Return q.Name
                        ' An equipment category of "other" is reported as Nothing, so it counts as
                        ' blank and can be filled.
                        Case "category" : Return If(q.Category = "other", Nothing, q.Category)
                        Case "make" : Return q.Make
                        Case "model" : Return q.Model
                        Case "serial_number" : Return q.SerialNumber
                        Case "year_acquired" : Return If(q.YearAcquired.HasValue, CType(q.YearAcquired.Value, Object), Nothing)
                        Case "purchase_cost" : Return If(q.PurchaseCostCents.HasValue, CType(q.PurchaseCostCents.Value, Object), Nothing)
                        Case "currency" : Return q.Currency
                        Case "location" : Return q.Location
                        Case "status" : Return q.Status
                        Case "hours_run_total" : Return q.HoursRunTotal
                        Case "spec_summary" : Return q.SpecSummary
                        Case "notes" : Return q.Notes
                    End Select
                Case "product"
                    Dim p = DirectCast(dto, ProductDto)
                    Select Case field
                        Case "name" : Return p.Name
                        Case "sku" : Return p.Sku
                        Case "category" : Return p.Category
                        Case "description" : Return p.Description
                        Case "unit" : Return p.Unit
                        Case "sell_price" : Return If(p.SellPriceCents.HasValue, CType(p.SellPriceCents.Value, Object), Nothing)
                        Case "cost" : Return If(p.CostCents.HasValue, CType(p.CostCents.Value, Object), Nothing)
                        Case "currency" : Return p.Currency
                        ' A false flag is reported as Nothing, so it counts as blank rather than
                        ' as a stated "no".
                        Case "price_includes_tax" : Return If(p.PriceIncludesTax, CType(True, Object), Nothing)
                        Case "production_minutes" : Return Box(p.ProductionMinutes)
                        Case "material" : Return p.MaterialTypeSlug
                        Case "stock_item" : Return p.StockItemPublicId
                        Case "design_file" : Return p.DesignFile
                        Case "notes" : Return p.Notes
                    End Select
            End Select
            Return Nothing
        End Function

        Private Function Box(d As Decimal?) As Object
            Return If(d.HasValue, CType(d.Value, Object), Nothing)
        End Function


        ''' <summary>Turns the review into the web app's own import rows.</summary>
        Public Function BuildRequest(import As StagedImport, ByRef skippedNoChange As Integer,
                                     ByRef warnings As List(Of String)) As List(Of ImportRowDto)
            ' Both out values are reset on every call.
            skippedNoChange = 0
            warnings = New List(Of String)()
            Dim kind As ImportKindDef = import.Kind
            Dim out As New List(Of ImportRowDto)()
            ' An invented supplier is sent only when it is ticked and some ticked row still refers
            ' to it. sent records the refs actually created, so no row refers to one that was not.
            Dim usedSupplierRefs As New HashSet(Of String)(
                From r In import.Rows Where r.Include AndAlso r.SupplierRef IsNot Nothing Select r.SupplierRef)
            Dim sent As New HashSet(Of String)()
            For Each s In import.Rows.Where(Function(r) r.Ref IsNot Nothing)
                If Not s.Include OrElse Not usedSupplierRefs.Contains(s.Ref) Then Continue For
                ' Supplier creates go first in the list, so the rows after them can use
                ' supplier_ref to point at them.
                Dim add As New ImportRowDto With {.Kind = "supplier", .Action = "create", .Ref = s.Ref}
                add.Fields("name") = s.Name
                out.Add(add) : sent.Add(s.Ref)
            Next
            ' Unticked rows and supplier rows are left out. Problem, Duplicate and Same rows are
            ' also left out even if ticked.
            For Each row In import.Rows.Where(Function(r) r.Ref Is Nothing AndAlso r.Include)
                If row.Status = StagedStatus.Problem OrElse row.Status = StagedStatus.Duplicate _
                   OrElse row.Status = StagedStatus.Same Then Continue For
                ' An unmatched row is a create carrying every value it has. A matched one is an
                ' update carrying only the fields ChangedFields reports under the import's mode.
                Dim add As Boolean = (row.MatchPublicId Is Nothing)
                Dim dto As New ImportRowDto With {.Kind = kind.Name, .Action = If(add, "create", "update"),
                                                  .PublicId = row.MatchPublicId}
                Dim fields As IEnumerable(Of String) = If(add, row.Values.Keys.ToList(), ChangedFields(kind, row, import.MatchMode))
                For Each fieldName In fields
                    Select Case fieldName
                        ' Link names appear only in an update's changed list, since links are
                        ' never stored in row.Values.
                        Case "supplier"
                            If row.SupplierPublicId IsNot Nothing Then
                                dto.Fields("supplier_public_id") = row.SupplierPublicId
                            ElseIf row.SupplierRef IsNot Nothing AndAlso sent.Contains(row.SupplierRef) Then
                                dto.Fields("supplier_ref") = row.SupplierRef
                            End If
                        Case "material"
                            dto.Fields("material_type_slug") = row.MaterialSlug
                        Case "stock_item"
                            dto.Fields("stock_item_public_id") = row.StockItemPublicId
                        Case Else
                            Dim fd As ImportFieldDef = kind.Find(fieldName)
                            ' Fields with no server name are never sent, and fields set only on
                            ' create are dropped from updates.
                            If fd Is Nothing OrElse fd.ServerName Is Nothing OrElse (fd.CreateOnly AndAlso Not add) Then Continue For
                            Dim v As Object = Nothing
                            If row.Values.TryGetValue(fieldName, v) Then
                                ' An update's notes are appended to the account's current notes,
                                ' so sending them keeps what was already there.
                                If Not add AndAlso fieldName = "notes" Then
                                    Dim existingNotes As String = TryCast(ExistingValue(kind.Name, row.Existing, "notes"), String)
                                    If Not String.IsNullOrWhiteSpace(existingNotes) Then v = existingNotes & vbCrLf & CStr(v)
                                End If
                                ' Values go out under the server's field name, not the staging
                                ' name.
                                dto.Fields(fd.ServerName) = v
                            End If
                    End Select
                Next
                ' A create carries its links after its fields. A row whose invented supplier was
                ' unticked is still sent, with a warning and no supplier.
                If add Then
                    If row.SupplierPublicId IsNot Nothing Then
                        dto.Fields("supplier_public_id") = row.SupplierPublicId
                    ElseIf row.SupplierRef IsNot Nothing Then
                        If sent.Contains(row.SupplierRef) Then
                            dto.Fields("supplier_ref") = row.SupplierRef
                        Else
                            warnings.Add("Row " & row.SourceRow & ": its new supplier was unticked, so it has no supplier.")
                        End If
                    End If
                    If row.MaterialSlug IsNot Nothing Then dto.Fields("material_type_slug") = row.MaterialSlug
                    If row.StockItemPublicId IsNot Nothing Then dto.Fields("stock_item_public_id") = row.StockItemPublicId
                ElseIf dto.Fields.Count = 0 Then
                    skippedNoChange += 1
                    Continue For
                End If
                out.Add(dto)
            Next
            Return out
        End Function
        Public Function Describe(kind As ImportKindDef, row As StagedRow, mode As String) As String
            ' Problem and Duplicate rows get no summary; their notes say why.
            If row.Status = StagedStatus.Problem OrElse row.Status = StagedStatus.Duplicate Then Return ""
            ' A matched row lists the labels of its changed fields, as in "changes email, phone",
            ' or "adds ..." in fill_blanks mode.
            If row.MatchPublicId IsNot Nothing Then
                Dim changed = ChangedFields(kind, row, mode)
                If changed.Count = 0 Then Return "nothing new"
                Return (If(mode = "fill_blanks", "adds ", "changes ")) &
                       String.Join(", ", changed.Select(Function(n) Label(kind, n)))
            End If
            ' A new row shows up to four values besides its name and notes, then any links.
            Dim parts As New List(Of String)()
            For Each kvp In row.Values
                If kvp.Key = kind.NameField OrElse kvp.Key = "notes" Then Continue For
                parts.Add(Label(kind, kvp.Key) & " " & Show(kvp.Key, kvp.Value))
                If parts.Count >= 4 Then Exit For
            Next
            Dim shown As Integer = parts.Count
            If row.SupplierRef IsNot Nothing OrElse row.SupplierPublicId IsNot Nothing Then parts.Add("supplier linked")
            If row.MaterialSlug IsNot Nothing Then parts.Add("material " & row.MaterialSlug)
            ' A row with a name and six other values shows four of them and ends " +2 more".
            Dim extra As Integer = row.Values.Count - 1 - shown - If(row.Values.ContainsKey("notes"), 1, 0)
            Return String.Join(", ", parts) & If(extra > 0, " +" & extra & " more", "")
        End Function

        Private Function Label(kind As ImportKindDef, name As String) As String
            ' The three link names have no field definition, so their labels are fixed here. Any
            ' other unknown name is shown as it stands.
            Select Case name
                Case "supplier" : Return "supplier"
                Case "material" : Return "material"
                Case "stock_item" : Return "made from"
                Case Else
                    Dim f = kind.Find(name)
                    Return If(f Is Nothing, name, f.Label.ToLowerInvariant())
            End Select
        End Function

        Public Function Show(name As String, v As Object) As String
            If v Is Nothing Then Return ""
            ' Money is held in cents, so 123450 shows as "$1,234.50".
            If TypeOf v Is Long AndAlso (name = "cost" OrElse name = "sell_price" OrElse name = "purchase_cost") _
               Then Return (CLng(v) / 100D).ToString("$#,##0.00", CultureInfo.InvariantCulture)
            If TypeOf v Is Decimal Then Return CDec(v).ToString("0.###", CultureInfo.InvariantCulture)
            If TypeOf v Is Boolean Then Return If(CBool(v), "yes", "no")
            Dim s As String = Convert.ToString(v, CultureInfo.InvariantCulture)
            ' Text longer than 40 characters is cut to 37 and followed by "...", giving 40 in all.
            Return If(s.Length > 40, s.Substring(0, 37) & "...", s)
        End Function

    End Module
End Namespace
