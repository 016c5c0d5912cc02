' Runs the violation viewer's bulk letter printing, closes selected violations, toggles
' street-name sorting and sets up the grid context menu. A bulk print goes through several steps
' in order. It first scans the grid for a printable checked row, then reads override settings
' through a stored procedure and shows the filter dialog. Next it re-reads violation statuses,
' builds the shared pjItems list and shows any failures, then opens the status window and calls
' bwPrepPrinting_DoWork, which relies on bps, pjItems, cppe, fStatusComplex and mTopParent being
' set. Each handler runs inside a SimpleStopWatch, and on an exception it records the fault and
' rethrows.
Imports CaliberData
Imports CaliberPrinting
Imports AlmeVo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports ControlsLib
Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Custom Constructor "
#End Region

#Region " Methods "

#Region " Private "
#Region " Bulk Printing "


    Private Sub tsbRunBulkPrint_Click(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RunToolStripMenuItem.ItemClick, tsbRunBulkPrint.ItemClick
        Using swWatch As New SimpleStopWatch("Toolboxes.Violation Viewer.Bulk Print")
            Try
                BarManager1.CloseMenus()
                ' Committing the active cell editor first makes a checkbox ticked just before the
                ' click count in the colPrint checks below.
                Call gvMain.CloseEditor()
                ' RowCount counts only the rows the view currently shows, so a filter that hides
                ' every row lands here too.
                If gvMain.RowCount = 0 Then
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, "There is nothing to print. Check your filter settings and click the 'Reload' button.", "Nothing To Print", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' ExitMe stays True unless some row is checked, not "Monitored" and has a template
                ' name. The scan stops at the first such row, and when closed items are excluded a
                ' "Closed" row does not count.
                Dim ExitMe As Boolean = True

                If vs.IncludeClosedItemsFromBulkPrint Then
                    For x As Integer = 0 To gvMain.RowCount - 1
                        With CType(gvMain.GetRow(x), DataRowView).Row
                            If AlmeVo.xNullFunctions.bNull(.Item("colPrint"), 0) And
                                    AlmeVo.xNullFunctions.sNull(.Item("StatusText"), 0) <> "Monitored" And
                                    AlmeVo.xNullFunctions.sNull(.Item("TemplateName"), 0) <> "" Then
                                ExitMe = False
                                Exit For
                            End If
                        End With
                    Next
                Else
                    For x As Integer = 0 To gvMain.RowCount - 1
                        With CType(gvMain.GetRow(x), DataRowView).Row
                            If AlmeVo.xNullFunctions.bNull(.Item("colPrint"), 0) And
                                    AlmeVo.xNullFunctions.sNull(.Item("StatusText"), 0) <> "Monitored" And
                                    AlmeVo.xNullFunctions.sNull(.Item("StatusText"), 0) <> "Closed" And
                                    AlmeVo.xNullFunctions.sNull(.Item("TemplateName"), 0) <> "" Then
                                ExitMe = False
                                Exit For
                            End If
                        End With
                    Next
                End If

                If ExitMe Then
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, "There is nothing to print. You must first check at least one violation to print.", "Nothing To Print", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' The viewer's bulk settings are replaced with fresh ones before the dialog, and
                ' then with the dialog's own settings once it returns OK.
                bps = New BulkPrintSettings(Common_Objects.ViewerSettings.ViewerTypes.None)

                ' closedCheck defaults to True and is turned off only if the overrides procedure
                ' returns a row with SettingsValue 1 in its first table.
                Dim closedCheck As Boolean = True

                Dim sbError As String = ""

                Dim sds As New DataSet
                ' If the procedure call fails, both closedCheck and mMaxPrintJobItemCount keep
                ' their prior values. Only the first row of the second table sets the maximum job
                ' item count.
                If DT.ExecuteSPFill("[GetViolationBatchPrintOverrides]", "Overrides", sds, sbError) Then
                    If sds.Tables(0) IsNot Nothing Then
                        For Each dr As DataRow In sds.Tables(0).Rows
                            If xNullFunctions.iNull(dr("SettingsValue"), 0) = 1 Then closedCheck = False : Exit For
                        Next
                    End If
                    If sds.Tables(1) IsNot Nothing Then
                        For Each dr As DataRow In sds.Tables(1).Rows
                            mMaxPrintJobItemCount = xNullFunctions.iNull(dr("SettingsValue"), 0)
                            Exit For
                        Next
                    End If
                End If

                Dim frm As New frmBulkPrintFilter(bps, closedCheck, True)
                Dim sendLetterResultList As New List(Of Common_Objects.SendLetterResult)

                Dim PrinterName As String = pd.PrinterSettings.PrinterName
                Dim multipleTemplates As Boolean = False

                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

                    ' When the dialog asks to group by template, drl is sorted further down.
                    multipleTemplates = frm.GroupByTemplate

                    'We need to override the viewer's print settings here in case we want to reset them to print for this viewer
                    'but not restore the original settings
                    bps = frm.BulkSettings

                    Dim pj As New Common_Objects.PrintLetterJobItem

                    ' pjItems is shared with the printing step, so it is emptied here to keep
                    ' items from an earlier run out of this job.
                    pjItems.Clear()

                    Dim drl As New List(Of DataRow)
                    For vbk = 0 To gvMain.RowCount - 1
                        Dim dr As DataRow = CType(gvMain.GetRow(vbk), DataRowView).Row
                        'for performance, if autoload is down, that means the dataset is the same as what's on screen
                        'minimizing trips to the server probably is a good thing.
                        If Not tsbAutoLoad.Down Then
                            If AlmeVo.xNullFunctions.bNull(dr.Item("colPrint"), 0) Then
                                'what is the status? data has to jive with what's on screen, so no stale data getting printed.
                                Dim lngStatus As Integer = 0
                                Dim sqlStatus As String = "SELECT [Status] FROM [Violations] WHERE [ViolationID] = " & AlmeVo.xNullFunctions.iNull(dr.Item("ViolationID"), 1)
                                If Not DT.SelectScalarInteger(sqlStatus, lngStatus, sbError) Then
                                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, sbError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    Exit Sub
                                End If
                                If lngStatus <> 2 Then 'closed then
                                    drl.Add(dr)
                                End If
                            End If
                        Else
                            drl.Add(dr)
                        End If
                    Next

                    ' drl is reordered with DXViolationRowTemplateSorter before job numbers are
                    ' assigned, so JobID follows the sorted order.
                    If multipleTemplates Then
                        Dim orowsorter As DXViolationRowTemplateSorter = New DXViolationRowTemplateSorter
                        drl.Sort(orowsorter)
                    End If

                    Dim autoFail As Boolean = False
                    Dim jobCount As Integer = 0
                    If drl.Count > 0 Then
                        For Each dr As DataRow In drl
                            ' Rows that are unchecked or whose StatusText is "Monitored" produce
                            ' no job item and do not advance jobCount.
                            If AlmeVo.xNullFunctions.bNull(dr.Item("colPrint"), 0) And
                                    AlmeVo.xNullFunctions.bNull(dr.Item("StatusText") <> "Monitored", 0) Then
                                jobCount += 1


                                pj = New Common_Objects.PrintLetterJobItem
                                pj.JobItemType = Enums.ObjectTypes.Violation
                                pj.ID = xNullFunctions.iNull(dr.Item("ViolationID"), 0)
                                pj.ActionID = xNullFunctions.iNull(dr.Item("ViolationActionID"), 0)
                                pj.StageID = xNullFunctions.iNull(dr.Item("StageID"), 0)
                                pj.TemplateID = xNullFunctions.iNull(dr.Item("TemplateID"), 0)
                                pj.TemplateName = xNullFunctions.sNull(dr.Item("TemplateName"), 0)
                                pj.ClientID = xNullFunctions.iNull(dr.Item("ClientID"), 0)
                                pj.GroupID = xNullFunctions.iNull(dr.Item("GroupID"), 0)
                                ' JobID is a running number over included rows only. For example,
                                ' with three rows in drl where the second is unchecked, the first
                                ' and third rows get JobIDs 1 and 2.
                                pj.JobID = jobCount
                                pj.Tag = New Common_Objects.Violation(dr)

                                ' A missing action or template marks the item failed, but it is
                                ' still added to pjItems. The letter-hold flag takes precedence
                                ' over the other reasons. For example, ViolationNumber "V100" with
                                ' ActionID 0, TemplateID 5 and no hold gives "V100:No actions
                                ' taken."
                                If pj.ActionID = 0 Or pj.TemplateID = 0 Then
                                    autoFail = True
                                    pj.Failed = True
                                    pj.FailureMessage = AlmeVo.xNullFunctions.sNull(dr.Item("ViolationNumber"), 0) & ":"
                                    If xNullFunctions.bNull(dr.Item("ViolationLetterHold"), 0) Then
                                        pj.FailureMessage &= "Owner Account is on Violation Letter Hold per Delinquency"
                                    Else
                                        If pj.ActionID = 0 And pj.TemplateID = 0 Then
                                            pj.FailureMessage &= "No actions taken. No associated template."
                                        ElseIf pj.ActionID = 0 Then
                                            pj.FailureMessage &= "No actions taken."
                                        ElseIf pj.TemplateID = 0 Then
                                            pj.FailureMessage &= "No associated template."
                                        Else
                                            pj.FailureMessage &= "Unhandled Failure"
                                        End If
                                    End If
                                End If

                                pjItems.Add(pj)
                            End If
                        Next

                        ' abortPrint True means printing goes ahead. It turns False only when the
                        ' failure list dialog is closed with anything other than OK.
                        Dim abortPrint As Boolean = True
                        If autoFail Then
                            'let the user be aware of failures.
                            Dim errorList As List(Of Common_Objects.PrintLetterJobItem) = pjItems.FindAll(Function(c As Common_Objects.PrintLetterJobItem) c.Failed)
                            If errorList IsNot Nothing AndAlso errorList.Count > 0 Then
                                Dim ef As New frmBulkPrintErrorList(errorList)
                                If ef.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                                    abortPrint = False
                                End If
                            End If
                        End If

                        If abortPrint Then

                            ' The outermost ancestor control becomes the owner of the status
                            ' window, so the window is tied to the top-level form rather than to
                            ' this user control.
                            mTopParent = GetTopParent(Me)
                            cppe = New PrintEngine
                            fStatusComplex = New Common_Objects.frmStatusComplex("Generating violation letters.", True, True, False)
                            fStatusComplex.StartPosition = FormStartPosition.CenterScreen
                            fStatusComplex.Owner = mTopParent
                            fStatusComplex.Show(Me)
                            ' The prep routine is called directly, so it runs on this thread after
                            ' the status window has been shown.
                            Call bwPrepPrinting_DoWork()

                        Else

                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Bulk Print cancelled by User.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        End If

                    Else
                        ' This is reached when drl is empty. That happens when, with auto-load not
                        ' down, every checked row now reads as status 2 in the database.
                        Common_Objects.Globals.MessageBox_THREADSAFE(Me, "There were not any letters printed. Please refresh your viewer and try again.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                End If

            Catch ex As Exception
                ' The fault is recorded on the stopwatch and the exception is rethrown unchanged,
                ' so callers still see it.
                swWatch.StopWithFault(ex)
                Throw
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Walks Parent links upward and returns the last non-null parent. For a control in a panel on
    ''' a form, that is the form. A control with no parent, or Nothing, returns Nothing.
    ''' </summary>
    Private Function GetTopParent(currentControl As Control) As Control
        Using swWatch As New SimpleStopWatch("Toolboxes.Violation Viewer", prependClassName:=False)
            Try
                Dim pCtrl As Control = Nothing
                While currentControl IsNot Nothing
                    If currentControl.Parent IsNot Nothing Then pCtrl = currentControl.Parent Else Exit While
                    currentControl = currentControl.Parent
                End While
                Return pCtrl
            Catch ex As Exception
                swWatch.StopWithFault(ex)
                Throw
            End Try
        End Using
    End Function
#End Region

#End Region

#Region " Events "
#Region " Class "
    Private Sub SortByNameToolStripMenuItem_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SortByNameToolStripMenuItem.ItemClick
        Using swWatch As New SimpleStopWatch("Toolboxes.Violation Viewer")
            Try
                BarManager1.CloseMenus()
                ' The new sort choice is stored before any reload, so a triggered reload uses it.
                ' The settings are saved after the reload.
                vs.SortByStreetName = SortByNameToolStripMenuItem.Checked
                ' A reload happens only when auto-load is on and loading is not being suppressed.
                ' Otherwise the new order shows on the next manual reload.
                If vs.AutoLoad And Not bSuppressLoad Then
                    tsbReload.PerformClick()
                End If
                vs.Save()
            Catch ex As Exception
                swWatch.StopWithFault(ex)
                Throw
            End Try
        End Using
    End Sub
#End Region

#Region " gcMain "
    Private Sub ContextMenuStrip1_Closing(sender As Object, e As ToolStripDropDownClosingEventArgs) Handles ContextMenuStrip1.Closing
        Using swWatch As New SimpleStopWatch("Toolboxes.Violation Viewer", prependClassName:=False)
            Try
                ' bMulti is cleared every time the context menu closes, whatever item was picked.
                bMulti = False
            Catch ex As Exception
                swWatch.StopWithFault(ex)
                Throw
            End Try
        End Using
    End Sub


    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Using swWatch As New SimpleStopWatch("Toolboxes.Violation Viewer", prependClassName:=False)
            Try
                ' The mouse position is turned into grid coordinates so that a right-click on the
                ' column header panel cancels the menu entirely.
                Dim hi As GridHitInfo = gvMain.CalcHitInfo(gcMain.PointToClient(Control.MousePosition))
                If hi.InColumnPanel Then e.Cancel = True : Exit Sub

                ' Only the first selected row is checked. With no selection or with bulk print
                ' mode off, the "why red" item and its separator keep whatever visibility they had
                ' before.
                If gvMain.GetSelectedRows.Count > 0 And vs.BulkPrintMode Then
                    Dim dr As DataRow = CType(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row
                    ' The explanation item appears only for a row with an empty TemplateName in
                    ' bulk print mode.
                    If vs.BulkPrintMode = True And AlmeVo.xNullFunctions.sNull(dr.Item("TemplateName"), 0) = "" Then
                        WhyIsThisItemRedToolStripMenuItem.Visible = True
                        sep1.Visible = True
                    Else
                        WhyIsThisItemRedToolStripMenuItem.Visible = False
                        sep1.Visible = False
                    End If
                End If
            Catch ex As Exception
                swWatch.StopWithFault(ex)
                Throw
            End Try
        End Using
    End Sub

#End Region

#End Region

#Region " Context Menu "
    Private Sub CloseSelectedViolationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseSelectedViolationsToolStripMenuItem.Click
        Using swWatch As New SimpleStopWatch("Toolboxes.Violation Viewer")
            Try
                BarManager1.CloseMenus()

                ' raisedIDs holds Violation objects, not IDs, and is what the saved event
                ' receives.
                Dim raisedIDs As New ArrayList
                Try
                    ' bClosingViolations stays True for the length of the close loop and is reset
                    ' on both the normal and the exception path.
                    bClosingViolations = True
                    Dim sbE As String = ""


                    Dim dra As New List(Of DataRow)

                    ' In bulk print mode, every visible row ticked in colPrint is closed and the
                    ' grid selection is ignored. Otherwise only the selected rows are closed.
                    If BulkPrintModeToolStripMenuItem.Checked Then
                        For x As Integer = 0 To gvMain.RowCount - 1
                            Dim dr As DataRow = CType(gvMain.GetRow(x), DataRowView).Row
                            If AlmeVo.xNullFunctions.bNull(dr.Item("colPrint"), 0) Then
                                dra.Add(dr)
                            End If
                        Next
                    Else
                        For Each i As Integer In gvMain.GetSelectedRows()
                            Dim dr As DataRow = CType(gvMain.GetRow(i), DataRowView).Row
                            dra.Add(dr)
                        Next
                    End If

                    For Each dr As DataRow In dra
                        Dim tViolation As New Common_Objects.Violation(dr)
                        ' Violations already closed are skipped and are not passed to the saved
                        ' event.
                        If tViolation.Status <> Enums.ViolationStatuses.Closed Then
                            Dim tClient As Common_Objects.Client = gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, tViolation.ClientID)
                            ' A letter goes out on close only when the global setting and the
                            ' client's own flag are both on. The template ID and name come from
                            ' the client record.
                            Dim shouldSendLetterOnClose As Boolean = gMgmtCO.EnableSendLetterOnClose And tClient.SendLetterOnViolationClose
                            Dim currentOnCloseTemplateId As Integer = tClient.OnViolationCloseTemplateId
                            Dim onCloseTemplateName As String = gCore.LoadTemplateName(currentOnCloseTemplateId)

                            If Not tViolation.CloseFromViewer(sbE, shouldSendLetterOnClose, currentOnCloseTemplateId, onCloseTemplateName) Then
                                Dim msg As String = "This violation (" & tViolation.ViolationNumber & ") failed to close for the following reason: " & sbE & vbCrLf & vbCrLf & "Do you want to continue?"
                                ' Answering No stops the loop; violations closed earlier in this
                                ' loop still raise the saved event below.
                                If Common_Objects.Globals.MessageBox_THREADSAFE(Me, msg, "Closing Violation Failed", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                    Exit For
                                End If
                            End If
                            ' A violation is also added here when its close failed and the user
                            ' chose to continue, so it goes out with the saved event as well.
                            raisedIDs.Add(tViolation)
                        End If
                    Next
                    ' The saved event is raised once with everything collected, even if the list
                    ' is empty.
                    EventFactory.Factory.RaiseViolationSavedEvent(raisedIDs)
                    bClosingViolations = False
                Catch ex As Exception
                    ' Exceptions from the closing loop end here. The flag is reset, violations
                    ' closed so far raise the saved event, and the user is shown the error.
                    bClosingViolations = False
                    If raisedIDs.Count > 0 Then EventFactory.Factory.RaiseViolationSavedEvent(raisedIDs)
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, ex.Message, "Closing Violation Failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Catch ex As Exception
                swWatch.StopWithFault(ex)
                Throw
            End Try
        End Using
    End Sub

#End Region

#End Region

End Class
