' Lets the user manage named deposit slip layout settings and per-printer position adjustments,
' and previews a sample slip built from fixed items. On load, the printer and settings combos are
' filled first and the printing object is created last, so selection handlers that fire during
' filling skip drawing until it exists. Picking a printer loads its saved offsets into the spin
' editors; printing pushes those offsets into the printing object before it prints. The bIsLoading
' flag lets code set the default checkbox without tripping the guard that stops the user from
' unchecking it.
Imports Common_Objects
Imports AlmeVo.xNullFunctions

Public Class frmDepositSlipLayouts

    ''' <summary>
    ''' Resolution passed to the printing object; the MICR skew editor sets it to 304 minus the skew
    ''' value.
    ''' </summary>
    Private res As Integer = 304   'standard 304
    ''' <summary>
    ''' True while code is changing chkDefault, so chkDefault_CheckedChanged does not treat the
    ''' change as a user trying to uncheck it.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Stays Nothing until the end of Load, so DrawDepositSlip ignores calls made while the combos
    ''' are being filled.
    ''' </summary>
    Private mDSP As Caliber.DepositSlipPrinting

    Private Sub frmDepositSlipLayouts_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Filling the combos raises their selection handlers, which call DrawDepositSlip; mDSP is
        ' still Nothing then, so nothing is drawn yet.
        LoadPrinters()
        LoadDepositSlipSettings()
        bIsLoading = False

        ' The fixed items give the preview something to render, including a long description and a
        ' nine-digit amount.
        mDSP = New Caliber.DepositSlipPrinting(imgL)
        mDSP.DepositSlipItems.Add(New DepositSlipItem("BRE   116 09", "1112", 56.39))
        mDSP.DepositSlipItems.Add(New DepositSlipItem("HOA Payment", "6345", 128.92))
        mDSP.DepositSlipItems.Add(New DepositSlipItem("State Ref", "9387", 1200))
        mDSP.DepositSlipItems.Add(New DepositSlipItem("This and that, this and that, this and this and that", "5656", 985654321.99))
        mDSP.DepositSlipItems.Add(New DepositSlipItem("Mgmt Svc", "0001", 12653.99))

        pbDepositSlip.Image = mDSP.DepositSlipBitmap
    End Sub
    

#Region "SETTINGS PICKER"
    ''' <summary>
    ''' Index 0 of the combo is always the "&lt;new&gt;" string, and saved settings follow as
    ''' DepositSlipSetting objects, which is why other loops over the list start at 1.
    ''' </summary>
    Private Sub LoadDepositSlipSettings()
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim mDefaultSetting As DepositSlipSetting = Nothing
        Dim sSQL As String = ""

        cboDepositSlipSettings.Items.Clear()

        sSQL = "EXEC LoadDepositSlipSettings"
        Globals.DT.SelectFill(sSQL, "CS", ds, sError)

        cboDepositSlipSettings.Items.Add("<new>")
        For Each dr As DataRow In ds.Tables("CS").Rows
            Dim mSetting As DepositSlipSetting = New DepositSlipSetting(dr, Globals.DT)
            cboDepositSlipSettings.Items.Add(mSetting)
            ' If several rows are flagged default, the last one read is the one selected.
            If mSetting.IsDefault = True Then
                mDefaultSetting = mSetting
            End If
        Next

        ' With no default, index 0 is selected, so the "<new>" branch of the selection handler
        ' runs and asks for a name.
        If mDefaultSetting Is Nothing Then
            cboDepositSlipSettings.SelectedIndex = 0
        Else
            cboDepositSlipSettings.SelectedItem = mDefaultSetting
        End If
    End Sub
#End Region

#Region "PRINTERS"

    Private Sub LoadPrinters()
        cboPrinters.Items.Clear()

        ' A new PrinterSettings carries the system default printer name, which is matched against
        ' the installed list.
        Dim def As Printing.PrinterSettings = New Printing.PrinterSettings
        Dim iDefault As Integer = -1
        For i As Integer = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
            Dim printer As String = Printing.PrinterSettings.InstalledPrinters.Item(i)
            If printer = def.PrinterName Then iDefault = i
            cboPrinters.Items.Add(printer)
        Next
        ' iDefault stays -1 when the default printer is not in the list, leaving no printer
        ' selected and no adjustments loaded.
        cboPrinters.SelectedIndex = iDefault
    End Sub

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
        If pd1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The dialog's printer settings go to mDSP before the offsets, so the print uses the
            ' printer the user chose.
            mDSP.SetPrinter(pd1.PrinterSettings, False)

            Dim bMakeNewPrinterSelection As Boolean = False
            If cboPrinters.SelectedItem Is Nothing Then
                bMakeNewPrinterSelection = True
            ElseIf pd1.PrinterSettings.PrinterName <> cboPrinters.SelectedItem.ToString Then
                bMakeNewPrinterSelection = True
            End If

            ' Changing cboPrinters reloads that printer's saved adjustments into the spin editors.
            ' The offsets are passed to SetAdjustments below, after this change.
            If bMakeNewPrinterSelection = True Then cboPrinters.SelectedItem = pd1.PrinterSettings.PrinterName
            mDSP.SetAdjustments(CInt(nudRightLeftDX.Value), CInt(nudUpDownDX.Value))
            mDSP.PrintDoc()
            DrawDepositSlip()
        End If
    End Sub

    Private Sub DrawDepositSlip()
        ' Called from selection and editor handlers that can run before Load creates mDSP.
        If mDSP Is Nothing = False Then
            mDSP.DrawDepositSlip(False)
            pbDepositSlip.Image = mDSP.DepositSlipBitmap
        End If
    End Sub

    Private Sub btnSaveAdjustments_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveAdjustments.Click
        If cboPrinters.SelectedItem Is Nothing Then Return 'this should never happen, but it clears a warning in studio...

        Dim sError As String = "", sSQL As String = ""
        ' {0:d} writes the document type enum as its number; the remaining arguments are, in
        ' order, printer name, up/down, right/left, MICR skew and the current user's RefID, each
        ' formatted by sNull or iNull.
        sSQL = String.Format("EXEC SavePrinterAdjustments {0:d}, ", AlmeVo.Enums.PrinterSettingsDocTypes.DepositSlip) & _
                sNull(cboPrinters.SelectedItem.ToString, 1, True) & ", " & _
                iNull(nudUpDownDX.Value, 1, True) & ", " & _
                iNull(nudRightLeftDX.Value, 1, True) & ", " & _
                iNull(nudMICRSkewDX.Value, 1, True) & ", " & _
                iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

        'now send this statement to the DB...
        If Globals.DT.ExecuteSQL(sSQL, sError, Nothing) = True Then
            MsgBox("Your adjustments for this printer have been saved.", MsgBoxStyle.Information, "Settings Saved")
        Else
            MsgBox("An error occurred while trying to save the adjustments for this printer.  The error was:  " & sError, MsgBoxStyle.Exclamation, "Settings Save Error")
        End If
    End Sub

    Private Sub cboPrinters_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPrinters.SelectedIndexChanged
        If cboPrinters.SelectedItem Is Nothing Then Return 'this should not happen, but clears a warning in studio
        LoadPrinterSetting(cboPrinters.SelectedItem.ToString)
    End Sub

    Private Sub LoadPrinterSetting(name As String)
        Dim ds As New DataSet
        Dim sError As String = "", sSQL As String = ""

        ' Adjustments are keyed by document type and printer name, matching the arguments
        ' SavePrinterAdjustments is given.
        sSQL = String.Format("EXEC GetPrinterAdjustments {0:d}, ", AlmeVo.Enums.PrinterSettingsDocTypes.DepositSlip) & _
                sNull(name, 1, True)
        Globals.DT.SelectFill(sSQL, "PS", ds, sError)

        'defaults...
        nudUpDownDX.Value = 0
        ' The editors are zeroed first, so a printer with no saved row shows zero offsets; if
        ' several rows come back, the last one wins.
        nudRightLeftDX.Value = 0
        nudMICRSkewDX.Value = 0
        For Each dr As DataRow In ds.Tables("PS").Rows
            ' iNull with a default of 0 turns a database null into zero.
            nudUpDownDX.Value = iNull(dr.Item("AdjUpDown"), 0, True)
            nudRightLeftDX.Value = iNull(dr.Item("AdjRightLeft"), 0, True)
            nudMICRSkewDX.Value = iNull(dr.Item("AdjMICRSkew"), 0, True)
        Next

        ' Changing the skew editor above already redraws through its own handler; this redraw
        ' covers the offset-only case.
        DrawDepositSlip()
    End Sub

#End Region

#Region "DEPOSIT SLIP SETTINGS PICKER"
    Private Sub cboDepositSlipSettings_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboDepositSlipSettings.SelectedIndexChanged
        ' Set first so any chkDefault change made while loading or resetting does not show the
        ' "cannot be unmarked" message.
        bIsLoading = True
        If cboDepositSlipSettings.SelectedItem Is Nothing = False Then
            If TypeOf cboDepositSlipSettings.SelectedItem Is String Then
                'this is a new setting
                Dim sNewSettingName As String = InputBox("Please enter the name for this deposit slip setting:", "Deposit Slip Setting Name", "Default Deposit Slip")
                Dim mDSS As New DepositSlipSetting(Globals.DT)
                ' The new setting is only added to the list here; it reaches the database when
                ' btnSave is clicked.
                If sNewSettingName.Trim <> "" And sNewSettingName.Trim <> mDSS.Name Then
                    mDSS.Name = sNewSettingName
                    cboDepositSlipSettings.Items.Remove(mDSS)
                    Dim bInserted As Boolean = False
                    ' A simple insertion by name, starting after "<new>". For example, with
                    ' "Alpha" and "Zeta" listed, "Beta" is inserted at index 2, ahead of "Zeta".
                    For i As Integer = 1 To cboDepositSlipSettings.Items.Count - 1
                        If mDSS.Name < CType(cboDepositSlipSettings.Items.Item(i), DepositSlipSetting).Name Then
                            cboDepositSlipSettings.Items.Insert(i, mDSS)
                            bInserted = True
                            Exit For
                        End If
                    Next
                    If bInserted = False Then
                        cboDepositSlipSettings.Items.Add(mDSS)
                    End If
                    ' Selecting the new item re-enters this handler through the DepositSlipSetting
                    ' branch before ResetForm below clears the checkbox.
                    cboDepositSlipSettings.SelectedItem = mDSS
                End If

                'if the selectedItem is the new setting and we load that, we must reset all the form options
                ResetForm()
            ElseIf TypeOf cboDepositSlipSettings.SelectedItem Is DepositSlipSetting Then
                LoadThisSetting()
            End If
        Else
            ResetForm()
        End If
        bIsLoading = False
        DrawDepositSlip()
    End Sub

    Private Sub LoadThisSetting()
        If cboDepositSlipSettings.SelectedItem Is Nothing = False AndAlso TypeOf cboDepositSlipSettings.SelectedItem Is DepositSlipSetting Then
            ' Only the default flag is copied onto the form; other setting values are not applied
            ' here.
            Dim mDSS As DepositSlipSetting = cboDepositSlipSettings.SelectedItem

            chkDefault.Checked = mDSS.IsDefault

            mDSS = Nothing
        End If
    End Sub

    Private Sub ResetForm()
        ' Unchecking under bIsLoading skips the guard in chkDefault_CheckedChanged that would put
        ' the check back.
        bIsLoading = True
        chkDefault.Checked = False
        bIsLoading = False
        DrawDepositSlip()
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim mDSS As DepositSlipSetting
        Dim sError As String = ""
        Dim bIsNew As String = False
        Dim bResult As Boolean = False

        If cboDepositSlipSettings.SelectedItem Is Nothing = False Then
            ' If "<new>" is still selected, a fresh setting is created and named here; an empty
            ' name cancels the save.
            If TypeOf cboDepositSlipSettings.SelectedItem Is String Then
                'this is a new addendum setting
                bIsNew = True
                mDSS = New DepositSlipSetting(Globals.DT)
                Dim sName As String = InputBox("Please enter the name for this Deposit Slip setting.", "Deposit Slip Setting Name", "")
                If sName = "" Then Exit Sub
                mDSS.Name = sName
            Else
                mDSS = cboDepositSlipSettings.SelectedItem
            End If

            If mDSS.Name <> "" Then
                ' The object takes the checkbox state just before Save, so what is stored matches
                ' the form.
                mDSS.IsDefault = chkDefault.Checked
                bResult = mDSS.Save(Globals.DT, sError)

                'if this is the new default setting, it should become the ONLY default setting...
                If mDSS.IsDefault = True Then
                    ' Clears the default flag on every other listed setting in memory, so at most
                    ' one listed item shows as default.
                    For i As Integer = 1 To cboDepositSlipSettings.Items.Count - 1
                        If CType(cboDepositSlipSettings.Items.Item(i), DepositSlipSetting).DepositSlipSettingID <> mDSS.DepositSlipSettingID Then
                            CType(cboDepositSlipSettings.Items.Item(i), DepositSlipSetting).IsDefault = False
                        End If
                    Next
                End If

                If bIsNew Then
                    Dim bInserted As Boolean = False
                    'let's try to insert it into the list...
                    For i As Integer = 1 To cboDepositSlipSettings.Items.Count - 1
                        ' Same name ordering as the other inserts, using > and skipping "<new>"; a
                        ' name greater than all others falls through to Add.
                        If TypeOf cboDepositSlipSettings.Items.Item(i) Is DepositSlipSetting AndAlso _
                                CType(cboDepositSlipSettings.Items.Item(i), DepositSlipSetting).Name > mDSS.Name Then
                            cboDepositSlipSettings.Items.Insert(i, mDSS)
                            bInserted = True
                            Exit For
                        End If
                    Next
                    If bInserted = False Then
                        'if we did not insert it into the list, that means it belongs last!
                        cboDepositSlipSettings.Items.Add(mDSS)
                    End If
                    ' Selecting the saved item runs the selection handler, which loads its default
                    ' flag back into the checkbox.
                    cboDepositSlipSettings.SelectedItem = mDSS
                End If

                If bResult = True Then
                    MsgBox("Deposit Slip settings were saved.", MsgBoxStyle.Information, "Deposit Slip Settings Saved")
                Else
                    MsgBox("An error occurred while trying to save these Deposit Slip settings.  The error was:  " & sError, MsgBoxStyle.Exclamation, "Deposit Slip Settings Save Error")
                End If
            End If
        End If
    End Sub

#End Region

    Private Sub pbCheck_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbDepositSlip.MouseClick
        Dim pct As Decimal = res / 87
    End Sub

    Private Sub pbCheck_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbDepositSlip.MouseMove
    End Sub
    
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it was opened with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub tsbSave_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbSave.ItemClick
        ' The toolbar items reuse the button handlers, so both paths do the same work.
        btnSave.PerformClick()
    End Sub

    Private Sub tsbEdit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        If cboDepositSlipSettings.SelectedItem Is Nothing = False AndAlso TypeOf cboDepositSlipSettings.SelectedItem Is DepositSlipSetting Then
            Dim mDSS As DepositSlipSetting = cboDepositSlipSettings.SelectedItem
            ' Renaming only changes the in-memory object and its place in the list; it is saved to
            ' the database by btnSave.
            Dim sName As String = InputBox("Please enter the name for this deposit slip setting:", "Deposit Slip Setting Name", mDSS.Name)
            If sName.Trim <> "" And sName.Trim <> mDSS.Name Then
                mDSS.Name = sName
                ' Removing and re-adding puts the renamed item back in name order, and selecting
                ' it again reloads it through the selection handler.
                cboDepositSlipSettings.Items.Remove(mDSS)
                Dim bInserted As Boolean = False
                For i As Integer = 1 To cboDepositSlipSettings.Items.Count - 1
                    If mDSS.Name < CType(cboDepositSlipSettings.Items.Item(i), DepositSlipSetting).Name Then
                        cboDepositSlipSettings.Items.Insert(i, mDSS)
                        bInserted = True
                        Exit For
                    End If
                Next
                If bInserted = False Then
                    cboDepositSlipSettings.Items.Add(mDSS)
                End If
                cboDepositSlipSettings.SelectedItem = mDSS
            End If
        End If
    End Sub

    Private Sub tsbDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        Dim sError As String = ""

        If cboDepositSlipSettings.SelectedItem Is Nothing = False AndAlso TypeOf cboDepositSlipSettings.SelectedItem Is DepositSlipSetting Then
            If MsgBox("Are you sure you want to delete this Deposit Slip setting?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim mDSS As DepositSlipSetting = cboDepositSlipSettings.SelectedItem
                ' The item stays in the list if the delete fails, so the combo keeps matching the
                ' database.
                If Not mDSS.Delete(Globals.DT, sError) Then
                    MsgBox("An error occurred while trying to delete this Deposit Slip setting.  The error was:  " & sError, MsgBoxStyle.Exclamation, "Deposit Slip Settings Delete Error")
                    Exit Sub
                End If
                ' After a successful delete the item is removed and the checkbox is reset without
                ' triggering the uncheck guard.
                cboDepositSlipSettings.Items.Remove(cboDepositSlipSettings.SelectedItem)
                ResetForm()
            End If
        End If
    End Sub

    Private Sub tsbPrint_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        btnTest.PerformClick()
    End Sub

    Private Sub chkDefault_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkDefault.CheckedChanged
        ' A user can only check the box; unchecking is undone, so the default changes only when
        ' another layout is marked default and saved.
        If bIsLoading = False AndAlso chkDefault.Checked = False Then
            MsgBox("A Deposit Slip layout cannot be unmarked as default, to change to another default layout simply select that layout and mark it as default.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            chkDefault.Checked = True
        End If
    End Sub

    Private Sub frmDepositSlipLayouts_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Paints a gradient over the whole client area as the form background.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub nudUpDownDX_EditValueChanged(sender As Object, e As EventArgs) Handles nudUpDownDX.EditValueChanged

    End Sub

    Private Sub nudMICRSkewDX_EditValueChanged(sender As Object, e As EventArgs) Handles nudMICRSkewDX.EditValueChanged
        ' Skew raises or lowers the resolution around 304: a skew of 4 gives 300 and a skew of -4
        ' gives 308, which is applied to mDSP and redrawn.
        res = 304 - nudMICRSkewDX.Value
        If mDSP IsNot Nothing Then mDSP.SetResolution(res)
        DrawDepositSlip()
    End Sub
End Class
