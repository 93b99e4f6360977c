' Supplies text for a profile form: a display name for the host program chosen from the current
' process name, a build label from the second line of scu.dat beside the executable, the OS
' description with bitness, and byte counts scaled to B, KB or MB. The shared helpers are
' independent, and each lookup that throws falls back to a fixed name or the product version.
Imports System.IO

Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.

    Private Shared Function HostAppName() As String
        Try
            Dim processName = Process.GetCurrentProcess().ProcessName
            ' Process names carry no extension, and the comparison ignores case; any other process
            ' name yields the product name.
            If processName.Equals("SSVecDraw", StringComparison.OrdinalIgnoreCase) Then Return DesignSuiteWindowTitle
            If processName.Equals("SC", StringComparison.OrdinalIgnoreCase) Then Return CommanderWindowTitle
            Return Application.ProductName
        Catch
            Return "SELRODEX desktop"
        End Try
    End Function

    Private Shared Function HostAppVersion() As String
        Try
            Dim verFile = Path.Combine(Application.StartupPath, "scu.dat")
            If File.Exists(verFile) Then
                Dim lines = File.ReadAllLines(verFile)
                ' A one-line file or a blank second line falls through to the product version.
                If lines.Length >= 2 AndAlso lines(1).Trim().Length > 0 Then
                    Return "build " & lines(1).Trim()
                End If
            End If
        Catch
            ' fall through to the assembly version
        End Try
        Return Application.ProductVersion
    End Function

    Private Shared Function OsVersionString() As String
        Return Environment.OSVersion.VersionString & If(Environment.Is64BitOperatingSystem, " x64", " x86")
    End Function

    Private Shared Function FormatFeedbackBytes(bytes As Long) As String
        ' For example, 1023 gives "1023 B", 1800 gives "2 KB" because KB is rounded to whole
        ' numbers, and 1572864 gives "1.5 MB".
        If bytes >= 1024L * 1024L Then
            Return (bytes / (1024.0 * 1024.0)).ToString("0.0") & " MB"
        ElseIf bytes >= 1024L Then
            Return (bytes / 1024.0).ToString("0") & " KB"
        Else
            Return bytes & " B"
        End If
    End Function

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
