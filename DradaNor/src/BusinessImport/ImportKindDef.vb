' Holds the import definitions: each kind keeps a list of field definitions, and Find maps a
' loosely written field name onto one of them.
Namespace BusinessImport
    ''' <summary>
    ''' Describes one importable business kind: which fields exist, what
    ''' type each one holds, and which field is the human-readable NAME.
    ''' </summary>
    Public Class ImportFieldDef
        Public Property Name As String = ""
        Public Property ServerName As String
        Public Property Label As String = ""
        Public Property Type As ImportValueType
        Public Property Max As Integer
        Public Property Required As Boolean
        Public Property CreateOnly As Boolean
    End Class

    Public Class ImportKindDef
        Public Property Name As String = ""
        Public Property Label As String = ""
        Public Property Plural As String = ""
        Public Property NameField As String = "name"
        Public Property Fields As New List(Of ImportFieldDef)

        Public Function Find(name As String) As ImportFieldDef
            If String.IsNullOrWhiteSpace(name) Then Return Nothing
            Dim key = name.Trim.ToLowerInvariant().Replace(" ", "_").Replace("-", "_")
            ' The match is exact, so a field is found only if its Name is already lowercase with
            ' underscores; for example, " Due-Date" becomes "due_date". If names repeat, the first
            ' in list order wins.
            Return Fields.FirstOrDefault(Function(f) f.Name = key)
        End Function
    End Class
End Namespace
