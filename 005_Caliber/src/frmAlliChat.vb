Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Web.WebView2.Core
Imports SharedObjects
Imports SharedObjects.Utilities

Public Class frmAlliChat

    Private Shared _instance As frmAlliChat

    Private ReadOnly AlliURL As String
    Private ReadOnly AccessToken As String
    Private ReadOnly RefreshToken As String

    Private Const MAX_SCREENSHOT_SIZE_KB As Integer = 900
    Private Const JPEG_QUALITY As Integer = 85
    Private _isInitialized As Boolean = False

    Private Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

    <DllImport("user32.dll")> _
    Private Shared Function EnumWindows(ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    End Function

    Sub New(ByVal mAlliURL As String, ByVal mAccessToken As String, ByVal mRefreshToken As String)
        InitializeComponent()
        AlliURL = mAlliURL
        AccessToken = mAccessToken
        RefreshToken = mRefreshToken
    End Sub

    Private Shared ReadOnly _lock As New Object()

    Public Shared Function GetInstance(ByVal url As String, ByVal accessToken As String, ByVal refreshToken As String) As frmAlliChat
        SyncLock _lock
            ' A new instance is not shown here, so the caller must call Show. The IsDisposed check
            ' covers a form that was disposed without passing through FormClosing.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmAlliChat(url, accessToken, refreshToken)
                _instance.BringToFront()
                _instance.Activate()
            ElseIf _instance.InvokeRequired Then
                _instance.Invoke(Sub()
                                     _instance.Show()
                                     _instance.BringToFront()
                                     _instance.Activate()
                                 End Sub)
            Else
                _instance.Show()
                _instance.BringToFront()
                _instance.Activate()
            End If

            Return _instance
        End SyncLock
    End Function

    Private Sub frmAlliChat_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The lock keeps this reset from racing with GetInstance deciding whether to reuse the
        ' form.
        SyncLock _lock
            ' Signal that the static instance is no longer available. If we try to
            ' display it after this, a new instance will get created.
            _instance = Nothing
        End SyncLock
    End Sub

    ''' <summary>
    ''' Builds JavaScript to clear storage and inject authentication tokens.
    ''' This JavaScript runs BEFORE the page loads to ensure tokens are available immediately.
    ''' </summary>
    ''' <returns>JavaScript string to inject as document-created script</returns>
    Private Function BuildTokenStorageScript() As String
        Dim script As New StringBuilder()

        ' Only act on documents served from the ALLi origin
        script.Append("if (window.location.origin === '")
        ' The origin test keeps the tokens out of documents from any other scheme, host or port
        ' loaded in this view.
        script.Append(EscapeForJavaScript(GetOrigin(AlliURL)))
        script.AppendLine("') {")

        ' Clear all storage first to ensure clean state
        script.AppendLine("localStorage.clear();")
        script.AppendLine("sessionStorage.clear();")

        ' Set authentication tokens
        script.Append("localStorage.setItem('accessToken', '")
        script.Append(EscapeForJavaScript(AccessToken))
        script.AppendLine("');")

        script.Append("localStorage.setItem('refreshToken', '")
        script.Append(EscapeForJavaScript(RefreshToken))
        script.AppendLine("');")

        script.AppendLine("}")

        Return script.ToString()
    End Function

    ''' <summary>
    ''' Returns the scheme, host and port of a URL, or Nothing if it is not an absolute URL.
    ''' </summary>
    Private Shared Function GetOrigin(ByVal url As String) As String
        Dim parsed As Uri = Nothing
        If String.IsNullOrEmpty(url) OrElse Not Uri.TryCreate(url, UriKind.Absolute, parsed) Then Return Nothing
        Return parsed.GetLeftPart(UriPartial.Authority)
    End Function

    ''' <summary>
    ''' Escapes a string value for safe use in JavaScript.
    ''' Prevents injection attacks and handles special characters.
    ''' </summary>
    ''' <param name="value">String to escape</param>
    ''' <returns>Escaped string safe for JavaScript</returns>
    Private Shared Function EscapeForJavaScript(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty

        ' Use StringBuilder for performance on large token strings
        Dim sb As New StringBuilder(value.Length)

        ' Only these five characters are rewritten, which keeps the value inside a single-quoted
        ' JavaScript literal. All other characters pass through unchanged.
        For Each c As Char In value
            Select Case c
                Case "'"c
                    sb.Append("\'")
                Case "\"c
                    sb.Append("\\")
                Case ControlChars.Cr
                    sb.Append("\r")
                Case ControlChars.Lf
                    sb.Append("\n")
                Case ControlChars.Tab
                    sb.Append("\t")
                Case Else
                    sb.Append(c)
            End Select
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Escapes a string value for use inside a double-quoted JSON string.
    ''' </summary>
    Private Shared Function EscapeForJson(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty

        Dim sb As New StringBuilder(value.Length)

        For Each c As Char In value
            Select Case c
                Case """"c
                    sb.Append("\""")
                Case "\"c
                    sb.Append("\\")
                Case Else
                    If AscW(c) < &H20 Then
                        sb.Append("\u").Append(AscW(c).ToString("x4"))
                    Else
                        sb.Append(c)
                    End If
            End Select
        Next

        Return sb.ToString()
    End Function

    Private Sub CoreWebView2_WebMessageReceived(sender As Object, e As CoreWebView2WebMessageReceivedEventArgs)
        ' Keep handlers wired but ignore outbound-only messaging until the bi-directional flow returns.
        If Not _isInitialized Then Return

        Dim expectedOrigin As String = GetOrigin(AlliURL)
        ' The sender is matched by origin, not by full URL, so any page path on the ALLi host is
        ' accepted. If no expected origin can be built, every message is rejected.
        Dim sourceOrigin As String = GetOrigin(e.Source)
        If String.IsNullOrEmpty(expectedOrigin) OrElse
           Not String.Equals(expectedOrigin, sourceOrigin, StringComparison.OrdinalIgnoreCase) Then
            Return
        End If

        Dim message As String = Nothing

        ' Any failure to read the message as a string drops the message silently.
        Try
            message = e.TryGetWebMessageAsString()
        Catch ex As COMException When ex.HResult = -2147221164
            ' Web message reception has been denied upstream.
            Return
        Catch ex As Exception
            Return
        End Try

        If String.IsNullOrEmpty(message) Then
            Return
        End If

        ' Only this exact, case-sensitive text triggers a capture.
        If message = "ATTACH_SCREENSHOT" Then
            Try
                Dim screenshotBase64 As String = CaptureScreenshotAsJpeg()

                Dim timestamp As String = DateTime.UtcNow.ToString("o")
                Dim windowTitle As String = EscapeForJavaScript(Me.Text)

                ' The base64 data and the "o" timestamp contain no characters that need escaping
                ' inside a JSON string.
                Dim messageJson As String =
                    "{""topic"": ""homie-caliber-communication"", ""type"": ""SCREENSHOT_CAPTURED"", ""payload"": {""data"": """ &
                    screenshotBase64 & """, ""timestamp"": """ &
                    timestamp & """, ""windowTitle"": """ &
                    windowTitle & """}}"

                If wvMain?.CoreWebView2 IsNot Nothing Then
                    wvMain.CoreWebView2.PostWebMessageAsJson(messageJson)
                End If
            Catch ex As Exception
                ' Posting the error can fail too, and this inner catch keeps that failure from
                ' leaving the event handler.
                Try
                    Dim errorMessageJson As String =
                        "{""topic"": ""homie-caliber-communication"", ""type"": ""SCREENSHOT_ERROR"", ""payload"": {""message"": """ &
                        EscapeForJson(ex.Message) & """}}"

                    If wvMain?.CoreWebView2 IsNot Nothing Then
                        wvMain.CoreWebView2.PostWebMessageAsJson(errorMessageJson)
                    End If
                Catch
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Captures a screenshot of the main Caliber application window and sends it to the web app.
    ''' Requires the chat window to be open so that it's owner can be used to locate the main Caliber HWND.
    ''' </summary>
    Private Sub SendScreenshotToWebApp()
        Try
            Dim screenshotBase64 As String = CaptureScreenshotAsJpeg()

            Dim timestamp As String = DateTime.UtcNow.ToString("o")
            Dim windowTitle As String = EscapeForJavaScript(Me.Text)

            Dim messageJson As String =
            "{""topic"": ""homie-caliber-communication"", ""type"": ""SCREENSHOT_CAPTURED"", ""payload"": {""data"": """ &
            screenshotBase64 & """, ""timestamp"": """ &
            timestamp & """, ""windowTitle"": """ &
            windowTitle & """}}"

            ' This assumes CoreWebView2 exists. It is only called from Load after
            ' EnsureCoreWebView2Async. A failure while posting the error escapes to Load's catch.
            wvMain.CoreWebView2.PostWebMessageAsJson(messageJson)

        Catch ex As Exception
            ' Send error message to web app so user sees it
            Dim errorMessageJson As String =
                "{""topic"": ""homie-caliber-communication"", ""type"": ""SCREENSHOT_ERROR"", ""payload"": {""message"": """ &
                EscapeForJson(ex.Message) & """}}"

            wvMain.CoreWebView2.PostWebMessageAsJson(errorMessageJson)
        End Try
    End Sub

    Private Function CaptureScreenshotAsJpeg() As String
        Dim screenshot As Bitmap = Nothing

        Try
            ' Get the owner form's handle (main Caliber application window) so that
            ' the chat window is not captured in the screenshot.
            Dim targetHandle As IntPtr = IntPtr.Zero

            ' Owner is set only when the form was shown with an owner. Otherwise this falls back
            ' to searching by title.
            If Me.Owner IsNot Nothing Then
                targetHandle = Me.Owner.Handle
            End If

            If targetHandle = IntPtr.Zero Then

                Dim currentProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()

                ' The first window of this process whose title has "Caliber" and not "Chat" wins.
                ' Untitled windows are skipped, and titles are read up to 255 characters.
                For Each hWnd As IntPtr In GetAllWindowHandles()
                    Dim windowTitle As New StringBuilder(256)
                    If GetWindowText(hWnd, windowTitle, windowTitle.Capacity) > 0 Then
                        Dim title As String = windowTitle.ToString()

                        ' Skip our own chat window
                        If title.Contains("Caliber") AndAlso Not title.Contains("Chat") Then
                            targetHandle = hWnd
                            Exit For
                        End If
                    End If
                Next
            End If

            If targetHandle = IntPtr.Zero Then
                ' The outer catch adds "Screenshot failed. " again, so these messages reach the
                ' web page with that prefix twice.
                Throw New Exception("Screenshot failed. Could not locate main Caliber application window.")
            End If

            screenshot = ScreenCaptureUtility.CaptureWindow(targetHandle, False)

            If screenshot Is Nothing Then
                Throw New Exception("Screenshot failed. Unable to capture main Caliber window.")
            End If

            Using ms As New MemoryStream()
                ' If no JPEG encoder is registered this is Nothing, Save then throws, and the
                ' error ends up wrapped below.
                Dim jpegCodec As ImageCodecInfo = GetEncoderInfo("image/jpeg")

                Dim encoderParams As New EncoderParameters(1)
                encoderParams.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, JPEG_QUALITY)

                screenshot.Save(ms, jpegCodec, encoderParams)

                Dim imageBytes As Byte() = ms.ToArray()

                Dim sizeInMB As Double = imageBytes.Length / (1024.0 * 1024.0)

                ' Enforce 900KB limit - do NOT auto-resize as this would result in Alli
                ' analyzing stale or misleading content. Instead, direct the user to
                ' reduce the region manually so the analysis matches what's visible
                ' on their screen.
                Dim sizeInKB As Double = imageBytes.Length / 1024.0

                ' The limit is checked in KB while the message reports MB. Example: 1,000,000
                ' bytes is 976.6 KB, which is over 900, so the user sees 0.95MB against a maximum
                ' of 0.87890625MB.
                If sizeInKB > MAX_SCREENSHOT_SIZE_KB Then
                    Throw New Exception($"Upload failed. Screenshot size ({Math.Round(sizeInMB, 2)}MB) exceeds maximum of {MAX_SCREENSHOT_SIZE_KB / 1024.0}MB. Please reduce the screenshot area.")
                End If

                Return Convert.ToBase64String(imageBytes)
            End Using

        Catch ex As Exception

            Throw New Exception($"Screenshot failed. {ex.Message}", ex)
        Finally
            ' This runs on every path, including the Return inside Using, so the bitmap is always
            ' released here.
            If screenshot IsNot Nothing Then
                screenshot.Dispose()
            End If
        End Try
    End Function

    Private Function GetAllWindowHandles() As List(Of IntPtr)
        Dim [handles] As New List(Of IntPtr)
        Dim processId As Integer = System.Diagnostics.Process.GetCurrentProcess().Id

        ' Returning True continues the enumeration over all top-level windows. The delegate only
        ' has to live for this synchronous call.
        EnumWindows(Function(hWnd As IntPtr, lParam As IntPtr) As Boolean
                        Dim windowProcessId As Integer = 0
                        GetWindowThreadProcessId(hWnd, windowProcessId)

                        If windowProcessId = processId Then
                            [handles].Add(hWnd)
                        End If

                        Return True
                    End Function, IntPtr.Zero)

        Return [handles]
    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    End Function

    ''' <summary>
    ''' Gets the encoder info for the specified MIME type (e.g., "image/jpeg").
    ''' </summary>
    ''' <param name="mimeType">MIME type of the desired encoder</param>
    ''' <returns>ImageCodecInfo for the specified format, or Nothing if not found</returns>
    Private Shared Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim encoders As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()

        For i As Integer = 0 To encoders.Length - 1
            If encoders(i).MimeType = mimeType Then
                Return encoders(i)
            End If
        Next

        Return Nothing
    End Function

    Private Async Sub frmAlliChat_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            'SHARED User Data Path per Windows Username
            wvMain.CreationProperties = New Microsoft.Web.WebView2.WinForms.CoreWebView2CreationProperties With {
                .UserDataFolder = SharedObjects.Globals.WebView2UserDataFolder()
            }

            Await wvMain.EnsureCoreWebView2Async()

            Dim tokenScript As String = BuildTokenStorageScript()
            ' The script is registered before Navigate so the first ALLi document already finds
            ' the tokens. It runs again for every new document, so each load or reload of that
            ' origin clears storage and rewrites both tokens.
            Await wvMain.CoreWebView2.AddScriptToExecuteOnDocumentCreatedAsync(tokenScript)

            wvMain.CoreWebView2.Navigate(AlliURL)
            AddHandler wvMain.CoreWebView2.WebMessageReceived, AddressOf CoreWebView2_WebMessageReceived

            ' Messages that arrive before this flag is set are ignored by the handler.
            _isInitialized = True

            'Send screenshot after Alli has fully loaded so it shows in the chat flow
            Await Task.Delay(2000)
            SendScreenshotToWebApp()
        Catch ex As Exception
            ' Only the message text is carried over, and the original exception is not attached.
            Throw New Exception("Error connecting to ALLi. " & ex.Message)
        End Try

    End Sub

End Class
