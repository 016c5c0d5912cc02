' Drives the attachment strip, grid and repainting of the email alert form. Each attachment is
' shown as a Panel whose Tag holds an Attachment: clicking a panel records it in selAttachment,
' and the paint handler highlights whichever panel matches it. The remove commands change
' arAttachments, then rebuild the strip through ClearAttachmentPanel and LoadAttachments. The
' first grid column's header toggles every row's check box, and the form's paint, resize and
' splitter events keep the gradient background redrawn. Every handler logs failures with the
' declaring type and method name, message, stack trace, current user and start time, then
' rethrows.
Partial Public Class frmEmailAlert
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub AttachmentPanels_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim start As DateTime = Now
        Try
            Dim p As Panel
            ' Any sender is assumed to be a Panel; another type fails the implicit conversion and
            ' goes to the log-and-rethrow path.
            p = sender

            selAttachment = p
            ' Refreshing the container repaints every attachment panel, so the old selection loses
            ' its highlight and the new one gains it.
            pnlAttachments.Refresh()
        Catch ex As Exception
            LogException(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name + "." + System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message.ToString, ex.StackTrace, gsCurrentLoggedInUser, start)
            Throw
        End Try
    End Sub
    Private Sub AttachmentPanels_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        'Purpose: Handles painting controls on screen there is an issue with pains not triggering when form is disposed
        Dim start As DateTime = Now
        Try
            ' The font is disposed at the end of each paint pass. Senders that are not Panels
            ' tagged with an Attachment draw nothing.
            Using f As New Font("Tahoma", 7, FontStyle.Regular)

            If TypeOf sender Is Panel Then
                If TypeOf CType(sender, Panel).Tag Is Attachment Then
                    Dim p As Panel
                    p = sender

                    Dim t As String
                    ' With more than one attachment, every panel gets a trailing ";", the last one
                    ' included. For example, with three attachments each of the three panels reads
                    ' "name;". A single attachment shows without a separator.
                    t = CStr(CType(CType(sender, Panel).Tag, Attachment).ToString & IIf(arAttachments.Count > 1, ";", ""))

                    ' The selected panel is filled with the system highlight colour and drawn in
                    ' highlight text. All other panels are drawn in black on their own background.
                    If sender Is selAttachment Then
                        e.Graphics.FillRectangle(SystemBrushes.Highlight, p.ClientRectangle)
                        e.Graphics.DrawString(t, f, SystemBrushes.HighlightText, 0, 0)
                    Else
                        e.Graphics.DrawString(t, f, Brushes.Black, 0, 0)
                    End If
                End If
            End If
            End Using
        Catch ex As Exception
            LogException(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name + "." + System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message.ToString, ex.StackTrace, gsCurrentLoggedInUser, start)
            Throw
        End Try
    End Sub
    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        'Purpose: Removes a selected attachment from the email attachments
        Dim start As DateTime = Now
        Try
            ' If no panel is selected, selAttachment is Nothing and this line throws, which is
            ' logged and rethrown.
            arAttachments.Remove(selAttachment.Tag)
            ' The handlers are detached before the panel is dropped, so the removed panel no
            ' longer raises paint or click events into this form.
            RemoveHandler selAttachment.Paint, AddressOf AttachmentPanels_Paint
            RemoveHandler selAttachment.Click, AddressOf AttachmentPanels_Click

            pnlAttachments.Controls.Remove(selAttachment)
            ClearAttachmentPanel()

            ' The strip is rebuilt from the updated arAttachments. The selection is then cleared
            ' because the old panel object is gone.
            LoadAttachments()
            selAttachment = Nothing
            pnlAttachments.Refresh()
        Catch ex As Exception
            LogException(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name + "." + System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message.ToString, ex.StackTrace, gsCurrentLoggedInUser, start)
            Throw
        End Try
    End Sub
    Private Sub RemoveAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveAllToolStripMenuItem.Click
        'Purpose: Clears all email attachments
        Dim start As DateTime = Now
        Try
            ' Only the list and the panel strip are cleared here; selAttachment is left as it is.
            arAttachments.Clear()
            ClearAttachmentPanel()
        Catch ex As Exception
            LogException(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name + "." + System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message.ToString, ex.StackTrace, gsCurrentLoggedInUser, start)
            Throw
        End Try
    End Sub
    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Purpose: Tells the user where the email settings are now maintained
        Dim start As DateTime = Now
        Try
            MsgBox("Email settings are now maintained in the 'Tools' menu, 'Email Settings' screen.", vbInformation + vbOKOnly, "Feature Change")
        Catch ex As Exception
            LogException(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name + "." + System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message.ToString, ex.StackTrace, gsCurrentLoggedInUser, start)
            Throw
        End Try
    End Sub
    Private Sub dgMain_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        'Purpose: Handles the Header mouse Clicke and sets check box for all rows
        Dim start As DateTime = Now
        Try
            ' Only the first column's header acts; clicks on other headers are ignored.
            If e.ColumnIndex = 0 Then
                dgMain.ClearSelection()
                ' EndEdit commits any pending cell edit first, so the bulk assignment below is not
                ' overwritten by an open editor.
                dgMain.EndEdit()
                For Each row As DataGridViewRow In dgMain.Rows
                    row.Cells(0).Value = bSelect
                Next
                ' The flag is flipped after use, so it always holds the value the next click will
                ' apply. For example, if bSelect is True, every row is checked, the flag becomes
                ' False, and the tooltip then offers "Uncheck All".
                bSelect = Not bSelect

                If bSelect = True Then
                    dgMain.Columns(0).HeaderText = "R"
                    dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
                Else
                    dgMain.Columns(0).HeaderText = "£"
                    dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
                End If
            End If
        Catch ex As Exception
            LogException(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name + "." + System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message.ToString, ex.StackTrace, gsCurrentLoggedInUser, start)
            Throw
        End Try
    End Sub
    Private Sub frmEmailAlert_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        'Purpose: Handles the form Paint event and calls the ThemeTools paint gradient function
        Dim start As DateTime = Now
        Try
            ' The gradient is drawn over the whole client rectangle on every paint.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LogException(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name + "." + System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message.ToString, ex.StackTrace, gsCurrentLoggedInUser, start)
            Throw
        End Try
    End Sub
    Private Sub frmEmailAlert_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        'Purpose: Handles the resizing of the form
        Dim start As DateTime = Now
        Try
            ' Refresh repaints the gradient at the form's new size once the user finishes
            ' resizing.
            Me.Refresh()
        Catch ex As Exception
            LogException(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name + "." + System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message.ToString, ex.StackTrace, gsCurrentLoggedInUser, start)
            Throw
        End Try
    End Sub
    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        'Purpose: Handles the splitter move event to ensure the screen is repainted
        Dim start As DateTime = Now
        Try
            ' Shrinking and then restoring the width by one pixel forces a resize and repaint. The
            ' net width is unchanged.
            Me.Width -= 1
            Me.Width += 1
        Catch ex As Exception
            LogException(System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name + "." + System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message.ToString, ex.StackTrace, gsCurrentLoggedInUser, start)
            Throw
        End Try
    End Sub
End Class
