' Event handlers and helpers for a user-maintenance form: removing assignments through a stored
' procedure, loading, removing and resizing a signature image, starting a new user, closing, a
' usage report, an inactive-user filter, printing, a support-credential reset over HTTP and
' division assignments. The handlers share the form's State, bIsLoading, bSigChanged and
' CurrentEmployee fields. Several handlers move State from Browse to Edit and enable Save and
' Cancel, so later Save or SaveOrCancel calls see the pending change. ClearForm resets the
' controls before tsbNew_ItemClick fills in defaults for a new record.
Imports APVBCheckPrinting
Imports APVBCentralDispersing
Imports DevExpress.XtraBars
Imports Newtonsoft.Json
Imports System.Net
Imports System.Text
Imports System.Configuration

Partial Public Class frmUsers
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Deletes the selected assignment in the database straight away, then marks the form as edited
    ''' even though the delete has already run.
    ''' </summary>
    Private Sub llRemove_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llRemove.LinkClicked

        If Not lstAssigned.SelectedItem Is Nothing Then
            If MsgBox("Are you sure you want to delete this user assignment?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim li As Common_Objects.ListItem = _
                    lstAssigned.SelectedItem
                ' Item values have the form "prefix,id". For "0,17" the group is 0; any other
                ' prefix, such as "5,17", gives group 1.
                Dim iGroup As Integer = _
                    IIf(li.Value.ToString.StartsWith("0,"), 0, 1)
                ' Takes the text after the first comma, so "0,17" gives 17. That text must convert
                ' to Integer, or the implicit conversion throws.
                Dim lID As Integer = _
                    li.Value.ToString.Substring(li.Value.ToString.IndexOf(",") + 1)
                Dim sMsg As String = ""
                ' Reads the employee from the Tag of the first selected grid row, so a row must be
                ' selected when this runs.
                Dim sSQL As String = _
                    "EXEC DeleteUserAssignment " & AlmeVo.xNullFunctions.iNull(CType(dgUsers.SelectedRows(0).Tag, Common_Objects.Employee).EmployeeID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(iGroup, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(lID, 1, True)

                Globals.DT.ExecuteSQL(sSQL, sMsg, Nothing)
                ' The list item is removed whatever text ExecuteSQL leaves in sMsg.
                lstAssigned.Items.Remove(li)

                ' Only Browse moves to Edit. A form already in Edit or NewRecord keeps its state,
                ' and New is disabled until the change is saved or cancelled.
                If State = AlmeVo.Enums.FormStates.States_Browse Then
                    State = AlmeVo.Enums.FormStates.States_Edit
                    tsbSave.Enabled = True
                    btnCancel.Enabled = True
                    tsbNew.Enabled = False
                End If
            End If
        End If

    End Sub

    Private Sub tsbSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbSave.ItemClick

        Me.Save()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' SaveOrCancel returning False aborts the close, leaving the form open with its pending
        ' edits.
        If Not Me.SaveOrCancel() Then
            Exit Sub
        End If
        Me.Hide()
        Me.Dispose()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If Not Me.SaveOrCancel() Then
            Exit Sub
        End If
        ' Setting DialogResult closes a form shown modally. The caller gets Cancel when ForceLogin
        ' is set and OK otherwise.
        If Me.ForceLogin Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub tsbNew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick
        ' bIsLoading stays True while the form is cleared and defaulted, so handlers that check
        ' it, such as the signature ones, do not switch the state to Edit.
        Me.bIsLoading = True
        Me.ClearForm()

        tsbNew.Enabled = False
        tsbSave.Enabled = True
        btnCancel.Enabled = True
        Me.bCancel = True
        dgUsers.ClearSelection()
        Me.State = AlmeVo.Enums.FormStates.States_NewRecord
        Me.tabMain.Enabled = True
        Me.txtFirstName.Text = "New"
        Me.txtLastName.Text = "User"
        Me.bCancel = False
        txtFirstName.Focus()

        ' A blank Employee replaces the current one, so later handlers such as the division dialog
        ' work on the new record.
        Me.CurrentEmployee = New Common_Objects.Employee

        Me.chkActive.Checked = True
        Me.bIsLoading = False
    End Sub

    Private Sub tsbHelp_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbHelp.ItemClick
    End Sub

    Private Sub btnLoadSignature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadSignature.Click

        ''ths button is aleady clicked and it now becomes a DELETE - remove signature

        If btnLoadSignature.Text = "LOAD" Then
            If ofdSig.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If System.IO.File.Exists(ofdSig.FileName) Then
                    btnLoadSignature.Text = "REMOVE"
                    btnResizeSignature.Enabled = True
                    bSigChanged = True

                    ' A Bitmap built from a file path keeps that file open until the bitmap is
                    ' disposed.
                    Me.pbSig.Image = New System.Drawing.Bitmap(ofdSig.FileName)
                    pbSig.Refresh()
                End If


                ''mark user as changed
                If Not Me.bIsLoading And Me.State = AlmeVo.Enums.FormStates.States_Browse Then
                    tsbSave.Enabled = True
                    btnCancel.Enabled = True
                    Me.State = AlmeVo.Enums.FormStates.States_Edit

                End If
            End If
        Else
            If MsgBox("Are you sure you want to remove this signature?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim oldSig As System.Drawing.Image = Me.pbSig.Image
                Me.pbSig.Image = Nothing
                ' The old image is disposed only when it is not the employee's stored Signature,
                ' since that object must stay usable if the edit is cancelled.
                If oldSig IsNot Nothing AndAlso oldSig IsNot CurrentEmployee.Signature Then oldSig.Dispose()
                pbSig.Refresh()
                bSigChanged = True
                btnLoadSignature.Text = "LOAD"
                btnResizeSignature.Enabled = False
                ''mark user as changed
                If Not Me.bIsLoading And Me.State = AlmeVo.Enums.FormStates.States_Browse Then
                    tsbSave.Enabled = True
                    btnCancel.Enabled = True
                    Me.State = AlmeVo.Enums.FormStates.States_Edit

                End If
            End If

        End If
    End Sub

    Private Sub btnResizeSignature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResizeSignature.Click
        ' Asks for new dimensions in a dialog and replaces the signature with a thumbnail of that
        ' size.
        Dim DT As frmResize
        Dim objImage As System.Drawing.Bitmap
        Dim myCallBack As System.Drawing.Image.GetThumbnailImageAbort
        Dim myCallBack2 As New IntPtr(0)

        If Not pbSig.Image Is Nothing Then
            DT = New frmResize
            DT.lblCurHeight.Text = pbSig.Image.Height
            DT.lblCurWidth.Text = pbSig.Image.Width

            If DT.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' IsNumeric also accepts decimals, and CInt then rounds them, so "120.6" becomes a
                ' width of 121.
                If IsNumeric(DT.txtNewWidth.Text) And IsNumeric(DT.txtNewHeight.Text) Then
                    myCallBack = Nothing
                    ' The thumbnail is taken from a copy of the displayed image, and the copy is
                    ' disposed once the thumbnail exists.
                    Dim objCopy As New System.Drawing.Bitmap(Me.pbSig.Image)
                    objImage = objCopy.GetThumbnailImage(CInt(DT.txtNewWidth.Text), CInt(DT.txtNewHeight.Text), myCallBack, myCallBack2)
                    objCopy.Dispose()

                    Dim oldImage As System.Drawing.Image = Me.pbSig.Image
                    Me.pbSig.Image = objImage
                    ' oldImage cannot be Nothing here because of the check above. Like removal, it
                    ' skips disposing the employee's stored Signature.
                    If oldImage IsNot CurrentEmployee.Signature Then oldImage.Dispose()

                    pbSig.Refresh()
                    bSigChanged = True
                    If Not Me.bIsLoading And Me.State = AlmeVo.Enums.FormStates.States_Browse Then
                        tsbSave.Enabled = True
                        btnCancel.Enabled = True
                        Me.State = AlmeVo.Enums.FormStates.States_Edit

                    End If
                Else
                    MsgBox("The values for new height and width must be numeric. Please try again.", MsgBoxStyle.Exclamation, "Entry Error")
                End If
            End If
            ' The resize dialog is disposed whether it returned OK or not.
            DT.Dispose()
        End If

    End Sub


    Private Sub tsbUsageReport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbUsageReport.ItemClick
        ''call new form to enter report details
        Dim uf As New frmEmployeeUsageReport
        If uf.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Every report parameter is copied out of the dialog before it is closed and disposed.
            Dim EmployeeID As Integer = uf.EmployeeID
            Dim RoleID As Integer = uf.RoleID
            Dim StartDate As Date = uf.StartDate
            Dim EndDate As Date = uf.EndDate
            Dim ShowCurrentStatus As Boolean = uf.ShowCurrentStatus
            uf.Close()
            uf.Dispose()
            uf = Nothing
            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()
            ''generate report
            Dim sReportFile As String = ""
            ' The viewer opens with sReportFile only when GenerateUsageReport returns True.
            ' Otherwise nothing is shown.
            If Me.GenerateUsageReport(EmployeeID, RoleID, StartDate, EndDate, ShowCurrentStatus, sReportFile) Then
                Dim rptView As New Reports.frmReportViewer(sReportFile, AlmeVo.Enums.ReportTypes.rptEmployeeUsage)
                rptView.Show()

            End If

        End If
    End Sub

    Private Sub tsbShowInactiveUsers_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbShowInactiveUsers.ItemClick
        ' Each click flips the filter. Image 1 with "Hide" marks that inactive users are shown,
        ' and image 0 with "Show" marks that they are hidden.
        bShowInactiveUsers = Not bShowInactiveUsers
        If bShowInactiveUsers Then
            Me.tsbShowInactiveUsers.Glyph = ImageCollection1.Images.Item(1)
            Me.tsbShowInactiveUsers.Caption = "Hide Inactive Users"
        Else
            Me.tsbShowInactiveUsers.Glyph = ImageCollection1.Images.Item(0)
            Me.tsbShowInactiveUsers.Caption = "Show Inactive Users"
        End If

        ' Reloads the grid under the new filter, passing the current employee along.
        Me.LoadUserList(CurrentEmployee)
    End Sub

    Private Sub tsbPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles tsbPrint.ItemClick

        Try


            ' Without a current employee the click does nothing. Errors from the options dialog
            ' are shown in a message box instead of being raised.
            If Not CurrentEmployee Is Nothing Then
                Dim fOptions As New AP___Vendor_Management.frmSelectInvoicesOptions(CurrentEmployee.EmployeeID, AlmeVo.Enums.ObjectTypes.Employee, CurrentEmployee.DisplayNameFL)
                fOptions.ShowDialog()
                fOptions.Dispose()

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    Private Sub btnResetSupportCredentials_Click(sender As Object, e As EventArgs) Handles btnResetSupportCredentials.Click
        If CurrentEmployee IsNot Nothing Then
            Try

                ' Only an employee with an ID above 0, and so a saved one, can be reset. Otherwise
                ' the click does nothing.
                If CurrentEmployee.EmployeeID > 0 Then
                    ' An empty or blank email stops the reset before any request is built.
                    If CurrentEmployee.Email.Trim = "" Then
                        MsgBox("An email Address must be specified. Operation canceled.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If


                    '' prepare a data package
                    Dim dataPosted As String = SharedObjects.Functions.ENCRYPT64(gMgmtCO.CustomerID.ToString().Trim() & CurrentEmployee.EmployeeID.ToString() & CurrentEmployee.SupportSiteAdmin.ToString() & CurrentEmployee.SupportSiteUser.ToString() & CurrentEmployee.Email.ToString() & CurrentEmployee.FullName.ToString(), CurrentEmployee.EmployeeID.ToString())
                    Dim supportAPIURL As String = ConfigurationManager.AppSettings("supportAPIURL")
                    Dim resetSupportCredURL As String = ConfigurationManager.AppSettings("resetSupportCredURL")

                    If String.IsNullOrWhiteSpace(supportAPIURL) Then
                        MsgBox("supportAPIURL key is missing from appSettings in app.config", MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    If String.IsNullOrWhiteSpace(resetSupportCredURL) Then
                        MsgBox("resetSupportCredURL key is missing from appSettings in app.config", MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' The endpoint is the supportAPIURL setting followed directly by the
                    ' resetSupportCredURL setting, so any separating slash must be in one of them.
                    Dim request As HttpWebRequest = HttpWebRequest.Create(supportAPIURL & resetSupportCredURL)
                    request.Accept = "application/json"
                    request.ContentType = "application/json"
                    request.Method = "POST"

                    ''serialize the object to assign value
                    Dim json As String = JsonConvert.SerializeObject(
                        New With {Key .hsh = dataPosted,
                            Key .customerid = gMgmtCO.CustomerID,
                            Key .calrefid = CurrentEmployee.EmployeeID,
                            Key .badmin = CurrentEmployee.SupportSiteAdmin.ToString(),
                            Key .supportuser = CurrentEmployee.SupportSiteUser.ToString(),
                            Key .email = CurrentEmployee.Email,
                            Key .name = CurrentEmployee.FullName,
                            Key .phone = CurrentEmployee.Phone,
                            Key .binactive = Not CurrentEmployee.Active.ToString()
                        })

                    ''setup request with data
                    Dim bytes() As Byte = Encoding.UTF8.GetBytes(json)

                    ' The JSON body is written as UTF-8 before GetResponse is called, which is the
                    ' order HttpWebRequest requires for a POST.
                    Using requestStream As IO.Stream = request.GetRequestStream()
                        requestStream.Write(bytes, 0, bytes.Length)
                        requestStream.Close()
                    End Using

                    Dim json_response As String = ""
                    ' GetResponse throws a WebException for an error status. The Catch below then
                    ' shows that message instead of "Operation faild."
                    Using response As HttpWebResponse = request.GetResponse()
                        Using responseStream As IO.Stream = response.GetResponseStream()
                            Dim sr = New IO.StreamReader(responseStream)
                            json_response = sr.ReadToEnd()
                        End Using
                    End Using

                    ' The response text is passed to bNull, and a True result is taken as a
                    ' successful reset.
                    If AlmeVo.xNullFunctions.bNull(json_response, 0, True) Then
                        MsgBox("Credentials Reset, user must now log into Caliber Support from within Caliber 'Help->Caliber Support Site' and create new user credentials.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)

                    Else
                        MsgBox("Operation faild.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    End If

                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        End If

    End Sub

    Private Sub btnDivisionAssignments_Click(sender As Object, e As EventArgs) Handles btnDivisionAssignments.Click
        ' A blank Employee is created when none is loaded, so the division dialog always gets an
        ' object to edit.
        If CurrentEmployee Is Nothing Then
            CurrentEmployee = New Common_Objects.Employee
        End If

        Dim bf As New frmSelectDivisions(CurrentEmployee)
        ' Only an OK result marks the form as edited. Unlike the other handlers, this moves to
        ' Edit from any state, including NewRecord.
        If bf.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            State = AlmeVo.Enums.FormStates.States_Edit
            tsbSave.Enabled = True
            btnCancel.Enabled = True
            tsbNew.Enabled = False
        End If
        bf.Dispose()
    End Sub

    ''' <summary>
    ''' Empties every input control before a new record is entered.
    ''' </summary>
    Private Sub ClearForm()
        Me.txtPrefix.Text = ""
        Me.txtFirstName.Text = ""
        Me.txtLastName.Text = ""
        Me.txtSuffix.Text = ""
        Me.txtPhone.Text = ""
        Me.txtFax.Text = ""
        Me.txtMobile.Text = ""
        Me.txtEmail.Text = ""
        Me.txtAddress1.Text = ""
        Me.txtAddress2.Text = ""
        Me.txtCity.Text = ""
        Me.txtState.Text = ""
        Me.txtZip.Text = ""
        Me.txtCountry.Text = ""
        ' Choosing index 0 needs at least one role in the list, or the assignment throws.
        Me.cboRoles.SelectedIndex = 0
        Me.txtUserName.Text = ""
        Me.txtPassword.Text = ""
        Me.txtTitle.Text = ""
        Me.lstAssigned.Items.Clear()
        Me.rAll.Checked = True
        ' The signature image is dropped without being disposed here.
        Me.pbSig.Image = Nothing
        Me.chkUseDefaultEmailClient.Checked = False
        ' Resetting the caption puts the signature button back into load mode for the next click.
        btnLoadSignature.Text = "LOAD"

    End Sub
End Class
