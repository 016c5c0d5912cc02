' Captures the foreground window as an image through Win32 calls. GetWindowRect sizes a 32-bit
' bitmap, BitBlt copies the window's device context into it, and the cursor can be painted on top.
' TakeScreenshotToBase64 encodes the capture as PNG, rejects it above 3 MB, and returns Base64
' text. CaptureWindow signals failure by returning Nothing, which the caller turns into an
' exception.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Utilities
Public Class ScreenCaptureUtility
    ''' <summary>
    ''' Raster operation passed to BitBlt that copies the source pixels unchanged.
    ''' </summary>
    Private Const SRCCOPY As Integer = &HCC0020
    Private Const MAX_SCREENSHOT_SIZE_MB As Integer = 3
    ''' <summary>
    ''' 3 × 1024 × 1024 = 3,145,728 bytes, checked against the PNG bytes before Base64, which grows
    ''' them by a third: a file at the limit becomes 4,194,304 characters.
    ''' </summary>
    Private Const MAX_SCREENSHOT_SIZE_BYTES As Integer = MAX_SCREENSHOT_SIZE_MB * 1024 * 1024

    <StructLayout(LayoutKind.Sequential)>
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <DllImport("user32.dll", EntryPoint:="GetWindowDC")>
    Private Shared Function GetWindowDC(hWnd As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="ReleaseDC")>
    Private Shared Function ReleaseDC(hWnd As IntPtr, hDC As IntPtr) As Integer
    End Function

    <DllImport("gdi32.dll", EntryPoint:="BitBlt")>
    Private Shared Function BitBlt(hdcDest As IntPtr, xDest As Integer, yDest As Integer, wDest As Integer,
                                 hDest As Integer, hdcSrc As IntPtr, xSrc As Integer, ySrc As Integer, rop As Integer) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="GetWindowRect")>
    Private Shared Function GetWindowRect(hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="GetForegroundWindow")>
    Public Shared Function GetForegroundWindow() As IntPtr
    End Function

    Public Shared Function TakeScreenshotToBase64(Optional includeMouseCursor As Boolean = False) As String
        Dim screenshot As Bitmap = Nothing

        Try
            Dim hwnd As IntPtr = GetForegroundWindow()
            If hwnd = IntPtr.Zero Then Throw New Exception("Screenshot failed. Could not locate Caliber application window.")
            screenshot = CaptureWindow(hwnd, includeMouseCursor)
            If screenshot Is Nothing Then Throw New Exception("Screenshot failed. Unable to capture Caliber window.")
            'following is to limit total size of array to MAX_SCREENSHOT_SIZE_MB
            Using ms As New MemoryStream()
                screenshot.Save(ms, ImageFormat.Png)
                Dim imageBytes As Byte() = ms.ToArray()
                If imageBytes.Length > MAX_SCREENSHOT_SIZE_BYTES Then
                    ' VB's / operator divides as Double, so the size can appear with a fraction,
                    ' such as 3.5MB.
                    Throw New Exception($"Upload failed. Screenshot size ({imageBytes.Length / (1024 * 1024)}MB) exceeds maximum of {MAX_SCREENSHOT_SIZE_MB}MB. Please reduce the screenshot area.")
                End If
                Return Convert.ToBase64String(imageBytes)
            End Using
        Catch ex As Exception
            ' Every failure, the size check included, is rethrown with the original exception kept
            ' as the inner exception.
            Throw New Exception($"Screenshot failed. {ex.Message}", ex)
        Finally
            ' Runs after the Base64 string is built, so the returned text no longer depends on the
            ' bitmap.
            If screenshot IsNot Nothing Then
                screenshot.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when the rectangle cannot be read, is empty, or any step throws; otherwise
    ''' the caller owns the bitmap. A window from Left 100 to Right 900 gives a width of 800.
    ''' </summary>
    Public Shared Function CaptureWindow(windowHandle As IntPtr, Optional includeMouseCursor As Boolean = False) As Bitmap
        Try
            ' Get window rectangle dimensions
            Dim windowRect As New RECT()
            If Not GetWindowRect(windowHandle, windowRect) Then Return Nothing

            Dim width As Integer = windowRect.Right - windowRect.Left
            Dim height As Integer = windowRect.Bottom - windowRect.Top

            If width <= 0 OrElse height <= 0 Then Return Nothing

            ' Create bitmap with window dimensions
            Dim bitmap As New Bitmap(width, height, PixelFormat.Format32bppArgb)

            Using graphics As Graphics = Graphics.FromImage(bitmap)
                Dim windowDC As IntPtr = GetWindowDC(windowHandle)
                ' The HDC is released in Finally before DrawCursor runs, because GDI+ cannot draw
                ' on a Graphics while its HDC is held.
                Dim bitmapDC As IntPtr = graphics.GetHdc()

                Try
                    ' GetWindowDC covers the whole window, so copying from 0,0 takes in the frame
                    ' and title bar too.
                    BitBlt(bitmapDC, 0, 0, width, height, windowDC, 0, 0, SRCCOPY)
                Finally
                    graphics.ReleaseHdc(bitmapDC)
                    ReleaseDC(windowHandle, windowDC)
                End Try

                ' Draw mouse cursor if requested
                If includeMouseCursor Then
                    DrawCursor(graphics, New Point(windowRect.Left, windowRect.Top))
                End If
            End Using

            Return bitmap
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Maps the cursor's screen position into the window: a cursor at 500,300 over a window at
    ''' 100,50 is drawn at 400,250. Errors are ignored, so the capture is still returned.
    ''' </summary>
    Private Shared Sub DrawCursor(g As Graphics, origin As Point)
        Try
            Dim cursor As Cursor = Cursor.Current
            Dim cursorPos As Point = Cursor.Position

            If cursor IsNot Nothing Then
                cursor.Draw(g, New Rectangle(cursorPos.X - origin.X, cursorPos.Y - origin.Y,
                          cursor.Size.Width, cursor.Size.Height))
            End If
        Catch
            ' Ignore cursor drawing errors
        End Try
    End Sub

End Class
End Namespace
