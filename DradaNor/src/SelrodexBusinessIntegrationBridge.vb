Imports System.Collections.Generic
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

' Shared hooks that the host sets so other parts of the UI can reach the
' business client and the upcoming jobs, and be told when the account changes.
Public Module SelrodexBusinessIntegrationBridge

    Public Property Resolver As Func(Of SelrodexBusinessClient)
    Public Property AccountChangedRaiser As Action
    Public Property UpcomingJobsResolver As Func(Of IReadOnlyList(Of JobDto))
    Public Property UpcomingJobsAttentionCountResolver As Func(Of Integer)
    Public Event AccountChanged As EventHandler

    Public Function GetClient() As SelrodexBusinessClient
        ' The property is read once so the check and the call use the same delegate.
        Dim r = Resolver
        ' Exceptions from the resolver propagate here, unlike in the job getters.
        Return If(r Is Nothing, Nothing, r())
    End Function

    ''' <summary>
    ''' Never returns Nothing. A missing, empty or throwing resolver gives a new empty list.
    ''' </summary>
    Public Function GetUpcomingJobs() As IReadOnlyList(Of JobDto)
        Dim r = UpcomingJobsResolver
        If r Is Nothing Then Return New List(Of JobDto)()
        Try
            Return If(r(), New List(Of JobDto)())
        Catch
            Return New List(Of JobDto)()
        End Try
    End Function

    ''' <summary>
    ''' A missing or throwing resolver counts as 0.
    ''' </summary>
    Public Function GetUpcomingJobsAttentionCount() As Integer
        Dim r = UpcomingJobsAttentionCountResolver
        If r Is Nothing Then Return 0
        Try
            Return r()
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Only calls the host's raiser and does nothing when it is unset. It does not raise
    ''' AccountChanged itself.
    ''' </summary>
    Public Sub RaiseAccountChanged()
        Dim r = AccountChangedRaiser
        If r IsNot Nothing Then r()
    End Sub

    ' Forwards an account change to the subscribers of AccountChanged.
    Public Sub NotifyHostAccountChanged(sender As Object, e As EventArgs)
        RaiseEvent AccountChanged(sender, e)
    End Sub

End Module
