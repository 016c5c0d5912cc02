' Handles the mouse, button, list and toolbar events of a check layout editor. Most handlers
' update shared form fields such as curRect, the fonts and the layout offsets, then call DrawCheck
' or DrawStub to repaint the preview. Mouse moves scale pointer coordinates by res / 87 and store
' the field rectangle under the pointer in curRect. Stub clicks act only on that stored rectangle,
' so a click depends on an earlier MouseMove. Toolbar items reuse the button handlers through
' PerformClick. Several handlers check bIsLoading so that filling the controls in code does not
' trigger redraws or prompts.
Partial Public Class frmCheckLayout
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub pbCheck_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCheck.MouseMove

        ' Decimal math followed by CInt rounds the scaled point to whole check units. For example,
        ' if res were 174 then mS would be 2, and a pointer at (50, 30) would be tested as the
        ' point (100, 60).
        Dim mS As Decimal = res / 87 'Scaling factor to convert screen coords to check coords
        Dim r As Rectangle

        ' The tests run in order and each match overwrites r, so where rectangles overlap the one
        ' listed later wins. The name and phone areas count only while their checkboxes are
        ' ticked. If nothing matches, r stays an empty Rectangle.
        If rectClientName.Contains(CInt(e.X * mS), CInt(e.Y * mS)) And chkName.Checked Then r = rectClientName
        If rectClientPhone.Contains(CInt(e.X * mS), CInt(e.Y * mS)) And chkPhone.Checked Then r = rectClientPhone
        If rectClientAddress.Contains(CInt(e.X * mS), CInt(e.Y * mS)) Then r = rectClientAddress
        If rectCheckNumber.Contains(CInt(e.X * mS), CInt(e.Y * mS)) Then r = rectCheckNumber
        If rectDate.Contains(CInt(e.X * mS), CInt(e.Y * mS)) Then r = rectDate
        If rectAddressee.Contains(CInt(e.X * mS), CInt(e.Y * mS)) Then r = rectAddressee
        If rectAmount.Contains(CInt(e.X * mS), CInt(e.Y * mS)) Then r = rectAmount
        If rectAmountText.Contains(CInt(e.X * mS), CInt(e.Y * mS)) Then r = rectAmountText
        If rectMailingAddress.Contains(CInt(e.X * mS), CInt(e.Y * mS)) Then r = rectMailingAddress
        If rectMemo.Contains(CInt(e.X * mS), CInt(e.Y * mS)) Then r = rectMemo
        ' And binds tighter than Or, and the first clause is implied by r <> curRect. The preview
        ' is therefore redrawn only when the hovered rectangle changes, not on every pixel of
        ' movement.
        If r = Nothing And curRect <> Nothing Or r <> curRect Then
            curRect = r
            DrawCheck(False)
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult on a form shown modally closes it.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnShowStub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowStub.Click

        ' The caption, including its leading space, doubles as the toggle state, so it must match
        ' exactly or the Else branch always runs. Each branch swaps the visible panel and picture
        ' box, keeps the toolbar check in step and redraws the side now shown.
        If btnShowStub.Text = " Show Stub" Then
            btnShowStub.Text = " Show Check"
            pnlStub.Visible = True
            pnlCheck.Visible = False
            pbStub.Visible = True
            pbCheck.Visible = False
            btnShowStub.ImageIndex = 5
            tsbShowStub.Checked = True

            DrawStub(False)

        Else
            btnShowStub.Text = " Show Stub"
            pnlStub.Visible = False
            pnlCheck.Visible = True
            pbStub.Visible = False
            pbCheck.Visible = True
            btnShowStub.ImageIndex = 6
            tsbShowStub.Checked = False

            DrawCheck(False)

        End If

    End Sub

    ''' <summary>
    ''' Shared by both checked lists. ItemCheck is raised before the item's new state is committed,
    ''' so DrawStub runs while the list still holds the old value. Both flags are set to -1 only
    ''' after the draw.
    ''' </summary>
    Private Sub clstTop_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clstTop.ItemCheck, clstColumns.ItemCheck
        If Not bIsLoading Then
            DrawStub(False)
            bTopItemChecked = -1
            bColumnItemChecked = -1
        End If
    End Sub

    Private Sub clstTop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clstTop.SelectedIndexChanged
        ' With no selection SelectedIndex is -1, which disables Up but leaves Down enabled
        ' whenever the list has items. The move handlers guard against that case themselves.
        btnTopUp.Enabled = clstTop.SelectedIndex > 0
        btnTopDown.Enabled = clstTop.SelectedIndex < clstTop.Items.Count - 1
    End Sub

    Private Sub clstColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clstColumns.SelectedIndexChanged
        btnColumnsUp.Enabled = clstColumns.SelectedIndex > 0
        btnColumnsDown.Enabled = clstColumns.SelectedIndex < clstColumns.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Remove and Insert drop the item's check state and selection, so both are captured first and
    ''' restored afterwards. Remove matches by value, so this relies on each entry's text being
    ''' unique. Index i - 1 stays valid only because Up is disabled for the first item.
    ''' </summary>
    Private Sub btnTopUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUp.Click

        If Not clstTop.SelectedItem Is Nothing Then

            Dim s As String = clstTop.SelectedItem.ToString()
            Dim i As Integer = clstTop.SelectedIndex
            Dim b As Boolean = clstTop.GetItemChecked(i)

            clstTop.Items.Remove(s)
            clstTop.Items.Insert(i - 1, s)

            ' SetItemChecked can raise ItemCheck, which redraws the stub when not loading.
            clstTop.SetItemChecked(i - 1, b)
            clstTop.SelectedIndex = i - 1

        End If

    End Sub

    ''' <summary>
    ''' Mirrors the Up move. Index i + 1 is valid only because Down is disabled for the last item.
    ''' </summary>
    Private Sub btnTopDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopDown.Click

        If Not clstTop.SelectedItem Is Nothing Then

            Dim s As String = clstTop.SelectedItem.ToString()
            Dim i As Integer = clstTop.SelectedIndex
            Dim b As Boolean = clstTop.GetItemChecked(i)

            clstTop.Items.Remove(s)
            clstTop.Items.Insert(i + 1, s)

            clstTop.SetItemChecked(i + 1, b)
            clstTop.SelectedIndex = i + 1

        End If

    End Sub

    ''' <summary>
    ''' Same move-up logic as the top list, applied to the column list.
    ''' </summary>
    Private Sub btnColumnsUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColumnsUp.Click

        If Not clstColumns.SelectedItem Is Nothing Then

            Dim s As String = clstColumns.SelectedItem.ToString()
            Dim i As Integer = clstColumns.SelectedIndex
            Dim b As Boolean = clstColumns.GetItemChecked(i)

            clstColumns.Items.Remove(s)
            clstColumns.Items.Insert(i - 1, s)

            clstColumns.SetItemChecked(i - 1, b)
            clstColumns.SelectedIndex = i - 1

        End If

    End Sub

    ''' <summary>
    ''' Same move-down logic as the top list, applied to the column list.
    ''' </summary>
    Private Sub btnColumnsDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColumnsDown.Click

        If Not clstColumns.SelectedItem Is Nothing Then

            Dim s As String = clstColumns.SelectedItem.ToString()
            Dim i As Integer = clstColumns.SelectedIndex
            Dim b As Boolean = clstColumns.GetItemChecked(i)

            clstColumns.Items.Remove(s)
            clstColumns.Items.Insert(i + 1, s)

            clstColumns.SetItemChecked(i + 1, b)
            clstColumns.SelectedIndex = i + 1

        End If

    End Sub

    ''' <summary>
    ''' A click edits a font only when the pointer is inside a rectangle and that rectangle is the
    ''' one MouseMove stored in curRect. The dialog opens with the current font, and Cancel leaves
    ''' the font unchanged.
    ''' </summary>
    Private Sub pbStub_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbStub.MouseClick

        Dim mS As Decimal = res / 87
        If rectHeader.Contains(CInt(e.X * mS), CInt(e.Y * mS)) And curRect = rectHeader Then
            fd1.Font = fntHeader
            If fd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                fntHeader = fd1.Font
                DrawStub(False)
            End If
        End If

        If rectRows.Contains(CInt(e.X * mS), CInt(e.Y * mS)) And curRect = rectRows Then
            fd1.Font = fntRows
            If fd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                fntRows = fd1.Font
                DrawStub(False)
            End If
        End If

    End Sub

    Private Sub pbStub_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbStub.MouseMove

        Dim mS As Decimal = res / 87 'Scaling factor to convert screen coords to check coords
        Dim r As Rectangle

        ' rectRows is tested last, so it wins where the two areas overlap.
        If rectHeader.Contains(CInt(e.X * mS), CInt(e.Y * mS)) Then r = rectHeader
        If rectRows.Contains(CInt(e.X * mS), CInt(e.Y * mS)) Then r = rectRows
        If r = Nothing And curRect <> Nothing Or r <> curRect Then
            curRect = r
            DrawStub(False)
        End If

    End Sub

    Private Sub tsbSave_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbSave.ItemClick
        btnSave.PerformClick()
    End Sub

    Private Sub tsbEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick

        ' Renames the selected setting in memory only; nothing is saved here. InputBox returns an
        ' empty string on Cancel, so the Trim test treats Cancel, a blank name and an unchanged
        ' name as no change.
        If Not cboCheckSettings.SelectedItem Is Nothing AndAlso TypeOf cboCheckSettings.SelectedItem Is Common_Objects.CheckSetting Then

            Dim c As Common_Objects.CheckSetting = CType(cboCheckSettings.SelectedItem, Common_Objects.CheckSetting)
            Dim s As String = InputBox("Please enter the name for this check setting:", "Check Setting Name", c.Name)

            If s.Trim <> "" And s.Trim <> c.Name Then

                c.Name = s
                ' The item is removed and reinserted to keep the list sorted by name. The loop
                ' starts at index 1, so the entry at index 0 is never compared and stays first.
                ' For example, with [first, Alpha, Gamma] and the new name Beta, Beta < Alpha is
                ' false and Beta < Gamma is true, so Beta is inserted at index 2. If no later name
                ' is greater, the item is appended.
                cboCheckSettings.Items.Remove(c)

                Dim b As Boolean = False
                For i As Integer = 1 To cboCheckSettings.Items.Count - 1
                    If c.Name < CType(cboCheckSettings.Items(i), Common_Objects.CheckSetting).Name Then
                        cboCheckSettings.Items.Insert(i, c)
                        b = True
                        Exit For
                    End If
                Next
                If b = False Then cboCheckSettings.Items.Add(c)
                cboCheckSettings.SelectedItem = c

            End If

        End If

    End Sub

    Private Sub tsbDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick

        Dim sErr As String = ""
        If Not cboCheckSettings.SelectedItem Is Nothing AndAlso TypeOf cboCheckSettings.SelectedItem Is Common_Objects.CheckSetting Then
            If MsgBox("Are you sure you want to delete this check setting?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                ' Delete reports failure through sErr instead of throwing. On error the combo and
                ' the form are left untouched; on success the item is removed and the form is
                ' reset.
                DirectCast(cboCheckSettings.SelectedItem, Common_Objects.CheckSetting).Delete(DT, sErr)
                If sErr <> "" Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, "Confirm Delete")
                    Return
                End If
                cboCheckSettings.Items.Remove(cboCheckSettings.SelectedItem)
                ResetForm()
            End If
        End If

    End Sub

    Private Sub tsbShowStub_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbShowStub.ItemClick
        ' The caption flips first, then btnShowStub's handler runs and sets tsbShowStub.Checked
        ' again from the button text. That handler therefore decides the final checked state.
        tsbShowStub.Checked = Not tsbShowStub.Checked
        If tsbShowStub.Checked Then tsbShowStub.Caption = "Show Check" Else tsbShowStub.Caption = "Show Stub"
        btnShowStub.PerformClick()
    End Sub

    Private Sub tsbPrint_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        btnTest.PerformClick() 'Test Print Selected Check Layout
    End Sub

    Private Sub pbDY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbDY.Click
        ' The tooltip is assigned on click, so it appears on later hovers rather than on the
        ' first.
        ToolTip1.SetToolTip(pbDY, "dY is the distance shown in the above check layouts.  Each pixel" & vbNewLine & _
            "represents 1/100 th of an inch, thus 1 inch = 100px." & vbNewLine & vbNewLine & _
            "If your check stock shows checks at the top, dY represents the" & vbNewLine & _
            "distance from the BOTTOM of the page to the bottom perforation." & vbNewLine & _
            "Otherwise, dY = the distance from the TOP of the page to the" & vbNewLine & _
            "top perforation.")
    End Sub

    Private Sub chkQBStock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQBStock.CheckedChanged

        ' New Font(font, style) replaces the style rather than adding to it. The six options are
        ' struck through and disabled together, and the Else branch restores both. There is no
        ' bIsLoading check, so this also runs when the box is set in code.
        If chkQBStock.Checked Then
            chkLogo.Font = New Font(chkLogo.Font, FontStyle.Strikeout)
            chkName.Font = New Font(chkName.Font, FontStyle.Strikeout)
            chkPhone.Font = New Font(chkPhone.Font, FontStyle.Strikeout)
            chkLowerSigLine.Font = New Font(chkLowerSigLine.Font, FontStyle.Strikeout)
            chkJustifyCenter.Font = New Font(chkJustifyCenter.Font, FontStyle.Strikeout)
            chkShowAmount.Font = New Font(chkShowAmount.Font, FontStyle.Strikeout)

            chkLogo.Enabled = False
            chkName.Enabled = False
            chkPhone.Enabled = False
            chkLowerSigLine.Enabled = False
            chkJustifyCenter.Enabled = False
            chkShowAmount.Enabled = False

            ' Presets apply only when the selected setting is not already marked as pre-printed
            ' stock. A dY of 400 equals 4 inches at the 100 px per inch given in the dY tooltip.
            ' Unticking the box does not restore the previous dimensions.
            If cboCheckSettings.SelectedItem IsNot Nothing AndAlso Not DirectCast(cboCheckSettings.SelectedItem, Common_Objects.CheckSetting).UsePrePrintedCheckStock Then
                cboDimensions.SelectedIndex = 0
                txtDY.Text = 400
            End If

        Else
            chkLogo.Font = New Font(chkLogo.Font, FontStyle.Regular)
            chkName.Font = New Font(chkName.Font, FontStyle.Regular)
            chkPhone.Font = New Font(chkPhone.Font, FontStyle.Regular)
            chkLowerSigLine.Font = New Font(chkLowerSigLine.Font, FontStyle.Regular)
            chkJustifyCenter.Font = New Font(chkJustifyCenter.Font, FontStyle.Regular)
            chkShowAmount.Font = New Font(chkShowAmount.Font, FontStyle.Regular)

            chkLogo.Enabled = True
            chkName.Enabled = True
            chkPhone.Enabled = True
            chkLowerSigLine.Enabled = True
            chkJustifyCenter.Enabled = True
            chkShowAmount.Enabled = True

        End If

    End Sub

    Private Sub chkDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDefault.CheckedChanged
        ' A layout can be marked as default but never cleared by the user. Re-ticking raises
        ' CheckedChanged again, but Checked is then True, so the prompt does not repeat.
        If Not bIsLoading AndAlso Not chkDefault.Checked Then
            MsgBox("A check layout cannot be unmarked as default, to change to another default layout simply select that layout and mark it as default.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            chkDefault.Checked = True
        End If
    End Sub

    Private Sub tsbShowCalibrationPoints_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbShowCalibrationPoints.CheckedChanged
        ' Redraws so the calibration points appear or disappear with the toolbar toggle.
        DrawCheck(False)
    End Sub

    Private Sub nudLayoutUpDown_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLayoutUpDown.EditValueChanged

        If Me.bIsLoading = True Then Return

        ' One spin editor serves two offsets, depending on which mode flag is set; addressee wins
        ' if both are set. With neither flag set the value is not stored and no redraw happens.
        ' CInt rounds the value to whole units.
        Dim bCheck As Boolean = False
        If bSetAddressee = True Then
            mAddresseeUpDown = CInt(nudLayoutUpDown.Value)
            bCheck = True
        ElseIf bSetWrittenAmount = True Then
            mWrittenAmountUpDown = CInt(nudLayoutUpDown.Value)
            bCheck = True
        End If
        If bCheck = True Then DrawCheck(False)

    End Sub

    Private Sub nudLayoutLeftRight_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLayoutLeftRight.EditValueChanged

        If Me.bIsLoading = True Then Return

        ' Same routing as the up/down editor, for the horizontal offsets.
        Dim bCheck As Boolean = False
        If bSetAddressee = True Then
            mAddresseeLeftRight = CInt(nudLayoutLeftRight.Value)
            bCheck = True
        ElseIf bSetWrittenAmount = True Then
            mWrittenAmountLeftRight = CInt(nudLayoutLeftRight.Value)
            bCheck = True
        End If
        If bCheck = True Then DrawCheck(False)

    End Sub

    Private Sub btnResetLayoutAdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetLayoutAdj.Click
        ' Setting the editors to 0 may fire their change handlers, which zero only the active
        ' pair. The explicit assignments clear both pairs, and the final call redraws the preview.
        nudLayoutLeftRight.Value = 0
        nudLayoutUpDown.Value = 0
        mAddresseeLeftRight = 0
        mAddresseeUpDown = 0
        mWrittenAmountLeftRight = 0
        mWrittenAmountUpDown = 0
        DrawCheck(False)
    End Sub

    Private Sub pnlCheck_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlCheck.Paint

    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click

    End Sub

    Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.Click

    End Sub

    Private Sub nudRALeft_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudRALeft.EditValueChanged

    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click
    End Sub

    Private Sub nudRATop_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudRATop.EditValueChanged

    End Sub

    Private Sub btnVoidText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVoidText.Click
        ' The dialog opens with the current text and is disposed by Using. Only OK commits the new
        ' text and redraws the check.
        Using ftc As New frmInputBoxImproved(mVoidAfterText)
            If ftc.ShowDialog() = Windows.Forms.DialogResult.OK Then
                mVoidAfterText = ftc.TextResult
                DrawCheck(False)
            End If
        End Using
    End Sub

End Class
