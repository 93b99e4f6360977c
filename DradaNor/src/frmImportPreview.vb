' Shows the rows of a StagedImport in a grid and lets the user tick rows and pick a match mode,
' writing both straight back onto that same import object, which the caller then reads. Load fills
' the grid while _loading is set, so the checkbox and radio events raised during filling neither
' write back nor recount. After that, RefreshWhat fills the "what it brings" column and
' RefreshCounts sets the title and the Import button. A tick change updates that row's Include and
' recounts, and a mode change redoes both.
Imports DradaNor.BusinessImport

''' <summary>
''' The big preview list. One row per thing read from the file, with a checkbox and a plain
''' English note saying whether it is new, already there and unchanged, already there with
''' changes to bring, or a problem. You read the note and tick or untick; nothing here is
''' guessed. Only the rows left ticked are imported.
''' </summary>
Public Class frmImportPreview
    ''' <summary>
    ''' Held by reference and edited in place, so the caller sees each Include and MatchMode change
    ''' without any return value.
    ''' </summary>
    Private ReadOnly _import As StagedImport
    ''' <summary>
    ''' True until Load has filled the grid (the designer checks a mode button before the import
    ''' is set), so the CellValueChanged and CheckedChanged handlers return early instead of acting
    ''' on half-built state.
    ''' </summary>
    Private _loading As Boolean = True

    Public Sub New(ByVal import As StagedImport)
        InitializeComponent()
        _import = import
    End Sub

    Private Sub frmImportPreview_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        _loading = True
        ' Any MatchMode other than exactly "overwrite", including Nothing, shows as fill blanks.
        If _import.MatchMode = "overwrite" Then
            rdoOverwrite.Checked = True
        Else
            rdoFillBlanks.Checked = True
        End If

        ' The type column only matters when one file brought things of more than one kind.
        colKind.Visible = _import.Rows.Any(Function(r) r.Kind <> _import.Kind.Name)

        dgvRows.Rows.Clear()
        For Each row As StagedRow In _import.Rows
            ' Values follow the designer's column order: include, row, status, kind, name, what
            ' (blank until RefreshWhat), note.
            Dim idx As Integer = dgvRows.Rows.Add(row.Include, row.SourceRow, StatusText(row.Status),
                                                  KindText(row.Kind), row.Name, "", NoteText(row))
            Dim r As DataGridViewRow = dgvRows.Rows(idx)
            ' The Tag is how the handlers find the StagedRow behind a grid row.
            r.Tag = row
            ' Problems, duplicates and rows already matching the account are shown but their
            ' checkbox cannot be changed.
            Dim locked As Boolean = (row.Status = StagedStatus.Problem OrElse
                row.Status = StagedStatus.Same OrElse row.Status = StagedStatus.Duplicate)
            ' Locking only stops the user from changing the tick; the row's staged Include value
            ' is still shown and still counted.
            r.Cells(colInclude.Index).ReadOnly = locked
            Select Case row.Status
                Case StagedStatus.Problem : r.DefaultCellStyle.ForeColor = Color.Firebrick
                Case StagedStatus.Same, StagedStatus.Duplicate : r.DefaultCellStyle.ForeColor = Color.DimGray
                Case StagedStatus.Check : r.DefaultCellStyle.ForeColor = Color.DarkOrange
            End Select
        Next

        _loading = False
        RefreshWhat()
        RefreshCounts()
        ' With no owner window there is no parent to stay in front of, so the form is made topmost
        ' instead.
        If Owner Is Nothing Then
            TopMost = True
        End If
    End Sub

    Private Sub frmImportPreview_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Activate()
    End Sub

    Private Function StatusText(ByVal s As StagedStatus) As String
        Select Case s
            Case StagedStatus.New : Return "New"
            Case StagedStatus.Update : Return "Update"
            Case StagedStatus.Check : Return "Check"
            Case StagedStatus.Same : Return "Same"
            Case StagedStatus.Duplicate : Return "Duplicate"
            ' Every status not named above falls here.
            Case Else : Return "Problem"
        End Select
    End Function

    Private Function KindText(ByVal kind As String) As String
        Dim d As ImportKindDef = ImportFields.FindKind(kind)
        If d Is Nothing Then
            Return kind
        End If
        ' Capitalises only the first letter, so a label "contact" shows as "Contact"; an unknown
        ' kind is shown as its raw text.
        Return Char.ToUpperInvariant(d.Label(0)) & d.Label.Substring(1)
    End Function

    Private Function NoteText(ByVal r As StagedRow) As String
        Dim parts As New List(Of String)
        If r.AddedFor IsNot Nothing Then
            parts.Add(r.AddedFor)
        End If
        parts.AddRange(r.Notes)
        ' AddedFor "x" with notes "a" and "b" gives "x; a; b".
        Return String.Join("; ", parts)
    End Function

    Private Sub RefreshWhat()
        Dim mode As String = If(rdoOverwrite.Checked, "overwrite", "fill_blanks")
        For Each r As DataGridViewRow In dgvRows.Rows
            Dim row As StagedRow = TryCast(r.Tag, StagedRow)
            If row Is Nothing Then
                Continue For
            End If
            ' A row whose own kind is not found is described with the import's kind.
            Dim kindDef As ImportKindDef = If(ImportFields.FindKind(row.Kind), _import.Kind)
            r.Cells(colWhat.Index).Value = ImportStaging.Describe(kindDef, row, mode)
        Next
    End Sub

    Private Sub RefreshCounts()
        Dim mode As String = If(rdoOverwrite.Checked, "overwrite", "fill_blanks")
        Dim fresh As Integer = 0, existing As Integer = 0, skipped As Integer = 0
        For Each row As StagedRow In _import.Rows
            ' Example: five rows, one unticked, two with no match and two matched, one of which
            ' has changes in this mode, gives 2 new, 1 to update and 2 left out. Switching mode
            ' can move matched rows between update and left out.
            If Not row.Include Then
                skipped += 1       ' unticked
            ElseIf row.MatchPublicId Is Nothing Then
                fresh += 1
            ElseIf ImportStaging.ChangedFields(If(ImportFields.FindKind(row.Kind), _import.Kind),
                                               row, mode).Count > 0 Then
                existing += 1
            Else
                skipped += 1       ' already matches the account exactly; nothing to bring
            End If
        Next

        Dim kindPlural As String = _import.Kind.Plural
        Text = "Import " & kindPlural & If(String.IsNullOrEmpty(_import.SourceName), "", " from " & _import.SourceName) &
               ": " & fresh & " new, " & existing & " to update, " & skipped & " left out"
        ' For example, 2 new and 1 update reads "Import 3 rows"; with 0 the button is disabled.
        cmdImport.Text = If(fresh + existing = 0, "Nothing to import",
                            "Import " & (fresh + existing) & If(fresh + existing = 1, " row", " rows"))
        cmdImport.Enabled = (fresh + existing) > 0
    End Sub

    ' Let a checkbox register on the first click instead of needing two.
    Private Sub dgvRows_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles dgvRows.CurrentCellDirtyStateChanged
        If dgvRows.IsCurrentCellDirty AndAlso TypeOf dgvRows.CurrentCell Is DataGridViewCheckBoxCell Then
            ' Committing here raises CellValueChanged at once, so the counts follow the click
            ' without the user first leaving the cell.
            dgvRows.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub dgvRows_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
        Handles dgvRows.CellValueChanged
        If _loading OrElse e.RowIndex < 0 OrElse e.ColumnIndex <> colInclude.Index Then
            Return
        End If
        Dim r As DataGridViewRow = dgvRows.Rows(e.RowIndex)
        Dim row As StagedRow = TryCast(r.Tag, StagedRow)
        If row Is Nothing Then
            Return
        End If
        ' A Nothing cell value counts as unticked.
        row.Include = CBool(If(r.Cells(colInclude.Index).Value, False))
        RefreshCounts()
    End Sub

    Private Sub rdoMode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles rdoOverwrite.CheckedChanged, rdoFillBlanks.CheckedChanged
        If _loading Then
            Return
        End If
        ' Both buttons raise this event on a switch; each call reads the final checked state, so
        ' the repeat is harmless.
        _import.MatchMode = If(rdoOverwrite.Checked, "overwrite", "fill_blanks")
        RefreshWhat()
        RefreshCounts()
    End Sub

    Private Sub cmdImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImport.Click
        ' The mode is written again so the import holds the one shown when the dialog closes with
        ' OK; Cancel leaves through the designer's DialogResult instead.
        _import.MatchMode = If(rdoOverwrite.Checked, "overwrite", "fill_blanks")
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
