' A Windows dialog that creates or edits one client's late fee process. The constructor fills the
' posting code lists from the database first. When the process ID is positive, it then copies the
' saved process into the controls, and a read-only flag can lock the inputs. Save validates the
' inputs in a fixed order and copies them onto a LateFeeProcess object. That object is the loaded
' one, or a new one when none was loaded. It is then persisted, and the form reports OK only after
' a successful save.
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Imports AlmeVo

Public Class frmConfigureLateFeeProcess
    Inherits DevExpress.XtraEditors.XtraForm

    Private mClientID As Integer = 0
    Private mProcessID As Integer = 0
    ''' <summary>
    ''' Row describing an existing process; only LoadProcess reads it, to build mProc.
    ''' </summary>
    Private mProcDR As DataRow = Nothing
    ''' <summary>
    ''' Stays Nothing for a new process until Save creates it, so a repeated Save after a failure
    ''' reuses the same object.
    ''' </summary>
    Private mProc As LateFeeProcess

    ''' <summary>
    ''' Holds the "PostingCodes" table whose rows supply the items of both posting code lists.
    ''' </summary>
    Private mDSPostingCodes As New DataSet

    Public Sub New(ByVal iClientID As Integer, ByVal iProcessID As Integer, ByVal dr As DataRow, ByVal bReadonly As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        mClientID = iClientID
        mProcessID = iProcessID
        mProcDR = dr
        ' Must run before LoadProcess, which selects and checks items that only exist once this
        ' has added them; its False result is ignored, so loading continues with empty lists.
        LoadOptions()
        ' A zero or negative ID means a new process: the passed row is not read and the controls
        ' keep their designer defaults.
        If mProcessID > 0 Then LoadProcess()

        ' Locks the inputs, hides Save and relabels Cancel as Close, so the user can only view the
        ' process and dismiss the dialog.
        If bReadonly Then
            Me.txtDescription.ReadOnly = True
            Me.txtFixedFee.ReadOnly = True
            Me.txtMinBal.ReadOnly = True
            Me.txtPercent.ReadOnly = True
            Me.txtProcessName.ReadOnly = True
            Me.ndDayCount.Enabled = False
            Me.ndLag.Enabled = False
            Me.cmbLateFeePostingCode.Enabled = False
            Me.clbPostingCodes.Enabled = False
            Me.chkOnePerMonth.Enabled = False
            Me.btnSave.Visible = False
            Me.btnCancel.Text = "Close"
        End If

    End Sub

#Region "   Methods"

    Private Function LoadOptions() As Boolean
        Try
            Dim sSql As String = ""
            Dim sError As String = ""
            Dim clo As SharedObjects.ComboObj
            Dim dr As DataRow
            Dim drs() As DataRow

            ' Limits the list to this client's codes that are neither deleted nor system hidden.
            sSql = "SELECT * FROM PostingCodes WHERE IsDeleted = 0 AND SystemHidden = 0 AND ClientID = " & xNullFunctions.iNull(mClientID)

            ' On failure the error is shown and the lists stay empty.
            If Not (Globals.DT.SelectFill(sSql, "PostingCodes", mDSPostingCodes, sError)) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            ' An empty filter keeps every row; the sort argument orders them by PostingCode.
            drs = mDSPostingCodes.Tables("PostingCodes").Select("", "PostingCode")

            For Each dr In drs
                clo = New SharedObjects.ComboObj(xNullFunctions.iNull(dr("PostingCodeID")), xNullFunctions.sNull(dr("PostingCode")))
                ' The LateFeeFlag becomes each item's default check state, so a new process starts
                ' with the flagged codes already checked.
                clo.Tag = xNullFunctions.bNull(dr("LateFeeFlag"))
                clbPostingCodes.Items.Add(clo, xNullFunctions.bNull(clo.Tag))
                ' The same ComboObj instance is added to both lists.
                cmbLateFeePostingCode.Items.Add(clo)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return False
        End Try

        Return True

    End Function

    Private Function LoadProcess() As Boolean
        ' Builds the process from the row handed to the constructor.
        mProc = New LateFeeProcess(mProcDR)

        Me.txtProcessName.Text = mProc.Name
        Me.txtDescription.Text = mProc.Description
        Me.txtFixedFee.Text = mProc.FeeAmount
        Me.txtPercent.Text = mProc.Percentage
        Me.txtMinBal.Text = mProc.MinimumBalance
        Me.ndDayCount.Value = CDec(mProc.DaysLate)
        ' Raises a stored lag below the control's Minimum up to that minimum, since assigning an
        ' out-of-range Value to the up-down control would throw.
        ndLag.Value = Math.Max(ndLag.Minimum, CDec(mProc.LagDays))

        ' If the stored type is neither Fixed nor Percentage, neither radio button is changed.
        If mProc.FeeType = LateFeeProcess.FeeTypes.Fixed Then
            rdoFixed.Checked = True
        ElseIf mProc.FeeType = LateFeeProcess.FeeTypes.Percentage Then
            rdoPercentage.Checked = True
        End If

        Me.chkOnePerMonth.Checked = mProc.OncePerMonth

        Dim co As SharedObjects.ComboObj
        ' Matches on ID without stopping early; if no item matches, the combo keeps no selection
        ' and Save will demand one.
        For Each co In cmbLateFeePostingCode.Items
            If co.ID = mProc.LateFeePostingCodeID Then
                cmbLateFeePostingCode.SelectedItem = co
            End If
        Next

        Dim iLcv As Integer
        ' Sets every item explicitly so the LateFeeFlag defaults from LoadOptions are replaced by
        ' the saved list, checked only when its ID is in AppliedPostingCodes.
        For iLcv = 0 To clbPostingCodes.Items.Count - 1
            co = CType(clbPostingCodes.Items(iLcv), SharedObjects.ComboObj)
            If mProc.AppliedPostingCodes.Contains(co.ID) Then
                clbPostingCodes.SetItemChecked(iLcv, True)
            Else
                clbPostingCodes.SetItemChecked(iLcv, False)
            End If
        Next

    End Function

#End Region

#Region "Event handlers"

    Private Sub ndDayCount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ndDayCount.ValueChanged
    End Sub

    ''' <summary>
    ''' Lets through digits, backspace and a single decimal point; for example "." typed into "2.5"
    ''' is blocked because the text already contains one.
    ''' </summary>
    Private Sub txtFeeCharge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFixedFee.KeyPress, txtPercent.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If e.KeyChar = "." Then
                If CBool(sender.Text.Contains("."c)) Then
                    e.Handled = True
                End If
            ElseIf e.KeyChar = ChrW(Keys.Back) Then
                'Do Nothing
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order; the first failure shows a message, focuses the offending control and
    ''' leaves the dialog open without saving.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sError As String
        Dim lstPostingCodes As ArrayList
        Dim co As SharedObjects.ComboObj


        If Me.txtProcessName.Text.Trim() = "" Then
            MsgBox("Please enter a process name.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            txtProcessName.Focus()
            Exit Sub
        End If

        ' Blank is tested before IsNumeric so an empty box gets its own message.
        If Me.txtMinBal.Text = "" Then
            MsgBox("Please enter a minimum balance.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            txtMinBal.Focus()
            Exit Sub
        End If

        If Not IsNumeric(Me.txtMinBal.Text.Trim) Then
            MsgBox("Please enter a numeric minimum balance.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            txtMinBal.Focus()
            Exit Sub
        End If

        If Me.cmbLateFeePostingCode.SelectedItem Is Nothing Then
            MsgBox("Please select a posting code to post charges to.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            cmbLateFeePostingCode.Focus()
            Exit Sub
        End If

        ' Only the fee box for the selected type is validated; the other box is never read on
        ' save.
        If rdoPercentage.Checked Then
            If Me.txtPercent.Text = "" Then
                MsgBox("Please enter an percentage amount with which to calculate late fees.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                txtPercent.Focus()
                Exit Sub
            ElseIf Not IsNumeric(Me.txtPercent.Text.Trim) Then
                MsgBox("Please enter an percentage amount with which to calculate late fees.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                txtPercent.Focus()
                Exit Sub
            End If
        ElseIf rdoFixed.Checked Then
            If Me.txtFixedFee.Text = "" Then
                MsgBox("Please enter an amount to charge for late fees.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                txtFixedFee.Focus()
                Exit Sub
            ElseIf Not IsNumeric(Me.txtFixedFee.Text.Trim) Then
                MsgBox("Please enter a numeric amount to charge for late fees.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                txtFixedFee.Focus()
                Exit Sub
            End If
        End If

        If mProc Is Nothing Then
            mProc = New LateFeeProcess
        End If

        lstPostingCodes = New ArrayList
        ' CheckedItems yields the ComboObj instances, and only their IDs are kept as the applied
        ' codes.
        For Each co In clbPostingCodes.CheckedItems
            lstPostingCodes.Add(co.ID)
        Next

        mProc.AppliedPostingCodes = lstPostingCodes
        mProc.ClientID = mClientID
        mProc.DaysLate = Convert.ToInt32(Me.ndDayCount.Value)
        mProc.MinimumBalance = CDec(txtMinBal.Text)
        mProc.LateFeePostingCodeID = DirectCast(cmbLateFeePostingCode.SelectedItem, SharedObjects.ComboObj).ID
        mProc.Description = Me.txtDescription.Text
        mProc.Name = Me.txtProcessName.Text
        mProc.LagDays = Convert.ToInt32(Me.ndLag.Value)
        mProc.OncePerMonth = Me.chkOnePerMonth.Checked
        ' Only the chosen type's amount is written, so the other amount on mProc keeps its
        ' previous value.
        If rdoFixed.Checked Then
            mProc.FeeType = LateFeeProcess.FeeTypes.Fixed
            mProc.FeeAmount = CDec(Me.txtFixedFee.Text)
        ElseIf rdoPercentage.Checked Then
            mProc.FeeType = LateFeeProcess.FeeTypes.Percentage
            mProc.Percentage = CDec(Me.txtPercent.Text)
        End If

        sError = ""
        If Not mProc.Save(sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            ' Resetting to None keeps a modal dialog open so the user can correct the input after
            ' a failed save.
            Me.DialogResult = DialogResult.None
            Exit Sub
        End If

        ' Setting OK closes a modal dialog and tells the caller the process was saved.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub ndPostingDay_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Builds an ordinal with a trailing space from the last digit, with 11 to 13 forced to "th":
    ''' 22 gives "22nd ", 12 gives "12th ", 3 gives "3rd ".
    ''' </summary>
    Private Function GetDayString(ByVal input As Integer) As String
        If input.ToString().EndsWith("1") And input <> 11 Then
            Return input.ToString() & "st "
        ElseIf input.ToString().EndsWith("2") And input <> 12 Then
            Return input.ToString() & "nd "
        ElseIf input.ToString().EndsWith("3") And input <> 13 Then
            Return input.ToString() & "rd "
        Else
            Return input.ToString() & "th "
        End If
    End Function

    ''' <summary>
    ''' Both radio buttons share this handler, so each switch enables only the box that matches the
    ''' selected fee type.
    ''' </summary>
    Private Sub rdoFixed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFixed.CheckedChanged, rdoPercentage.CheckedChanged
        Me.txtFixedFee.Enabled = rdoFixed.Checked
        Me.txtPercent.Enabled = rdoPercentage.Checked
    End Sub

    ''' <summary>
    ''' Closes a modal dialog without saving.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Repaints the themed gradient across the whole client area on every paint.
    ''' </summary>
    Private Sub frmConfigureLateFeeProcess_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

#End Region

End Class
