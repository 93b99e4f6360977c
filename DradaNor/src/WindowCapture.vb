Imports System.Text
Imports System.Threading

Module WindowCapture

    'Win32 helpers that find an application window by its title prefix and
    'capture its contents as a bitmap.

    Private Delegate Function EnumWindowsProc(hWnd As IntPtr, lParam As IntPtr) As Boolean

    Private Const SW_RESTORE As Integer = 9
    'PW_RENDERFULLCONTENT lets PrintWindow capture DirectComposition/Chromium
    'surfaces (Windows 8.1+); without it WebView2 content comes back black.
    Private Const PW_RENDERFULLCONTENT As UInteger = &H2

    Private Declare Function EnumWindows Lib "user32.dll" (lpEnumFunc As EnumWindowsProc, lParam As IntPtr) As Boolean
    Private Declare Function IsWindowVisible Lib "user32.dll" (hWnd As IntPtr) As Boolean
    Private Declare Function IsIconic Lib "user32.dll" (hWnd As IntPtr) As Boolean
    Private Declare Function ShowWindow Lib "user32.dll" (hWnd As IntPtr, nCmdShow As Integer) As Boolean
    Private Declare Unicode Function GetWindowText Lib "user32.dll" (hWnd As IntPtr, lpString As StringBuilder, nMaxCount As Integer) As Integer
    Private Declare Unicode Function GetWindowTextLength Lib "user32.dll" (hWnd As IntPtr) As Integer
    Private Declare Function GetWindowRect Lib "user32.dll" (hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    Private Declare Function PrintWindow Lib "user32.dll" (hWnd As IntPtr, hdcBlt As IntPtr, nFlags As UInteger) As Boolean

    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>
    ''' Returns IntPtr.Zero if no visible, titled window starts with the prefix (ordinal,
    ''' case-insensitive). If several windows match, the largest one wins, and on a tie the first
    ''' one found is kept.
    ''' </summary>
    Public Function FindAppWindow(titlePrefix As String) As IntPtr
        Dim matchPrefix = titlePrefix
        Dim biggestArea As Long = 0
        Dim found As IntPtr = IntPtr.Zero

        'EnumWindows walks every top-level window until the callback returns False,
        'so we keep scanning for the largest visible title-prefix match instead of
        'stopping at the first hit.
        EnumWindows(Function(hWnd As IntPtr, lParam As IntPtr) As Boolean
                        If Not IsWindowVisible(hWnd) Then Return True

                        Dim len = GetWindowTextLength(hWnd)
                        If len <= 0 Then Return True

                        ' The extra slot is for the terminating null, because GetWindowText copies
                        ' at most nMaxCount - 1 characters.
                        Dim sb = New StringBuilder(len + 1)
                        GetWindowText(hWnd, sb, sb.Capacity)
                        Dim title = sb.ToString()
                        If Not title.StartsWith(matchPrefix, StringComparison.OrdinalIgnoreCase) Then Return True

                        Dim rect As RECT
                        If Not GetWindowRect(hWnd, rect) Then Return True

                        'A minimized window reports a collapsed rect; give minimized
                        'matches at least a minimal area so they can still be picked.
                        Dim area As Long = CLng(rect.Right - rect.Left) * CLng(rect.Bottom - rect.Top)
                        ' The area starts at 0 and must be strictly greater to win, so a collapsed
                        ' rect with zero area would otherwise never be picked.
                        If IsIconic(hWnd) AndAlso area < 1 Then area = 1

                        If area > biggestArea Then
                            biggestArea = area
                            found = hWnd
                        End If

                        Return True
                    End Function, IntPtr.Zero)

        Return found
    End Function

    ''' <summary>
    ''' Returns Nothing for a zero handle, an empty rect or a failed capture. Otherwise the caller
    ''' owns the bitmap and must dispose it.
    ''' </summary>
    Public Function CaptureWindow(hWnd As IntPtr) As Bitmap
        If hWnd = IntPtr.Zero Then Return Nothing

        'PrintWindow renders a minimized window to a blank bitmap, so restore it
        'before capturing.
        If IsIconic(hWnd) Then
            ShowWindow(hWnd, SW_RESTORE)
            ' The rect is read after this pause so it has the restored size. The window is left
            ' restored afterwards.
            Thread.Sleep(400)
        End If

        Dim rect As RECT
        If Not GetWindowRect(hWnd, rect) Then Return Nothing

        Dim w = rect.Right - rect.Left
        Dim h = rect.Bottom - rect.Top
        ' Bitmap throws on a zero or negative size.
        If w <= 0 OrElse h <= 0 Then Return Nothing

        Dim bmp = New Bitmap(w, h)
        Dim ok = False
        Try
            Using g = Graphics.FromImage(bmp)
                Dim hdc = g.GetHdc()
                Try
                    ok = PrintWindow(hWnd, hdc, PW_RENDERFULLCONTENT)
                    ' Retry without flags when full-content rendering is refused.
                    If Not ok Then ok = PrintWindow(hWnd, hdc, 0UI)
                Finally
                    ' The HDC must be released before the Graphics is disposed.
                    g.ReleaseHdc(hdc)
                End Try
            End Using

            If Not ok Then
                'Last resort: a live screen copy. This can record whatever else
                'is on screen, but is better than nothing when PrintWindow refuses.
                Using g = Graphics.FromImage(bmp)
                    g.CopyFromScreen(rect.Left, rect.Top, 0, 0, New Size(w, h))
                End Using
                ok = True
            End If
        Catch
            ok = False
        End Try

        If Not ok Then
            bmp.Dispose()
            Return Nothing
        End If

        Return bmp
    End Function

End Module
