' Shows the options dialog for a client's sign-in sheet report, restores and saves the user's
' choices, and then runs the report on a background worker. On load, the saved settings are read
' from a binary file in the user settings folder into curSet and copied onto the controls, and the
' district list is filled from the Units table. Next writes the controls back into curSet and
' saves them, validates, builds the report from curSet, and starts the worker. The worker runs the
' report and leaves its result in two fields, which the completion handler reads on the UI thread
' to show an error or open the report viewer.
Imports SharedObjects.Globals
Public Class frmSignInSheetOptions

    ''' <summary>
    ''' Stores the client's ID and name for the district query and the report, and sets the form
    ''' icon after the designer has built the controls.
    ''' </summary>
    Public Sub New(ByVal cID As Integer, ByVal cName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'added the icon
        Me.Icon = Favicon
        ClientID = cID
        ClientName = cName
    End Sub

    ''' <summary>
    ''' Goes into the district SQL as an integer and is passed to the report constructor.
    ''' </summary>
    Private ClientID As Integer
    Private ClientName As String
    ''' <summary>
    ''' Holds the settings restored in LoadSettings, updated by SaveSettings, and read field by
    ''' field in GenerateSignInSheet to build the report.
    ''' </summary>
    Private curSet As SignInSheetSettings = Nothing
    ''' <summary>
    ''' Created on the UI thread in GenerateSignInSheet and then run on the worker thread in
    ''' bwRun_DoWork.
    ''' </summary>
    Private rpt As Reports.SignInSheet = Nothing
    ''' <summary>
    ''' Set by the worker and read in bwRun_RunWorkerCompleted, so the result reaches the UI thread
    ''' without touching controls from the worker.
    ''' </summary>
    Private mReportResult As Boolean = False
    Private mReportErMsg As String = ""

    Private Sub frmSignInSheetOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts in the long format to match rDateLong, and the date radio handlers switch it
        ' later.
        dpDate.CustomFormat = "dddd, MMMM dd, yyyy"
        dpDate.Value = System.DateTime.Today
        ' LoadSettings clears and refills the column list, so the district column added by
        ' LoadDistrictNumberCombo must come after it or it would be wiped.
        LoadSettings()
        LoadDistrictNumberCombo()
        If curSet Is Nothing Then
            clstColumns.SetItemChecked(1, True)
            clstColumns.SetItemChecked(2, True)
            clstColumns.SetItemChecked(4, True)
        End If
        'added the CheckDeliquent box for reporting delinquency
        checkDelinqBoxEnable()
    End Sub
    Private Sub LoadSettings()


        Dim tStream As System.IO.FileStream = Nothing
        Dim tFormatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim MetricsSize() As Byte = Nothing

        ' A missing file, or any error while opening or deserializing it, leaves curSet as a new
        ' default SignInSheetSettings, so later code always finds curSet set.
        If System.IO.File.Exists(gUserSettingsPath & "signinsheet.bin") Then
            Try
                tStream = New System.IO.FileStream(gUserSettingsPath & "signinsheet.bin", System.IO.FileMode.Open)
                tFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ReDim MetricsSize(CInt(tStream.Length - 1))
                tStream.Read(MetricsSize, 0, MetricsSize.Length)
                ' The stream is rewound to the start before Deserialize, because the Read above
                ' left it at the end.
                tStream.Position = 0
                curSet = DirectCast(tFormatter.Deserialize(tStream), SignInSheetSettings)
                tStream.Close()
            Catch z As Exception
                If tStream IsNot Nothing Then tStream.Close()
                curSet = New SignInSheetSettings
            End Try
        Else
            curSet = New SignInSheetSettings
        End If
        chkClientName.Checked = curSet.ShowClientName
        chkTitle.Checked = curSet.ShowTitle
        txtTitle.Text = curSet.Title
        chkDate.Checked = curSet.ShowDate
        If curSet.DateType = AlmeVo.Enums.DateTypes.Long Then
            rDateLong.Checked = True
        Else
            rDateShort.Checked = True
        End If
        clstColumns.Items.Clear()
        ' Builds the column list in saved order: for each slot 0 to 13 it adds the first column
        ' whose order equals that slot, checked by its saved flag. For example, with
        ' LineNumberOrder 0 and OwnerNameOrder 1, "Line Numbers" comes first and "Owner Name"
        ' second. If two columns share an order only the earlier branch is added, and a column
        ' whose order is outside 0 to 13 is left out.
        For I As Integer = 0 To 13
            If curSet.LineNumberOrder = I Then
                clstColumns.Items.Add("Line Numbers", curSet.LineNumber)
            ElseIf curSet.OwnerNameOrder = I Then
                clstColumns.Items.Add("Owner Name", curSet.OwnerName)
            ElseIf curSet.UnitAddressOrder = I Then
                clstColumns.Items.Add("Unit Address", curSet.UnitAddress)
            ElseIf curSet.MailingAddressOrder = I Then
                clstColumns.Items.Add("Mailing Address", curSet.MailingAddress)
            ElseIf curSet.LotNumberOrder = I Then
                clstColumns.Items.Add("Lot Number", curSet.LotNumber)
            ElseIf curSet.SignatureLineOrder = I Then
                clstColumns.Items.Add("Signature Line", curSet.SignatureLine)
            ElseIf curSet.ProxyVotesBoxOrder = I Then
                clstColumns.Items.Add("Proxy Votes Box", curSet.ProxyVotesBox)
            ElseIf curSet.PercentOwnerOrder = I Then
                clstColumns.Items.Add("Percent Ownership", curSet.PercentOwnerBox)
            ElseIf curSet.BlockOrder = I Then
                clstColumns.Items.Add("Block", curSet.BlockBox)
            ElseIf curSet.EmailOrder = I Then
                clstColumns.Items.Add("Email", curSet.ShowEmail)
            ElseIf curSet.PhoneOrder = I Then
                clstColumns.Items.Add("Phone", curSet.ShowPhone)
            ElseIf curSet.BalanceOrder = I Then
                clstColumns.Items.Add("Balance", curSet.ShowBalance)
            ElseIf curSet.StartDateOrder = I Then
                clstColumns.Items.Add("Start Date", curSet.ShowStartDate)
            End If
        Next
        ' Only one radio button is set from SortBy, and the name-sort options are restored here
        ' only when SortBy is OwnerName.
        Select Case curSet.SortBy
            Case AlmeVo.Enums.SortByTypes.None
                rSortNone.Checked = True
            Case AlmeVo.Enums.SortByTypes.UnitAddress
                rSortAddress.Checked = True
            Case AlmeVo.Enums.SortByTypes.MailingAddress
                rSortMailingAddress.Checked = True
            Case AlmeVo.Enums.SortByTypes.LotNumber
                rSortLotNumber.Checked = True
            Case AlmeVo.Enums.SortByTypes.OwnerName
                chkSortName.Checked = True
                chkGroupNames.Checked = curSet.GroupNames
                chkLastNameFirst.Checked = curSet.ShowLastNameFirst
            Case AlmeVo.Enums.SortByTypes.StartDate
                rSortStartDate.Checked = True
        End Select
        ' If the stored sort was not by owner name, the separate SortByName flag still decides the
        ' name checkbox and its two sub-options.
        If chkSortName.Checked = False Then
            chkSortName.Checked = curSet.SortByName
            chkGroupNames.Checked = curSet.GroupNames
            chkLastNameFirst.Checked = curSet.ShowLastNameFirst
        End If
        ' These numeric values are assigned straight to the up-down controls, so a stored value
        ' outside a control's Minimum or Maximum raises an exception here.
        nudRowsPerPage.Value = curSet.Rows
        nudSigLineGap.Value = curSet.Gap
        nudFontSize.Value = curSet.FontSize
        chkFlagDelinquent.Checked = curSet.Prefix
        ' SplitByGroup is stored as a number, and any value above zero counts as checked.
        chkSplitByGroups.Checked = curSet.SplitByGroup > 0
        chkHideCredits.Checked = curSet.HideCreditBalances
        chkPageBreakLastName.Checked = curSet.PageBreakByName
        cbActualDelinqFlag.Checked = curSet.ActualDelinqPrefix
    End Sub
    
    ''' <summary>
    ''' Hides and unchecks the real-delinquency checkbox when the DisableSignInReportDelinqBox
    ''' setting returns a non-empty value. Any error is swallowed and the box is left as
    ''' LoadSettings set it.
    ''' </summary>
    Private Sub checkDelinqBoxEnable()
        Try

            Dim gConfigPath As String = ""
            Dim tReturnVal As String = ""

            If DT.GetSettingValue("DisableSignInReportDelinqBox", tReturnVal, gConfigPath) Then
                If tReturnVal <> "" Then

                    cbActualDelinqFlag.Checked = False
                    cbActualDelinqFlag.Visible = False


                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The district group box stays hidden unless the client has at least one unit with a non-empty
    ''' district number.
    ''' </summary>
    Private Sub LoadDistrictNumberCombo()
        Dim ErMsg As String = ""
        Dim ds As New DataSet
        Dim SQL As String = ""

        gDistrictNumber.Visible = False
        cboDistrictNumbers.Items.Clear()
        ' ClientID is an Integer, so the concatenated SQL carries only a number. DISTINCT and
        ' ORDER BY give one sorted entry per district.
        SQL = "SELECT DISTINCT DistrictNumber FROM Units WHERE ISNULL(DistrictNumber, '') <> '' AND ClientID = " & ClientID & " ORDER BY DistrictNumber"
        If DT.SelectFill(SQL, "DN", ds, ErMsg) Then
            If ds.Tables("DN").Rows.Count > 0 Then
                ' "[All Districts]" sits at index 0, and GenerateSignInSheet treats index 0 as no
                ' district filter.
                cboDistrictNumbers.Items.Add("[All Districts]")
                gDistrictNumber.Visible = True
                For Each tmpRow As DataRow In ds.Tables("DN").Rows
                    If AlmeVo.xNullFunctions.sNull(tmpRow.Item("DistrictNumber"), 0, True).Trim <> "" Then
                        cboDistrictNumbers.Items.Add(AlmeVo.xNullFunctions.sNull(tmpRow.Item("DistrictNumber"), 0, True))
                    End If
                Next
                cboDistrictNumbers.SelectedIndex = 0
                ' "District #" has no case in SaveSettings, so its check state and position are
                ' never saved. It is added again at the end of the list on each load.
                clstColumns.Items.Add("District #")
            End If

        End If
    End Sub
    ''' <summary>
    ''' When curSet is Nothing a new default object is saved and nothing from the controls is
    ''' copied. Otherwise every control is copied into curSet before the file is overwritten.
    ''' </summary>
    Private Sub SaveSettings()
        If curSet Is Nothing Then
            curSet = New SignInSheetSettings
        Else
            curSet.ShowClientName = chkClientName.Checked
            curSet.ShowTitle = chkTitle.Checked
            curSet.Title = txtTitle.Text
            curSet.ShowDate = chkDate.Checked
            If rDateLong.Checked Then
                curSet.DateType = AlmeVo.Enums.DateTypes.Long
            Else
                curSet.DateType = AlmeVo.Enums.DateTypes.Short
            End If
            ' Each column's order is its current position in the list, so moves made with btnUp
            ' and btnDown are saved. Items are matched by their caption text, so captions must
            ' match the strings used in LoadSettings.
            For I As Integer = 0 To clstColumns.Items.Count - 1
                Select Case clstColumns.Items(I).ToString
                    Case "Line Numbers"
                        curSet.LineNumber = clstColumns.GetItemChecked(I)
                        curSet.LineNumberOrder = I
                    Case "Owner Name"
                        curSet.OwnerName = clstColumns.GetItemChecked(I)
                        curSet.OwnerNameOrder = I
                    Case "Unit Address"
                        curSet.UnitAddress = clstColumns.GetItemChecked(I)
                        curSet.UnitAddressOrder = I
                    Case "Mailing Address"
                        curSet.MailingAddress = clstColumns.GetItemChecked(I)
                        curSet.MailingAddressOrder = I
                    Case "Lot Number"
                        curSet.LotNumber = clstColumns.GetItemChecked(I)
                        curSet.LotNumberOrder = I
                    Case "Signature Line"
                        curSet.SignatureLine = clstColumns.GetItemChecked(I)
                        curSet.SignatureLineOrder = I
                    Case "Proxy Votes Box"
                        curSet.ProxyVotesBox = clstColumns.GetItemChecked(I)
                        curSet.ProxyVotesBoxOrder = I
                    Case "Percent Ownership"
                        curSet.PercentOwnerBox = clstColumns.GetItemChecked(I)
                        curSet.PercentOwnerOrder = I
                    Case "Block"
                        curSet.BlockBox = clstColumns.GetItemChecked(I)
                        curSet.BlockOrder = I
                    Case "Email"
                        curSet.ShowEmail = clstColumns.GetItemChecked(I)
                        curSet.EmailOrder = I
                    Case "Phone"
                        curSet.ShowPhone = clstColumns.GetItemChecked(I)
                        curSet.PhoneOrder = I
                    Case "Balance"
                        curSet.ShowBalance = clstColumns.GetItemChecked(I)
                        curSet.BalanceOrder = I
                    Case "Start Date"
                        curSet.ShowStartDate = clstColumns.GetItemChecked(I)
                        curSet.StartDateOrder = I
                End Select
            Next
            Dim SortNumber As Integer = 0
            ' If owner name is the only sort chosen, none of these branches runs and SortBy keeps
            ' its previous value.
            If rSortAddress.Checked Then
                curSet.SortBy = AlmeVo.Enums.SortByTypes.UnitAddress
            ElseIf rSortLotNumber.Checked Then
                curSet.SortBy = AlmeVo.Enums.SortByTypes.LotNumber
            ElseIf rSortNone.Checked Then
                curSet.SortBy = AlmeVo.Enums.SortByTypes.None
            ElseIf rSortStartDate.Checked Then
                curSet.SortBy = AlmeVo.Enums.SortByTypes.StartDate
            ElseIf rSortMailingAddress.Checked Then
                curSet.SortBy = AlmeVo.Enums.SortByTypes.MailingAddress
            End If
            ' SortNumber is never changed from zero, so the name-sort flags are stored on every
            ' save.
            If SortNumber = 0 Then
                curSet.SortByName = chkSortName.Checked
                curSet.GroupNames = chkGroupNames.Checked
                curSet.ShowLastNameFirst = chkLastNameFirst.Checked
            End If
            curSet.Rows = CInt(nudRowsPerPage.Value)
            curSet.Gap = CInt(nudSigLineGap.Value)
            curSet.FontSize = CInt(nudFontSize.Value)
            curSet.Prefix = chkFlagDelinquent.Checked
            If chkSplitByGroups.Checked Then
                curSet.SplitByGroup = 1
            Else
                curSet.SplitByGroup = 0
            End If
            curSet.HideCreditBalances = chkHideCredits.Checked
            curSet.PageBreakByName = chkPageBreakLastName.Checked

            curSet.ActualDelinqPrefix = cbActualDelinqFlag.Checked

        End If
        ' FileMode.Create replaces any existing file. A failure to write is ignored, and only the
        ' next load is affected.
        Try
            Dim tStream = New System.IO.FileStream(gUserSettingsPath & "signinsheet.bin", IO.FileMode.Create)
            Dim tFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            tFormatter.Serialize(tStream, curSet)
            tStream.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The IsBusy check stops a second run while a report is still being produced. Settings are
    ''' saved before validation, so the choices are kept even if validation fails.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If Not bwRun.IsBusy Then
            Dim ErMsg As String = ""
            SaveSettings()
            If IsValidated() Then
                If Not GenerateSignInSheet(ErMsg) Then
                    If ErMsg <> "" Then
                        MsgBox("Generation of a sign-in sheet failed for the following reason:  " & ErMsg, MsgBoxStyle.Exclamation, "Sign-In Sheet Failed")
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Function IsValidated() As Boolean
        ' Checks run in order: the title check comes first, then the rule that at least one column
        ' is checked. Focus moves to the control that failed.
        If chkTitle.Checked And txtTitle.Text = "" Then
            MsgBox("You have opted to show the title/purpose of the meeting on the sign-in sheet but you did not enter the title or purpose. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtTitle.Focus()
            Return False
        ElseIf clstColumns.CheckedItems.Count = 0 Then
            MsgBox("You must check at least one column. Please try again", MsgBoxStyle.Exclamation, "Validation Error")
            clstColumns.Focus()
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns False with the exception message in erMsg if building the report or starting the
    ''' worker throws. Otherwise it returns True as soon as the worker has started, before the
    ''' report has run.
    ''' </summary>
    Private Function GenerateSignInSheet(ByRef erMsg As String) As Boolean
        Try
            Dim tArrayList As New System.Collections.ArrayList
            Dim ComboVal As SharedObjects.ComboObj = Nothing

            ' Passes the checked column captions in their on-screen order, which sets the report's
            ' column layout.
            For I As Integer = 0 To clstColumns.Items.Count - 1
                If clstColumns.GetItemChecked(I) Then
                    tArrayList.Add(clstColumns.Items(I))
                End If
            Next
            ' Index 0 is "[All Districts]", so a district is passed only when a specific one is
            ' selected. Otherwise ComboVal stays Nothing.
            If gDistrictNumber.Visible And cboDistrictNumbers.SelectedIndex > 0 Then
                ComboVal = New SharedObjects.ComboObj(cboDistrictNumbers.SelectedIndex, cboDistrictNumbers.SelectedItem.ToString)
            End If


            rpt = New Reports.SignInSheet(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), curSet.ShowClientName, _
                                          curSet.ShowTitle, curSet.Title, curSet.ShowDate, curSet.DateType, curSet.SortBy, curSet.GroupNames, _
                                          curSet.ShowLastNameFirst, curSet.Rows, curSet.Gap, curSet.FontSize, curSet.Prefix, curSet.SplitByGroup, _
                                          curSet.SortByName, tArrayList, ComboVal, CDate(AlmeVo.xNullFunctions.dNull(dpDate.Value, 0, True)), ClientID, ClientName, curSet.HideCreditBalances, curSet.PageBreakByName, curSet.ActualDelinqPrefix)
            bwRun.RunWorkerAsync()
            ' DialogResult is set to OK right after the worker starts, so the caller sees OK while
            ' the report is still running.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Runs on the worker thread. The report's result and message are stored in fields instead of
    ''' being shown here, and the completion handler reports them.
    ''' </summary>
    Private Sub bwRun_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwRun.DoWork
        Try
            Dim tErMsg As String = ""
            Dim tReportResult As Boolean = False
            If Not rpt Is Nothing Then
                tReportResult = rpt.RunReport(tErMsg)
                mReportResult = tReportResult
                mReportErMsg = tErMsg
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub
    Private Sub bwRun_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwRun.ProgressChanged

    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork. A failure with a message shows that message, an
    ''' exception that escaped DoWork shows e.Error, and only a success with no message opens the
    ''' report viewer.
    ''' </summary>
    Private Sub bwRun_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwRun.RunWorkerCompleted
        If Not mReportResult And mReportErMsg <> "" Then
            MsgBox(mReportErMsg)
        End If
        If Not e.Error Is Nothing Then
            MsgBox(e.Error, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
        If mReportResult And mReportErMsg = "" Then
            ' rpt is cast to ReportBase for the shared viewer, which opens it with the flag False.
            ReportGenUtility.Functions.ShowReportViewer(DirectCast(rpt, CommonClasses.ReportBase), False)
        End If
    End Sub
    Private Sub rDateLong_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rDateLong.CheckedChanged
        If rDateLong.Checked Then
            ' The width fits the long weekday-and-month format. The short format below uses a
            ' narrower width.
            dpDate.Width = 197
            dpDate.CustomFormat = "dddd, MMMM dd, yyyy"
        End If
    End Sub

    Private Sub rDateShort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rDateShort.CheckedChanged
        If rDateShort.Checked Then
            dpDate.Width = 107
            dpDate.CustomFormat = "MM/dd/yyyy"
        End If
    End Sub
    Private Sub chkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        pnlDate.Enabled = chkDate.Checked
    End Sub

    Private Sub chkTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTitle.CheckedChanged
        txtTitle.Enabled = chkTitle.Checked
    End Sub
    Private Sub clstColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clstColumns.SelectedIndexChanged
        ' Up is enabled only below the first row and Down only above the last one, so the buttons
        ' never move an item past either end of the list.
        btnUp.Enabled = clstColumns.SelectedIndex > 0
        btnDown.Enabled = clstColumns.SelectedIndex < clstColumns.Items.Count - 1
    End Sub
    ''' <summary>
    ''' Moves the selected column up one place. The column is removed and reinserted, for example
    ''' from index 3 to index 2, and is then reselected with its check state restored, since
    ''' reinserting it leaves it unchecked.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        If Not clstColumns.SelectedItem Is Nothing Then
            Dim SelectedVal = clstColumns.SelectedItem
            Dim Selectedindex = clstColumns.SelectedIndex
            Dim IsSelected As Boolean = clstColumns.GetItemChecked(Selectedindex)
            clstColumns.Items.Remove(SelectedVal)
            clstColumns.Items.Insert(Selectedindex - 1, SelectedVal)
            clstColumns.SelectedItem = SelectedVal
            clstColumns.SetItemChecked(clstColumns.SelectedIndex, IsSelected)
        End If
    End Sub

    ''' <summary>
    ''' Works like btnUp_Click but inserts the item one place lower, for example from index 2 to
    ''' index 3.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If Not clstColumns.SelectedItem Is Nothing Then
            Dim SelectedVal = clstColumns.SelectedItem
            Dim Selectedindex = clstColumns.SelectedIndex
            Dim IsSelected As Boolean = clstColumns.GetItemChecked(Selectedindex)
            clstColumns.Items.Remove(SelectedVal)
            clstColumns.Items.Insert(Selectedindex + 1, SelectedVal)
            clstColumns.SelectedItem = SelectedVal
            clstColumns.SetItemChecked(clstColumns.SelectedIndex, IsSelected)
        End If
    End Sub
    ''' <summary>
    ''' Group-names and last-name-first are only usable with name sorting. Page break by last name
    ''' also needs the None sort option. Unchecking the name sort clears all three so no hidden
    ''' option is saved.
    ''' </summary>
    Private Sub chkSortName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSortName.CheckedChanged
        chkGroupNames.Enabled = chkSortName.Checked
        chkLastNameFirst.Enabled = chkSortName.Checked
        If rSortNone.Checked Then
            chkPageBreakLastName.Enabled = chkSortName.Checked
        Else
            chkPageBreakLastName.Enabled = False
        End If

        If chkSortName.Checked = False Then
            chkGroupNames.Checked = False
            chkLastNameFirst.Checked = False
            chkPageBreakLastName.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Paints the theme gradient over the whole client area.
    ''' </summary>
    Private Sub frmSignInSheetOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Forces a repaint on resize so the gradient is redrawn to fill the new client size.
    ''' </summary>
    Private Sub frmSignInSheetOptions_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Invalidate()
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
    ''' <summary>
    ''' Keeps page break by last name consistent when the sort option changes. With name sorting on,
    ''' it is usable only when None is selected, and it is unchecked when disabled.
    ''' </summary>
    Private Sub rSortNone_CheckedChanged(sender As Object, e As EventArgs) Handles rSortNone.CheckedChanged

        If chkSortName.Checked Then
            chkPageBreakLastName.Enabled = rSortNone.Checked
            If chkPageBreakLastName.Enabled = False Then
                chkPageBreakLastName.Checked = False
            End If
        End If

    End Sub
    Private Sub chkFlagDelinquent_CheckedChanged(sender As Object, e As EventArgs) Handles chkFlagDelinquent.CheckedChanged

    End Sub
    Private Sub cbActualDelinqFlag_CheckedChanged(sender As Object, e As EventArgs) Handles cbActualDelinqFlag.CheckedChanged

    End Sub
End Class
