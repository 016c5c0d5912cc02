' Edits invoice viewing settings and a shared custom note kept in the database. On load the stage
' list is built from the InvoiceStatuses enum, the note is read through the LoadCustomNote
' procedure, and the settings are copied into the controls. In read-only mode the inputs and the
' save button are disabled. Save copies the controls back into the held settings object, writes
' the note only if it loaded without error, and closes with OK. The memo is held to 250 characters
' both while typing and on save.
Imports DevExpress.Utils.VertAlignment
Imports Common_Objects
Public Class frmCaliberWebInvoiceSettings
    Private curInvoiceSettings As CaliberWebInvoiceSettings
    ''' <summary>
    ''' Starts as True but is always overwritten by the constructor argument.
    ''' </summary>
    Private bReadOnly As Boolean = True
    ''' <summary>
    ''' Set when the note fails to load, so Save does not overwrite the stored note with the empty
    ''' memo.
    ''' </summary>
    Private bNoteLoadFailed As Boolean = False

    Public Sub New(ByRef cwis As CaliberWebInvoiceSettings, [readOnly] As Boolean)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        curInvoiceSettings = cwis
        bReadOnly = [readOnly]
        ' A Nothing argument gets a fresh default object; the caller's ByRef variable is never
        ' assigned, so it stays Nothing.
        If cwis Is Nothing Then curInvoiceSettings = New CaliberWebInvoiceSettings

    End Sub
    Private Sub frmCaliberWebInvoiceSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stages must be loaded first because the loop below searches the combo items to select
        ' the saved stage.
        LoadInvoiceStages()
        LoadCustomNotes()
        With curInvoiceSettings
            If .ViewAllInvoices Then
                rAll.Checked = True
                cboInvoiceStatuses.SelectedIndex = -1
            Else
                rStage.Checked = True
                ' If no item's value matches the saved status, the combo is left with no
                ' selection.
                For Each li As ListItem In cboInvoiceStatuses.Items
                    If li.Value = .ViewInvoiceStatus Then
                        cboInvoiceStatuses.SelectedItem = li
                        Exit For
                    End If
                Next
            End If
            nudCurrent.Value = .CurrentPastDays
            nudPaid.Value = .PaidPastDays
            nudRejected.Value = .RejectedPastDays
            chkCheck.Checked = .ProvideCheckImage1
            chkStub.Checked = .ProvideStubImage1
        End With

        If bReadOnly Then
            Me.Text = Me.Text & " (read only)"
            cboInvoiceStatuses.Enabled = False
            rStage.Enabled = False
            rAll.Enabled = False
            nudCurrent.Enabled = False
            nudPaid.Enabled = False
            nudRejected.Enabled = False
            chkCheck.Enabled = False
            chkStub.Enabled = False
            btnSave.Enabled = False
        End If

    End Sub
    Private Sub LoadInvoiceStages()
        Dim sNames() As String
        Dim li As ListItem
        Dim stage As String

        ' GetNames returns names ordered by underlying value, and each item's value is its
        ' position here. It therefore equals the enum value only when the values run 0, 1, 2
        ' without gaps.
        sNames = [Enum].GetNames(GetType(AlmeVo.Enums.InvoiceStatuses))
        cboInvoiceStatuses.Items.Clear()
        For i = 0 To sNames.Length - 1
            ' Paid, rejected, held and catch-all statuses are kept out of the list, so only
            ' earlier workflow stages can be chosen.
            If Not sNames(i) = "ShowAllUnpaid" _
                    And Not sNames(i) = "OnHold" _
                    And Not sNames(i) = "Rejected" _
                    And Not sNames(i) = "Voided" _
                    And Not sNames(i) = "ShowAll" _
                    And Not sNames(i) = "PartiallyPaid" _
                    And Not sNames(i) = "FullyPaid" _
                    And Not sNames(i) = "Overpaid" Then
                stage = ""
                ' For example, "AwaitingAPApproval" is shown as "Awaiting AP Approval"; any name
                ' not listed is shown unchanged.
                Select Case sNames(i)
                    Case "ShowAllUnpaid"
                        stage = "Show All Unpaid"
                    Case "OnHold"
                        stage = "On Hold"
                    Case "PostedToGL"
                        stage = "Posted to GL"
                    Case "APApproved"
                        stage = "AP Approved"
                    Case "MgrApproved"
                        stage = "Mgr Approved"
                    Case "BoardApproved"
                        stage = "Board Approved"
                    Case "ReadyToPay"
                        stage = "Ready to Pay"
                    Case "PartiallyPaid"
                        stage = "Partially Paid"
                    Case "FullyPaid"
                        stage = "Fully Paid"
                    Case "AwaitingAPApproval"
                        stage = "Awaiting AP Approval"
                    Case "AwaitingMgrApproval"
                        stage = "Awaiting Mgr Approval"
                    Case "AwaitingBoardApproval"
                        stage = "Awaiting Board Approval"
                    Case "ShowAll"
                        stage = "Show All"
                    Case Else
                        stage = sNames(i)
                End Select
                li = New ListItem(stage, i)
                cboInvoiceStatuses.Items.Add(li)
            End If
        Next
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        With curInvoiceSettings
            .ViewAllInvoices = rAll.Checked
            ' The day counts and image flags are written for either view option.
            If rStage.Checked Then
                ' With no item selected in cboInvoiceStatuses, the stage keeps its previous value.
                If cboInvoiceStatuses.SelectedItem IsNot Nothing Then
                    ' Converts the stored position back to the enum, relying on the same
                    ' position-to-value match as the loader.
                    .ViewInvoiceStatus = CType(CType(cboInvoiceStatuses.SelectedItem, ListItem).Value, AlmeVo.Enums.InvoiceStatuses)
                End If
            End If
            .CurrentPastDays = CInt(nudCurrent.Value)
            .PaidPastDays = CInt(nudPaid.Value)
            .RejectedPastDays = CInt(nudRejected.Value)
            .ProvideCheckImage1 = chkCheck.Checked
            .ProvideStubImage1 = chkStub.Checked
        End With
        ' Skipping the save after a failed load keeps the stored note intact.
        If Not bNoteLoadFailed Then SaveCustomNote()

        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub LoadCustomNotes()
        Dim sErr As String = ""

        ' Type 0 is also used by SaveCustomNote, so both calls address the same note.
        Dim _params As OleDb.OleDbParameter() = New ArrayList() From {
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@Type")
            }.ToArray(GetType(OleDb.OleDbParameter))

        Dim result As String = ""

        Dim finError As String = ""
        Globals.DT.ExecuteSPScalarObject("LoadCustomNote", _params, result, finError)
        ' Any error message disables the memo and sets the flag that stops Save from writing it.
        If Not String.IsNullOrEmpty(finError) Then
            bNoteLoadFailed = True
            MemoEdit1.Enabled = False
            MsgBox(finError)
        End If
        If result Is Nothing Then result = ""
        MemoEdit1.Text = result.ToString()
    End Sub
    Private Sub SaveCustomNote()
        Dim params As ArrayList = New ArrayList
        Dim err As String = ""
        Dim note = MemoEdit1.Text.Trim

        ' Text of exactly 250 characters is unchanged; longer text keeps its first 250 characters.
        If note.Length >= 250 Then
            note = note.Substring(0, 250)
        End If

        params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@Type"))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, note, "@CustomNote"))

        ' A failed save only shows the message; the dialog still closes with OK.
        If Not Globals.DT.ExecuteSP("SaveCustomNote", CType(params.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), err) Then
            MsgBox(err)
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmCaliberWebInvoiceSettings_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub MemoEdit1_EditValueChanged(sender As Object, e As EventArgs) Handles MemoEdit1.EditValueChanged
        ' ReSharper disable once EmptyGeneralCatchClause
        Try
            ' Setting Text raises this event again, and the 250-character result re-enters the
            ' block harmlessly. The empty catch absorbs the exception Substring raises when
            ' trimming leaves fewer than 250 characters. For example, 251 characters ending in two
            ' spaces trim to 249, and the trimmed text stays.
            If MemoEdit1.Text.Length >= 250 Then
                MemoEdit1.Text = MemoEdit1.Text.Trim
                MemoEdit1.Text = MemoEdit1.Text.Trim.Substring(0, 250)
                ' Moves the caret to the end after the text is replaced.
                MemoEdit1.SelectionStart = 250
                MemoEdit1.SelectionLength = 1
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub MemoEdit1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MemoEdit1.KeyPress
        ' ReSharper disable once EmptyGeneralCatchClause
        Try
            If MemoEdit1.Text.Length >= 250 Then
                ' At the limit, letters and digits are swallowed. Other keys, such as Backspace,
                ' pass through after the text is cut to 250 with the caret at the end, so
                ' Backspace then deletes the last character.
                If Char.IsLetterOrDigit(e.KeyChar) Then
                    e.Handled = True
                    Exit Sub
                Else
                    MemoEdit1.Text = MemoEdit1.Text.Trim
                    MemoEdit1.Text = MemoEdit1.Text.Trim.Substring(0, 250)
                    MemoEdit1.SelectionStart = 250
                    MemoEdit1.SelectionLength = 1
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub
End Class
