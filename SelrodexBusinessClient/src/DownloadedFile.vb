' Wraps a downloaded stream with its file name, content type and optional length, and owns that
' stream, so disposing this object disposes it.
Imports System.IO

Public Class DownloadedFile
    Implements IDisposable

#Region "Öffentliche Eigenschaften"

    Public ReadOnly Property Stream As Stream

    Public ReadOnly Property FileName As String

    Public ReadOnly Property ContentType As String

    ''' <summary>
    ''' Nothing when the constructor got no length.
    ''' </summary>
    Public ReadOnly Property ContentLength As Long?

#End Region

#Region "Konstruktoren"

    Public Sub New(stream As Stream, fileName As String, contentType As String, contentLength As Long?)
        _Stream = stream
        _FileName = fileName
        _ContentType = contentType
        _ContentLength = contentLength
    End Sub

#End Region

#Region "IDisposable"

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The null-conditional call makes Dispose harmless when no stream was passed in.
        Me.Stream?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
