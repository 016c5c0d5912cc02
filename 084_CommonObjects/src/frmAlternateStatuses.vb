''' <summary>
''' Maintains the list of alternate statuses, each an AlternateStatus object held directly in
''' lstStatuses. The constructor loads the rows through a stored procedure, and Switch toggles the
''' form between browse mode (Add/Edit/Delete links and Close) and input mode (text box, Save,
''' Cancel). Add and Edit enter input mode and record the action in mCurrActionType. Save and Cancel
''' read that field to decide what to do, then return to browse mode and reset it to NONE. Every
''' change is written at once through the object's own Save, so Close only ends the dialog.
''' </summary>
Public Class frmAlternateStatuses
    Inherits DevExpress.XtraEditors.XtraForm
   Private Enum StatusActionType
      NONE = 0
      Add = 1
      Edit = 2
   End Enum
	''' <summary>
	''' NONE means browse mode. If Save runs while this is NONE, it only validates the text and
	''' persists nothing.
	''' </summary>
	Private mCurrActionType As StatusActionType = StatusActionType.NONE
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
      Me.Icon = SharedObjects.Globals.Favicon
      'Initialize control population
      Dim sSQL As String = ""
      sSQL = "EXEC [LoadAlternateStatuses]"
      Dim dsAlts As New DataSet
      Dim sResp As String = ""
      ' On failure SelectFill leaves its message in sResp, which is shown. The form still opens
      ' with an empty list.
      If (Not Common_Objects.Globals.DT.SelectFill(sSQL, "AltStat", dsAlts, sResp)) Then
         MsgBox(sResp, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
      Else
         For Each dr As DataRow In dsAlts.Tables("AltStat").Rows
            ' The list displays each object's ToString, and the selection handler copies that same
            ' text into the text box.
            Dim oCurrStat As New AlternateStatus(dr)
            Me.lstStatuses.Items.Add(oCurrStat)
         Next
      End If
      ' The form starts in browse mode, with the text box, Save and Cancel disabled.
      Me.Switch(False)
	End Sub
   Private Sub frmAlternateStatuses_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
      ThemeTools.Functions.PaintGradient(MyBase.ClientRectangle, e)
   End Sub
   Private Sub lstStatuses_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
      Handles lstStatuses.SelectedIndexChanged
      Me.txtStatus.Text = ""
      If (Not Me.lstStatuses.SelectedItem Is Nothing) Then
         Me.txtStatus.Text = Me.lstStatuses.SelectedItem.ToString()
      End If
   End Sub
   Private Sub llAdd_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAdd.LinkClicked
      ' Clearing the selection means a later Cancel or Save in Add mode never touches an existing
      ' item.
      Me.lstStatuses.SelectedItem = Nothing
      Me.txtStatus.Text = String.Empty
      Me.Switch(True)
      Me.mCurrActionType = StatusActionType.Add
   End Sub
   Private Sub llEdit_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEdit.LinkClicked
      ' With nothing selected, Edit does nothing and the mode stays NONE.
      If (Not Me.lstStatuses.SelectedItem Is Nothing) Then
         Me.Switch(True)
         Me.mCurrActionType = StatusActionType.Edit
      End If
   End Sub
	Private Sub llDelete_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelete.LinkClicked
		If (Not Me.lstStatuses.SelectedItem Is Nothing) Then
         If (MsgBox("Are you sure that you wish to permanently delete this alternate status type?", _
                    MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = vbYes) Then
            Dim oStatusToDelete As AlternateStatus = Me.lstStatuses.SelectedItem
            ' The flag is set before Save so that Save persists a deletion. On failure it is
            ' reset, and the item stays in the list. It is removed from the list only after a
            ' successful save.
            oStatusToDelete.IsDeleted = True
            Dim sResp As String = ""
            If (Not oStatusToDelete.Save(sResp)) Then
               oStatusToDelete.IsDeleted = False
               MsgBox(sResp, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Else
               Me.lstStatuses.Items.Remove(oStatusToDelete)
            End If
         End If
		End If
	End Sub
   ''' <summary>
   ''' True enters input mode and False returns to browse mode. Close is disabled while input is
   ''' enabled, so Close can only end the dialog from browse mode.
   ''' </summary>
   Private Sub Switch(ByVal EnableInput As Boolean)
      'turn add, edit and delete on or off
      Me.llAdd.Enabled = Not EnableInput
      Me.llEdit.Enabled = Not EnableInput
      Me.llDelete.Enabled = Not EnableInput
      'enable display text textbox
      Me.txtStatus.Enabled = EnableInput
      Me.btnCancel.Enabled = EnableInput
      Me.btnSaveStatus.Enabled = EnableInput
      Me.btnClose.Enabled = Not EnableInput

      If (EnableInput) Then
         Me.txtStatus.Focus()
      End If
   End Sub
   Private Sub btnSaveStatus_Click(ByVal sender As Object, _
                                   ByVal e As EventArgs) Handles btnSaveStatus.Click
      Dim sResp As String = ""
      If (Me.IsValidated()) Then

         If (Me.mCurrActionType = StatusActionType.Add) Then
            Dim oNewStatus As New AlternateStatus(Me.txtStatus.Text)
            If (Not oNewStatus.Save(sResp)) Then
               MsgBox(sResp, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
               ' Leaving early keeps input mode and the typed text so the user can correct it and
               ' retry.
               Exit Sub
            Else
               Me.lstStatuses.Items.Add(oNewStatus)
               Me.lstStatuses.SelectedItem = oNewStatus
               Me.Switch(False)
               Me.mCurrActionType = StatusActionType.NONE
            End If
         ElseIf (Me.mCurrActionType = StatusActionType.Edit) Then
            Dim oEditStatus As AlternateStatus = Me.lstStatuses.SelectedItem
            oEditStatus.Status = Me.txtStatus.Text
            If (Not oEditStatus.Save(sResp)) Then
               MsgBox(sResp, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
               Exit Sub
            Else
               ' Removing and re-adding the item redraws it with its new text and moves it to the
               ' end of the list.
               Me.lstStatuses.Items.Remove(oEditStatus)
               Me.lstStatuses.Items.Add(oEditStatus)
               Me.lstStatuses.SelectedItem = oEditStatus
               Me.Switch(False)
               Me.mCurrActionType = StatusActionType.NONE
            End If
         End If
      End If

      ' A None result keeps a modal form open after the click. The early exits above skip this
      ' line.
      Me.DialogResult = DialogResult.None
   End Sub
   Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
      Me.Switch(False)
      If (Me.mCurrActionType = StatusActionType.Edit) Then
         ' Calling the handler directly refills the text box from the selected item, discarding
         ' the typed text. The item's Status was not changed, because Save never ran.
         Me.lstStatuses_SelectedIndexChanged(Me, EventArgs.Empty)
      ElseIf (Me.mCurrActionType = StatusActionType.Add) Then
         ' Clearing the selection and the text box discards what was typed.
         Me.lstStatuses.SelectedItem = Nothing
         Me.txtStatus.Text = String.Empty
      End If
      Me.mCurrActionType = StatusActionType.NONE
      Me.DialogResult = DialogResult.None
   End Sub
   Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
      ' OK closes a modally shown form. No pending changes exist here, since each action saved as
      ' it went.
      Me.DialogResult = DialogResult.OK
   End Sub
   Private Function IsValidated() As Boolean
      ' The empty check uses the untrimmed text, while the length check trims it. For example, 300
      ' characters that include 50 trailing spaces count as 250 and pass.
      If (Me.txtStatus.Text = "") Then
         MsgBox("You must enter a status text.", MsgBoxStyle.Information, "Entry Error")
         Me.txtStatus.Focus()
         Return False
      ElseIf (Me.txtStatus.Text.Trim.Length > 255) Then
         MsgBox("Alternate statuses have a maximum length of 255 characters.  Please shorten the text to continue.", MsgBoxStyle.Information, "Entry Error")
         Me.txtStatus.Focus()
         Return False
      End If
      Return True
   End Function
   Private Sub txtStatus_KeyPress(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStatus.KeyPress
      ' Enter produces character 13, which equals the value of Keys.Enter. Any exception raised
      ' along the save path is caught here and discarded without a message.
      Try
         ' PerformClick does nothing while Save is disabled, so Enter only
         ' saves in add or edit mode.
         If (Asc(e.KeyChar) = Keys.Enter) Then
            'set designated buttons and process form entries
            Me.btnSaveStatus.PerformClick()
         End If
      Catch ex As Exception
      End Try
   End Sub
End Class
