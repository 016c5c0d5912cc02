''' <summary>
''' A dialog for editing per-ID mobile device settings for four categories of content: pictures,
''' recordings, and two others named V and M. A caller runs LoadForm with an ID, which builds a
''' Common_Objects.MobileSettings object for that ID and copies its values into the controls. The
''' CheckedChanged and ValueChanged handlers keep the controls consistent by enabling, disabling and
''' resetting dependent controls. btnSave_Click copies the controls back into that same settings
''' object, calls its Save method and sets DialogResult to OK, which closes the form when it is
''' shown modally. Cancel only sets DialogResult, so nothing is written back.
''' </summary>
Public Class frmMobileDeviceSettings
    ''' <summary>
    ''' The settings object is created by LoadForm and reused by btnSave_Click, so LoadForm has to
    ''' run before Save is clicked.
    ''' </summary>
    Dim s As Common_Objects.MobileSettings

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The cursor shows a wait state while the settings are copied and saved, and is restored
        ' once Save returns.
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()

        Dim t As String = ""

        ' Each property is read straight from its control. A combo box that is disabled has
        ' SelectedIndex -1, which is stored as-is. An unlimited date range has nud value 0, which
        ' is also stored as-is.
        With s
            .AllowPics = chkAllowPics.Checked
            .NoPicDownload = rNoPicDownload.Checked
            .PicDownload = rPicDownload.Checked
            ' The device type for each category is always written as 1, whatever was loaded.
            .PicDeviceType = 1
            .PicType = cboPicTypes.SelectedIndex
            .PicDateLimit = chkPicDateLimit.Checked
            .nudPic = nudPic.Value
            .PicDateRange = cboPicDateRanges.SelectedIndex
            .DeletePic = chkDeletePic.Checked

            .AllowRecs = chkAllowRecs.Checked
            .NoRecDownload = rNoRecDownload.Checked
            .RecDownload = rRecDownload.Checked
            .RecDeviceType = 1
            .RecType = cboRecTypes.SelectedIndex
            .RecDateLimit = chkRecDateLimit.Checked
            .nudRec = nudRec.Value
            .RecDateRange = cboRecDateRanges.SelectedIndex
            .DeleteRec = chkDeleteRec.Checked

            .NoVDownload = rNoVDownload.Checked
            .VDownload = rVDownload.Checked
            .VDeviceType = 1
            .VDateLimit = chkVDateLimit.Checked
            .nudV = nudV.Value
            .VDateRange = cboVDateRanges.SelectedIndex

            .NoMDownload = rNoMDownload.Checked
            .MDownload = rMDownload.Checked
            .MDeviceType = 1
            .MDateLimit = chkMDateLimit.Checked
            .nudM = nudM.Value
            .MDateRange = cboMDateRanges.SelectedIndex
            .ForceLogin = chkForceUserLogin.Checked
            .AllowOther = chkAllowOther.Checked


            ' The empty string t is passed to Save and is not read again afterwards.
            .Save(t)
        End With

        Me.Cursor = Cursors.Default
        Cursor.Show()

        ' Setting DialogResult on a modal form closes it and hands OK back to the caller of
        ' ShowDialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' These are the default control states: both categories allowed, no downloads and no date
    ''' limits. A CheckedChanged handler runs only if an assignment really changes the value.
    ''' </summary>
    Private Sub ClearForm()
        chkAllowPics.Checked = True
        chkPicDateLimit.Checked = False
        rNoPicDownload.Checked = True
        chkAllowRecs.Checked = True
        chkRecDateLimit.Checked = False
        rNoRecDownload.Checked = True
        chkVDateLimit.Checked = False
        rNoVDownload.Checked = True
        chkMDateLimit.Checked = False
        rNoMDownload.Checked = True
    End Sub

    ''' <summary>
    ''' Loading the controls fires their change handlers, which apply default values. Within each
    ''' category, the enable toggles are set before the combo and numeric values, so the stored
    ''' values overwrite those defaults.
    ''' </summary>
    Sub LoadForm(ByVal cID As Integer)
        s = New Common_Objects.MobileSettings(cID)
        With s
            chkAllowPics.Checked = .AllowPics
            rNoPicDownload.Checked = .NoPicDownload
            rPicDownload.Checked = .PicDownload
            ' This line must follow rPicDownload. For example, checking rPicDownload sets
            ' cboPicTypes to index 0, and this line then replaces that with the stored PicType.
            cboPicTypes.SelectedIndex = .PicType
            chkPicDateLimit.Checked = .PicDateLimit
            ' This line must follow chkPicDateLimit. Checking that box forces nudPic to 1 and the
            ' range to index 0, and these lines then restore the stored values, for example 3 and
            ' index 2.
            nudPic.Value = .nudPic
            cboPicDateRanges.SelectedIndex = .PicDateRange
            chkDeletePic.Checked = .DeletePic

            chkAllowRecs.Checked = .AllowRecs
            rNoRecDownload.Checked = .NoRecDownload
            rRecDownload.Checked = .RecDownload
            cboRecTypes.SelectedIndex = .RecType
            chkRecDateLimit.Checked = .RecDateLimit
            nudRec.Value = .nudRec
            cboRecDateRanges.SelectedIndex = .RecDateRange
            chkDeleteRec.Checked = .DeleteRec

            rNoVDownload.Checked = .NoVDownload
            rVDownload.Checked = .VDownload
            chkVDateLimit.Checked = .VDateLimit
            nudV.Value = .nudV
            cboVDateRanges.SelectedIndex = .VDateRange

            rNoMDownload.Checked = .NoMDownload
            rMDownload.Checked = .MDownload
            chkMDateLimit.Checked = .MDateLimit
            nudM.Value = .nudM
            cboMDateRanges.SelectedIndex = .MDateRange
            chkForceUserLogin.Checked = .ForceLogin
            chkAllowOther.Checked = .AllowOther
        End With
    End Sub

    ''' <summary>
    ''' When pictures are disallowed, both download choices and the delete option are greyed out.
    ''' Their checked states are kept, so they are still saved.
    ''' </summary>
    Private Sub chkAllowPics_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowPics.CheckedChanged
        If chkAllowPics.Checked Then
            rNoPicDownload.Enabled = True
            rPicDownload.Enabled = True
            chkDeletePic.Enabled = True
        Else
            rNoPicDownload.Enabled = False
            rPicDownload.Enabled = False
            chkDeletePic.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing download enables the type and date-limit controls and selects the first type.
    ''' Leaving it clears the type to -1 and disables the date-limit box, but does not uncheck it.
    ''' </summary>
    Private Sub rPicDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rPicDownload.CheckedChanged
        If rPicDownload.Checked Then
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
    ''' Turning the limit on starts the range at 1 of the first unit. Turning it off stores 0 and a
    ''' range index of -1.
    ''' </summary>
    Private Sub chkPicDateLimit_CheckedChanged(sender As Object, e As EventArgs) Handles chkPicDateLimit.CheckedChanged
        If chkPicDateLimit.Checked Then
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

    Private Sub rRecDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rRecDownload.CheckedChanged
        If rRecDownload.Checked Then
            cboRecTypes.Enabled = True
            chkRecDateLimit.Enabled = True
            cboRecTypes.SelectedIndex = 0
        Else
            cboRecTypes.Enabled = False
            chkRecDateLimit.Enabled = False
            cboRecTypes.SelectedIndex = -1
        End If
    End Sub

    Private Sub chkRecDateLimit_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecDateLimit.CheckedChanged
        If chkRecDateLimit.Checked Then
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
    ''' For V, only the date-limit box depends on the download choice. There is no type combo.
    ''' </summary>
    Private Sub rVDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rVDownload.CheckedChanged
        If rVDownload.Checked Then
            chkVDateLimit.Enabled = True
        Else
            chkVDateLimit.Enabled = False
        End If
    End Sub

    Private Sub chkVDateLimit_CheckedChanged(sender As Object, e As EventArgs) Handles chkVDateLimit.CheckedChanged
        If chkVDateLimit.Checked Then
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

    Private Sub rMDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rMDownload.CheckedChanged
        If rMDownload.Checked Then
            chkMDateLimit.Enabled = True
        Else
            chkMDateLimit.Enabled = False
        End If
    End Sub

    Private Sub chkMDateLimit_CheckedChanged(sender As Object, e As EventArgs) Handles chkMDateLimit.CheckedChanged
        If chkMDateLimit.Checked Then
            nudM.Enabled = True
            cboMDateRanges.Enabled = True
            nudM.Value = 1
            cboMDateRanges.SelectedIndex = 0
        Else
            nudM.Enabled = False
            cboMDateRanges.Enabled = False
            nudM.Value = 0
            cboMDateRanges.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' This mirrors chkAllowPics_CheckedChanged for recordings.
    ''' </summary>
    Private Sub chkAllowRecs_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowRecs.CheckedChanged
        If chkAllowRecs.Checked Then
            rNoRecDownload.Enabled = True
            rRecDownload.Enabled = True
            chkDeleteRec.Enabled = True
        Else
            rNoRecDownload.Enabled = False
            rRecDownload.Enabled = False
            chkDeleteRec.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The labels switch between singular and plural without changing position, so the saved range
    ''' index keeps its meaning. For example, a value of 1 shows "Day", while 0 or 3 shows "Days".
    ''' The combo must already hold at least four items.
    ''' </summary>
    Private Sub nudPic_ValueChanged(sender As Object, e As EventArgs) Handles nudPic.ValueChanged
        If cboPicDateRanges.Items.Count <> 0 Then
            If nudPic.Value = 1 Then
                cboPicDateRanges.Items(0) = "Day"
                cboPicDateRanges.Items(1) = "Week"
                cboPicDateRanges.Items(2) = "Month"
                cboPicDateRanges.Items(3) = "Year"
            Else
                cboPicDateRanges.Items(0) = "Days"
                cboPicDateRanges.Items(1) = "Weeks"
                cboPicDateRanges.Items(2) = "Months"
                cboPicDateRanges.Items(3) = "Years"
            End If
        End If
    End Sub

    ''' <summary>
    ''' This does the same singular and plural relabelling for the recordings range combo.
    ''' </summary>
    Private Sub nudRec_ValueChanged(sender As Object, e As EventArgs) Handles nudRec.ValueChanged
        If cboRecDateRanges.Items.Count <> 0 Then
            If nudRec.Value = 1 Then
                cboRecDateRanges.Items(0) = "Day"
                cboRecDateRanges.Items(1) = "Week"
                cboRecDateRanges.Items(2) = "Month"
                cboRecDateRanges.Items(3) = "Year"
            Else
                cboRecDateRanges.Items(0) = "Days"
                cboRecDateRanges.Items(1) = "Weeks"
                cboRecDateRanges.Items(2) = "Months"
                cboRecDateRanges.Items(3) = "Years"
            End If
        End If
    End Sub

    ''' <summary>
    ''' This does the same relabelling for the V range combo.
    ''' </summary>
    Private Sub nudV_ValueChanged(sender As Object, e As EventArgs) Handles nudV.ValueChanged
        If cboVDateRanges.Items.Count <> 0 Then
            If nudV.Value = 1 Then
                cboVDateRanges.Items(0) = "Day"
                cboVDateRanges.Items(1) = "Week"
                cboVDateRanges.Items(2) = "Month"
                cboVDateRanges.Items(3) = "Year"
            Else
                cboVDateRanges.Items(0) = "Days"
                cboVDateRanges.Items(1) = "Weeks"
                cboVDateRanges.Items(2) = "Months"
                cboVDateRanges.Items(3) = "Years"
            End If
        End If
    End Sub

    ''' <summary>
    ''' This does the same relabelling for the M range combo.
    ''' </summary>
    Private Sub nudM_ValueChanged(sender As Object, e As EventArgs) Handles nudM.ValueChanged
        If cboMDateRanges.Items.Count <> 0 Then
            If nudM.Value = 1 Then
                cboMDateRanges.Items(0) = "Day"
                cboMDateRanges.Items(1) = "Week"
                cboMDateRanges.Items(2) = "Month"
                cboMDateRanges.Items(3) = "Year"
            Else
                cboMDateRanges.Items(0) = "Days"
                cboMDateRanges.Items(1) = "Weeks"
                cboMDateRanges.Items(2) = "Months"
                cboMDateRanges.Items(3) = "Years"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deleting pictures is offered only while "no download" is selected. Choosing download
    ''' unchecks and disables it, so DeletePic is saved as False.
    ''' </summary>
    Private Sub rNoPicDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rNoPicDownload.CheckedChanged
        chkDeletePic.Enabled = rNoPicDownload.Checked
        If Not rNoPicDownload.Checked Then chkDeletePic.Checked = False
    End Sub

    ''' <summary>
    ''' This applies the same rule for recordings and chkDeleteRec.
    ''' </summary>
    Private Sub rNoRecDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rNoRecDownload.CheckedChanged
        chkDeleteRec.Enabled = rNoRecDownload.Checked
        If Not rNoRecDownload.Checked Then chkDeleteRec.Checked = False
    End Sub

    ''' <summary>
    ''' The gradient background is repainted over the whole client area on every paint.
    ''' </summary>
    Private Sub frmMobileDeviceSettings_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
