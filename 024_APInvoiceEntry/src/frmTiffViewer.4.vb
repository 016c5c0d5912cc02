' Event handlers for a TIFF viewer form: loading, closing and exiting, file browsing, zoom, page
' navigation, page selection, panel resizing and keyboard input. Every handler follows the same
' wrapper: it logs entry through LoggingService.MethodTimeLogger.Enter, times itself with a
' Stopwatch, passes the real work to a helper such as BrowseFiles, ZoomIn, NextPage, SelectAll or
' ShowPage, logs and rethrows any exception, and logs the elapsed milliseconds in Finally.
' ProcessCmdKey turns the Right, Left and Space keys into PerformClick calls on toolbar items, so
' a key press runs the same handler as a click. Closing and Exit share their first steps: reset
' the form when txtFile is empty, raise ClosedTiffViewer, then clear TopMost. The KeyDown and
' KeyUp handlers on txtFile, btnBrowse and the form keep the shared flag bSHIFTPressed up to date.
Partial Public Class frmTiffViewer
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Form Methods"
    ''' <summary>
    ''' Despite its name this handles the form's own Load event. It clears the three status bar
    ''' captions, then calls the panel resize handler directly so the first ShowPage and centering
    ''' of pnlControls happen at load rather than only after a later size change.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) _
        Handles MyBase.Load

        ' The label "AP.New Invoice Entry" and the sender and event arguments are passed to the
        ' logger. The same call shape is repeated in every handler below.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        ' The watch starts after Enter, so the logged time covers only the body of the handler.
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '----------------------
            'clear status bar text
            '----------------------
            sbMain.Caption = ""
            sbSelected.Caption = ""
            sbSeparator.Caption = ""

            '--------------------
            'center select panel
            '--------------------
            pnlMain_Resize(sender, e)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            ' A bare Throw rethrows the original exception with its stack trace, after Fault has
            ' recorded it.
            Throw
        Finally
            ' Finally runs on both success and failure, so the elapsed time is logged even when
            ' the exception is rethrown.
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The handler never sets e.Cancel, so the close always goes ahead. popFileExit repeats the
    ''' same steps but hides the form instead.
    ''' </summary>
    Private Sub frmTiffViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '---------------------------------
            'if no file loaded then reset form
            '---------------------------------
            If txtFile.Text = "" Then
                ResetForm()
            End If

            ' Listeners are told the viewer is going away before TopMost is cleared. RaiseEvent
            ' does nothing when no handler is attached.
            RaiseEvent ClosedTiffViewer()
            Me.TopMost = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same BrowseFiles path as the popFileLoadScannedImage menu item.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnBrowse.Click

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '--------------------------
            'browse to file to display
            '--------------------------
            BrowseFiles()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try


    End Sub


    ''' <summary>
    ''' The zoom handlers delegate to ZoomIn and ZoomOut. Only the logging and timing wrapper lives
    ''' here.
    ''' </summary>
    Private Sub tsOptionsZoomIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles tsOptionsZoomIn.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '-----------
            'view zoomin
            '-----------
            ZoomIn()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try


    End Sub

    Private Sub tsOptionsZoomOut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles tsOptionsZoomOut.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '------------
            'view zoomout
            '------------
            ZoomOut()


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Each of the four page navigation handlers is a thin wrapper around its helper. The previous
    ''' and next handlers are also reached from the keyboard through ProcessCmdKey.
    ''' </summary>
    Private Sub tsOptionsFirstPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles tsOptionsFirstPage.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '----------------------
            'view first page of tif
            '----------------------
            FirstPage()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Also reached by the Left arrow key, through PerformClick in ProcessCmdKey.
    ''' </summary>
    Private Sub tsOptionsPreviousPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles tsOptionsPreviousPage.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '-------------------------
            'view previous page of tif
            '-------------------------
            PreviousPage()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Also reached by the Right arrow key, through PerformClick in ProcessCmdKey.
    ''' </summary>
    Private Sub tsOptionsNextPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles tsOptionsNextPage.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '---------------------
            'view next page of tif
            '---------------------
            NextPage()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    Private Sub tsOptionsLastPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles tsOptionsLastPage.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '---------------------
            'view last page of tif
            '---------------------
            LastPage()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Also reached by the Space key, through PerformClick in ProcessCmdKey.
    ''' </summary>
    Private Sub tsOptionsSelectCurrentPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles tsOptionsSelectCurrentPage.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '-----------------------
            'select current tif page
            '-----------------------
            SelectCurrentPage()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' SelectAll(True) changes the selection state of every page. ShowPage then redraws the current
    ''' page so the display matches that new state.
    ''' </summary>
    Private Sub tsOptionsSelectAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles tsOptionsSelectAll.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '------------------
            'select all tif pages
            '------------------
            SelectAll(True)
            ' Without this call the visible page would keep showing its old selection state until
            ' the next navigation.
            ShowPage()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors Select All with False. ShowPage is again needed so the current page shows that it is
    ''' no longer selected.
    ''' </summary>
    Private Sub tsOptionsDeselectAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles tsOptionsDeselectAll.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '---------------------
            'deselect all tif pages
            '---------------------
            SelectAll(False)
            ' Redraw the current page with its cleared selection.
            ShowPage()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Also called directly from the Load handler. It redraws the page and centers pnlControls
    ''' horizontally inside pnlMain.
    ''' </summary>
    Private Sub pnlMain_Resize(ByVal sender As Object, ByVal e As EventArgs) _
        Handles pnlMain.Resize

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '--------------------------------------
            'center select panel after panel resize
            '--------------------------------------
            If pnlMain.Height > 0 And pnlMain.Width > 0 Then
                ShowPage()
                ' The "/" operator gives a Double, and CInt rounds it using banker's rounding.
                ' With pnlMain 800 wide and pnlControls 300 wide, Left becomes 250. A width
                ' difference of 501 gives 250.5, which rounds to 250, while 503 gives 251.5, which
                ' rounds to 252. If pnlControls is wider than pnlMain, Left becomes negative.
                pnlControls.Left = CInt((pnlMain.Width - pnlControls.Width) / 2)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Runs before the focused control sees a command key, so this is where the arrow and Space
    ''' keys are taken over for page browsing. The wrapper runs on every key routed through here, so
    ''' each of those keystrokes writes an Enter entry and a timing log.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' The logged arguments here are the window message and the key data, not a sender and
        ' event arguments.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {msg, keyData}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            '-----------------------------------------
            'if arrow keys pressed (for way to browse)
            '-----------------------------------------
            If Not (tsMainFile.Down = True Or
                    tsMainPages.Down = True Or
                    IsANoteBeingEdited() = True) Then

                ' The keys are not taken over while tsMainFile or tsMainPages is pressed down, or
                ' while IsANoteBeingEdited reports an edit, so those keys keep their normal
                ' meaning there. Or does not short-circuit, so IsANoteBeingEdited is called even
                ' when one of the buttons is down.
                Select Case keyData
                    ' keyData carries modifier flags. Shift+Right is Keys.Right Or Keys.Shift, so
                    ' it matches no Case here and goes to the base processing.
                    Case Keys.Right
                        '-----------
                        'next tif page
                        '-----------
                        tsOptionsNextPage.PerformClick()
                        Return True

                    Case Keys.Left
                        '---------------
                        'previous tif page
                        '---------------
                        tsOptionsPreviousPage.PerformClick()
                        Return True

                    Case Keys.Space
                        '-------------
                        'select current tif page
                        '-------------
                        tsOptionsSelectCurrentPage.PerformClick()
                        Return True

                End Select
            End If

            ' A key that ran a page action is marked as handled above. Any other key reaches the
            ' base processing.
            Return MyBase.ProcessCmdKey(msg, keyData)


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Function

    ''' <summary>
    ''' Handles popFileLoadScannedImage despite the spelling of the method name. It shares
    ''' BrowseFiles with the Browse button.
    ''' </summary>
    Private Sub popFileLoadScanngedImage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles popFileLoadScannedImage.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '------------------
            'load scanned image
            '------------------
            BrowseFiles()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try


    End Sub

    ''' <summary>
    ''' Does the same reset and notification steps as FormClosing, then hides the form instead of
    ''' closing it, so the form instance stays available to be shown again.
    ''' </summary>
    Private Sub popFileExit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles popFileExit.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '---------------------------------
            'if no file loaded then reset form
            '---------------------------------
            If txtFile.Text = "" Then
                ResetForm()
            End If

            RaiseEvent ClosedTiffViewer()
            Me.TopMost = False
            ' Hide does not raise FormClosing, so the reset and the ClosedTiffViewer event happen
            ' only once on this path.
            Me.Hide()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try


    End Sub

    ''' <summary>
    ''' Handles KeyDown on the text box, the Browse button and the form itself. It records whether
    ''' Shift was held with the key just pressed, in the shared flag bSHIFTPressed.
    ''' </summary>
    Private Sub btnSelect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtFile.KeyDown, btnBrowse.KeyDown, Me.KeyDown

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            '---------------
            'check for SHIFT
            '---------------
            bSHIFTPressed = e.Shift

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Clears the flag on the release of any key, not only Shift. For example, holding Shift and
    ''' tapping another key sets it True on the press and False on the release, while Shift is still
    ''' down.
    ''' </summary>
    Private Sub btnSelect_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtFile.KeyUp, btnBrowse.KeyUp, Me.KeyUp

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            '---------------
            'check for SHIFT
            '---------------
            bSHIFTPressed = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub
#End Region

End Class
