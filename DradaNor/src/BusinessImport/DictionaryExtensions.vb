' One guarded TryGetValue lookup that falls back to TValue's default instead of throwing.
Imports System.Collections.Generic

Namespace BusinessImport
Friend Module DictionaryExtensions
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetValueOrDefault(Of TKey, TValue)(d As Dictionary(Of TKey, TValue), key As TKey) As TValue
        Dim value As TValue = Nothing
        ' Null checks must short-circuit first, since TryGetValue throws on a null key.
        If d IsNot Nothing AndAlso key IsNot Nothing AndAlso d.TryGetValue(key, value) Then
            Return value
        End If
        ' For Integer this yields 0, indistinguishable from a stored 0.
        Return Nothing
    End Function
End Module
End Namespace
