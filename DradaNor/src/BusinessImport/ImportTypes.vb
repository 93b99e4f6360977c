' The plain types that ImportTableReader fills and ImportStaging reads: a workbook of sheets whose
' rows are string arrays, the status a staged row ends in, and the value type of an import field.
Namespace BusinessImport

    Public Class ImportWorkbook
        Public Property Path As String
        Public Property Format As String = ""
        Public Property Sheets As New List(Of ImportSheet)
    End Class

    Public Class ImportSheet
        Public Property Name As String = ""
        Public Property Rows As New List(Of String())
        ''' <summary>Zero-based row of the headings, or -1 when the sheet has none.</summary>
        Public Property HeaderRow As Integer = -1

        ''' <summary>The width of the widest row.</summary>
        Public ReadOnly Property ColumnCount As Integer
            Get
                Return If(Rows.Count = 0, 0, Rows.Max(Function(r) r.Length))
            End Get
        End Property

        ''' <summary>The cell's text, or "" past the end of its row or of the sheet.</summary>
        Public Function Cell(row As Integer, column As Integer) As String
            If row < 0 OrElse row >= Rows.Count OrElse column < 0 OrElse column >= Rows(row).Length Then Return ""
            Return If(Rows(row)(column), "")
        End Function

        ''' <summary>The trimmed headings of HeaderRow, one a column.</summary>
        Public Function Headers() As List(Of String)
            If HeaderRow < 0 Then Return New List(Of String)()
            Return Enumerable.Range(0, ColumnCount).Select(Function(c) Cell(HeaderRow, c).Trim()).ToList()
        End Function
    End Class

    Public Enum StagedStatus
        [New]
        Update
        Check
        Same
        Duplicate
        Problem
    End Enum

    Public Enum ImportValueType
        Text
        LongText
        Email
        Phone
        Url
        Int
        Dec
        Money
        Mm
        Minutes
        Bool
        Year
        Currency
        Country
        State
        ItemType
        EquipCategory
        EquipStatus
        ''' <summary>A field of the file that is read but not sent to the server.</summary>
        Pseudo
    End Enum

End Namespace
