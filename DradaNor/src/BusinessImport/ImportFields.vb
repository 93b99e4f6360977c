' Declares the five import kinds (client, supplier, stock, equipment, product) as ordered lists of
' field definitions, and turns raw cell text into the typed value that each field's
' ImportValueType calls for. BuildKinds builds Kinds once, and FindKind maps loose words onto its
' lower-case keys. Clean is the cleanup entry point. It trims the cell, treats placeholder words
' as empty, then dispatches on the field type to helpers such as TryNumber, TryMm, TryMinutes,
' CleanPhone, Currency and CountryCode. Unreadable input is reported through problem, and a
' defaulted value through note. The remaining functions build comparison keys for names, SKUs,
' ABNs and phones, and match free text to a material slug from a list the caller supplies.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace BusinessImport

    ''' <summary>The import field catalogue. Every importable kind's fields are declared
    ''' here, and the screen, the column map, the cleanup rules and the server calls all
    ''' read from this one list - so a new field is added once, not in five places.
    ''' Fields map onto the server's /api/import/{kind} field names.</summary>
    Public Module ImportFields

        ''' <summary>The import kinds, keyed by their lower-case kind name.</summary>
        Public ReadOnly Kinds As IReadOnlyDictionary(Of String, ImportKindDef) = BuildKinds()

        ''' <summary>
        ''' Builds one field definition. ServerName falls back to the field's own name unless a
        ''' server name is given, and it is always Nothing for Pseudo fields. For example, F("cost",
        ''' ..., Money, "cost_cents") is sent as "cost_cents", while F("sku", ...) is sent as "sku".
        ''' A max of 0 means no length limit, because Cut only truncates when max is above zero.
        ''' </summary>
        Private Function F(name As String, label As String, type As ImportValueType, Optional server As String = Nothing,
                           Optional max As Integer = 0, Optional required As Boolean = False,
                           Optional createOnly As Boolean = False) As ImportFieldDef
            Return New ImportFieldDef With {
                .Name = name, .Label = label, .Type = type,
                .ServerName = If(type = ImportValueType.Pseudo, Nothing, If(server, name)),
                .Max = max, .Required = required, .CreateOnly = createOnly
            }
        End Function

        ''' <summary>A source-sheet column that is read but never imported (product codes,
        ''' raw import notes). It stays OUT of the row notes the user sees.</summary>
        Private Function P(name As String, label As String) As ImportFieldDef
            ' Because the type is Pseudo, F leaves ServerName as Nothing. Clean has no case for
            ' Pseudo, so such a cell falls through to its Case Else and comes back as the trimmed
            ' text.
            Return F(name, label, ImportValueType.Pseudo)
        End Function

        ''' <summary>
        ''' Each kind's Fields list is filled in the order written here. The dictionary is keyed by
        ''' each kind's Name and uses the default case-sensitive comparer, so lookups must use the
        ''' exact lower-case names; FindKind lower-cases its input for that reason.
        ''' </summary>
        Private Function BuildKinds() As IReadOnlyDictionary(Of String, ImportKindDef)
            ' Only this kind sets NameField; the other four leave it unset here. Clients keep the
            ' address country as free Text capped at 120 characters, unlike suppliers below.
            Dim clients As New ImportKindDef With {.Name = "client", .Label = "client", .Plural = "clients", .NameField = "display_name"}
            clients.Fields.AddRange(New ImportFieldDef() {
                F("display_name", "Name", ImportValueType.Text, max:=160, required:=True),
                F("contact_name", "Contact", ImportValueType.Text, max:=160),
                F("company", "Company", ImportValueType.Text, max:=160),
                F("email", "Email", ImportValueType.Email, max:=254),
                F("phone", "Phone", ImportValueType.Phone, max:=64),
                F("abn", "ABN", ImportValueType.Text, max:=32),
                F("address_line1", "Address", ImportValueType.Text, max:=255),
                F("address_line2", "Address line 2", ImportValueType.Text, max:=255),
                F("address_city", "City / suburb", ImportValueType.Text, max:=120),
                F("address_state", "State", ImportValueType.State, max:=120),
                F("address_postal_code", "Postcode", ImportValueType.Text, max:=32),
                F("address_country", "Country", ImportValueType.Text, max:=120),
                F("notes", "Notes", ImportValueType.LongText),
                P("first_name", "First name"),
                P("last_name", "Last name"),
                P("mobile", "Mobile"),
                P("address", "Full address")
            })

            ' Supplier country uses the Country type, so Clean reduces it to a two-letter code or
            ' flags a problem. Region uses State, which maps Australian state names to their
            ' codes.
            Dim suppliers As New ImportKindDef With {.Name = "supplier", .Label = "supplier", .Plural = "suppliers"}
            suppliers.Fields.AddRange(New ImportFieldDef() {
                F("name", "Name", ImportValueType.Text, max:=200, required:=True),
                F("contact_name", "Contact", ImportValueType.Text, max:=160),
                F("email", "Email", ImportValueType.Email, max:=254),
                F("phone", "Phone", ImportValueType.Phone, max:=64),
                F("website", "Website", ImportValueType.Url, max:=512),
                F("address_line1", "Address", ImportValueType.Text, max:=255),
                F("address_line2", "Address line 2", ImportValueType.Text, max:=255),
                F("city", "City / suburb", ImportValueType.Text, max:=120),
                F("region", "State", ImportValueType.State, max:=120),
                F("postal_code", "Postcode", ImportValueType.Text, max:=32),
                F("country", "Country", ImportValueType.Country),
                F("payment_terms", "Payment terms", ImportValueType.Text, max:=64),
                F("lead_time_days", "Lead time (days)", ImportValueType.Int),
                F("account_number", "Account number", ImportValueType.Text, max:=64),
                F("notes", "Notes", ImportValueType.LongText),
                P("first_name", "First name"),
                P("last_name", "Last name"),
                P("mobile", "Mobile"),
                P("address", "Full address")
            })

            ' material, size and supplier are Pseudo: they are read from the sheet but have no
            ' server name. cost is cleaned to whole cents and sent as cost_cents, and qty_on_hand
            ' is flagged CreateOnly.
            Dim stock As New ImportKindDef With {.Name = "stock", .Label = "stock item", .Plural = "stock items"}
            stock.Fields.AddRange(New ImportFieldDef() {
                F("name", "Name", ImportValueType.Text, max:=200, required:=True),
                F("item_type", "Type", ImportValueType.ItemType),
                F("sku", "SKU", ImportValueType.Text, max:=64),
                P("material", "Material"),
                F("color", "Colour", ImportValueType.Text, max:=64),
                F("finish", "Finish", ImportValueType.Text, max:=64),
                F("thickness_mm", "Thickness (mm)", ImportValueType.Mm),
                F("width_mm", "Width (mm)", ImportValueType.Mm),
                F("height_mm", "Height (mm)", ImportValueType.Mm),
                F("length_mm", "Length (mm)", ImportValueType.Mm),
                F("diameter_mm", "Diameter (mm)", ImportValueType.Mm),
                P("size", "Size (W x H [x T])"),
                F("location", "Location", ImportValueType.Text, max:=120),
                F("unit", "Unit", ImportValueType.Text, max:=32),
                F("cost", "Cost each ($)", ImportValueType.Money, "cost_cents"),
                F("currency", "Currency", ImportValueType.Currency),
                F("qty_on_hand", "Quantity on hand", ImportValueType.Dec, createOnly:=True),
                F("qty_reorder_at", "Reorder at", ImportValueType.Dec),
                P("supplier", "Supplier"),
                F("notes", "Notes", ImportValueType.LongText),
                F("description", "Description", ImportValueType.LongText)
            })

            ' The key of this kind is "equipment" while its label is "machine"; FindKind maps
            ' "machine", "machines" and "gear" onto this key.
            Dim machines As New ImportKindDef With {.Name = "equipment", .Label = "machine", .Plural = "machines"}
            machines.Fields.AddRange(New ImportFieldDef() {
                F("name", "Name", ImportValueType.Text, max:=160, required:=True),
                F("category", "Type", ImportValueType.EquipCategory),
                F("make", "Make", ImportValueType.Text, max:=120),
                F("model", "Model", ImportValueType.Text, max:=120),
                F("serial_number", "Serial number", ImportValueType.Text, max:=120),
                F("year_acquired", "Year bought", ImportValueType.Year),
                F("purchase_cost", "Purchase cost ($)", ImportValueType.Money, "purchase_cost_cents"),
                F("currency", "Currency", ImportValueType.Currency),
                F("location", "Location", ImportValueType.Text, max:=120),
                F("status", "Status", ImportValueType.EquipStatus),
                F("hours_run_total", "Hours run", ImportValueType.Dec),
                F("spec_summary", "Specs", ImportValueType.LongText),
                F("notes", "Notes", ImportValueType.LongText)
            })

            ' Both money fields are cleaned to cents and sent under their *_cents names.
            ' price_includes_tax takes a yes/no answer through TryBool, and production_minutes
            ' takes a duration through TryMinutes.
            Dim products As New ImportKindDef With {.Name = "product", .Label = "product", .Plural = "products"}
            products.Fields.AddRange(New ImportFieldDef() {
                F("name", "Name", ImportValueType.Text, max:=200, required:=True),
                F("sku", "SKU", ImportValueType.Text, max:=64),
                F("category", "Category", ImportValueType.Text, max:=120),
                F("description", "Description", ImportValueType.LongText),
                F("unit", "Unit", ImportValueType.Text, max:=32),
                F("sell_price", "Sell price ($)", ImportValueType.Money, "sell_price_cents"),
                F("cost", "Cost ($)", ImportValueType.Money, "cost_cents"),
                F("currency", "Currency", ImportValueType.Currency),
                F("price_includes_tax", "Price includes GST", ImportValueType.Bool),
                F("production_minutes", "Time to make (min)", ImportValueType.Minutes),
                P("material", "Material"),
                P("stock_item", "Made from (stock item)"),
                F("design_file", "Design file", ImportValueType.Text, max:=512),
                F("notes", "Notes", ImportValueType.LongText)
            })

            ' A kind built above but left out of this dictionary cannot be found by FindKind.
            Return New Dictionary(Of String, ImportKindDef) From {
            {clients.Name, clients},
            {suppliers.Name, suppliers},
            {stock.Name, stock},
            {machines.Name, machines},
            {products.Name, products}}
        End Function

        ''' <summary>Finds an import kind from the assistant's words (case-insensitive,
        ''' singular or plural, "customer" allowed). Nothing if not an import kind.</summary>
        Public Function FindKind(kind As String) As ImportKindDef
            ' Null, empty or whitespace-only input returns Nothing before any lookup.
            If String.IsNullOrWhiteSpace(kind) Then Return Nothing
            Dim k = kind.Trim().ToLowerInvariant()
            ' Synonyms are rewritten to the canonical key, and the canonical names themselves fall
            ' through unchanged. For example, " Customers " becomes "customers" and then "client".
            ' A word with no case and no key, such as "jobs", fails TryGetValue and gives Nothing.
            Select Case k
                Case "clients", "customer", "customers", "contact", "contacts" : k = "client"
                Case "suppliers", "vendor", "vendors" : k = "supplier"
                Case "inventory", "item", "items", "material", "materials" : k = "stock"
                Case "machine", "machines", "gear" : k = "equipment"
                Case "products" : k = "product"
            End Select
            Dim found As ImportKindDef = Nothing
            Return If(Kinds.TryGetValue(k, found), found, Nothing)
        End Function

#Region "Cleanup"

        ''' <summary>Applies the field's cleanup rule. Returns the cleaned value (the
        ''' field's JSON type) - Nothing when the cell is empty OR too unclear to safely
        ''' reformat (problem set). note is a short message added to the row.</summary>
        Public Function Clean(f As ImportFieldDef, raw As String, ByRef problem As String, ByRef note As String) As Object
            ' Both ByRef outputs are reset first, so a caller that reuses its variables across
            ' cells never sees a message left over from an earlier cell.
            problem = Nothing
            note = Nothing
            If raw Is Nothing Then Return Nothing
            Dim s = raw.Trim()
            ' A null cell, an empty cell and a placeholder word such as "N/A" all return Nothing
            ' with no problem, whatever the field type, because this check runs before the type
            ' dispatch.
            If s.Length = 0 OrElse IsBlankWord(s) Then Return Nothing

            Select Case f.Type
                Case ImportValueType.Text
                    ' Runs of whitespace, including line breaks, become single spaces. The value
                    ' is then truncated to Max without any problem or note.
                    Return Cut(CollapseSpaces(s), f.Max)
                Case ImportValueType.LongText
                    ' LongText keeps the trimmed cell as it is, line breaks included, and has no
                    ' length cap.
                    Return s
                Case ImportValueType.Email
                    ' The pattern is unanchored, so the first address-like run is pulled out of
                    ' the surrounding text. A cell holding a name followed by an address in angle
                    ' brackets yields just the address, lower-cased, and anything after the
                    ' address is dropped.
                    Dim em = Regex.Match(s, "[A-Za-z0-9._%+'\-]+@[A-Za-z0-9.\-]+\.[A-Za-z]{2,}")
                    If Not em.Success Then problem = "'" & s & "' is not an email address" : Return Nothing
                    Return Cut(em.Value.ToLowerInvariant(), f.Max)
                Case ImportValueType.Phone
                    Return Cut(CleanPhone(s), f.Max)
                Case ImportValueType.Url
                    ' URLs are only trimmed and truncated; no format check is made.
                    Return Cut(s, f.Max)
                Case ImportValueType.Int
                    ' Thousands commas are removed and the first number in the cell is taken, then
                    ' rounded with Math.Round's default to-even rule. For example, "1,200 days"
                    ' gives 1200, "2.5" gives 2 and "3.5" gives 4.
                    Dim mi = Regex.Match(s.Replace(",", ""), "-?\d+(\.\d+)?")
                    If Not mi.Success Then problem = "'" & s & "' is not a number" : Return Nothing
                    Return Convert.ToInt32(Math.Round(Decimal.Parse(mi.Value, CultureInfo.InvariantCulture)))
                Case ImportValueType.Money
                    Dim cents As Long
                    ' TryMoneyCents accepts a minus sign, so the negative test is a separate step
                    ' here. For example, "$1,234.565" is read as 1234.565, which is 123456.5
                    ' cents, rounded away from zero to 123457.
                    If Not TryMoneyCents(s, cents) Then problem = "'" & s & "' is not a price" : Return Nothing
                    If cents < 0 Then problem = "'" & s & "' is negative" : Return Nothing
                    Return cents
                Case ImportValueType.Dec
                    Dim n As Decimal
                    ' Unlike Money, Dec keeps negative values; "12 sheets" reads as 12.
                    If Not TryNumber(s, n) Then problem = "'" & s & "' is not a number" : Return Nothing
                    Return n
                Case ImportValueType.Mm
                    Dim mm As Decimal
                    If Not TryMm(s, mm) Then problem = "'" & s & "' is not a size" : Return Nothing
                    Return mm
                Case ImportValueType.Minutes
                    Dim mn As Decimal
                    If Not TryMinutes(s, mn) Then problem = "'" & s & "' is not a time" : Return Nothing
                    Return mn
                Case ImportValueType.Bool
                    Dim bl As Boolean
                    ' Only whole-cell matches from TryBool's list count, so "yes please" is
                    ' reported as a problem.
                    If Not TryBool(s, bl) Then problem = "'" & s & "' is not yes or no" : Return Nothing
                    Return bl
                Case ImportValueType.ItemType
                    Dim ty = ItemType(s)
                    ' An unrecognised type never blocks the row: it is defaulted to "material" and
                    ' only a note is added.
                    If ty Is Nothing Then note = "type '" & s & "' read as material" : Return "material"
                    Return ty
                Case ImportValueType.EquipCategory
                    ' EquipmentCategory always returns a value, "other" at worst, so this case
                    ' sets neither problem nor note.
                    Return EquipmentCategory(s)
                Case ImportValueType.EquipStatus
                    Dim es = EquipmentStatus(s)
                    ' Works like ItemType: an unknown status defaults to "active" with a note.
                    If es Is Nothing Then note = "status '" & s & "' read as active" : Return "active"
                    Return es
                Case ImportValueType.Currency
                    Dim cur = Currency(s)
                    ' Currency returns Nothing only for text that is neither a known symbol nor
                    ' exactly three letters.
                    If cur Is Nothing Then problem = "'" & s & "' is not a currency" : Return Nothing
                    Return cur
                Case ImportValueType.Country
                    Dim cc = CountryCode(s)
                    If cc Is Nothing Then problem = "country '" & s & "' not recognised" : Return Nothing
                    Return cc
                Case ImportValueType.State
                    ' StateCode returns its input, with spaces collapsed, when it does not
                    ' recognise it, so this case never reports a problem.
                    Return Cut(StateCode(s), f.Max)
                Case ImportValueType.Year
                    ' The first 19xx or 20xx run anywhere in the cell is taken, so "bought 2015
                    ' (used)" gives 2015. A two-digit year such as "15" is reported as a problem.
                    Dim y = Regex.Match(s, "(19|20)\d\d")
                    If Not y.Success Then problem = "'" & s & "' is not a year" : Return Nothing
                    Return Integer.Parse(y.Value, CultureInfo.InvariantCulture)
                Case Else
                    ' Pseudo fields, and any type without a case above, come back as the trimmed
                    ' text.
                    Return s
            End Select
        End Function

        ''' <summary>True for a cell meant as "nothing here" - "N/A", "-", "TBA" and so
        ''' on. Treated as EMPTY, so they are never flagged as a problem. Deliberately
        ''' conservative: single letters (N, Y, X, T, F...) are real data (yes / true / ex).</summary>
        Private Function IsBlankWord(s As String) As Boolean
            ' Clean has already trimmed the cell, and the comparison is on the whole lower-cased
            ' cell. So "#N/A" matches, but "n/a - see notes" does not.
            Select Case s.ToLowerInvariant()
                Case "-", "--", "n/a", "na", "nil", "none", "null", "tba", "tbc", "poa", "?", ".", "#n/a", "#value!", "#ref!" : Return True
                Case Else : Return False
            End Select
        End Function

        Private Function Cut(s As String, max As Integer) As String
            ' Cuts at max characters; a max of zero or less means no limit.
            If max > 0 AndAlso s.Length > max Then Return s.Substring(0, max)
            Return s
        End Function

        ''' <summary>Collapses internal whitespace and trims.</summary>
        Public Function CollapseSpaces(s As String) As String
            ' \s also matches tabs and line breaks, so a multi-line cell becomes one line.
            Return Regex.Replace(s, "\s+", " ").Trim()
        End Function

        ''' <summary>Phone formatting - a number written as bare digits is spaced out:
        ''' 10 digits starting with 0 (landline or mobile), or 9 digits that are an AU
        ''' landline or mobile written WITHOUT the leading 0. Anything else only has its
        ''' spacing tidied.</summary>
        Public Function CleanPhone(s As String) As String
            Dim t = s.Trim()
            ' Excel turns a long digit string into scientific notation (3.49568E+73), which
            ' can come back from the book as numeric text "3.49568E+73" rather than a date.
            ' Unwrap that back to the full digits.
            Dim sci As Double
            ' The pattern allows one digit before the point and an E+ exponent only. The result
            ' can only be as precise as the cell: "4.12345678E+8" becomes "412345678" and is then
            ' formatted as a mobile below, while a shortened mantissa such as "4.12E+8" comes back
            ' as "412000000".
            If Regex.IsMatch(t, "^\d(\.\d+)?E\+\d+$", RegexOptions.IgnoreCase) _
               AndAlso Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, sci) Then
                t = sci.ToString("0", CultureInfo.InvariantCulture)
            End If
            ' Only a bare string of digits is reformatted. Any other characters - spaces,
            ' brackets, a name, notes, "fax" - leave it alone for the user to see and fix
            ' rather than reformat it.
            Dim d = Regex.Replace(t, "\D", "")
            ' The strings are equal only when every character of t is a digit. An empty t also
            ' passes, but it then fails every length test.
            If d = t Then
                ' Nine digits starting 2, 3, 7 or 8 get the leading 0 back and 2-4-4 spacing, so
                ' "298765432" becomes "02 9876 5432".
                If d.Length = 9 AndAlso "2378".Contains(d(0)) Then Return "0" & d.Substring(0, 1) & " " & d.Substring(1, 4) & " " & d.Substring(5)
                ' Nine digits starting 4 become a 4-3-3 mobile, so "412345678" gives "0412 345
                ' 678".
                If d.Length = 9 AndAlso d(0) = "4"c Then Return "0" & d.Substring(0, 3) & " " & d.Substring(3, 3) & " " & d.Substring(6)
                ' This test has to come before the general leading-0 test below. Otherwise the
                ' mobile "0412345678" would be spaced 2-4-4 as "04 1234 5678" instead of "0412 345
                ' 678".
                If d.Length = 10 AndAlso d(0) = "0"c AndAlso d(1) = "4"c Then Return d.Substring(0, 4) & " " & d.Substring(4, 3) & " " & d.Substring(7)
                ' Any other ten-digit number starting with 0 gets 2-4-4 spacing, so "0298765432"
                ' gives "02 9876 5432".
                If d.Length = 10 AndAlso d(0) = "0"c Then Return d.Substring(0, 2) & " " & d.Substring(2, 4) & " " & d.Substring(6)
            End If
            ' Any other input, including the 11-digit "61298765432" or a number written with
            ' brackets, keeps its characters and only has its spacing collapsed.
            Return CollapseSpaces(t)
        End Function

        ''' <summary>The digits-only form of a phone number, used to recognise the same
        ''' phone written two ways (with spacing, or with the 61 country code). A leading
        ''' country code (61) is normalised back to a national leading 0, so both forms
        ''' compare equal. Empty input returns "".</summary>
        Public Function PhoneDigits(s As String) As String
            If String.IsNullOrEmpty(s) Then Return ""
            ' Every non-digit is removed, including a plus sign, brackets and spaces.
            Dim d = Regex.Replace(s, "\D", "")
            ' Drop an Australian country code so "61 2 9999 9999" matches "02 9999 9999".
            If d.StartsWith("61") AndAlso d.Length = 11 Then d = "0" & d.Substring(2)
            Return d
        End Function

        ''' <summary>Pulls a decimal out of a cell - strips $ and thousands separators,
        ''' and reads a scientific E-notation value (4.5E-06, 1E+21) that a spreadsheet
        ''' left as text.</summary>
        Public Function TryNumber(s As String, ByRef d As Decimal) As Boolean
            ' $ and commas are removed from the whole string before matching, and then only the
            ' first number-like run is used. For example, "-$12.50" gives -12.5, and "3 sheets of
            ' 2400" gives 3.
            Dim m = Regex.Match(s.Replace(",", "").Replace("$", "").Trim(), "-?\d+(\.\d+)?([eE][+-]?\d+)?")
            If Not m.Success Then Return False
            ' Parse the matched NUMBER ITSELF - never strip characters out of the whole
            ' string, or signage/units smear digits together (e.g. "100.5 in" became 1005).
            Dim v As Double
            ' Decimal.TryParse with NumberStyles.Number does not accept an exponent, so E-notation
            ' is parsed through Double first: "4.5E-06" becomes 0.0000045.
            If m.Value.IndexOfAny({"e"c, "E"c}) >= 0 AndAlso Double.TryParse(m.Value, NumberStyles.Float, CultureInfo.InvariantCulture, v) Then
                d = CDec(v) : Return True
            End If
            ' Plain numbers are parsed straight to Decimal, so they keep their exact written
            ' digits.
            Return Decimal.TryParse(m.Value, NumberStyles.Number, CultureInfo.InvariantCulture, d)
        End Function

        ''' <summary>Parses a money value into cents ($ and commas ignored).</summary>
        Public Function TryMoneyCents(s As String, ByRef cents As Long) As Boolean
            Dim d As Decimal
            If Not TryNumber(s, d) Then Return False
            ' Rounding is away from zero, so "12.345" becomes 1234.5 and then 1235 cents, and
            ' "-0.005" becomes -1.
            cents = Convert.ToInt64(Math.Round(d * 100D, MidpointRounding.AwayFromZero))
            Return True
        End Function

        ''' <summary>Reads a supplier price-tax hint from a price-column header -
        ''' "price inc gst" means the price includes GST (True); "ex gst" / "excl." /
        ''' "+gst" mean it excludes GST (False). Nothing when the header says neither,
        ''' so the product's own price-tax choice is kept.</summary>
        Public Function PriceTaxHint(s As String) As Boolean?
            If String.IsNullOrEmpty(s) Then Return Nothing
            Dim t = s.ToLowerInvariant()
            ' The include test runs first, so a header that mentions both, such as "inc or ex",
            ' gives True. Word boundaries keep words like "incoming" or "exact" from matching,
            ' while "Price (inc. GST)" gives True.
            If Regex.IsMatch(t, "\b(inc|incl|including|inclusive)\b") Then Return True
            ' "+gst" has no word boundary before the plus sign, so it gets its own alternative;
            ' "Cost +GST" gives False.
            If Regex.IsMatch(t, "\b(ex|excl|excluding|exclusive)\b|\+\s*gst") Then Return False
            Return Nothing
        End Function

        ''' <summary>Converts a length to millimetres - accepts inches (" / in / inch),
        ''' centimetres, metres, or a bare number (already mm).</summary>
        Public Function TryMm(s As String, ByRef mm As Decimal) As Boolean
            ' Commas are read as decimal points, so "12,5 mm" gives 12.5.
            Dim t = s.Trim().ToLowerInvariant().Replace(",", ".")
            ' Any one of the three tests marks the value as inches. The last one catches a unit
            ' written straight after a number, as in "3/4in", where \b finds no break between the
            ' digit and the letter.
            Dim inches = t.EndsWith("""") OrElse Regex.IsMatch(t, "\b(in|inch|inches)\b") OrElse t.EndsWith("in")

            ' A fraction, as it reads in the factory: 3/4, 1/2 - and a whole plus a
            ' fraction, 1 1/2 (one and a half). Without this, "3/4" collapsed to the odd 75
            ' by deleting the slash out of the string.
            Dim fm = Regex.Match(t, "^(\d+)\s+(\d+)/(\d+)|^(\d+)/(\d+)")
            Dim n As Decimal
            ' The fraction pattern is anchored to the start and tries whole-plus-fraction first.
            ' So "1 1/2" fills groups 1 to 3, while "3/4" fills groups 4 and 5.
            If fm.Success Then
                If fm.Groups(1).Success Then
                    ' WHOLE + FRACTION: whole 1/2 = 1.5
                    Dim den = Decimal.Parse(fm.Groups(3).Value, CultureInfo.InvariantCulture)
                    If den = 0D Then Return False
                    n = Decimal.Parse(fm.Groups(1).Value, CultureInfo.InvariantCulture) _
                      + (Decimal.Parse(fm.Groups(2).Value, CultureInfo.InvariantCulture) / den)
                Else
                    ' BARE FRACTION: 3/4 = 0.75
                    Dim den = Decimal.Parse(fm.Groups(5).Value, CultureInfo.InvariantCulture)
                    ' A zero denominator such as "1/0" is treated as unreadable rather than
                    ' divided.
                    If den = 0D Then Return False
                    n = Decimal.Parse(fm.Groups(4).Value, CultureInfo.InvariantCulture) / den
                End If
            Else
                ' With no fraction, the first unsigned number in the text is used; a minus sign is
                ' not part of the match.
                Dim m = Regex.Match(t, "\d+(\.\d+)?")
                If Not m.Success Then Return False
                n = Decimal.Parse(m.Value, CultureInfo.InvariantCulture)
            End If
            ' Units are tested in a fixed order: inches, then cm, then metres. For example, "3/4""
            ' gives 0.75 x 25.4 = 19.05, and "1 1/2 in" gives 38.1. Only the inch result is
            ' rounded.
            If inches Then
                mm = Math.Round(n * 25.4D, 2)
            ElseIf Regex.IsMatch(t, "\d\s*cm\b") Then
                mm = n * 10D
            ElseIf Regex.IsMatch(t, "\d\s*m\b") AndAlso Not t.Contains("mm") Then
                mm = n * 1000D
            Else
                mm = n   ' bare number or mm
            End If
            Return True
        End Function

        ''' <summary>Reads a width x height (x thickness) size from ONE cell, for spreadsheets
        ''' that keep them together ("2400 x 1200 x 1.5", "121x60", "2400mm", "12in x 8in").
        ''' A foot mark (') with no inch mark means every piece is in feet; otherwise each
        ''' piece is read as a length of its own, a bare number being mm. Returns False when
        ''' it cannot read it as two or three measurements, so the cell is left alone.</summary>
        Public Function TrySize(s As String, ByRef sizes As List(Of Decimal)) As Boolean
            ' A new list is made on every call, so sizes is never Nothing, even when the result is
            ' False.
            sizes = New List(Of Decimal)
            ' The flag named inches is set when there is a foot mark and no inch mark. Each
            ' piece's first number is then multiplied by 304.8, the millimetres in a foot, and
            ' rounded to one place, so "8' x 4'" gives 2438.4 and 1219.2.
            Dim inches = s.Contains("'"c) AndAlso Not s.Contains(""""c)
            ' Splits on x, * or × with any surrounding spaces. Lower-casing happens first, so "X"
            ' splits too.
            Dim items = Regex.Split(s.ToLowerInvariant(), "\s*[x\*×]\s*")
            For Each piece In items
                ' Empty pieces, such as those from a trailing "x", are skipped rather than failing
                ' the cell.
                If piece.Trim().Length = 0 Then Continue For
                Dim v As Decimal
                If inches Then
                    Dim m = Regex.Match(piece, "\d+(\.\d+)?")
                    If Not m.Success Then Return False
                    v = Math.Round(Decimal.Parse(m.Value, CultureInfo.InvariantCulture) * 304.8D, 1)
                ElseIf Not TryMm(piece, v) Then
                    Return False
                End If
                sizes.Add(v)
            Next
            ' Any count of two or more succeeds. A single value such as "2400mm" returns False,
            ' even though sizes holds it.
            Return sizes.Count >= 2
        End Function

        ''' <summary>Converts a duration into minutes - accepts 1:30 (h:mm), 1.5h,
        ''' 90m / 90 min, or a bare number (assumed minutes).</summary>
        Public Function TryMinutes(s As String, ByRef minutes As Decimal) As Boolean
            Dim t = s.Trim().ToLowerInvariant()
            ' The h:mm form must be the whole cell, so "1:30" gives 90. The minute part is not
            ' range-checked, so "1:75" gives 135.
            Dim hm = Regex.Match(t, "^(\d+):(\d{1,2})$")
            If hm.Success Then
                minutes = Decimal.Parse(hm.Groups(1).Value) * 60D + Decimal.Parse(hm.Groups(2).Value)
                Return True
            End If
            ' Hours and minutes are each found once anywhere in the text and added together. For
            ' example, "1h 30m" gives 90, "1.5 hrs" gives 90 and "45 min" gives 45.
            Dim h = Regex.Match(t, "(\d+(\.\d+)?)\s*(h|hr|hrs|hour|hours)\b")
            Dim mn = Regex.Match(t, "(\d+(\.\d+)?)\s*(m|min|mins|minute|minutes)\b")
            If h.Success OrElse mn.Success Then
                minutes = 0D
                If h.Success Then minutes += Decimal.Parse(h.Groups(1).Value, CultureInfo.InvariantCulture) * 60D
                If mn.Success Then minutes += Decimal.Parse(mn.Groups(1).Value, CultureInfo.InvariantCulture)
                Return True
            End If
            ' Otherwise the first number in the cell is taken as minutes, with $ and commas
            ' stripped by TryNumber.
            Return TryNumber(t, minutes)
        End Function

        ''' <summary>Reads a yes/no answer.</summary>
        Public Function TryBool(s As String, ByRef b As Boolean) As Boolean
            ' Only the whole trimmed cell is matched. "x" counts as yes, as a ticked cell does.
            ' The GST wordings let a tax column answer a yes/no field such as price_includes_tax.
            Select Case s.Trim().ToLowerInvariant()
                Case "yes", "y", "true", "1", "x", "inc", "incl", "included", "inc gst", "incl gst", "gst inc"
                    b = True : Return True
                Case "no", "n", "false", "0", "ex", "excl", "excluded", "ex gst", "excl gst", "+gst", "+ gst"
                    b = False : Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>Maps a "type" cell to the server's item type, or Nothing if unclear.</summary>
        Public Function ItemType(s As String) As String
            ' Matching is exact after trimming and lower-casing, so each plural and spelling has
            ' to be listed. Anything else returns Nothing, and Clean then defaults it to material
            ' with a note.
            Select Case s.Trim().ToLowerInvariant()
                Case "material", "materials", "sheet", "sheets", "sheet goods", "raw material", "raw materials",
                     "stock", "timber", "board", "plastic", "metal"
                    Return "material"
                Case "consumable", "consumables", "supplies", "hardware", "fixings", "fasteners", "glue", "finishing"
                    Return "consumable"
                Case "tool", "tools", "tooling", "cutter", "cutters", "bit", "bits", "router bit", "router bits", "endmill", "end mill", "endmills", "end mills"
                    Return "tool"
                Case "offcut", "offcuts", "off-cut", "off-cuts", "scrap", "remnant", "remnants"
                    Return "offcut"
                Case "finished", "finished goods", "product", "products", "finished product"
                    Return "finished"
                Case Else
                    Return Nothing
            End Select
        End Function

        Public Function EquipmentCategory(s As String) As String
            ' Underscores become dashes, then the substring tests run in this order and the first
            ' hit wins. "CNC mill" gives cnc-mill because mill is tested before cnc. "end mill"
            ' skips the mill test and, with no other hit, gives other. "Air compressor" is caught
            ' before the press test, which would also match it, and "Drill press" gives press.
            Dim t = s.Trim().ToLowerInvariant().Replace("_", "-")
            If t.Contains("laser") Then Return "laser"
            If t.Contains("plasma") Then Return "plasma"
            If t.Contains("water") AndAlso t.Contains("jet") Then Return "waterjet"
            If t.Contains("3d") OrElse t.Contains("printer") Then Return "3d-printer"
            If t.Contains("lathe") Then Return "cnc-lathe"
            If t.Contains("mill") AndAlso Not t.Contains("end") Then Return "cnc-mill"
            If t.Contains("router") OrElse t = "cnc" OrElse t.Contains("cnc") Then Return "cnc-router"
            If t.Contains("compressor") Then Return "compressor"
            If t.Contains("extract") OrElse t.Contains("dust") Then Return "extractor"
            If t.Contains("weld") Then Return "welder"
            If t.Contains("sander") Then Return "sander"
            If t.Contains("press") Then Return "press"
            If t.Contains("hand") OrElse t.Contains("power tool") OrElse t = "tool" Then Return "hand-tool"
            Return "other"
        End Function

        Public Function EquipmentStatus(s As String) As String
            ' Only exact whole-cell matches count. Unknown text returns Nothing, and Clean then
            ' defaults it to active with a note.
            Select Case s.Trim().ToLowerInvariant()
                Case "active", "in use", "working", "ok", "good", "running" : Return "active"
                Case "idle", "spare", "unused" : Return "idle"
                Case "down", "broken", "faulty", "out of order" : Return "down"
                Case "maintenance", "service", "servicing", "repair", "in repair" : Return "maintenance"
                Case "sold" : Return "sold"
                Case "retired", "disposed", "scrapped" : Return "retired"
                Case Else : Return Nothing
            End Select
        End Function

        ''' <summary>Reads a currency - $ is AUD, otherwise a 3-letter code.</summary>
        Public Function Currency(s As String) As String
            ' Symbol forms are checked first. "AUS" is listed because the three-letter rule below
            ' would otherwise pass it through unchanged.
            Select Case s.Trim().ToUpperInvariant()
                Case "$", "A$", "AU$", "AUS" : Return "AUD"
                Case "NZ$" : Return "NZD"
                Case "US$" : Return "USD"
                Case "£" : Return "GBP"
                Case "€" : Return "EUR"
                Case Else
                    Dim t = s.Trim().ToUpperInvariant()
                    ' Any three letters are accepted and upper-cased without checking them against
                    ' a code list, so "aud" gives "AUD". Char.IsLetter also accepts letters
                    ' outside A-Z.
                    If t.Length = 3 AndAlso t.All(Function(c) Char.IsLetter(c)) Then Return t
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Keys compare without regard to case, and StateCode looks them up after collapsing
        ''' spaces, so "New  South  WALES" gives NSW. The dotted short forms are keys here; bare
        ''' codes are handled by the pattern in StateCode.
        ''' </summary>
        Private ReadOnly AuStates As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"new south wales", "NSW"}, {"victoria", "VIC"}, {"queensland", "QLD"},
            {"south australia", "SA"}, {"western australia", "WA"}, {"tasmania", "TAS"},
            {"northern territory", "NT"}, {"australian capital territory", "ACT"},
            {"vic.", "VIC"}, {"qld.", "QLD"}, {"tas.", "TAS"}}

        ''' <summary>State / region normalised - Australian state names to their code.</summary>
        Public Function StateCode(s As String) As String
            Dim t = CollapseSpaces(s)
            Dim code As String = Nothing
            If AuStates.TryGetValue(t, code) Then Return code
            ' Bare codes are upper-cased, so "Vic" gives "VIC".
            If Regex.IsMatch(t, "^(nsw|vic|qld|sa|wa|tas|nt|act)$", RegexOptions.IgnoreCase) Then Return t.ToUpperInvariant()
            ' Unrecognised text, such as a region outside Australia, is returned with its spaces
            ' collapsed and is never Nothing.
            Return t
        End Function

        ''' <summary>
        ''' Keys compare without regard to case, and several spellings can map to the same code.
        ''' </summary>
        Private ReadOnly CountryNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"australia", "AU"}, {"aus", "AU"},
            {"new zealand", "NZ"}, {"nz", "NZ"},
            {"united states", "US"}, {"united states of america", "US"}, {"usa", "US"}, {"america", "US"},
            {"united kingdom", "GB"}, {"uk", "GB"}, {"great britain", "GB"}, {"england", "GB"}, {"scotland", "GB"}, {"wales", "GB"},
            {"ireland", "IE"}, {"canada", "CA"}, {"china", "CN"}, {"prc", "CN"},
            {"hong kong", "HK"}, {"taiwan", "TW"}, {"japan", "JP"}, {"south korea", "KR"}, {"korea", "KR"},
            {"singapore", "SG"}, {"malaysia", "MY"}, {"thailand", "TH"}, {"vietnam", "VN"}, {"viet nam", "VN"},
            {"indonesia", "ID"}, {"philippines", "PH"}, {"india", "IN"},
            {"germany", "DE"}, {"deutschland", "DE"}, {"france", "FR"}, {"italy", "IT"}, {"spain", "ES"},
            {"portugal", "PT"}, {"netherlands", "NL"}, {"the netherlands", "NL"}, {"holland", "NL"}, {"belgium", "BE"},
            {"switzerland", "CH"}, {"austria", "AT"}, {"denmark", "DK"}, {"sweden", "SE"}, {"norway", "NO"},
            {"finland", "FI"}, {"poland", "PL"}, {"czech republic", "CZ"}, {"czechia", "CZ"}, {"greece", "GR"},
            {"turkey", "TR"}, {"israel", "IL"}, {"united arab emirates", "AE"}, {"uae", "AE"},
            {"south africa", "ZA"}, {"mexico", "MX"}, {"brazil", "BR"}, {"argentina", "AR"}, {"chile", "CL"},
            {"fiji", "FJ"}, {"papua new guinea", "PG"}}

        ''' <summary>Country normalised to a 2-letter code (full names tolerated). Nothing
        ''' when it cannot be recognised.</summary>
        Public Function CountryCode(s As String) As String
            ' Leading and trailing dots are trimmed, so "Aus." gives AU.
            Dim t = CollapseSpaces(s).Trim("."c)
            ' Any two letters are taken as a code and upper-cased without checking; "uk" is the
            ' one exception and maps to GB.
            If t.Length = 2 AndAlso t.All(Function(c) Char.IsLetter(c)) Then
                Return If(t.ToUpperInvariant() = "UK", "GB", t.ToUpperInvariant())
            End If
            Dim name As String = Nothing
            ' An unknown name returns Nothing, which Clean reports as a problem.
            Return If(CountryNames.TryGetValue(t, name), name, Nothing)
        End Function

#End Region

#Region "Related records"

        ''' <summary>Legal-word noise stripped before comparing company/person names.</summary>
        Private ReadOnly NameNoise() As String = {"pty", "ltd", "limited", "proprietary",
            "inc", "incorporated", "llc", "co", "company", "corp", "corporation", "plc", "gmbh",
            "the", "t/a", "trading as", "and"}

        ''' <summary>A canonical key for a company / person / place NAME. Two names that
        ''' read the same but differ in case, "&amp;" vs "and", punctuation, legal words
        ''' (Pty, Ltd) or spacing collapse to the same key - so "Smith &amp; Sons" matches
        ''' "Smith and Sons Pty Ltd".</summary>
        Public Function NameKey(s As String) As String
            ' Null, empty and whitespace-only names all give "", so two blank names produce equal
            ' keys.
            If String.IsNullOrWhiteSpace(s) Then Return ""
            ' & is widened to " and " so that the later noise-word step can drop it. Apostrophes
            ' are removed outright, so "Smith's" keys as "smiths" rather than "smith s".
            Dim t = s.ToLowerInvariant().Replace("&", " and ").Replace("'", "")
            ' Every other run of characters outside a-z and 0-9 becomes one space, including
            ' accented letters.
            t = Regex.Replace(t, "[^a-z0-9]+", " ")
            ' Noise words are dropped one whole word at a time. For example, "Smith & Sons Pty.
            ' Ltd." becomes "smith and sons pty ltd" and then "smith sons", the same key as "Smith
            ' and Sons". A name made only of noise words keys as "".
            Dim words = t.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).
                          Where(Function(w) Not NameNoise.Contains(w)).ToList()
            Return String.Join(" ", words)
        End Function

        ''' <summary>A canonical SKU key - case and separators (space, dash, underscore,
        ''' slash, dot) removed, so "CUT-003" and "CUT 003" are the same product.</summary>
        Public Function SkuKey(s As String) As String
            If String.IsNullOrWhiteSpace(s) Then Return ""
            ' Only whitespace, dash, underscore, dot and slash are removed, and other punctuation
            ' stays. For example, "cut_003" and "CUT/003" both give "CUT003".
            Return Regex.Replace(s.ToUpperInvariant(), "[\s\-_./]", "")
        End Function

        ''' <summary>An ABN reduced to digits only.</summary>
        Public Function AbnKey(s As String) As String
            If String.IsNullOrWhiteSpace(s) Then Return ""
            ' Every non-digit is dropped and the digit count is not checked, so "12 345 678 901"
            ' gives "12345678901".
            Return Regex.Replace(s, "\D", "")
        End Function

#End Region

#Region "Material matching"

        ''' <summary>Common words used in spreadsheets mapped to canonical material
        ''' slugs. A word is only used when its slug is among the available ones.</summary>
        Private ReadOnly MaterialWords As New List(Of KeyValuePair(Of String, String)) From {
            New KeyValuePair(Of String, String)("perspex", "acrylic"),
            New KeyValuePair(Of String, String)("plexiglass", "acrylic"),
            New KeyValuePair(Of String, String)("plexi", "acrylic"),
            New KeyValuePair(Of String, String)("pmma", "acrylic"),
            New KeyValuePair(Of String, String)("acrylic", "acrylic"),
            New KeyValuePair(Of String, String)("lexan", "polycarbonate"),
            New KeyValuePair(Of String, String)("polycarb", "polycarbonate"),
            New KeyValuePair(Of String, String)("delrin", "acetal"),
            New KeyValuePair(Of String, String)("acetal", "acetal"),
            New KeyValuePair(Of String, String)("pom", "acetal"),
            New KeyValuePair(Of String, String)("hdpe", "hdpe"),
            New KeyValuePair(Of String, String)("pvc", "pvc"),
            New KeyValuePair(Of String, String)("abs", "abs"),
            New KeyValuePair(Of String, String)("nylon", "nylon"),
            New KeyValuePair(Of String, String)("aluminium", "aluminium"),
            New KeyValuePair(Of String, String)("aluminum", "aluminium"),
            New KeyValuePair(Of String, String)("alu", "aluminium"),
            New KeyValuePair(Of String, String)("acm", "aluminium"),
            New KeyValuePair(Of String, String)("stainless 316", "stainless-316"),
            New KeyValuePair(Of String, String)("316", "stainless-316"),
            New KeyValuePair(Of String, String)("stainless", "stainless-304"),
            New KeyValuePair(Of String, String)("304", "stainless-304"),
            New KeyValuePair(Of String, String)("galvanised", "galvanised"),
            New KeyValuePair(Of String, String)("galvanized", "galvanised"),
            New KeyValuePair(Of String, String)("galv", "galvanised"),
            New KeyValuePair(Of String, String)("mild steel", "mild-steel"),
            New KeyValuePair(Of String, String)("steel", "mild-steel"),
            New KeyValuePair(Of String, String)("brass", "brass"),
            New KeyValuePair(Of String, String)("copper", "copper"),
            New KeyValuePair(Of String, String)("mdf", "mdf"),
            New KeyValuePair(Of String, String)("valchromat", "mdf"),
            New KeyValuePair(Of String, String)("plywood", "plywood"),
            New KeyValuePair(Of String, String)("ply", "plywood"),
            New KeyValuePair(Of String, String)("hoop pine ply", "plywood"),
            New KeyValuePair(Of String, String)("pine ply", "plywood"),
            New KeyValuePair(Of String, String)("marine ply", "plywood"),
            New KeyValuePair(Of String, String)("birch ply", "plywood"),
            New KeyValuePair(Of String, String)("bc ply", "plywood"),
            New KeyValuePair(Of String, String)("particle board", "particle-board"),
            New KeyValuePair(Of String, String)("particleboard", "particle-board"),
            New KeyValuePair(Of String, String)("chipboard", "particle-board"),
            New KeyValuePair(Of String, String)("melamine", "particle-board"),
            New KeyValuePair(Of String, String)("osb", "osb"),
            New KeyValuePair(Of String, String)("tasmanian oak", "tasmanian-oak"),
            New KeyValuePair(Of String, String)("tas oak", "tasmanian-oak"),
            New KeyValuePair(Of String, String)("vic ash", "tasmanian-oak"),
            New KeyValuePair(Of String, String)("jarrah", "jarrah"),
            New KeyValuePair(Of String, String)("merbau", "merbau"),
            New KeyValuePair(Of String, String)("oak", "oak"),
            New KeyValuePair(Of String, String)("pine", "pine"),
            New KeyValuePair(Of String, String)("carbon fibre", "carbon-fibre"),
            New KeyValuePair(Of String, String)("carbon fiber", "carbon-fibre"),
            New KeyValuePair(Of String, String)("carbon", "carbon-fibre"),
            New KeyValuePair(Of String, String)("fibreglass", "fibreglass"),
            New KeyValuePair(Of String, String)("fiberglass", "fibreglass"),
            New KeyValuePair(Of String, String)("g10", "fibreglass"),
            New KeyValuePair(Of String, String)("fr4", "fibreglass"),
            New KeyValuePair(Of String, String)("leather", "leather"),
            New KeyValuePair(Of String, String)("felt", "felt"),
            New KeyValuePair(Of String, String)("foam", "foam"),
            New KeyValuePair(Of String, String)("eva", "foam"),
            New KeyValuePair(Of String, String)("cardboard", "cardboard"),
            New KeyValuePair(Of String, String)("rubber", "rubber")
        }

        ''' <summary>Matches free text (a product / material name) to a material slug:
        ''' an exact slug or name first, then the non-global pool entries longest-name-first,
        ''' then common words. Nothing when nothing identifiable is found.</summary>
        Public Function MatchMaterial(text As String, types As IList(Of Selrodex.Business.Client.Models.MaterialTypeDto)) As String
            ' Null or blank text, or a missing or empty list, returns Nothing at once.
            If String.IsNullOrWhiteSpace(text) OrElse types Is Nothing OrElse types.Count = 0 Then Return Nothing

            ' Exact slug / name match first.
            For Each m In types
                ' The first pass compares the whole trimmed text with each slug or name, ignoring
                ' case, in list order, and the first hit wins.
                If String.Equals(text.Trim(), m.PublicSlug, StringComparison.OrdinalIgnoreCase) _
                   OrElse String.Equals(text.Trim(), m.Name, StringComparison.OrdinalIgnoreCase) Then
                    Return m.PublicSlug
                End If
            Next

            ' The text is reduced to lower-case words separated by single spaces and padded with a
            ' space at each end. Containment tests against it therefore match whole words only, so
            ' "ply" does not match inside "supply".
            Dim hay = " " & Regex.Replace(text.ToLowerInvariant(), "[^a-z0-9]+", " ").Trim() & " "
            ' This set limits the common-word pass to slugs that the caller's list actually
            ' offers.
            Dim slugs = New HashSet(Of String)(types.Select(Function(m) m.PublicSlug), StringComparer.OrdinalIgnoreCase)

            ' Pool entries whose NAME appears in the text, longest name first.
            For Each m In types.Where(Function(x) Not x.IsGlobal).OrderByDescending(Function(x) If(x.Name, "").Length)
                Dim nm = " " & Regex.Replace(If(m.Name, "").ToLowerInvariant(), "[^a-z0-9]+", " ").Trim() & " "
                If nm.Trim().Length > 1 AndAlso hay.Contains(nm) Then Return m.PublicSlug
            Next

            ' Common words / trade names mapped to a canonical slug, longest-first.
            For Each kv In MaterialWords.OrderByDescending(Function(x) x.Key.Length)
                ' The word list is sorted by key length, so multi-word keys win over the words
                ' inside them. For example, "stainless 316 sheet" finds "stainless 316"
                ' (stainless-316) before "stainless" (stainless-304), and "mild steel" is tried
                ' before "steel". A word whose slug is not in the list is passed over.
                If hay.Contains(" " & kv.Key & " ") AndAlso slugs.Contains(kv.Value) Then Return kv.Value
            Next
            ' Text that matches in none of the three passes gives Nothing.
            Return Nothing
        End Function

#End Region

    End Module

End Namespace
