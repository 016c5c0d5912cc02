' A dialog for creating or editing one client's interest process, and for viewing it read-only.
' The constructor fills every picker from stored procedures through LoadOptions. Only when a
' process ID above zero is passed does it then call LoadProcess, which selects and checks those
' same items by matching IDs. That is why LoadOptions has to run first. Save validates the inputs,
' copies them into an InterestProcess object and saves it, setting DialogResult to OK only when
' that save succeeds.
Imports AlmeVo.FormatFunctions
Imports AlmeVo.cSharedFunctions
Imports AlmeVo.ValidationFunctions
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums

Public Class frmConfigureInterestProcess

#Region "Declarations"

    ''' <summary>
    ''' The client whose posting codes and cost centers are loaded; it is also written onto the
    ''' process before saving.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Zero or less means a new process, so LoadProcess is not called and mProc stays Nothing until
    ''' Save.
    ''' </summary>
    Private mProcessID As Integer = 0
    ''' <summary>
    ''' The row the edited InterestProcess is built from.
    ''' </summary>
    Private mProcDR As DataRow = Nothing
    Private mProc As InterestProcess
    ''' <summary>
    ''' Holds both the "PostingCodes" and "CC" tables, filled by LoadOptions.
    ''' </summary>
    Private mDSPostingCodes As New DataSet
    ''' <summary>
    ''' Also read by the radio-button handler, so the cost center list stays disabled when a load
    ''' checks a radio button.
    ''' </summary>
    Private mReadOnly As Boolean = False
    ''' <summary>
    ''' True only once the run-process list has loaded; Save uses it so a failed load cannot wipe
    ''' the saved links.
    ''' </summary>
    Private mRunProcessesLoaded As Boolean = False

#End Region

#Region "Ctor"
    Public Sub New(ByVal iClientID As Integer, ByVal iProcessID As Integer, ByVal dr As DataRow, ByVal bReadOnly As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID
        mProcessID = iProcessID
        mProcDR = dr
        mReadOnly = bReadOnly
        ' Must come before LoadProcess, which selects items by ID among those added here.
        LoadOptions()
        If mProcessID > 0 Then
            LoadProcess()
        End If
        ' Read-only mode locks every input and hides Save, so Cancel, relabelled Close, is the
        ' only way out.
        If bReadOnly Then
            txtDescription.ReadOnly = True
            txtMinBal.ReadOnly = True
            txtPercent.ReadOnly = True
            txtProcessName.ReadOnly = True
            cmbInterestPeriods.Enabled = False
            cmbInterestPostingCode.Enabled = False
            clbPostingCodes.Enabled = False
            ndDayCount.Enabled = False
            ndLag.Enabled = False
            btnSave.Visible = False
            btnCancel.Text = "Close"
        End If
    End Sub
#End Region

#Region "Methods"

    Private Function LoadOptions() As Boolean
        Try
            Dim strSQL As String = ""
            Dim strError As String = ""

            strSQL = "SELECT * FROM PostingCodes WHERE IsDeleted = 0 AND SystemHidden = 0 AND ClientID = " & iNull(mClientID)
            strSQL = "EXEC LoadPostingCodes " & iNull(mClientID)
            If DT.SelectFill(strSQL, "PostingCodes", mDSPostingCodes, strError) = False Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If
            ' Sorted by posting code; payment-type codes are left out of both lists, so a process
            ' can never apply to or post to them.
            For Each dr As DataRow In mDSPostingCodes.Tables("PostingCodes").Select("", "PostingCode")
                If iNull(dr.Item("Type")) <> PostingCodeTypes.Payments Then
                    Dim CBO As New SharedObjects.ComboObj(CInt(iNull(dr.Item("PostingCodeID"))), sNull(dr.Item("PostingCode")))
                    CBO.Tag = bNull(dr.Item("InterestFlag"))
                    ' The same ComboObj instance goes into both lists; its Tag holds the code's
                    ' interest flag, which sets the default check state. LoadProcess overrides
                    ' that state when an existing process is edited.
                    clbPostingCodes.Items.Add(CBO, bNull(CBO.Tag))
                    cmbInterestPostingCode.Items.Add(CBO)
                End If
            Next

            ' These IDs are the values stored in and matched against the process's Interval: 0
            ' Month, 1 Day, 2 Year.
            cmbInterestPeriods.Items.Add(New SharedObjects.ComboObj(0, "Month"))
            cmbInterestPeriods.Items.Add(New SharedObjects.ComboObj(1, "Day"))
            cmbInterestPeriods.Items.Add(New SharedObjects.ComboObj(2, "Year"))

            strSQL = "EXEC LoadCostCenters " & iNull(mClientID)
            ' A failure here shows a message and returns False.
            If DT.SelectFill(strSQL, "CC", mDSPostingCodes, strError) = False Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If
            For Each dr As DataRow In mDSPostingCodes.Tables("CC").Rows
                ' Shown as number, a dash, then name, while the ID stays the cost center ID used
                ' for matching and saving.
                Dim CBO As New SharedObjects.ComboObj(CInt(iNull(dr.Item("CostCenterID"))), sNull(dr.Item("CostCenterNumber")) + "-" + sNull(dr.Item("CostCenterName")))
                cmbCostCenters.Items.Add(CBO)
            Next

            ' Run Interest Processes
            Dim ds As New DataSet
            clstRunInterestProcesses.Items.Clear()
            strSQL = "EXEC LoadRunInterestProcesses"
            ' If this fails, a message is shown, the list stays empty and loading carries on.
            If DT.SelectFill(strSQL, "IP", ds, strError) Then
                For Each dr As DataRow In ds.Tables("IP").Rows
                    ' Each item carries the run process ID as its Value, which LoadProcess matches
                    ' against and Save writes back.
                    clstRunInterestProcesses.Items.Add(New Common_Objects.ListItem(sNull(dr.Item("ProcessName")), iNull(dr.Item("RunProcessID"))))
                Next dr
                mRunProcessesLoaded = True
            Else
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return False
        End Try
        Return True

    End Function

    Private Function LoadProcess() As Boolean
        mProc = New InterestProcess(mProcDR)
        txtProcessName.Text = mProc.Name
        txtDescription.Text = mProc.Description
        txtPercent.Text = mProc.Percentage
        txtMinBal.Text = mProc.MinimumBalance
        ndDayCount.Value = mProc.DaysLate
        ' Clamped because a NumericUpDown throws when given a value below its Minimum; with a
        ' minimum of 1 and a stored lag of 0, 1 is shown.
        ndLag.Value = Math.Max(ndLag.Minimum, mProc.LagDays)
        For Each CBO As SharedObjects.ComboObj In cmbInterestPostingCode.Items
            If CBO.ID = mProc.InterestPostingCodeID1 Then
                cmbInterestPostingCode.SelectedItem = CBO
            End If
        Next

        ' Checking a radio button raises rdoByCharge_CheckedChanged, which enables or clears the
        ' cost center list. Values other than these two leave both radio buttons as the designer
        ' set them.
        If mProc.CostCenterOption = 0 Then
            rdoByCharge.Checked = True
        ElseIf mProc.CostCenterOption = InterestProcess.CostCenterOptions.UseSelected Then
            rdoSelected.Checked = True
            For Each CBO As SharedObjects.ComboObj In cmbCostCenters.Items
                If CBO.ID = mProc.CostCenterID Then
                    cmbCostCenters.SelectedItem = CBO
                    Exit For
                End If
            Next
        End If
        ' Every item is set explicitly, so the interest-flag defaults from LoadOptions are
        ' replaced by the process's own list of applied codes.
        For iIter As Integer = 0 To clbPostingCodes.Items.Count - 1
            Dim CBO As SharedObjects.ComboObj = clbPostingCodes.Items.Item(iIter)
            If mProc.AppliedPostingCodes.Contains(CBO.ID) Then
                clbPostingCodes.SetItemChecked(iIter, True)
            Else
                clbPostingCodes.SetItemChecked(iIter, False)
            End If
        Next
        For Each CBO As SharedObjects.ComboObj In cmbInterestPeriods.Items
            If CBO.ID = mProc.Interval Then
                cmbInterestPeriods.SelectedItem = CBO
                Exit For
            End If
        Next
        cboRunDays.SelectedIndex = mProc.TargetRunDay
        ' Links are fetched here and then matched by ID; a linked ID not present in the list is
        ' silently skipped.
        mProc.LoadLinkedRunInterestProcesses()
        For Each RunInterestProcessID As Integer In mProc.RunInterestProcesses
            For iIter As Integer = 0 To clstRunInterestProcesses.Items.Count - 1
                If CType(clstRunInterestProcesses.Items(iIter), Common_Objects.ListItem).Value = RunInterestProcessID Then
                    clstRunInterestProcesses.SetItemChecked(iIter, True)
                    Exit For
                End If
            Next
        Next
    End Function

    Private Sub ndDayCount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ndDayCount.ValueChanged

    End Sub

    ''' <summary>
    ''' Digits and backspace pass, and one decimal point is allowed: typing "." into "12.5" is
    ''' ignored. Pasted text bypasses this, which is why Save checks IsNumeric again.
    ''' </summary>
    Private Sub txtPercent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPercent.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If e.KeyChar = "." Then
                If sender.Text.Contains(CChar(".")) Then e.Handled = True
            ElseIf e.KeyChar <> ChrW(Keys.Back) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Each check in turn shows a message, focuses the offending control and leaves without
        ' saving, so the first failing field is the one reported.
        If txtProcessName.Text.Trim = "" Then
            MsgBox("Please enter a process name.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            txtProcessName.Focus()
            Exit Sub
        End If

        If cmbInterestPostingCode.SelectedItem Is Nothing Then
            MsgBox("Please select a posting code to post charges to.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            cmbInterestPostingCode.Focus()
            Exit Sub
        End If

        If rdoSelected.Checked And cmbCostCenters.SelectedItem Is Nothing Then
            MsgBox("Please select a cost center for posting charges.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            cmbCostCenters.Focus()
            Exit Sub
        End If

        If txtPercent.Text = "" Then
            MsgBox("Please enter an percentage amount with which to calculate interest.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            txtPercent.Focus()
            Exit Sub
        End If

        If cmbInterestPeriods.SelectedItem Is Nothing Then
            MsgBox("Please select an interval for with which to calculate interest.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            cmbInterestPeriods.Focus()
            Exit Sub
        End If

        If Not IsNumeric(txtPercent.Text.Trim) Then
            MsgBox("Please enter an percentage amount with which to calculate interest.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            txtPercent.Focus()
            Exit Sub
        End If

        ' Only a new process reaches here with mProc unset; an edited one keeps the object built
        ' from the row.
        If mProc Is Nothing Then mProc = New InterestProcess

        ' Applied posting codes are rebuilt from the checked items each time, replacing the
        ' earlier list rather than adding to it.
        Dim alPostingCode As New ArrayList

        For Each CBO As SharedObjects.ComboObj In clbPostingCodes.CheckedItems
            alPostingCode.Add(CBO.ID)
        Next
        mProc.AppliedPostingCodes = alPostingCode

        mProc.ClientID = mClientID
        mProc.DaysLate = ndDayCount.Value
        ' A blank or non-numeric minimum balance is saved as 0, and the box is reset to show that.
        If IsNumeric(txtMinBal.Text) Then
            mProc.MinimumBalance = CDec(txtMinBal.Text)
        Else
            mProc.MinimumBalance = 0
            txtMinBal.Text = 0
        End If
        mProc.InterestPostingCodeID1 = CType(cmbInterestPostingCode.SelectedItem, SharedObjects.ComboObj).ID
        mProc.Description = txtDescription.Text
        mProc.Name = txtProcessName.Text
        mProc.LagDays = ndLag.Value
        If rdoByCharge.Checked Then
            mProc.CostCenterOption = InterestProcess.CostCenterOptions.UseCharge
        ElseIf rdoSelected.Checked Then
            mProc.CostCenterOption = InterestProcess.CostCenterOptions.UseSelected
        End If

        ' Reset first, so switching from a selected cost center to "by charge" does not keep the
        ' old center ID.
        mProc.CostCenterID = 0
        If mProc.CostCenterOption = InterestProcess.CostCenterOptions.UseSelected Then
            If cmbCostCenters.SelectedItem IsNot Nothing Then
                mProc.CostCenterID = CType(cmbCostCenters.SelectedItem, SharedObjects.ComboObj).ID
            End If
        End If

        ' Safe to convert here because the IsNumeric check above has already passed.
        mProc.Percentage = CDec(txtPercent.Text)
        mProc.Interval = CInt(CType(cmbInterestPeriods.SelectedItem, SharedObjects.ComboObj).ID)
        mProc.TargetRunDay = cboRunDays.SelectedIndex

        ' Links are replaced, not merged, with the checked items, when the list was loaded.
        If mRunProcessesLoaded Then
            mProc.RunInterestProcesses.Clear()
            For Each item As Common_Objects.ListItem In clstRunInterestProcesses.CheckedItems
                mProc.RunInterestProcesses.Add(CInt(item.Value))
            Next
        End If

        Dim strErr As String = ""
        If mProc.Save(True, strErr) = False Then

            MsgBox(strErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            ' None keeps the dialog open so the user can correct the input and save again.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ndPostingDay_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Builds an ordinal with a trailing space from the last digit, with 11 to 13 special-cased: 1
    ''' gives "1st ", 11 gives "11th ", 22 gives "22nd ", 13 gives "13th ".
    ''' </summary>
    Private Function GetDayString(ByVal input As Integer) As String
        If input.ToString.EndsWith("1") And input <> 11 Then
            Return input.ToString & "st "
        ElseIf input.ToString.EndsWith("2") And input <> 12 Then
            Return input.ToString & "nd "
        ElseIf input.ToString.EndsWith("3") And input <> 13 Then
            Return input.ToString & "rd "
        Else
            Return input.ToString & "th "
        End If
    End Function

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Handles both radio buttons. In read-only mode the list stays disabled whichever button is
    ''' checked.
    ''' </summary>
    Private Sub rdoByCharge_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoByCharge.CheckedChanged, rdoSelected.CheckedChanged
        If mReadOnly Then
            cmbCostCenters.Enabled = False
            Exit Sub
        End If
        If rdoByCharge.Checked Then
            ' Clearing the selection keeps a hidden cost center from being read later; Save also
            ' zeroes CostCenterID when this option is chosen.
            cmbCostCenters.SelectedItem = Nothing
            cmbCostCenters.Enabled = False
        Else
            cmbCostCenters.Enabled = True
        End If

    End Sub

#End Region

    Private Sub frmConfigureInterestProcess_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repaints the gradient over the whole client area on every paint, so it follows resizing.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
