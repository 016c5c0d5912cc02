''' <summary>
''' Edits one group's unit-list display options. Load looks up the group's stored setting and copies
''' its values into the controls. Save copies them back, either into that same object or into a new
''' one added to the shared settings collection, then saves the whole collection. The group ID
''' passed to the constructor is the lookup key and is also stored on any new setting. Save sets
''' DialogResult to OK and the close button sets it to Cancel.
''' </summary>
Public Class frmUnitListConfigurator
    Sub New(gID As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon

        mGroupID = gID
    End Sub
    Private mGroupID As Integer

    Private Sub frmUnitListConfigurator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' curSetting stays Nothing when the group has no stored setting, so the controls keep
        ' their designer defaults and Save takes the create branch.
        curSetting = Globals.gGroupUnitListSettings.GetSettingFromGroupID(mGroupID)

        If curSetting IsNot Nothing Then
            chkSubGroups.Checked = curSetting.ShowSubGroups
            pnlBackColor.BackColor = curSetting.BGColor
            chkDisplayInactive.Checked = curSetting.ShowInactiveUnits
            chkSortAddressesByStreetNumber.Checked = curSetting.SortAddressesByStreetNumber
        End If

    End Sub

    Private curSetting As Common_Objects.GroupUnitListSetting
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' For an existing setting GroupID is left untouched; only the four display options are
        ' overwritten.
        If curSetting IsNot Nothing Then
            ' they are updating their existing setting
            With curSetting

                .ShowSubGroups = chkSubGroups.Checked
                .BGColor = pnlBackColor.BackColor
                .ShowInactiveUnits = chkDisplayInactive.Checked
                .SortAddressesByStreetNumber = chkSortAddressesByStreetNumber.Checked

            End With
        Else
            ' they are creating a new one.
            curSetting = New Common_Objects.GroupUnitListSetting
            With curSetting

                .ShowSubGroups = chkSubGroups.Checked
                .BGColor = pnlBackColor.BackColor
                .ShowInactiveUnits = chkDisplayInactive.Checked
                .GroupID = mGroupID
                .SortAddressesByStreetNumber = chkSortAddressesByStreetNumber.Checked

            End With
            ' Once the new setting is added and assigned to curSetting, a second Save click
            ' updates it instead of adding a duplicate.
            Globals.gGroupUnitListSettings.Items.Add(curSetting)
        End If

        Globals.gGroupUnitListSettings.Save()
        DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub chkSubGroups_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubGroups.CheckedChanged
        ' The colour panel is usable only while sub-groups are checked, but its colour is saved
        ' either way.
        pnlBackColorBox.Enabled = chkSubGroups.Checked

    End Sub


    Private Sub pnlBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBackColor.Click
        ' Seeding the dialog with the current colour means a cancelled pick leaves the panel
        ' unchanged.
        cd1.Color = pnlBackColor.BackColor
        Dim result As DialogResult = cd1.ShowDialog
        If result = System.Windows.Forms.DialogResult.OK Then
            pnlBackColor.BackColor = cd1.Color
        End If

    End Sub

    Private Sub frmUnitListConfigurator_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

    End Sub

End Class
