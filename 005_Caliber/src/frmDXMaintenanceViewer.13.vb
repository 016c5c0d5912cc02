' Runs the maintenance viewer's background work and its grid and toolbar helpers. Printing
' preparation, label printing, document merging and report printing each run on a
' BackgroundWorker. Their progress handlers write into the shared status form fStatus, and their
' completion handlers close it. Preparation keeps its result in bPrintPrepSuccess, builds
' documents from the shared pjItems list, and GetJobItemFromID searches that same list. Every
' method logs entry, logs a fault and rethrows it with the original stack, and logs elapsed
' milliseconds in Finally whether or not it fails.
Imports System.ComponentModel
Imports Common_Objects
Imports Common_Classes
Imports Common_Objects.Common
Imports DataCore
Imports AlmeVo.Enums
Imports Microsoft.Web.WebView2.WinForms
Imports DevExpress.XtraBars
Imports ToolTips

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl


#Region "Background Worker Events"

    ''' <summary>
    ''' Closes the status form when bwLog finishes. e is not inspected, so success, cancellation and
    ''' error all end the same way. If fStatus is Nothing, the resulting NullReferenceException is
    ''' logged and rethrown.
    ''' </summary>
    Private Sub bwLog_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bwLog.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            fStatus.Close()


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and generates documents for the items in pjItems through cppe. Only
    ''' the Boolean result survives in bPrintPrepSuccess, because sError and sHeaderMessage are
    ''' locals that go out of scope on return. An exception rethrown here is captured by the
    ''' BackgroundWorker and delivered to RunWorkerCompleted as e.Error rather than crashing the
    ''' thread.
    ''' </summary>
    Private Sub bwPrepPrinting_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bwPrepPrinting.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            Dim sError As String = ""
            Dim sHeaderMessage As String = String.Empty

            bPrintPrepSuccess = cppe.GenerateDocuments(pjItems, sError, sHeaderMessage, False, 0, 0)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by bwPrepPrinting and bwReport. Because ProgressChanged is raised on the thread that
    ''' started the worker, the label on fStatus can be set directly. A Nothing UserState
    ''' concatenates as an empty string, leaving only the blank lines and "Please wait...".
    ''' </summary>
    Private Sub bwPrepPrinting_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles bwPrepPrinting.ProgressChanged, bwReport.ProgressChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            fStatus.lblMessage.Text = e.UserState & vbNewLine & vbNewLine & "Please wait..."

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' One completion handler for four workers. It closes the status form without reading e.Error,
    ''' e.Cancelled or e.Result, so any outcome is handled identically here.
    ''' </summary>
    Private Sub bwPrepPrinting_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bwPrepPrinting.RunWorkerCompleted, bwLabels.RunWorkerCompleted, bwMerge.RunWorkerCompleted, bwReport.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            fStatus.Close()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Converts a merge callback's position into a bwMerge progress report, with a message that
    ''' already carries its own "Please wait..." suffix.
    ''' </summary>
    Private Sub DocumentMerged(index As Integer, total As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {index, total}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            ' In Visual Basic, / on two Integers yields a Double, which is converted to the
            ' Integer percent. For 3 of 10 that is 30. Total must be nonzero: 100
            ' / 0 gives Infinity, and its conversion throws OverflowException. ReportProgress also
            ' throws unless the worker reports progress.
            bwMerge.ReportProgress(CInt(index * 100 / total), "Merging Documents (" & index & " of " & total & ")" & vbNewLine & vbNewLine & "Please wait...")

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub


#End Region

#Region " Auto Notices "

    ''' <summary>
    ''' Worker body for label printing. e.Argument must be an ArrayList of AddLabelInfo, or the
    ''' CType fails. The labels are written to a temporary text file, which is then handed to the
    ''' Word label printer together with lblSet. Errors are reported with MsgBox from this worker
    ''' thread.
    ''' </summary>
    Private Sub bwLabels_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bwLabels.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            Dim ErrMsg As String = ""

            ' This inner Try turns any failure into a message box and swallows it, so these errors
            ' never reach the fault log or the completion handler's e.Error.
            Try

                Dim strTempFilename As String = ""
                Dim fTempStream As System.IO.FileStream = Nothing
                Dim tempWriter As System.IO.StreamWriter = Nothing
                Dim bTryNewFilename As Boolean = True
                Dim iTryCount As Integer = 0
                ' Tries tempLabels.txt, then tempLabels1.txt, tempLabels2.txt and so on, moving to
                ' the next name whenever deletion or opening throws. A failure is fatal only when
                ' iTryCount is above 20, so the 22nd failed attempt (tempLabels21.txt) shows the
                ' message and exits. Exit Sub still runs the outer Finally, so timing is logged.
                ' The loop ends otherwise only after tempWriter has been assigned.
                While bTryNewFilename
                    Try
                        ' IIf evaluates both branches and returns Object, and & turns it into
                        ' text. An iTryCount of 0 adds nothing and 3 adds "3".
                        strTempFilename = Globals.gUserSettingsPath & "\tempLabels" & IIf(iTryCount = 0, "", iTryCount.ToString) & ".txt"
                        If System.IO.File.Exists(strTempFilename) Then
                            ' A leftover file from an earlier run is removed here, because the
                            ' file is not deleted after printing. A locked leftover throws at this
                            ' point and sends the loop on to the next name.
                            System.IO.File.Delete(strTempFilename)
                        End If
                        fTempStream = New System.IO.FileStream(strTempFilename, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                        tempWriter = New System.IO.StreamWriter(fTempStream)
                        bTryNewFilename = False
                    Catch exFile As Exception
                        If iTryCount > 20 Then
                            ErrMsg = exFile.Message
                            MsgBox("Labels failed to print for the following reason:  " & ErrMsg, MsgBoxStyle.Exclamation, "Address Label Failure")
                            Exit Sub
                        End If
                    End Try
                    iTryCount += 1
                End While

                If Not tempWriter Is Nothing Then

                    ' The first line is the format header from lblSet, and each label line follows
                    ' it in the ArrayList's order.
                    tempWriter.WriteLine(lblSet.GetFormatHeader)

                    For Each lab As AddLabelInfo In CType(e.Argument, ArrayList)
                        ' Each label line gets a carriage return before the writer's own newline,
                        ' so every record ends in CR followed by CR LF. An empty ArrayList leaves
                        ' a file with only the header.
                        tempWriter.WriteLine(lab.GetTextLine(lblSet) & ControlChars.Cr)
                    Next

                    tempWriter.Flush()
                    ' Close also closes the underlying FileStream, which the writer owns. The file
                    ' is therefore released before its path is passed to PrintLabels.
                    tempWriter.Close()
                    tempWriter = Nothing
                    fTempStream = Nothing

                    GCwrap.Collect()
                    GCwrap.WaitForPendingFinalizers()

                    Application.DoEvents()

                    ' A False result shows whatever text ErrMsg holds after the call, under the
                    ' same title as the file-creation failure.
                    If Not CaliberPrinting.WordFunctions.PrintLabels(strTempFilename, lblSet, ErrMsg) Then
                        MsgBox("Labels failed to print for the following reason:  " & ErrMsg, MsgBoxStyle.Exclamation, "Address Label Failure")
                    End If

                End If
            Catch ex As Exception
                ErrMsg = ex.Message
                MsgBox("Labels failed to print for the following reason:  " & ErrMsg, MsgBoxStyle.Exclamation, "Address Label Failure")
            End Try


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

#End Region

#Region " Report "

    ''' <summary>
    ''' Runs PrintReport on the worker thread. Progress goes through the shared ProgressChanged
    ''' handler above, and completion closes fStatus.
    ''' </summary>
    Private Sub bwReport_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwReport.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            PrintReport()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

#End Region

#Region " SubRoutines "

    ''' <summary>
    ''' Resolves the objects that a maintenance problem refers to. All four outputs are reset to
    ''' Nothing first, so the caller never keeps values from an earlier call. The client is loaded
    ''' with the full lookup and the group with the plain one.
    ''' </summary>
    Private Sub GetHierarchyObjects(p As MaintenanceProblem, ByRef u As Unit, ByRef ca As CommonArea, ByRef g As Group, ByRef c As Client)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {p, u, ca, g, c}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            u = Nothing : g = Nothing : c = Nothing : ca = Nothing

            c = Globals.gCore.GetObjectFromIDFull(Core.MainObjectTypes.Client, p.ClientID)

            g = Globals.gCore.GetObjectFromID(Core.MainObjectTypes.Group, p.GroupID)

            ' At most one of u and ca is filled. A RefType of Unit sets only u, CommonArea sets
            ' only ca, and any other RefType leaves both Nothing.
            If p.RefType = ObjectTypes.Unit Then
                u = Globals.gCore.GetObjectFromID(Core.MainObjectTypes.Unit, p.RefID)
            ElseIf p.RefType = ObjectTypes.CommonArea Then
                ca = Globals.gCore.GetObjectFromID(Core.MainObjectTypes.CommonArea, p.RefID)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Searches pjItems linearly and returns the first item whose JobID matches, so with duplicate
    ''' IDs the earliest wins. An empty list or no match returns Nothing, and a Nothing list throws,
    ''' which is logged and rethrown.
    ''' </summary>
    Private Function GetJobItemFromID(JobID As Integer) As PrintLetterJobItem
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {JobID}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            For Each pji As PrintLetterJobItem In pjItems
                If pji.JobID = JobID Then
                    Return pji
                End If
            Next
            Return Nothing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function

    Private Sub AdjustColumnBestFit()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            Dim Width As Integer = 0
            ' Each visible column gets one extra pixel unless vertical lines are explicitly False,
            ' so Default and True both count as lines shown.
            Dim extraWidth As Integer = If(gvMain.OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.False, 1, 0)
            For Each rowGridColumn As DevExpress.XtraGrid.Columns.GridColumn In gvMain.VisibleColumns
                Width += rowGridColumn.GetBestWidth + extraWidth
            Next
            ' Columns stretch only when the view is strictly wider than their combined best
            ' widths. For example, best widths of 80, 120 and 100 with lines shown total 303, so a
            ' 400-pixel view stretches them, while a 250-pixel or 303-pixel view keeps them at
            ' their own widths.
            gvMain.OptionsView.ColumnAutoWidth = gvMain.ViewRect.Width > Width

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub gvMain_ShowCustomizationForm(sender As Object, e As EventArgs) Handles gvMain.ShowCustomizationForm
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            ' The customization form may not exist when this event fires, so it is retitled only
            ' when present.
            If gvMain.CustomizationForm IsNot Nothing Then
                gvMain.CustomizationForm.Text = "Column Chooser"
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub frmDXMaintenanceViewer_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            ' Keeps the help icon 5 pixels from the control's right edge, leaving its vertical
            ' position unchanged. A width of 800 and an icon 24 wide gives X = 771.
            pbHelp.Location = New Point(Width - (pbHelp.Width + 5), pbHelp.Location.Y)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            ' Passes the clicked control itself to the tooltip function.
            ToolTipFunctions.GetNaviToolTip(sender)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub btnMaintenanceSuiteManager_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnMaintenanceSuiteManager.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            ' Appends a dashboard route with fixed query values to the configured base URL, and
            ' passes this control as the second argument.
            frmMain.OpenSuiteManagerURL(Globals.gSuiteManagerUrl & "#/dashboard?type=-1&id=-1&list=maintenance", Me)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub frmDXMaintenanceViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try

            ' The Suite Manager button is visible only when cloud hosted. This check runs once at
            ' load, so a later change to gisCloudHosted is not reflected.
            If Globals.gisCloudHosted Then
                btnMaintenanceSuiteManager.Visibility = BarItemVisibility.Always
            Else
                btnMaintenanceSuiteManager.Visibility = BarItemVisibility.Never
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

#End Region

End Class
