''' <summary>
''' Lightweight bridge so embedded business forms can read the currently open project
''' and ask the host form to save it. The host populates <see cref="InfoResolver"/>
''' and <see cref="SaveCallback"/>; child forms simply consume.
''' </summary>
Public Module CurrentProjectBridge

    Public Class CurrentProjectInfo
        Public Property FilePath As String = ""
        Public Property DisplayName As String = ""
        Public Property IsDirty As Boolean
    End Class

    Public Property InfoResolver As Func(Of CurrentProjectInfo)
    Public Property SaveCallback As Func(Of String)

    Public Function GetInfo() As CurrentProjectInfo
        ' Local copy keeps the null check and the call on the same delegate even if the host
        ' resets it.
        Dim r = InfoResolver
        If r Is Nothing Then Return Nothing
        Try
            Return r()
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>Triggers the host's save-project action. Returns the saved file path or empty string.</summary>
    Public Function PromptSave() As String
        Dim cb = SaveCallback
        If cb Is Nothing Then Return ""
        Try
            Return If(cb(), "")
        Catch
            Return ""
        End Try
    End Function

End Module
