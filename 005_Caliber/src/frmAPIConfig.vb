' Manages API user accounts in a grid plus editor panel. LoadAPIUsers fills the grid and keeps
' each source DataRow in the row's Tag, and selecting a row copies that DataRow into the editor
' fields. Any edit switches the form into edit mode: the grid is disabled, Save is enabled and
' Close becomes Cancel. Save then writes the record and reloads, while Cancel re-reads the
' selected row. bIsLoading stops that switch while code fills the fields, and bIsNew tells Save
' whether an existing APIUserID applies. Toolbar items bulk-activate, delete, show the endpoint
' fetched over HTTP, and mail credentials through an in-app email form or the default mail client.
Imports CaliberData
Imports CommonClasses
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.Globals
Imports Microsoft.Win32
Imports SharedObjects
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Text

Public Class frmAPIConfig

    ''' <summary>
    ''' Set by tsbNew and cleared after a successful save or Cancel; while True, Save sends 0 as the
    ''' APIUserID instead of reading the selected row.
    ''' </summary>
    Private bIsNew As Boolean = False
    ''' <summary>
    ''' Starts True so field-change events raised while the form builds and first loads do not put
    ''' it into edit mode.
    ''' </summary>
    Private bIsLoading As Boolean = True

    Private Sub frmAPIConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = SharedObjects.Globals.Favicon()
        LoadAPIUsers()
        bIsLoading = False
    End Sub

    Private Sub LoadAPIUsers()
        Dim ds As New DataSet
        Dim sSQL As String = ""
        Dim sError As String = ""

        ' Clearing first makes a reload replace the rows rather than append, and raises
        ' SelectionChanged with nothing selected, which blanks the editor.
        dgMain.Rows.Clear()

        sSQL = "EXEC LoadAPIUsers"

        Globals.DT.SelectFill(sSQL, "AU", ds, sError)

        For Each dr As DataRow In ds.Tables("AU").Rows
            Dim dgRow As New DataGridViewRow

            ' The whole DataRow rides in Tag so selection, save, delete and the advanced dialog
            ' can read columns the grid does not show, such as APIUserID, LoginID, Username and
            ' Password.
            dgRow.Tag = dr

            ' Cell order is name, code, the Active marker character (empty when inactive) and last
            ' use. A LastUseDate not above what dNull gives for Nothing shows "never"; otherwise
            ' the date value goes in, which dgMain_SortCompare depends on.
            dgRow.CreateCells(dgMain, xNullFunctions.sNull(dr("APIUserName")),
                              xNullFunctions.sNull(dr("APICode")),
                              IIf(xNullFunctions.bNull(dr("Active")), "ü", ""),
                              IIf(xNullFunctions.dNull(dr("LastUseDate")) <= xNullFunctions.dNull(Nothing), "never", xNullFunctions.dNull(dr("LastUseDate"))))
            dgMain.Rows.Add(dgRow)
        Next

        ' Selecting the first cell after clearing makes the first user current and fills the
        ' editor; an empty grid leaves the editor blank and disabled.
        dgMain.ClearSelection
        If dgMain.RowCount > 0 Then dgMain.Rows(0).Cells(0).Selected = True

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' Edit mode is left and the grid reloaded only on success, so a failed save keeps the
        ' user's typed values.
        If Save() Then
            DisableSave()
            LoadAPIUsers()
        End If

    End Sub

    Private Function Save() As Boolean
        Dim sError As String = ""
        Dim iAPIUser As Integer = 0
        Dim eSecurityState As APIUserStates
        Dim sUserID As String
        Dim sPassword As String
        Dim sSQL As String = ""
        Dim vRow As DataGridViewRow = dgMain.CurrentRow
        Dim iUserLoginID As Integer

        ' A LoginID is read only when the current row is also selected; for a new user the
        ' selection was cleared, so 0 is passed and any live login with the typed ID counts as a
        ' duplicate.
        If dgMain.SelectedRows.Contains(dgMain.CurrentRow) Then
            iUserLoginID = xNullFunctions.iNull(CType(dgMain.SelectedRows(0).Tag, DataRow)("LoginID"))
        Else
            iUserLoginID = 0
        End If

        If Not ValidateUserID(currentLoginID:=iUserLoginID) Then
            MsgBox("The User ID you've entered is already in use within Caliber. Please change the entry and try again.", MsgBoxStyle.Exclamation, "Duplicate User ID Detected")
            txtUserID.Focus()
            txtUserID.SelectAll
            Return False
        End If

        If rPassThruSecurity.Checked Then
            eSecurityState = APIUserStates.PassThru
        ElseIf rGlobalSecurity.Checked Then
            eSecurityState = APIUserStates.Global
        Else
            eSecurityState = APIUserStates.Both
        End If

        ' Pass-through users are stored with an empty user ID and password regardless of what the
        ' boxes hold.
        If eSecurityState = APIUserStates.PassThru Then
            sUserID = ""
            sPassword = ""
        Else
            sUserID = txtUserID.Text
            sPassword = txtPassword.Text
        End If

        ' The grid is disabled in edit mode, so the selected row cannot change between choosing
        ' the user and saving it.
        If Not bIsNew Then
            iAPIUser = xNullFunctions.iNull(CType(dgMain.SelectedRows(0).Tag, DataRow)("APIUserID"))
        End If

        ' Arguments must stay in the procedure's order: ID, name, code, active flag, security
        ' state as its enum integer, user ID, ENCRYPT64 password (SelectionChanged reverses it
        ' with DECRYPT64), current user's RefID, then contact name, email and phone.
        sSQL = "EXEC SaveAPIUser " & xNullFunctions.iNull(iAPIUser, 1) & ", " &
                            xNullFunctions.sNull(txtAPIUser.Text, 1) & ", " &
                            xNullFunctions.sNull(txtAPICode.Text, 1) & ", " &
                            xNullFunctions.bNull(chkActive.Checked, 1) & ", " &
                            xNullFunctions.iNull(eSecurityState, 1) & ", " &
                            xNullFunctions.sNull(sUserID, 1) & ", " &
                            xNullFunctions.sNull(SharedObjects.Functions.ENCRYPT64(sPassword), 1) & ", " &
                            xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1) & ", " &
                            xNullFunctions.sNull(txtContactName.Text, 1) & ", " &
                            xNullFunctions.sNull(txtContactEmail.Text, 1) & ", " &
                            xNullFunctions.sNull(txtContactPhone.Text, 1)
        Globals.DT.ExecuteSQL(sSQL, sError)

        ' Any error text means failure; the form stays in edit mode so the entry can be corrected
        ' and saved again.
        If sError <> "" Then
            MsgBox(sError, MsgBoxStyle.Exclamation, "Save Failed")
            Return False
        End If

        bIsNew = False

        dgMain.Enabled = True

        Return True
    End Function

    ''' <summary>
    ''' An omitted currentLoginID is Nothing, which for Integer is 0.
    ''' </summary>
    Private Function ValidateUserID(Optional currentLoginID As Integer = Nothing) As Boolean
        Dim existingLoginID As Integer = 0
        Dim sError As String = ""
        Dim sSQL As String = ""

        ' Only logins not flagged deleted are matched against the typed user ID.
        sSQL = "SELECT LoginID FROM Logins WHERE IsDeleted = 0 AND Username = " & xNullFunctions.sNull(txtUserID.Text, 1)
        Globals.DT.SelectScalarInteger(sSQL, existingLoginID, sError)

        ' False only when a login exists and belongs to someone else. Example: the ID belongs to
        ' login 12; editing a user whose LoginID is 12 gives True, a new user (0) gives False, and
        ' no match leaves existingLoginID at 0 and gives True.
        Return Not (existingLoginID > 0 And currentLoginID <> existingLoginID)
    End Function

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged

        ' Raised so the field assignments below do not reach EnableSave through the shared change
        ' handler.
        bIsLoading = True

        dgMain.Enabled = True

        If dgMain.SelectedRows.Count > 0 Then
            Dim dr As DataRow = dgMain.SelectedRows(0).Tag

            txtAPICode.Enabled = True
            txtAPIUser.Enabled = True
            chkActive.Enabled = True
            txtContactName.Enabled = True
            txtContactEmail.Enabled = True
            txtContactPhone.Enabled = True

            txtAPIUser.Text = xNullFunctions.sNull(dr("APIUserName"))
            txtAPICode.Text = xNullFunctions.sNull(dr("APICode"))
            chkActive.Checked = xNullFunctions.bNull(dr("Active"))

            ' Any state other than PassThru or Global falls to Both. Checking a radio button also
            ' raises rPassThruSecurity_CheckedChanged, which sets whether the credential boxes are
            ' enabled.
            If xNullFunctions.iNull(dr("APIUserState")) = APIUserStates.PassThru Then
                rPassThruSecurity.Checked = True
                txtUserID.Text = ""
                txtPassword.Text = ""
            ElseIf xNullFunctions.iNull(dr("APIUserState")) = APIUserStates.Global Then
                rGlobalSecurity.Checked = True
                txtUserID.Text = xNullFunctions.sNull(dr("Username"))
                txtPassword.Text = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(dr("Password")))
            Else
                rBoth.Checked = True
                txtUserID.Text = xNullFunctions.sNull(dr("Username"))
                txtPassword.Text = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(dr("Password")))
            End If

            txtContactName.Text = xNullFunctions.sNull(dr("ContactName"))
            txtContactEmail.Text = xNullFunctions.sNull(dr("ContactEmail"))
            txtContactPhone.Text = xNullFunctions.sNull(dr("ContactPhone"))
            btnAdvanced.Enabled = True
            tsbEmail.Enabled = True
        Else
            ' With no selection, the fields are locked and reset to the defaults of an active
            ' pass-through user.
            txtAPICode.Enabled = False
            txtAPIUser.Enabled = False
            chkActive.Enabled = False
            txtContactName.Enabled = False
            txtContactEmail.Enabled = False
            txtContactPhone.Enabled = False

            txtAPIUser.Text = ""
            txtAPICode.Text = ""
            chkActive.Checked = True
            rPassThruSecurity.Checked = True
            txtUserID.Text = ""
            txtPassword.Text = ""
            txtContactName.Text = ""
            txtContactEmail.Text = ""
            txtContactPhone.Text = ""
            btnAdvanced.Enabled = False
            tsbEmail.Enabled = False
        End If

        bIsLoading = False

    End Sub

    Private Sub tsbEnableAll_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEnableAll.ItemClick
        Dim sError As String = ""
        Dim sSQL As String = ""

        ' Flag 1 activates every API user; the reload shows the new flags. tsbDisableAll sends 0
        ' the same way.
        sSQL = "EXEC SetAllAPIUserActiveFlag 1, " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
        Globals.DT.ExecuteSQL(sSQL, sError)

        LoadAPIUsers()

    End Sub

    Private Sub tsbDisableAll_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDisableAll.ItemClick
        Dim sError As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC SetAllAPIUserActiveFlag 0, " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
        Globals.DT.ExecuteSQL(sSQL, sError)

        LoadAPIUsers()

    End Sub

    Private Sub tsbNew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbNew.ItemClick
        ' Clearing the selection runs SelectionChanged, which blanks and disables the editor; the
        ' lines below then re-enable and seed it. bIsLoading is False here, so these text changes
        ' also trigger EnableSave.
        dgMain.ClearSelection
        txtAPICode.Enabled = True
        txtAPIUser.Enabled = True
        chkActive.Enabled = True
        txtContactName.Enabled = True
        txtContactEmail.Enabled = True
        txtContactPhone.Enabled = True

        txtAPIUser.Text = "<new user>"
        txtAPICode.Text = ""
        chkActive.Checked = True
        ' New users default to Both, so the credential boxes are enabled.
        rBoth.Checked = True
        txtUserID.Text = ""
        txtPassword.Text = ""

        txtAPIUser.Focus()
        txtAPIUser.SelectAll()

        btnSave.Enabled = True
        bIsNew = True

        ' Locks the grid so the pending new record cannot be abandoned by selecting another row;
        ' Save or Cancel re-enables it.
        dgMain.Enabled = False

        ' btnClose_Click tells Cancel from Close by this exact caption, leading space included.
        btnClose.Text = " Cancel"
        btnClose.ImageIndex = 1

        tsbEmail.Enabled = True

    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick
        If dgMain.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to delete this API User?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim sError As String = ""
                Dim vRow As DataGridViewRow = dgMain.SelectedRows(0)
                Dim sSQL As String = ""

                ' Sends the row's APIUserID and the current user's RefID.
                sSQL = "EXEC DeleteAPIUser " & xNullFunctions.iNull(CType(vRow.Tag, DataRow)("APIUserID"), 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
                Globals.DT.ExecuteSQL(sSQL, sError)

                If sError <> "" Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, "Delete Failed")
                    Exit Sub
                End If

                ' Only the grid row is removed, without a reload; removing it changes the
                ' selection and refreshes the editor.
                dgMain.Rows.Remove(vRow)
            End If
        End If
    End Sub

    Private Sub tsbEndpoint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEndpoint.ItemClick

        ' GetEndpointFromNAVI returns fallback text on any failure, so the dialog always has
        ' something to show.
        Dim sEndpoint As String = GetEndpointFromNAVI()

        MsgBox(sEndpoint & vbCrLf & vbCrLf & "Please note: this endpoint is for the new Caliber API (version 2.0).", MsgBoxStyle.Information, "Caliber API Endpoint for " & Globals.gMgmtCO.Name)

    End Sub

    Private Sub tsbEmail_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEmail.ItemClick

        ' An API code is always required; user ID and password are required only when the security
        ' state is not pass-through.
        If txtAPICode.Text = "" Then
            MsgBox("You must first enter an API Code before sending an email.", MsgBoxStyle.Exclamation, "Validation Error")
            Exit Sub
        End If

        If Not rPassThruSecurity.Checked Then
            If txtUserID.Text = "" Then
                MsgBox("You must first enter a User ID before sending an email.", MsgBoxStyle.Exclamation, "Validation Error")
                Exit Sub
            End If

            If txtPassword.Text = "" Then
                MsgBox("You must first enter a Password before sending an email.", MsgBoxStyle.Exclamation, "Validation Error")
                Exit Sub
            End If
        End If

        Dim sendTo As String = IIf(txtContactEmail.Text <> "", txtContactEmail.Text, "")

        If String.IsNullOrWhiteSpace(sendTo) Then
            MsgBox("No email address defined for this API user.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        Dim endpoint As String = GetEndpointFromNAVI()

        Dim sub_ As String = "Caliber API User Information - " & Globals.gMgmtCO.Name
        ' %0D%0A marks line breaks; SendEmail converts them to suit whichever delivery path it
        ' takes. The password is included as plain text.
        Dim body As String = "The following information will enable you to access the Caliber API for " & Globals.gMgmtCO.Name & ":%0D%0A%0D%0A" &
                             "Endpoint: " & endpoint & "%0D%0A%0D%0A" &
                             "API Code: " & txtAPICode.Text & "%0D%0A" &
                             "API Username: " & txtUserID.Text & "%0D%0A" &
                             "API Password: " & txtPassword.Text & "%0D%0A%0D%0A" &
                             "*Please note: this endpoint is for the new Caliber API (version 2.0)."

        SendEmail(sendTo, sub_, body)

    End Sub

    Private Sub SendEmail(sendTo As String, subject As String, body As String)

        Dim user As New UserLibrary.User
        Dim error_ As String = ""
        Dim params As New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)

        Dim blnIsEmailBeta = EmailLibrary.Email.IsEmailBeta(params)
        Dim blnUseDefaultClient = user.UseDefaultEmailClient(params, SharedObjects.Globals.gUsr.RefID, error_)

        ' The in-app form is used only when email beta is on and the user has not chosen the
        ' default client; otherwise a mailto link is opened.
        If blnIsEmailBeta And Not blnUseDefaultClient Then

            'Replace break points with newline characters
            body = body.Replace("%0D%0A", Environment.NewLine)

            ' Shown modelessly, so this form stays usable while the email is composed.
            Dim f = New EmailFormsLibrary.Forms.frmMain(
                sendTo,
                EmailLibrary.Email.EmailProviders._ingEmail,
                params,
                EmailLibrary.Email.EmailSettingTypes._ingEmail,
                False,
                Nothing,
                subject,
                body
            )
            f.Show()

        Else

            Try
                'Encode subject and body, with newline characters as break points
                body = Uri.EscapeDataString(body.Replace("%0D%0A", vbCrLf))

                ' Hands the mailto URI to the system's registered mail handler; if none can start,
                ' the message box below is shown.
                Process.Start("mailto:" + sendTo + "?subject=" + Uri.EscapeDataString(subject) + "&body=" + body)
            Catch ex As Exception
                MsgBox("Email client failed to start.", MsgBoxStyle.Information, gBrandName)
            End Try
        End If

    End Sub

    Private Sub tsbHelp_ItemClick(sender As Object, e As ItemClickEventArgs)
        ToolTips.ToolTipFunctions.GetNaviToolTip(e.Item)
    End Sub

    ''' <summary>
    ''' One handler covers every editor control, so any user change enters edit mode.
    ''' </summary>
    Private Sub txtAPIUser_TextChanged(sender As Object, e As EventArgs) Handles txtAPIUser.TextChanged, txtAPICode.TextChanged,
        chkActive.CheckedChanged, rBoth.CheckedChanged, txtContactName.TextChanged, txtContactEmail.TextChanged,
        txtContactPhone.TextChanged, rPassThruSecurity.CheckedChanged, rGlobalSecurity.CheckedChanged, txtPassword.TextChanged,
        txtUserID.TextChanged

        If bIsLoading Then Exit Sub

        EnableSave()

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        ' Cancel leaves edit mode, drops the new-user flag and reruns SelectionChanged, which
        ' restores the fields from the selected row's DataRow or blanks them.
        If btnClose.Text = " Cancel" Then
            DisableSave()
            bIsNew = False
            dgMain_SelectionChanged(sender, e)
        Else
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' Only PassThru's change is handled. Moving between Global and Both leaves both states
    ''' enabling the boxes, so no update is needed there.
    ''' </summary>
    Private Sub rPassThruSecurity_CheckedChanged(sender As Object, e As EventArgs) Handles rPassThruSecurity.CheckedChanged

        txtUserID.Enabled = rGlobalSecurity.Checked Or rBoth.Checked
        txtPassword.Enabled = rGlobalSecurity.Checked Or rBoth.Checked

    End Sub

    Private Sub btnAdvanced_Click(sender As Object, e As EventArgs) Handles btnAdvanced.Click

        If dgMain.SelectedRows.Count > 0 Then

            Dim dr As DataRow = dgMain.SelectedRows(0).Tag
            If rPassThruSecurity.Checked Then
            ElseIf rGlobalSecurity.Checked Then
            End If

            Dim frm As New frmAPIAdvanced2(dr)
            Dim iAPIUser As Integer

            ' The reload rebuilds every row and Tag, so the user's ID is taken from the old
            ' DataRow first and used to find and reselect the same user.
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                iAPIUser = xNullFunctions.iNull(dr("APIUserID"))
                LoadAPIUsers()
                For Each vRow As DataGridViewRow In dgMain.Rows
                    Dim dgMainTag As DataRow = vRow.Tag
                    If iAPIUser = xNullFunctions.iNull(dgMainTag("APIUserID")) Then
                        vRow.Cells(0).Selected = True
                        Exit For
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hovering over pbPWD1 reveals the password; leaving masks it again with "*".
    ''' </summary>
    Private Sub pbPWD1_MouseEnter(sender As Object, e As EventArgs) Handles pbPWD1.MouseEnter
        txtPassword.PasswordChar = ""
    End Sub

    Private Sub pbPWD1_MouseLeave(sender As Object, e As EventArgs) Handles pbPWD1.MouseLeave
        txtPassword.PasswordChar = "*"
    End Sub

    Private Sub frmAPIConfig_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Paints a gradient across the client area as the form background.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

    End Sub

    Private Function GetEndpointFromNAVI() As String
        ' Returned unchanged if the setting is missing or the request fails, because the catch
        ' block leaves result alone.
        Dim result As String = "[contact Caliber support]"
        Dim customerID As Integer = Globals.gMgmtCO.CustomerID

        Try
            Dim apiURL As String = ConfigurationManager.AppSettings.Get("NaviAPI2URL")
            ' A missing setting is thrown into the same catch, giving the fallback text.
            If String.IsNullOrWhiteSpace(apiURL) Then Throw New ArgumentNullException("NaviAPI2URL")

            ' The setting must end with a separator. For example, a value ending in "/" and
            ' customer 42 gives ".../42/endpoint/api".
            Dim endpoint As String = apiURL & customerID & "/endpoint/api"
            Dim myWebRequest As WebRequest = WebRequest.Create(endpoint)
            Dim ApiKey As String = "API_USER:API_KEY:API_PASSWORD"

            ' The fixed credential string is Base64-encoded and sent as a basic Authorization
            ' header.
            ApiKey = Convert.ToBase64String(Encoding.UTF8.GetBytes(ApiKey))
            myWebRequest.Method = "GET"
            myWebRequest.ContentLength = 0
            myWebRequest.ContentType = "text/plain"
            myWebRequest.Headers.Add("Authorization", "basic " + ApiKey)
            Using myWebResponse As HttpWebResponse = myWebRequest.GetResponse()
                Using myWebSource As New StreamReader(myWebResponse.GetResponseStream)
                    result = myWebSource.ReadToEnd()
                    ' Strips quote characters so a response sent as a quoted string displays as
                    ' bare text.
                    result = result.Replace("""", "")
                End Using
            End Using
        Catch ex As Exception

        End Try

        Return result
    End Function

    Private Sub dgMain_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare
        ' Only the column named collastuse (any letter case) gets custom ordering; other columns
        ' fall back to the grid's default sort.
        If e.Column.Name.ToLower() = "collastuse" Then
            Try
                ' Try to sort based on the dates.
                Dim date1 As DateTime = Convert.ToDateTime(e.CellValue1)
                Dim date2 As DateTime = Convert.ToDateTime(e.CellValue2)
                e.SortResult = System.Collections.Comparer.Default.Compare(date1, date2)
            Catch
                'Always sort string "never" before any dated entry
                If e.CellValue1.ToString().ToLower() = "never" Then
                    e.SortResult = -1
                Else
                    e.SortResult = 1
                End If
            End Try
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Values are PassThru = 0, Global = 1, Both = 2. These integers are saved as APIUserState and
    ''' compared when loading. Global is bracketed because it is a keyword.
    ''' </summary>
    Public Enum APIUserStates
        PassThru
        [Global]
        Both
    End Enum

    ''' <summary>
    ''' Enters edit mode: the grid is locked, Save is enabled and the close button becomes Cancel.
    ''' DisableSave is its exact inverse.
    ''' </summary>
    Private Sub EnableSave()
        dgMain.Enabled = False
        btnSave.Enabled = True
        btnClose.Text = " Cancel"
        btnClose.ImageIndex = 1
    End Sub

    Private Sub DisableSave()
        dgMain.Enabled = True
        btnSave.Enabled = False
        btnClose.Text = " Close"
        btnClose.ImageIndex = 8
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        ' Passes the clicked control to GetNaviToolTip.
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

End Class
