' Saves the user being edited on this form after validating its fields, and shows that user's
' usage log and usage report. Save runs the confirmation prompts and IsValidated, copies every
' control into an Employee and saves it, then keeps the logged-in session in gUsr in step. It
' posts the support-site fields to a web endpoint only when those fields changed. The shared State
' field drives the flow: edits move it from NoState to Update, Save returns it to NoState, and
' Save does nothing while it is NoState. ForceLogin, set during Save, makes CloseForm and
' FormClosing return Cancel instead of OK. bIsLoading and bParentNodeChecked stop the change
' handlers from reacting while the form loads or while the tree handler changes checks itself.
Imports System.IO
Imports System.Net
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports Newtonsoft.Json
Imports SharedObjects
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class frmUsers
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs prompts, validation, the copy into the Employee, the database save, session sync and
    ''' the support-site post, in that order. Every exit before the database save leaves State
    ''' unchanged, so Save stays enabled and the user can try again.
    ''' </summary>
    Private Sub Save()
        Dim sSQL As String = ""
        ' Reset on each save so a flag left from an earlier save cannot force a logout.
        ForceLogin = False

        If State = FormStates.NoState Then Exit Sub

        'check if user is being deactivated when currently logged in
        If Not State = FormStates.Save Then
            ' Reached only for an existing record (any state but Save), and only when that record
            ' is the logged-in user.
            If CurrentEmployee.EmployeeID = gUsr.RefID Then
                If chkActive.Checked = False Then
                    If MsgBox("WARNING:  Unchecking the Active checkbox for the currently logged in user will automatically log you out of Caliber and you will be unable to log back in as this user." & vbNewLine & vbNewLine & "Do you want to continue?", vbCritical + vbYesNo + vbQuestion, "Warning") = vbNo Then Exit Sub
                    ' Setting ForceLogin here skips the second prompt below, so the user sees at
                    ' most one warning.
                    ForceLogin = True
                End If
                ' Logging back in is required when the username, password or role of the logged-in
                ' user changes.
                If Not ForceLogin And (txtUserName.Text <> gUsr.Username _
                        Or txtPassword.Text <> gUsr.Password _
                        Or CType(cboRoles.SelectedItem, ListItem).Value <> gUsr.RoleID) Then
                    If MsgBox("WARNING:  Changing the settings for the currently logged in user will require you to log back into Caliber." & vbNewLine & vbNewLine & "Do you want to continue?", vbCritical + vbYesNo + vbQuestion, "Warning") = vbNo Then Exit Sub
                    ForceLogin = True
                End If
            End If
        End If

        ' Choosing OK clears both support flags and carries on; Cancel stops before anything is
        ' saved.
        If (chkSupportAdmin.Checked Or chkSupportUser.Checked) And txtEmail.Text.Trim = "" Then
            If MsgBox("Support users require a valid email address, this user will be unmarked as a support user.",
                      vbInformation + vbOKCancel,
                      gBrandName) = vbCancel Then _
                Exit Sub
            chkSupportAdmin.Checked = False
            chkSupportUser.Checked = False
        End If

        Dim ErrMsg As String = ""
        Dim anEmployee As Employee = Nothing

        ' DoEvents lets the status text and cursor repaint before validation queries the database;
        ' each early exit below restores both.
        fMain.StatusText = "Saving User..."
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()
        Application.DoEvents()
        If Not IsValidated() Then
            fMain.StatusText = ""
            Cursor.Current = Cursors.Default
            Cursor.Show()
            Exit Sub
        End If
        ' A new record gets a fresh Employee, while Update edits CurrentEmployee in place.
        If State = FormStates.Save Then anEmployee = New Employee
        If State = FormStates.Update Then anEmployee = CurrentEmployee

        Dim bNeedsAPIUpdate As Boolean = False
        ' Must run before the With block, which overwrites these properties with the form values.
        ' For example, changing only the phone leaves bNeedsAPIUpdate False and no post is made.
        If txtEmail.Text.Trim <> anEmployee.Email.Trim _
            Or chkSupportAdmin.Checked <> anEmployee.SupportSiteAdmin _
            Or chkSupportUser.Checked <> anEmployee.SupportSiteUser _
            Or anEmployee.Active <> CType(chkActive.Checked, Integer) _
            Then bNeedsAPIUpdate = True
        'Employee
        With anEmployee
            ' Every text field is trimmed before it is stored.
            .Prefix = txtPrefix.Text.Trim
            .FirstName = txtFirstName.Text.Trim
            .LastName = txtLastName.Text.Trim
            .Suffix = txtSuffix.Text.Trim
            .Phone = txtPhone.Text.Trim
            .Fax = txtFax.Text.Trim
            .Mobile = txtMobile.Text.Trim
            .Email = txtEmail.Text.Trim
            .Address.Address1 = txtAddress1.Text.Trim
            .Address.Address2 = txtAddress2.Text.Trim
            .Address.City = txtCity.Text.Trim
            .Address.State = txtState.Text.Trim
            .Address.Zip = txtZip.Text.Trim
            .Address.Country = txtCountry.Text.Trim
            .Username = txtUserName.Text.Trim
            .Password = txtPassword.Text.Trim
            .Title = txtTitle.Text.Trim
            .AuthCheckSigner = chkAuthCheckSigner.Checked
            .RoleID = CType(cboRoles.SelectedItem, ListItem).Value
            .AllData = rAll.Checked
            .AssignedDivisions = chkAssignedDivisions.Checked
            .UseDefaultEmailClient = chkUseDefaultEmailClient.Checked
            .SupportSiteUser = chkSupportUser.Checked
            .SupportSiteAdmin = chkSupportAdmin.Checked
            ' With no notify selection, NotifyUserID keeps whatever value the Employee already
            ' had.
            If Not cboNotify.SelectedItem Is Nothing Then .NotifyUserID = CType(cboNotify.SelectedItem, Employee).EmployeeID
            .AssignByCostCenters = rSelectedCostCenters.Checked
            ' The list is rebuilt from the tree on each save, so any unchecked center is dropped.
            .AssignedCostCenters.Clear()
            If rSelectedCostCenters.Checked Then
                ' Only two levels are read: top-level nodes group the centers, and each child's
                ' Tag holds a center ID. The Contains check stops an ID listed under two parents
                ' from being added twice.
                For Each tnMain As DevExpress.XtraTreeList.Nodes.TreeListNode In tvCostCenters.Nodes
                    For Each tnNode As DevExpress.XtraTreeList.Nodes.TreeListNode In tnMain.Nodes
                        If tnNode.Checked Then
                            If Not .AssignedCostCenters.Contains(iNull(tnNode.Tag, 0, True)) Then .AssignedCostCenters.Add(iNull(tnNode.Tag, 0, True))
                        End If
                    Next
                Next
            End If
            If Not cboCovers.SelectedItem Is Nothing Then .CoveringUserID = iNull(CType(cboCovers.SelectedItem, ListItem).Value, 0, True)
            .IsManager = chkIsManager.Checked
            ' In VB, converting True to Integer gives -1 and False gives 0. The comparison in the
            ' change check above uses the same conversion, so the two stay consistent.
            .Active = CType(chkActive.Checked, Integer)

        End With


        'Signature
        If bSigChanged Then anEmployee.SetSignature(pbSig.Image)


        'Save
        If Not anEmployee.Save(gMgmtCO.AssignUsersBasedOnCostCenters, ErrMsg) Then
            ' The error text is filled in by Employee.Save.
            MsgBox(ErrMsg)
            fMain.StatusText = ""
            Cursor.Current = Cursors.Default
            Cursor.Show()
            Exit Sub
        Else
            ' For a user who sees all data, DeleteUserAssignment is run with -1 for its two other
            ' arguments.
            If anEmployee.AllData Then
                sSQL = "EXEC DeleteUserAssignment " & iNull(anEmployee.EmployeeID, 1, True) & ", -1, -1"
                DT.ExecuteSQL(sSQL, ErrMsg, Nothing)
            End If
        End If

        ' When the edited record is the logged-in user, the in-memory session is updated too, so
        ' cost-center filtering takes effect without logging in again.
        If gMgmtCO.AssignUsersBasedOnCostCenters And anEmployee.EmployeeID = gUsr.RefID Then
            gUsr.AllCostCenters = Not anEmployee.AssignByCostCenters
            If anEmployee.AssignByCostCenters Then
                gUsr.AssignedCostCenters = anEmployee.AssignedCostCenters
            Else
                gUsr.AssignedCostCenters.Clear()
            End If
        End If

        Try
            If bNeedsAPIUpdate Then
                ' Built by joining the customer ID, employee ID, both support flags, email and
                ' full name with no separators, with the employee ID passed as the second
                ' argument. The result is sent as hsh.
                Dim sup As String = SharedObjects.Functions.ENCRYPT64(gMgmtCO.CustomerID.ToString.Trim & anEmployee.EmployeeID.ToString &
                                                    anEmployee.SupportSiteAdmin.ToString &
                                                    anEmployee.SupportSiteUser.ToString & anEmployee.Email.ToString &
                                                    anEmployee.FullName.ToString, anEmployee.EmployeeID.ToString)

                ' The endpoint is the base URL followed by the update path, both read from
                ' appSettings.
                Dim supURL As String = System.Configuration.ConfigurationManager.AppSettings("supportAPIURL")
                Dim updateURL As String = System.Configuration.ConfigurationManager.AppSettings("updateSupportUserURL")
                ' Leaving here skips only the support update. The form reset below still runs,
                ' since the employee is already saved.
                If String.IsNullOrWhiteSpace(supURL) Then
                    MsgBox("supportAPIURL key is missing from appSettings in app.config", vbOKOnly, gBrandName)
                    Exit Try
                End If
                If String.IsNullOrWhiteSpace(updateURL) Then
                    MsgBox("updateSupportUserURL key is missing from appSettings in app.config", vbOKOnly, gBrandName)
                    Exit Try
                End If


                ' Sends a JSON POST and reads the reply. GetResponse throws a WebException for an
                ' error HTTP status, which is caught below.
                Dim request = CType(WebRequest.Create(supURL & updateURL), HttpWebRequest)
                request.Accept = "application/json"
                request.ContentType = "application/json"
                request.Method = "POST"
                ' binactive applies a bitwise Not to the Long value of Active. An active user (-1)
                ' gives 0, and an inactive user (0) gives -1.
                Dim json = JsonConvert.SerializeObject(New With {
                                                           .hsh = sup,
                                                           .customerid = gMgmtCO.CustomerID,
                                                           .calrefid = anEmployee.EmployeeID,
                                                           .badmin = anEmployee.SupportSiteAdmin.ToString,
                                                           .supportuser = anEmployee.SupportSiteUser.ToString,
                                                           .email = anEmployee.Email,
                                                           .name = anEmployee.FullName,
                                                           .phone = anEmployee.Phone,
                                                           .binactive = Not CLng(anEmployee.Active.ToString)
})
                ' The body is sent as UTF-8 to match the JSON content type.
                Dim postBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(json)
                Using postStream = request.GetRequestStream()
                    postStream.Write(postBytes, 0, postBytes.Length)
                    postStream.Close()
                End Using
                Using response = CType(request.GetResponse(), HttpWebResponse)
                    Using stream = response.GetResponseStream()
                        Dim reader As New StreamReader(stream)
                        Dim jsonAsString = reader.ReadToEnd()

                    End Using
                End Using
            End If


        Catch Ex As WebException
            ' Any other exception also ends the update with no message. In both cases the form
            ' reset below still runs.
            MsgBox("The support site could not be updated: " & Ex.Message, vbOKOnly, gBrandName)
        Catch Ex As Exception

        End Try

        ' The toolbar returns to idle, matching State going back to NoState.
        tsbSave.Enabled = False
        btnCancel.Enabled = False
        tsbNew.Enabled = True
        State = FormStates.NoState

        ' Reloads the user list and passes in the saved employee.
        LoadUsers(anEmployee)
        fMain.StatusText = ""
        Cursor.Current = Cursors.Default
        Cursor.Show()

        ' Setting DialogResult on a modal form closes it, so the caller sees Cancel and can
        ' require a new login.
        If ForceLogin Then DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Runs its checks in order. The first failure shows a message, focuses the offending control
    ''' and returns False. When every check passes, it trims the password box as a side effect, so
    ''' Save stores the trimmed text.
    ''' </summary>
    Private Function IsValidated() As Boolean
        Dim ErrMsg As String = ""
        Dim sSQL As String = ""

        If txtFirstName.Text = "" Then
            MsgBox("You must enter a First Name.  Please try again.", vbInformation, "Validation Error")
            Call txtFirstName.Focus()
            Return False
        End If
        If txtLastName.Text = "" Then
            MsgBox("You must enter a Last Name.  Please try again.", vbInformation, "Validation Error")
            Call txtLastName.Focus()
            Return False
        End If
        If txtUserName.Text = "" Then
            MsgBox("You must enter a User ID.  Please try again.", vbInformation, "Validation Error")
            Call txtUserName.Focus() : Return False
        End If
        If cboRoles.SelectedItem Is Nothing Then
            MsgBox("You must select a Role.  Please try again.", vbInformation, "Validation Error")
            Call cboRoles.Focus() : Return False
        ElseIf TypeOf cboRoles.SelectedItem Is ListItem Then
            If CType(cboRoles.SelectedItem, ListItem).Text = "<none>" Then
                If MsgBox("You have selected '<none>' as the role for this user.  This user will be prevented from doing anything in Caliber including being unable to log in." & vbNewLine & vbNewLine & "Do you want to continue saving this user record?", vbYesNo + vbQuestion, "No Role Selected") = MsgBoxResult.No Then
                    Call cboRoles.Focus() : Return False
                End If
            End If
        End If

        'Check for a non-unique UserName
        Dim bisUnique As Boolean
        ' Sends the username and the current employee's ID. Any result that leaves bisUnique False
        ' blocks the save.
        sSQL = "SELECT dbo.IsUserNameUnique(" & sNull(txtUserName.Text, 1, True) & ", " & iNull(CurrentEmployee.EmployeeID, 1, True) & ", 0)"
        DT.SelectScalarInteger(sSQL, bisUnique, ErrMsg)
        If Not bisUnique Then
            MsgBox("This UserID already exists.  Please try a different UserID.", MsgBoxStyle.Critical, "Validation Error")
            Call txtUserName.Focus() : Return False
        End If

        'Password
        txtPassword.Text = txtPassword.Text.Trim

        ' Reaching here means names, user ID, role and uniqueness all passed.
        Return True
    End Function

    ''' <summary>
    ''' A password passes only if, after trimming, it has at least 8 characters, no inner space, and
    ''' at least one ASCII digit, uppercase letter and lowercase letter. For example, "Abcdefg1"
    ''' passes, while "abcdefg1" fails for lack of an uppercase letter.
    ''' </summary>
    Private Function ValidatePassword() As Boolean

        Dim tmpPwd As String = txtPassword.Text.Trim
        Dim bHasUpper As Boolean = False
        Dim bHasLower As Boolean = False
        Dim bHasNumber As Boolean = False

        ' Trimming removes any leading space, so checking from index 1 onward covers every space
        ' that can remain.
        If tmpPwd.IndexOf(" ") > 0 Then Return False
        If tmpPwd.Length < 8 Then Return False

        For i As Integer = 0 To tmpPwd.Length - 1
            ' Character codes 48 to 57 are digits, 65 to 90 are uppercase letters and 97 to 122
            ' are lowercase letters. Letters outside ASCII count as none of these.
            Dim AC As Integer = Asc(tmpPwd(i))
            If (AC >= 48) And (AC <= 57) Then bHasNumber = True
            If (AC >= 65) And (AC <= 90) Then bHasUpper = True
            If (AC >= 97) And (AC <= 122) Then bHasLower = True
        Next

        If bHasUpper And bHasLower And bHasNumber Then Return True

        Return False

    End Function

    ''' <summary>
    ''' Stops if SaveOrCancel returns False. Otherwise it reports Cancel when a new login is needed
    ''' and OK in every other case.
    ''' </summary>
    Public Sub CloseForm()
        If Not SaveOrCancel() Then Exit Sub
        If ForceLogin Then
            DialogResult = DialogResult.Cancel
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Applies the same result rule as CloseForm when the window is closed directly.
    ''' </summary>
    Private Sub frmUsers_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not SaveOrCancel() Then Exit Sub
        If ForceLogin Then
            DialogResult = DialogResult.Cancel
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub pbPWD1_MouseEnter(sender As Object, e As EventArgs) Handles pbPWD1.MouseEnter
        ' Shows the password as plain text only while the pointer is over the icon.
        txtPassword.PasswordChar = ""
    End Sub

    Private Sub pbPWD1_MouseLeave(sender As Object, e As EventArgs) Handles pbPWD1.MouseLeave
        txtPassword.PasswordChar = "*"
    End Sub

    'Usage
    Private Sub LoadLog()
        ' Fills the usage grid for the current employee. Role 0 and wide date bounds ask for the
        ' whole log.
        Dim EmployeeID As Integer
        Dim Ds As DataSet
        Dim ErrMsg As String
        Dim sSQL As String

        Cursor = Cursors.WaitCursor : Application.DoEvents()

        ' The grid is cleared first, so it stays empty when there is no employee or the ID is not
        ' positive.
        dgLog.ClearDG()
        If Not CurrentEmployee Is Nothing Then
            EmployeeID = CurrentEmployee.EmployeeID
            Ds = New DataSet()
            ErrMsg = ""
            sSQL = ""

            If EmployeeID > 0 Then
                sSQL = "EXEC LoadEmployeeUsageLog " & iNull(EmployeeID, 1, True) & ", 0, '1/1/2000', '12/31/3000'"
                If DT.SelectFill(sSQL, "Log", Ds, ErrMsg) Then
                    For Each dr As DataRow In Ds.Tables("Log").Rows
                        Dim dg1 As New ControlsLib.DJDataGridViewRow
                        ' Each row shows the action date, the action and the duration.
                        dg1.CreateCells(dgLog, dNull(dr("ActionDate"), 0, True), sNull(dr("Action"), 0, True), sNull(dr("Duration"), 0, True))
                        dgLog.Rows.Add(dg1)
                    Next
                    dgLog.ClearSelection()
                End If
            End If
        End If
        ' Grid properties are applied even when no rows were loaded.
        dgLog.SetProperties()

        Cursor = Cursors.Default : Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Writes the report into the ByRef html and returns True. It returns False if the query fails,
    ''' leaving html untouched.
    ''' </summary>
    Private Function GenerateUsageReport(ByVal EmployeeID As Integer, ByVal RoleID As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal ShowCurrentStatus As Boolean, ByRef html As String) As Boolean
        'this is being used to line-up the of user usage with the quick access recent usage numbers
        Dim ErrMsg As String = ""
        Dim sSQL As String = ""
        Dim Ds As New DataSet

        Try
            ' The "As of" text is kept when the start is at or before the lower bound LoadLog
            ' uses, so a full-range request reads as "As of" today.
            Dim PeriodStr As String = "As of " & Today.ToShortDateString
            Dim LastEmployee As String = ""
            ' The same start and end day gives "On". Otherwise a start after the lower bound gives
            ' "Between", or "Since" when the end reaches the upper bound LoadLog uses.
            If StartDate <> EndDate.ToShortDateString Then
                If StartDate > #1/1/2000# Then
                    If EndDate < #12/31/3000# Then
                        PeriodStr = "Between " & StartDate.ToShortDateString & " and " & EndDate.ToShortDateString
                    Else
                        PeriodStr = "Since " & StartDate.ToShortDateString
                    End If
                End If
            Else
                PeriodStr = "On " & StartDate.ToShortDateString
            End If

            ' Unlike LoadLog, this passes the caller's role and dates, so the log can cover more
            ' than one employee.
            sSQL = "EXEC LoadEmployeeUsageLog " & iNull(EmployeeID, 1, True) & ", " & iNull(RoleID, 1, True) & ", " & dNull(StartDate, 1, True) & ", " & dNull(EndDate, 1, True)
            If DT.SelectFill(sSQL, "Log", Ds, ErrMsg) Then
                'htmlize the data
                html = ""
                html &= "<html><body style=""font-family:Arial; font-size:9pt"">" & vbCrLf
                html &= "<table cellspacing=""0"" borders=""0"" width=""100%"" style=""font-size:9pt"">" & vbCrLf

                html &= "<tr>" & vbCrLf
                html &= "<td colspan=""4"" align=""center"" style=""font-size:14pt"">Employee Usage Report<br /><span style=""font-size:9pt"">" & PeriodStr & "</span><br /></td></tr>" & vbCrLf

                ' A new employee header is written whenever the Employee value differs from the
                ' previous row. A name that appears again after another name gets a second header.
                For Each dr As DataRow In Ds.Tables("Log").Rows
                    Dim IsLoggedIn As String = ""
                    ' Only header rows show the status text, so the status shown comes from the
                    ' first row of each employee's group.
                    If ShowCurrentStatus Then
                        'currently logged-in
                        If sNull(dr("Action"), 0, True) = "Logged In" Then IsLoggedIn = " - currently Logged In" Else IsLoggedIn = " - currently Logged Out"
                        IsLoggedIn = "<span style=""font-size:9pt; font-style:italic;"">" & IsLoggedIn & "</span>"
                    End If

                    If LastEmployee <> sNull(dr("Employee"), 0, True) Then
                        html &= "<tr><td colspan=""4"" style=""font-size:12pt; color:Blue""><br />" & sNull(dr("Employee"), 0, True) & IsLoggedIn & "</td></tr>" & vbCrLf
                        html &= "<tr><td style=""border-width: 1px; border-color: #000000; border-bottom-style: solid; font-weight:bold"">Date</td>" _
                          & "<td style=""border-width: 1px; border-color: #000000; border-bottom-style: solid; font-weight:bold"">Action</td>" _
                          & "<td style=""border-width: 1px; border-color: #000000; border-bottom-style: solid; font-weight:bold"">Duration</td></tr>" & vbCrLf

                        LastEmployee = sNull(dr("Employee"), 0, True)
                    End If
                    html &= "<tr>" _
                          & "<td>" & xNullFunctions.dNull(dr("ActionDate"), 0, True) & "</td>" _
                          & "<td>" & xNullFunctions.sNull(dr("Action"), 0, True) & "</td>" _
                          & "<td>" & sNull(dr("Duration"), 0, True) & "</td></tr>" & vbCrLf
                Next

                html &= "</table>" & vbCrLf
                html &= "</body></html>" & vbCrLf

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Nothing converts to False for a Boolean result, so an exception reports failure.
            Return Nothing
        End Try

    End Function

    Private Sub frmUsers_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' The gradient background is repainted over the whole client area on each paint.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub chkAssignedDivisions_CheckedChanged(sender As Object, e As EventArgs) Handles chkAssignedDivisions.CheckedChanged
        ' The division assignment button is available only while assigned divisions are on.
        btnDivisionAssignments.Enabled = chkAssignedDivisions.Checked
    End Sub

    Private Sub rSelectedCostCenters_CheckedChanged(sender As Object, e As EventArgs) Handles rSelectedCostCenters.CheckedChanged
        ' The cost-center tree can be edited only when selected cost centers are chosen.
        tvCostCenters.Enabled = rSelectedCostCenters.Checked
    End Sub

    ''' <summary>
    ''' Keeps parents and children in step. Checking a parent checks all its children, and checking
    ''' the last unchecked child checks the parent. Unchecking any child unchecks the parent.
    ''' bParentNodeChecked stops the events raised by these changes from cascading back. Without it,
    ''' unchecking one of three children would uncheck the parent, which would then uncheck the
    ''' other two.
    ''' </summary>
    Private Sub tvCostCenters_AfterCheckNode(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles tvCostCenters.AfterCheckNode
        If bParentNodeChecked Then Exit Sub

        ' The first user edit moves the form into Update and enables Save and Cancel.
        If Not bIsLoading And State = FormStates.NoState Then
            State = FormStates.Update
            tsbSave.Enabled = True : btnCancel.Enabled = True : tsbNew.Enabled = False
        End If

        If e.Node.ParentNode Is Nothing Then
            bParentNodeChecked = True
            For Each Child As TreeListNode In e.Node.Nodes
                Child.Checked = e.Node.Checked
            Next
            bParentNodeChecked = False
        Else
            If e.Node.Checked Then
                Dim bCheckParent As Boolean = True
                For Each Child As TreeListNode In e.Node.ParentNode.Nodes
                    If Not Child.Checked Then
                        bCheckParent = False
                        Exit For
                    End If
                Next
                ' This change re-enters the handler as a parent check. That re-checks children
                ' that are already all checked, so nothing else changes.
                If bCheckParent Then e.Node.ParentNode.Checked = True
            Else
                bParentNodeChecked = True
                e.Node.ParentNode.Checked = False
                bParentNodeChecked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Serves both support checkboxes, so toggling either one counts as an edit.
    ''' </summary>
    Private Sub chkSupportUser_CheckedChanged(sender As Object, e As EventArgs) Handles chkSupportAdmin.CheckedChanged, chkSupportUser.CheckedChanged
        If Not bIsLoading And State = FormStates.NoState Then
            State = FormStates.Update
            tsbSave.Enabled = True : btnCancel.Enabled = True : tsbNew.Enabled = False
        End If
    End Sub
End Class
