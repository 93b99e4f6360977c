' These tests drive the business import tools end to end, through the same RunAsync entry point
' the host's assistant uses. The stage tools are checked for their counts, the preview form for
' what it shows, commit for what reaches the server and undo for what it takes back. Each import
' test stages a file or a list of rows first, keeps the returned import_id, and passes that id to
' commit and then undo, so the calls must run in that order. The account behind every call is the
' client that SelrodexBusinessIntegrationBridge.GetClient returns once Started has run.
Imports System.IO
Imports System.IO.Compression
Imports System.Windows.Forms
Imports DradaNor.BusinessImport
Imports Newtonsoft.Json.Linq

''' <summary>
''' A file is read, staged, previewed in frmImportPreview and imported through the tools the
''' host's assistant calls, on the client that the program's start hands to the bridge.
''' </summary>
Public Class BusinessImportTests
    ''' <summary>
    ''' Runs one tool by name with its arguments as JSON text and parses the JSON reply; owner is
    ''' the control passed on to the tool.
    ''' </summary>
    Friend Shared Function Run(tool As String, args As JObject, owner As Control) As JObject
        Dim reply = BusinessImportTools.RunAsync(tool, args.ToString(), owner)
        ' The reply task is polled on this thread rather than awaited, so UI work the tool starts
        ' can still run. The assertion fails with the tool's name if the reply never completes.
        Assert.True(Until(Function() reply.IsCompleted), tool)
        Return JObject.Parse(reply.Result)
    End Function

    ''' <summary>
    ''' Reads and stages the file as clients, checks that the preview shows the nameless row as a
    ''' problem left out, clicks Import there, and checks what reached the server.
    ''' </summary>
    Private Shared Sub ImportsTwoAndRejectsTheNameless(file As String, format As String)
        ' Shown before any tool runs, so the form is on screen as the owner when the preview
        ' appears.
        Using form = Started().Form
            form.Show()
            ' The three data rows counted here are the two named rows and the nameless one; the
            ' header row is not among them.
            Dim read = Run("selrodex_read_table", New JObject From {{"path", file}}, form)
            Assert.Equal(format, read.Value(Of String)("format"))
            Assert.Equal(3, read.Value(Of Integer)("data_rows"))

            ' The mapping ties each header in the file to a client field, for example Name to
            ' display_name. With one of the three rows having an empty Name, the stage counts 2
            ' new and 1 problem.
            Dim staged = Run("selrodex_business_stage_import", New JObject From {
                {"kind", "client"}, {"path", file},
                {"mapping", New JObject From {{"Name", "display_name"}, {"Email", "email"}, {"Phone", "phone"}}}}, form)
            Assert.Equal(2, staged.Value(Of Integer)("new"))
            Assert.Equal(1, staged.Value(Of Integer)("problem"))

            Dim shown As New List(Of String)
            ' The handler is registered before commit runs, because commit is the call that puts
            ' frmImportPreview on screen here. It records each grid row as Include:Name before
            ' clicking Import.
            AnswerNext(DialogResult.None,
                Sub(dlg)
                    Dim preview = DirectCast(dlg, DradaNor.frmImportPreview)
                    For Each row As DataGridViewRow In preview.dgvRows.Rows
                        shown.Add($"{row.Cells(preview.colInclude.Index).Value}:{row.Cells(preview.colName.Index).Value}")
                    Next
                    Click(preview.cmdImport)
                End Sub)
            ' Commit takes only the import_id returned by the stage call; the file and mapping are
            ' not sent again.
            Dim done = Run("selrodex_business_commit_import", New JObject From {{"import_id", staged("import_id")}}, form)

            ' Each entry is the Include cell and the Name cell joined by a colon. The nameless row
            ' shows as "False:", left unticked with an empty name, and keeps its place between the
            ' two named rows.
            Assert.Equal({"True:Acme", "False:", "True:Birch Co"}, shown)
            Assert.True(done.Value(Of Boolean)("imported"), done.ToString())
            Assert.Equal(2, done.Value(Of Integer)("created"))
            Dim client = DradaNor.SelrodexBusinessIntegrationBridge.GetClient()
            ' The list is read back from the server, so this checks what was created there and not
            ' only the commit reply's count.
            Dim names = Task.Run(Function() client.Clients.ListAsync()).Result.Select(Function(c) c.DisplayName)
            ' The names are sorted first, so the check does not depend on the order the server
            ' lists clients in.
            Assert.Equal({"Acme", "Birch Co"}, names.OrderBy(Function(n) n))
        End Using
    End Sub

    <Fact>
    Public Sub ACsvImportsThroughThePreview()
        OnUiThread(
            Sub()
                Using Subscribed()
                    ' A fresh name under the temp folder keeps each run from reading a file left
                    ' behind by an earlier one.
                    Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
                    ' The third line has an empty first field, so it is the row without a name.
                    IO.File.WriteAllText(file, "Name,Email,Phone" & vbLf & "Acme,acme@example.test,0400 111 111" & vbLf & ",nobody@example.test,0400 222 222" & vbLf & "Birch Co,birch@example.test,0400 333 333" & vbLf)
                    ImportsTwoAndRejectsTheNameless(file, "csv")
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub AnXlsxImportsThroughThePreview()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
                    ' The SpreadsheetML main namespace is used for the workbook, shared strings
                    ' and sheet parts.
                    Const main = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
                    ' Header and name cells of type s hold indexes into sharedStrings, counted
                    ' from 0: 0 to 2 are the headers, 3 is Acme, 4 is Birch Co and 5 is the phone
                    ' that every row shares. Emails are inline strings. Row 3 has no A cell, which
                    ' makes it the nameless row.
                    Dim parts As New Dictionary(Of String, String) From {
                        {"xl/workbook.xml", $"<workbook xmlns=""{main}"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""Clients"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>"},
                        {"xl/_rels/workbook.xml.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Target=""worksheets/sheet1.xml""/></Relationships>"},
                        {"xl/sharedStrings.xml", $"<sst xmlns=""{main}""><si><t>Name</t></si><si><t>Email</t></si><si><t>Phone</t></si><si><t>Acme</t></si><si><t>Birch Co</t></si><si><t>0400 000 000</t></si></sst>"},
                        {"xl/worksheets/sheet1.xml", $"<worksheet xmlns=""{main}""><sheetData>" &
                            "<row r=""1""><c r=""A1"" t=""s""><v>0</v></c><c r=""B1"" t=""s""><v>1</v></c><c r=""C1"" t=""s""><v>2</v></c></row>" &
                            "<row r=""2""><c r=""A2"" t=""s""><v>3</v></c><c r=""B2"" t=""inlineStr""><is><t>acme@example.test</t></is></c><c r=""C2"" t=""s""><v>5</v></c></row>" &
                            "<row r=""3""><c r=""B3"" t=""inlineStr""><is><t>nobody@example.test</t></is></c><c r=""C3"" t=""s""><v>5</v></c></row>" &
                            "<row r=""4""><c r=""A4"" t=""s""><v>4</v></c><c r=""B4"" t=""inlineStr""><is><t>birch@example.test</t></is></c><c r=""C4"" t=""s""><v>5</v></c></row>" &
                            "</sheetData></worksheet>"}}
                    ' Only the four parts in the dictionary are written, each as a zip entry under
                    ' its own path.
                    Using zip = ZipFile.Open(file, ZipArchiveMode.Create)
                        For Each part In parts
                            Using writer As New StreamWriter(zip.CreateEntry(part.Key).Open())
                                writer.Write(part.Value)
                            End Using
                        Next
                    End Using
                    ' The same checks as the CSV test apply, so both formats must come out as the
                    ' same three rows.
                    ImportsTwoAndRejectsTheNameless(file, "xlsx")

                    ' Written without cell references, an empty cell still holds its column.
                    Using zip = ZipFile.Open(file, ZipArchiveMode.Update)
                        ' The old entry is deleted before one is created under the same path, so
                        ' the reader finds a single sheet1.xml.
                        zip.GetEntry("xl/worksheets/sheet1.xml").Delete()
                        Using writer As New StreamWriter(zip.CreateEntry("xl/worksheets/sheet1.xml").Open())
                            writer.Write($"<worksheet xmlns=""{main}""><sheetData><row><c t=""s""><v>3</v></c><c/><c t=""s""><v>5</v></c></row></sheetData></worksheet>")
                        End Using
                    End Using
                    ' The middle cell is an empty c element with no reference, and it must still
                    ' fill column B. Reading 3, nothing, 5 therefore gives Acme, an empty string,
                    ' and the shared phone.
                    Assert.Equal({"Acme", "", "0400 000 000"}, ImportTableReader.Read(file).Sheets(0).Rows(0))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub AVCardKeepsANoteThatRunsOverASoftLineBreak()
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".vcf")
        ' The NOTE line ends with = under quoted-printable encoding, which is a soft line break
        ' joining it to the following line.
        IO.File.WriteAllLines(file, {"BEGIN:VCARD", "FN:Acme", "NOTE;ENCODING=QUOTED-PRINTABLE:Deliver to the =", "side gate", "END:VCARD"})
        ' The last cell of the second row must hold the two lines joined with no break between
        ' them.
        Assert.Equal("Deliver to the side gate", ImportTableReader.Read(file).Sheets(0).Rows(1).Last())
    End Sub

    <Fact>
    Public Sub StockRowsUpdateBySkuAndSurviveAnUnreadableSize()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Using form = Started().Form
                        Dim client = DradaNor.SelrodexBusinessIntegrationBridge.GetClient()
                        ' An item with SKU BP18 already exists on the account before staging, so
                        ' the first row can match it.
                        Task.Run(Function() client.Inventory.CreateItemAsync("Birch ply", sku:="BP18", thicknessMm:=18)).GetAwaiter().GetResult()
                        Dim staged = Run("selrodex_business_stage_import", JObject.Parse(
                            "{kind:'stock', rows:[{name:'Birch ply', sku:'BP18', thickness_mm:'18', location:'Rack 2'}, {name:'Oak', thickness_mm:'1 1/0'}]}"), form)
                        Assert.Equal({1, 1}, {staged.Value(Of Integer)("update"), staged.Value(Of Integer)("new")})
                    End Using
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Rows the assistant read itself: one names a client already on the account and brings it a
    ''' phone, one is new, one repeats the new one. After the import, undo takes it all back.
    ''' </summary>
    <Fact>
    Public Sub RowsMatchTheAccountAndEachOtherAndTheImportIsUndone()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Using form = Started().Form
                        form.Show()
                        Dim client = DradaNor.SelrodexBusinessIntegrationBridge.GetClient()
                        ' Acme already exists with an email and no phone, so the first row adds a
                        ' phone to it.
                        Task.Run(Function() client.Clients.CreateAsync("Acme", Nothing, Nothing, "acme@example.test")).GetAwaiter().GetResult()

                        Dim staged = Run("selrodex_business_stage_import", JObject.Parse(
                            "{kind:'client', rows:[{display_name:'Acme', phone:'0400 111 111'}, {display_name:'Birch Co'}, {display_name:'birch co', email:'birch@example.test'}]}"), form)
                        Assert.Equal({1, 1, 1}, {staged.Value(Of Integer)("new"), staged.Value(Of Integer)("update"), staged.Value(Of Integer)("duplicate_in_file")})

                        ' The preview is accepted unchanged by clicking Import.
                        AnswerNext(DialogResult.None, Sub(dlg) Click(DirectCast(dlg, DradaNor.frmImportPreview).cmdImport))
                        Dim done = Run("selrodex_business_commit_import", New JObject From {{"import_id", staged("import_id")}}, form)
                        Assert.Equal({1, 1}, {done.Value(Of Integer)("created"), done.Value(Of Integer)("updated")})
                        Dim clients = Task.Run(Function() client.Clients.ListAsync()).Result
                        Assert.Equal("0400 111 111", clients.Single(Function(c) c.DisplayName = "Acme").Phone)
                        ' Birch Co is created once, yet it holds the email that only the duplicate
                        ' row carried.
                        Assert.Equal("birch@example.test", clients.Single(Function(c) c.DisplayName = "Birch Co").Email)

                        ' The Yes answer goes to the dialog that undo shows next, before undo
                        ' runs.
                        AnswerNext(DialogResult.Yes)
                        Dim undone = Run("selrodex_business_undo_import", New JObject From {{"import_id", staged("import_id")}}, form)
                        Assert.True(undone.Value(Of Boolean)("undone"), undone.ToString())
                        Dim after = Task.Run(Function() client.Clients.ListAsync()).Result
                        Assert.Equal("Acme", after.Single().DisplayName)
                        ' Undo deletes Birch Co and also takes back the phone that the update gave
                        ' Acme.
                        Assert.True(String.IsNullOrEmpty(after.Single().Phone))
                        ' A second undo with the same id is answered with an error rather than run
                        ' again.
                        Assert.Equal("already_undone", Run("selrodex_business_undo_import", New JObject From {{"import_id", staged("import_id")}}, form).Value(Of String)("error"))
                    End Using
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub ToolsAnswerSignedOutAndBadArgumentsWithTheirErrors()
        OnUiThread(
            Sub()
                Using form = Started().Form
                    ' Each call gets a distinct error code for its fault: an unknown kind, a
                    ' missing path, and an import id that was never staged.
                    Assert.Equal("bad_kind", Run("selrodex_business_list", JObject.Parse("{kind:'boats'}"), form).Value(Of String)("error"))
                    Assert.Equal("bad_arguments", Run("selrodex_read_table", New JObject(), form).Value(Of String)("error"))
                    Assert.Equal("unknown_import", Run("selrodex_business_commit_import", JObject.Parse("{import_id:'imp-none'}"), form).Value(Of String)("error"))
                    Dim client = DradaNor.SelrodexBusinessIntegrationBridge.GetClient()
                    ' Signing the bridge's client out makes a later valid list call fail as
                    ' not_signed_in instead of returning data.
                    Task.Run(Function() client.Auth.SignOutAsync()).GetAwaiter().GetResult()
                    Assert.Equal("not_signed_in", Run("selrodex_business_list", JObject.Parse("{kind:'client'}"), form).Value(Of String)("error"))
                End Using
            End Sub)
    End Sub
End Class
