' Backs the client-details dialog: it uploads or clears the client logo, chooses and holds a
' report header logo, opens the custom-field and architectural setup dialogs, fills template
' combos, links each option control to the controls that depend on it, and loads and saves mobile
' settings. All of it works on the shared gCore.CurrentClientFull record. The client logo is
' written to the database as soon as it is picked or removed. The header logo is only kept as a
' HeaderLogo object in pbHeader.Tag until SaveHeaderLogo writes it. Mobile settings go one way in
' LoadMobileForm, from the settings object into the controls, and back the other way in
' btnSave1_Click, whose Save call decides whether the dialog closes.
Imports System.IO
Imports ARCFunctions
Imports Common_Objects
Imports CaliberData.ARC_Utilities
Imports SharedObjects.MainUI
Imports Common_Objects.ClientDetailsData
Imports ControlsLib.BasicTypes
Imports Serilog

Partial Public Class frmChangeClientDetailsInfo
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Fields"

    ''' <summary>
    ''' Returns True when pbHeader.Tag holds no HeaderLogo, since there is then nothing to write, or
    ''' when SaveFile succeeds. It first copies the Show On Reports checkbox onto the logo so the
    ''' stored record matches the screen. Any exception is turned into False, with the full
    ''' exception text, stack included, placed in erMsg.
    ''' </summary>
    Private Function SaveHeaderLogo(ByRef erMsg As String) As Boolean
        Try
            If pbHeader.Tag IsNot Nothing AndAlso TypeOf pbHeader.Tag Is HeaderLogo Then
                Dim hLogo As HeaderLogo = TryCast(pbHeader.Tag, HeaderLogo)
                If hLogo IsNot Nothing Then
                    hLogo.ShowOnReports = chkShowOnReports.Checked
                    ' SaveFile fills erMsg through the ByRef argument, so the caller receives the
                    ' failure text unchanged.
                    If hLogo.SaveFile(erMsg) = False Then
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Only closes the dialog. Client logo uploads and removals made on this form have already
    ''' reached the database and are not undone here.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Looks through the custom field objects for one marked Changed. On Yes, every field is saved
    ''' through SaveCustomFields and the scan stops. On No, the loop goes on, so each further
    ''' changed field raises the same question.
    ''' </summary>
    Private Sub btnConfigureFields_Click(sender As Object, e As EventArgs) Handles btnConfigureFields.Click
        For Each cf As CFData In mARCFDataObjects
            If cf.Changed = True Then
                If MsgBox("Do you wish to save custom field changes before continuing?",
                          MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Save") = MsgBoxResult.Yes Then
                    SaveCustomFields()
                    Exit For
                End If
            End If
        Next

        'shouldve saved by now
        Dim frm As New frmClientCustomFields(gCore.CurrentClientFull.ClientID)
        ' The fields are reloaded only when the setup dialog returns OK and also reports that
        ' something changed.
        If frm.ShowDialog() = DialogResult.OK Then
            If frm.Changed Then
                LoadCustomFields()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by the button and the menu item. It reads the whole file into a byte array and
    ''' uploads it to ClientDetails.ClientLogo for the current client. Only after the upload
    ''' succeeds does it build the on-screen bitmap from the same stream.
    ''' </summary>
    Private Sub btnChangeLogo_Click(sender As Object, e As EventArgs) Handles btnChangeLogo.Click, LoadToolStripMenuItem.Click
        Try
            Dim ofd As New OpenFileDialog
            ofd.Filter = "Picture files (.bmp, .gif, .jpg)|*.bmp;*.gif;*.jpg"
            Dim dlgResult As DialogResult = ofd.ShowDialog()

            If dlgResult <> 0 Then
                Dim p As String = ofd.FileName
                If IO.File.Exists(ofd.FileName) Then
                    Using fs As New FileStream(ofd.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                    ' CInt limits the length to the Integer range. A zero-length file gives an
                    ' empty array, because bImage(-1) declares no elements.
                    Dim imgLength As Integer = CInt(fs.Length)
                    Dim bImage(imgLength - 1) As Byte
                    fs.Read(bImage, 0, imgLength)
                    Dim erMsg As String = ""
                    If Not DT.UploadObject(bImage, "ClientDetails", "ClientID", "ClientLogo", gCore.CurrentClientFull.ClientID, erMsg) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    Else
                        ' The earlier Read left the stream at its end, so it has to be rewound
                        ' before Image.FromStream can decode it.
                        fs.Position = 0
                        Dim logo As Bitmap
                        ' GDI+ needs an image's source stream to stay open. Copying into a new
                        ' Bitmap lets both the Image and the FileStream be disposed while the
                        ' picture stays usable.
                        Using img As Image = Image.FromStream(fs)
                            logo = New Bitmap(img)
                        End Using
                        pbClientLogo.BackgroundImage = logo
                        ' The picture box is resized to the logo's pixel size, for example 200 by
                        ' 80 for a 200x80 image.
                        pbClientLogo.Size = New Size(logo.Width, logo.Height)
                        bLogoChanged = True
                    End If
                    End Using
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus, so bIsFirst limits this to the first
    ''' activation. The form opens on the official address tab after passing through the billing
    ''' address tab.
    ''' </summary>
    Private Sub frmChangeClientDetailsInfo_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If bIsFirst Then
            Me.TabControl1.SelectedTabPage = Me.tpBillingAddress
            Me.TabControl1.SelectedTabPage = Me.tpOfficialAddress
            bIsFirst = False
        End If
    End Sub

    ''' <summary>
    ''' The link label is shown only when the setting returns a non-empty string. The
    ''' violation-close template combo is then filled for the current client.
    ''' </summary>
    Private Sub frmChangeClientDetailsInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim caliberAnywhereLink As String = CommonFunctions.GetSetting("CaliberAnywhereLink")

        If caliberAnywhereLink <> "" Then
            llCaliberAnywhere.Text = caliberAnywhereLink
            llCaliberAnywhere.Visible = True
        Else
            llCaliberAnywhere.Visible = False
        End If

        LoadViolationTemplates()
    End Sub

    Private Sub LoadViolationTemplates()
        ' Preselects the template id stored on the client record.
        FillTemplateCombo(cboViolationOnCloseTemplate, TemplateUsageTypes.ViolationClose, gCore.CurrentClientFull.OnViolationCloseTemplateId)
    End Sub

    ''' <summary>
    ''' Fills a combo from the LoadTemplatesForClientShort procedure for one usage type and the
    ''' current client. Entry 0 is always NONE with ID 0, and each returned row is added after it.
    ''' If the procedure fails, the error is shown and the combo is left empty, because it was
    ''' already cleared.
    ''' </summary>
    Private Sub FillTemplateCombo(ByVal cbo As ControlsLib.BMComboBox, ByVal usageType As TemplateUsageTypes, ByVal selectedTemplateId As Integer)
        cbo.Items.Clear()
        Dim erMsg As String = ""
        Dim ds As New DataSet
        ' The parameters go to the procedure in this order: @Type, then @ClientID. The ArrayList
        ' is converted into a typed OleDbParameter array.
        Dim params() As OleDb.OleDbParameter = New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, usageType, "@Type", ParameterDirection.Input),
                                                                   BuildParam.BuildParam(OleDb.OleDbType.Integer, gCore.CurrentClientFull.ClientID, "@ClientID", ParameterDirection.Input)}.ToArray(GetType(OleDb.OleDbParameter))
        If Not DT.ExecuteSPFill("[LoadTemplatesForClientShort]", params, "Templates", ds, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        Dim tmp As New ComboObj(0, "NONE")
        cbo.Items.Add(tmp)

        For Each row As DataRow In ds.Tables("Templates").Rows
            ' Each row keeps its DataRow in Tag. Null TemplateID or Name values are converted by
            ' the xNullFunctions helpers.
            tmp = New ComboObj(xNullFunctions.iNull(row.Item("TemplateID"), , True), xNullFunctions.sNull(row.Item("Name"), , True))
            tmp.Tag = row
            cbo.Items.Add(tmp)

        Next

        Dim iSelect As Integer = 0
        ' The first entry whose ID matches wins. With selectedTemplateId 0, the NONE entry matches
        ' at index 0.
        For i = 0 To cbo.Items.Count - 1
            If DirectCast(cbo.Items(i), ComboObj).ID = selectedTemplateId Then
                iSelect = i
                Exit For
            End If
        Next

        cbo.SelectedIndex = iSelect
        ' Example: with rows 5 and 12 and a saved id of 12, index 2 is selected. With a saved id
        ' of 7, NONE is selected and the warning is logged. A saved id of 0 logs nothing.
        If selectedTemplateId <> 0 AndAlso iSelect = 0 Then
            _logger.ForContext("MethodName", "FillTemplateCombo").Warning(
                "Client {ClientID}: saved {UsageType} template {TemplateID} is no longer available; falling back to NONE",
                gCore.CurrentClientFull.ClientID, usageType.ToString(), selectedTemplateId)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing without a selection. Otherwise it casts the selected item to
    ''' NotificationProcess and opens the read-only viewer as a modal dialog.
    ''' </summary>
    Private Sub btnNPViewCompliance_Click(sender As Object, e As EventArgs) Handles btnNPViewCompliance.Click
        If cboNPCompliance.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim np As NotificationProcess = CType(cboNPCompliance.SelectedItem, NotificationProcess)
        Dim frm As New frmViewNP(np, gCore.CurrentClientFull.ClientID)
        cboNPCompliance.SelectedItem = np
        frm.ShowDialog()
    End Sub

    Private Sub chkReopenViolation_CheckedChanged(sender As Object, e As EventArgs) Handles chkReopenViolation.CheckedChanged
        ' The reopen count and reopen combo are editable only while the reopen option is checked.
        nudReopenViolation.Enabled = chkReopenViolation.Checked
        cboReopenViolation.Enabled = chkReopenViolation.Checked
    End Sub

    Private Sub chkEnableGPS_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableGPS.CheckedChanged
        ' Route tracking can be changed only while GPS is enabled. Its checked state is not
        ' cleared here.
        chkTrackInspectorRoutes.Enabled = chkEnableGPS.Checked
    End Sub

    ''' <summary>
    ''' The picture is cleared before the database update. If the update fails, the screen shows no
    ''' logo while the ClientLogo column still holds one.
    ''' </summary>
    Private Sub RemoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveToolStripMenuItem.Click
        pbClientLogo.BackgroundImage = Nothing
        Dim erMsg As String = ""
        If Not DT.Update("UPDATE ClientDetails SET ClientLogo = NULL WHERE ClientID = " & xNullFunctions.iNull(gCore.CurrentClientFull.ClientID, 1, True), erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
        End If
    End Sub

    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub chkRenter_CheckedChanged(sender As Object, e As EventArgs) Handles chkRenter.CheckedChanged
        ' The renter combo follows the renter checkbox.
        cboRenter.Enabled = chkRenter.Checked
    End Sub

    ''' <summary>
    ''' Works on the first selected row, whose Tag must hold a ClientArchitecturalFeeType. On OK,
    ''' the posting code chosen in the dialog is assigned to that object. The row is then colored
    ''' normal or red according to IsConfigured, column 1 is set to match, and the fee type list is
    ''' reloaded.
    ''' </summary>
    Private Sub btnConfigArchFeeTypes_Click(sender As Object, e As EventArgs) Handles btnConfigArchFeeTypes.Click
        Dim temp As DataGridViewRow
        Dim dc As ControlsLib.DJDataGridView
        dc = Me.dgArchFeeTypes
        If dc.SelectedRows.Count = 0 Then Exit Sub

        temp = dc.SelectedRows(0)
        Dim feeTyp As ClientArchitecturalFeeType = temp.Tag

        Dim frm As New frmConfigureClientArchFeeTypes(feeTyp.ToString(), feeTyp.FeeTypeID, gCore.CurrentClientFull.ClientID, feeTyp.PostingCodeID)
        If frm.ShowDialog() = DialogResult.OK Then
            feeTyp.PostingCodeID = frm.AssignedPC
        End If

        If feeTyp.IsConfigured Then
            temp.DefaultCellStyle.ForeColor = SystemColors.WindowText
            temp.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            dc.SetCellValue(temp, 1, True)
        Else
            temp.DefaultCellStyle.ForeColor = Color.Red
            temp.DefaultCellStyle.SelectionForeColor = Color.Firebrick
            dc.SetCellValue(temp, 1, False)
        End If

        LoadArcFeeTypes()
    End Sub

    ''' <summary>
    ''' Opens setup for the selected process, using the ClientArchitectural object stored in the row
    ''' Tag. The dialog result is not checked.
    ''' </summary>
    Private Sub btnConfigClientArcProcess_Click(sender As Object, e As EventArgs) Handles btnConfigClientArcProcess.Click
        If dgArchProcesses.SelectedRows.Count <= 0 Then Exit Sub

        Dim dr As DataGridViewRow = dgArchProcesses.SelectedRows.Item(0)
        Dim clntArch As ClientArchitectural = dr.Tag
        Dim frm As New frmConfigClientArchitectural(clntArch.ArchitecturalProcessID, clntArch, gCore.CurrentClientFull.ClientID)
        frm.ShowDialog()
    End Sub

    Private Sub chkLatePayment_CheckedChanged(sender As Object, e As EventArgs) Handles chkLatePayment.CheckedChanged
        ' The whole late-payment panel follows its checkbox.
        pnlLatePayment.Enabled = chkLatePayment.Checked
    End Sub

    Private Sub chkVRCompliance_CheckedChanged(sender As Object, e As EventArgs) Handles chkVRCompliance.CheckedChanged
        ' The compliance panel follows the compliance checkbox.
        pnlCompliance.Enabled = chkVRCompliance.Checked
    End Sub

    Private Sub rStage_CheckedChanged(sender As Object, e As EventArgs) Handles rStage.CheckedChanged
        ' The stage combo can be used only while the stage option is chosen.
        cboStages.Enabled = rStage.Checked
    End Sub

    Private Sub rOpen_CheckedChanged(sender As Object, e As EventArgs) Handles rOpen.CheckedChanged
        ' The compliance day count can be used only while the open option is chosen.
        nudComplianceDays.Enabled = rOpen.Checked
    End Sub

    Private Sub frmChangeClientDetailsInfo_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Paints the gradient background over the whole client area on every repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Shared by every tab page listed. The sender is cast directly, so only XtraTabPage controls
    ''' may be attached to this handler.
    ''' </summary>
    Private Sub tpArch_Paint(sender As Object, e As PaintEventArgs) Handles tpArch.Paint, tpBillingAddress.Paint, tpCaliberMobile.Paint, tpClientLogo.Paint, tpCompliance.Paint, tpCustomFields.Paint, tpOfficialAddress.Paint
        ThemeTools.Functions.PaintGradient(DirectCast(sender, DevExpress.XtraTab.XtraTabPage).ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' The combo is refilled each time the box is checked, preselecting mOverrideTemplateID.
    ''' Unchecking only hides it and leaves its last selection in place.
    ''' </summary>
    Private Sub chkOverrideDefaultWOTemplate_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverrideDefaultWOTemplate.CheckedChanged
        If chkOverrideDefaultWOTemplate.Checked Then
            FillTemplateCombo(cboOverrideTemplates, TemplateUsageTypes.WorkOrderCreate, mOverrideTemplateID)
            cboOverrideTemplates.Visible = True
        Else
            cboOverrideTemplates.Visible = False
        End If
    End Sub

    Private Sub btnMappingTypes_Click(sender As Object, e As EventArgs) Handles btnMappingTypes.Click
        Dim frm As New frmMappingTypes
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the link text through the shell. Any exception is swallowed, so a failed launch gives
    ''' no message.
    ''' </summary>
    Private Sub llCaliberAnywhere_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llCaliberAnywhere.LinkClicked
        Try
            Process.Start(llCaliberAnywhere.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub rdoAddressTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdoAddressTypes.SelectedIndexChanged
        ' Passes the event on to rOfficialAddress_CheckedChanged, so changing the address type
        ' radio group reuses that handler.
        rOfficialAddress_CheckedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Keeps showing the file dialog until the chosen image is at most 350 px wide and 100 px high,
    ''' or the user cancels. For example, 400x90 is rejected and 350x100 is accepted. The accepted
    ''' file becomes a new HeaderLogo kept in pbHeader.Tag, and nothing is written until
    ''' SaveHeaderLogo runs.
    ''' </summary>
    Private Sub cmnuHeaderLoad_Click(sender As Object, e As EventArgs) Handles btnChangeHeaderLogo.Click, cmnuHeaderLoad.Click
        Try
            Dim sImagePath As Boolean = False
            Dim bCancel As Boolean = False
            Dim f As New OpenFileDialog
            f.Filter = "Picture files (.bmp, .gif, .jpg)|*.bmp;*.gif;*.jpg"

            Do While sImagePath = False And bCancel = False

                If f.ShowDialog = DialogResult.OK Then
                    ' The bitmap is opened only to measure it. Disposing it at once releases the
                    ' lock GDI+ holds on the file.
                    Dim newPic As New Bitmap(f.FileName)
                    If newPic IsNot Nothing Then
                        If newPic.Height > 100 Or newPic.Width > 350 Then
                            MsgBox("The selected image does not conform to the 'w: 350px X h: 100px' size constraints.",
                                   MsgBoxStyle.Exclamation, gBrandName)
                        Else
                            sImagePath = True
                        End If
                        newPic.Dispose()
                    End If
                Else
                    bCancel = True
                End If
            Loop
            If sImagePath = True Then
                ' The logo gets its own connection parameters, built from DT and the current user,
                ' so it can save itself later.
                Dim newLogo As New HeaderLogo(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
                newLogo.RefType = ObjectTypes.Client
                newLogo.FileName = f.FileName
                newLogo.ClientID = gCore.CurrentClientFull.ClientID
                newLogo.ShowOnReports = True
                ' The checkbox is forced on to match ShowOnReports, because SaveHeaderLogo copies
                ' the checkbox back onto the logo.
                chkShowOnReports.Checked = True
                newLogo.IsDeleted = False
                Dim b(0) As Byte
                ' The file is checked again because it may have been removed after the dialog
                ' closed.
                If File.Exists(newLogo.FileName) Then
                    b = IO.File.ReadAllBytes(newLogo.FileName)
                Else
                    MsgBox("The selected file no longer exists.", MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                If b IsNot New Integer(0) {} Then newLogo.Logo = b
                ' The preview is loaded from the file path, while the logo bytes stay on the
                ' object in Tag.
                pbHeader.ImageLocation = newLogo.FileName
                pbHeader.Tag = newLogo
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Load Header Logo")
        End Try

    End Sub

    ''' <summary>
    ''' The logo is marked IsDeleted rather than removed from Tag, so SaveHeaderLogo still finds it
    ''' and saves it with the flag set. The preview goes back to InitialImage even when Tag holds no
    ''' logo.
    ''' </summary>
    Private Sub cmnuHeaderRemove_Click(sender As Object, e As EventArgs) Handles cmnuHeaderRemove.Click
        If pbHeader.Tag IsNot Nothing AndAlso TypeOf pbHeader.Tag Is HeaderLogo Then
            Dim hLogo As HeaderLogo = TryCast(pbHeader.Tag, HeaderLogo)
            If hLogo IsNot Nothing Then
                hLogo.IsDeleted = True
            End If
        End If
        pbHeader.BackgroundImage = pbHeader.InitialImage
    End Sub

    ''' <summary>
    ''' Writes each control straight into the shared MobileSettings object before saving. If Save
    ''' fails, those edited values stay in memory and the dialog stays open. Combos that the option
    ''' handlers cleared are stored with SelectedIndex -1.
    ''' </summary>
    Private Sub btnSave1_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        Dim erm As String = ""

        Dim mob As MobileSettings = gCore.CurrentClientFull.MobileSettings

        mob.AllowPics = chkAllowPics.Checked
        mob.NoPicDownload = rNoPicDownload.Checked
        mob.PicDownload = rPicDownload.Checked
        mob.PicDeviceType = 1 ' (cbo)
        mob.PicType = cboPicTypes.SelectedIndex
        mob.PicDateLimit = chkPicDateLimit.Checked
        mob.nudPic = CInt(nudPic.Value)
        mob.PicDateRange = cboPicDateRanges.SelectedIndex
        mob.DeletePic = chkDeletePic.Checked

        mob.AllowRecs = chkAllowRecs.Checked
        mob.NoRecDownload = rNoRecDownload.Checked
        mob.RecDownload = rRecDownload.Checked
        mob.RecDeviceType = 1 ' (cbo)
        mob.RecType = cboRecTypes.SelectedIndex
        mob.RecDateLimit = chkRecDateLimit.Checked
        mob.nudRec = CInt(nudRec.Value)
        mob.RecDateRange = cboRecDateRanges.SelectedIndex
        mob.DeleteRec = chkDeleteRec.Checked

        mob.NoVDownload = rNoVDownload.Checked
        mob.VDownload = rVDownload.Checked
        mob.VDeviceType = cboVDeviceTypes.SelectedIndex
        mob.VDateLimit = chkVDateLimit.Checked
        mob.nudV = CInt(nudV.Value)
        mob.VDateRange = cboVDateRanges.SelectedIndex
        mob.NoMDownload = rNoMDownload.Checked
        mob.MDownload = rMDownload.Checked
        mob.MDeviceType = cboMDeviceTypes.SelectedIndex
        mob.MDateLimit = chkMDateLimit.Checked
        mob.nudM = CInt(nudM.Value)
        mob.MDateRange = cboMDateRanges.SelectedIndex

        ' Save shows its own error message.
        If Not mob.Save(erm) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Me.Cursor = Cursors.Default
        Cursor.Show()
        ' Setting DialogResult to OK closes the modal dialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Creates a MobileSettings object for cID when the client has none, then copies it into the
    ''' controls. Setting Checked can run the handlers below, which reset dependent values. Each
    ''' dependent value is therefore assigned after its controlling checkbox or radio, so the stored
    ''' value replaces the handler default; for example, nudPic is set after chkPicDateLimit has
    ''' forced it to 1.
    ''' </summary>
    Public Sub LoadMobileForm(ByVal cID As Integer)
        If gCore.CurrentClientFull.MobileSettings Is Nothing Then gCore.CurrentClientFull.MobileSettings = New MobileSettings(cID)
        Dim mobForm As MobileSettings = gCore.CurrentClientFull.MobileSettings

        chkAllowPics.Checked = mobForm.AllowPics

        rNoPicDownload.Checked = mobForm.NoPicDownload
        rPicDownload.Checked = mobForm.PicDownload

        cboPicTypes.SelectedIndex = mobForm.PicType
        chkPicDateLimit.Checked = mobForm.PicDateLimit
        nudPic.Value = mobForm.nudPic
        cboPicDateRanges.SelectedIndex = mobForm.PicDateRange
        chkDeletePic.Checked = mobForm.DeletePic

        chkAllowRecs.Checked = mobForm.AllowRecs
        rNoRecDownload.Checked = mobForm.NoRecDownload
        rRecDownload.Checked = mobForm.RecDownload
        cboRecTypes.SelectedIndex = mobForm.RecType
        chkRecDateLimit.Checked = mobForm.RecDateLimit
        nudRec.Value = mobForm.nudRec
        cboRecDateRanges.SelectedIndex = mobForm.RecDateRange
        chkDeleteRec.Checked = mobForm.DeleteRec

        rNoVDownload.Checked = mobForm.NoVDownload
        rVDownload.Checked = mobForm.VDownload
        cboVDeviceTypes.SelectedIndex = mobForm.VDeviceType
        chkVDateLimit.Checked = mobForm.VDateLimit
        nudV.Value = mobForm.nudV
        cboVDateRanges.SelectedIndex = mobForm.VDateRange

        rNoMDownload.Checked = mobForm.NoMDownload
        rMDownload.Checked = mobForm.MDownload
        cboMDeviceTypes.SelectedIndex = mobForm.MDeviceType
        chkMDateLimit.Checked = mobForm.MDateLimit
        nudM.Value = mobForm.nudM
        cboMDateRanges.SelectedIndex = mobForm.MDateRange
        ' Clears only the local reference. The settings object stays on gCore.CurrentClientFull.
        mobForm = Nothing
    End Sub

    ''' <summary>
    ''' The picture-delete option is enabled only when pictures are allowed and the no-download
    ''' radio is already chosen at the moment this box changes.
    ''' </summary>
    Private Sub chkAllowPics_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowPics.CheckedChanged
        If chkAllowPics.Checked = True Then
            rNoPicDownload.Enabled = True
            rPicDownload.Enabled = True
            chkDeletePic.Enabled = rNoPicDownload.Checked
        Else
            rNoPicDownload.Enabled = False
            rPicDownload.Enabled = False
            chkDeletePic.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Turning picture download on selects the first type. Turning it off clears the selection to
    ''' -1, and that value is what gets saved.
    ''' </summary>
    Private Sub rPicDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rPicDownload.CheckedChanged
        If rPicDownload.Checked = True Then
            cboPicTypes.Enabled = True
            chkPicDateLimit.Enabled = True
            cboPicTypes.SelectedIndex = 0

        Else
            cboPicTypes.Enabled = False
            chkPicDateLimit.Enabled = False
            cboPicTypes.SelectedIndex = -1

        End If
    End Sub

    ''' <summary>
    ''' Checking the box restores the defaults of 1 and the first range. Unchecking it stores 0 and
    ''' -1, so a reload shows the limit as off.
    ''' </summary>
    Private Sub chkPicDateLimit_CheckedChanged(sender As Object, e As EventArgs) Handles chkPicDateLimit.CheckedChanged
        If chkPicDateLimit.Checked = True Then
            nudPic.Enabled = True
            cboPicDateRanges.Enabled = True
            nudPic.Value = 1
            cboPicDateRanges.SelectedIndex = 0

        Else
            nudPic.Enabled = False
            cboPicDateRanges.Enabled = False
            nudPic.Value = 0
            cboPicDateRanges.SelectedIndex = -1

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the picture download radio, applied to the Rec controls.
    ''' </summary>
    Private Sub rRecDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rRecDownload.CheckedChanged
        If rRecDownload.Checked = True Then
            cboRecTypes.Enabled = True
            chkRecDateLimit.Enabled = True
            cboRecTypes.SelectedIndex = 0

        Else
            cboRecTypes.Enabled = False
            chkRecDateLimit.Enabled = False
            cboRecTypes.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Same as the picture date limit: 1 and the first range when checked, 0 and -1 when unchecked.
    ''' </summary>
    Private Sub chkRecDateLimit_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecDateLimit.CheckedChanged
        If chkRecDateLimit.Checked = True Then
            nudRec.Enabled = True
            cboRecDateRanges.Enabled = True
            nudRec.Value = 1
            cboRecDateRanges.SelectedIndex = 0

        Else
            nudRec.Enabled = False
            cboRecDateRanges.Enabled = False
            nudRec.Value = 0

            cboRecDateRanges.SelectedIndex = -1
        End If
    End Sub

    Private Sub rNoVDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rNoVDownload.CheckedChanged
    End Sub

    ''' <summary>
    ''' Unlike the picture and Rec types, enabling this download selects device type index 2.
    ''' </summary>
    Private Sub rVDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rVDownload.CheckedChanged
        If rVDownload.Checked = True Then
            cboVDeviceTypes.Enabled = True
            chkVDateLimit.Enabled = True
            cboVDeviceTypes.SelectedIndex = 2
        Else
            cboVDeviceTypes.Enabled = False
            chkVDateLimit.Enabled = False
            cboVDeviceTypes.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Same default and reset values as the other date limits.
    ''' </summary>
    Private Sub chkVDateLimit_CheckedChanged(sender As Object, e As EventArgs) Handles chkVDateLimit.CheckedChanged
        If chkVDateLimit.Checked = True Then
            nudV.Enabled = True
            cboVDateRanges.Enabled = True
            nudV.Value = 1
            cboVDateRanges.SelectedIndex = 0

        Else
            nudV.Enabled = False
            cboVDateRanges.Enabled = False
            nudV.Value = 0
            cboVDateRanges.SelectedIndex = -1

        End If
    End Sub

    ''' <summary>
    ''' Like the V download, enabling this selects device type index 2, and disabling it clears the
    ''' selection to -1.
    ''' </summary>
    Private Sub rMDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rMDownload.CheckedChanged
        If rMDownload.Checked = True Then
            cboMDeviceTypes.Enabled = True
            chkMDateLimit.Enabled = True

            cboMDeviceTypes.SelectedIndex = 2
        Else
            cboMDeviceTypes.Enabled = False
            chkMDateLimit.Enabled = False
            cboMDeviceTypes.SelectedIndex = -1
        End If
    End Sub

#End Region

End Class
