' Runs a check-layout designer. Users choose where the check sits among the stubs, the page
' dimensions, which fields show, the fonts and per-printer offsets, and the form previews the
' result on panels and prints a test page. bmpCheck and bmpStub hold the rendered images, redrawn
' by DrawCheck and DrawStub; the preview panels and doc_PrintPage read those same bitmaps, and res
' ties the skew setting to the bitmap DPI and to click hit-testing. Layouts are kept as
' CheckSetting objects in cboCheckSettings and saved through CheckSetting.Save. Printer offsets
' are read and written through the GetPrinterAdjustments and SavePrinterAdjustments procedures.
Imports AlmeVo.xNullFunctions
Imports Common_Objects
Imports AlmeVo
Imports System.Drawing.Printing
Imports Caliber.Base.Extensions
Partial Public Class frmCheckLayout
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fetches the saved offsets for the check document type and the given printer. The three
    ''' spinners are zeroed first, so a printer with no saved row shows zero offsets; if several
    ''' rows return, the last row's values stay. Setting nudMICRSkew raises nudMICRSkew_ValueChanged
    ''' whenever the value actually changes, which updates res before the final redraw.
    ''' </summary>
    Private Sub LoadPrinterSetting(ByVal name As String)
        Dim ds As New DataSet
        Dim sErr As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC GetPrinterAdjustments " & Enums.PrinterSettingsDocTypes.Check & ", " & sNull(name, 1, True)
        DT.SelectFill(sSQL, "PS", ds, sErr)
        nudUpDown.Value = 0D
        nudRightLeft.Value = 0D
        nudMICRSkew.Value = 0D
        For Each dr As DataRow In ds.Tables("PS").Rows
            nudUpDown.Value = iNull(dr("AdjUpDown"), 0, True)
            nudRightLeft.Value = iNull(dr("AdjRightLeft"), 0, True)
            nudMICRSkew.Value = iNull(dr("AdjMICRSkew"), 0, True)
        Next

        DrawCheck(False)
    End Sub

    Private Sub frmCheckLayout_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' 945 x 558 is the collapsed height that pbCheck_MouseClick also restores when the layout
        ' group is hidden.
        Size = New Size(945, 558)
        pfc = GetFont(New String() {"micrenc.ttf"})
        micrFont = New Font(pfc.Families(0), 18.1)

        pbDY.Image = ImageList2.Images(0)

        cboDimensions.SelectedIndex = 0

        ' Every entry in clstTop and clstColumns starts checked.
        For indx As Integer = 0 To clstTop.Items.Count - 1
            clstTop.SetItemChecked(indx, True)
        Next

        For indx As Integer = 0 To clstColumns.Items.Count - 1
            clstColumns.SetItemChecked(indx, True)
        Next

        ' Printers and saved check settings must load before bIsLoading is cleared at the end of
        ' this method.
        LoadPrinters()
        LoadCheckSettings()

        ' Attached once here, so doc_PrintPage runs for each page whenever doc.Print is called.
        AddHandler doc.PrintPage, AddressOf doc_PrintPage

        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Places the check and both stubs vertically in printer page units, where an image's printed
    ''' size is its pixels times 100 over its DPI. With dimension index 0 and txtDY = 370: Top puts
    ''' the check at 0 and stubs at 350 and 680; Middle puts a stub at 0, the check at 370 and a
    ''' stub at 720; Bottom puts stubs at 0 and 370 and the check at 700. Index 1 uses 367, 1100 and
    ''' 733 instead.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim iStubT, iStubB, iCheckT, iCheckL As Integer

        ' Starting left offset shared by all three images; the right/left adjustment is added to
        ' it.
        iCheckL = -3
        Dim iTop As Integer
        Dim iMiddle As Integer
        Dim iBottom As Integer
        If rTop.Checked Then
            iTop = 0
            If cboDimensions.SelectedIndex = 0 Then
                iMiddle = 350
                iBottom = 1050 - iNull(txtDY.Text, 0, True)
            Else
                iMiddle = 367
                iBottom = 1100 - iNull(txtDY.Text, 0, True)
            End If
            iCheckT = iTop
            iStubT = iMiddle
            iStubB = iBottom
        ElseIf rMiddle.Checked Then
            iTop = 0
            iMiddle = iNull(txtDY.Text, 0, True)
            If cboDimensions.SelectedIndex = 0 Then
                iBottom = iMiddle + 350
            Else
                iBottom = iMiddle + 367
            End If
            iStubT = iTop
            iCheckT = iMiddle
            iStubB = iBottom
        ElseIf rBottom.Checked Then
            iTop = 0
            iMiddle = iNull(txtDY.Text, 0, True)
            If cboDimensions.SelectedIndex = 0 Then
                iBottom = 700
            Else
                iBottom = 733
            End If
            iStubT = iTop
            iStubB = iMiddle
            iCheckT = iBottom
        End If

        ' Each spinner step moves the image 1.25 units and the result is rounded back to Integer.
        ' A right/left value of 4 moves everything 5 units right, and an up/down value of 4 moves
        ' all three images 5 units up.
        iCheckL += nudRightLeft.Value * 1.25
        iCheckT -= nudUpDown.Value * 1.25
        iStubT -= nudUpDown.Value * 1.25
        iStubB -= nudUpDown.Value * 1.25

        ' For pre-printed stock both bitmaps are re-rendered with True just before printing;
        ' btnPrint_Click re-renders them with False after doc.Print so the preview is restored.
        If chkQBStock.Checked Then
            DrawCheck(True)
            DrawStub(True)
        End If
        ' Converting pixels over DPI into hundredths of an inch keeps physical size independent of
        ' resolution; for example, 2550 pixels at 300 DPI prints 850 units wide. Both stubs use
        ' this size.
        Dim stubSize As New Drawing.SizeF(bmpStub.Width * 100.0F / bmpStub.HorizontalResolution, bmpStub.Height * 100.0F / bmpStub.VerticalResolution)
        e.Graphics.DrawImage(bmpStub, iCheckL, iStubT, stubSize.Width, stubSize.Height)

        e.Graphics.DrawImage(bmpStub, iCheckL, iStubB, stubSize.Width, stubSize.Height)

        e.Graphics.DrawImage(bmpCheck, iCheckL, iCheckT, bmpCheck.Width * 100.0F / bmpCheck.HorizontalResolution, bmpCheck.Height * 100.0F / bmpCheck.VerticalResolution)
    End Sub

    ''' <summary>
    ''' Void-after is mutually exclusive with the upper signature and the upper signature line.
    ''' Checking void clears both, and checking either one clears void. Each programmatic change
    ''' re-enters this handler for the changed box, which is now unchecked and so stops the cascade,
    ''' but the preview may redraw once per pass.
    ''' </summary>
    Private Sub Checkbox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkLogo.CheckedChanged, chkName.CheckedChanged, chkPhone.CheckedChanged, chkUpperSig.CheckedChanged, chkLowerSigLine.CheckedChanged, chkUpperSigLine.CheckedChanged, chkJustifyCenter.CheckedChanged, chkShowAmount.CheckedChanged, chkMemo.CheckedChanged, chkPayeeUpperCase.CheckedChanged, chkLowerSig.CheckedChanged, chkAddress.CheckedChanged, nudRALeft.ValueChanged, nudRATop.ValueChanged, chkVoidAfter.CheckedChanged
        If sender Is chkVoidAfter Then
            If chkVoidAfter.Checked Then
                If chkUpperSig.Checked Then
                    chkUpperSig.Checked = False
                End If
                If chkUpperSigLine.Checked Then
                    chkUpperSigLine.Checked = False
                End If
            End If
        End If
        If sender Is chkUpperSig Or sender Is chkUpperSigLine Then
            If sender Is chkUpperSig Then
                If chkUpperSig.Checked Then
                    chkVoidAfter.Checked = False
                End If
            ElseIf chkUpperSigLine.Checked Then
                chkVoidAfter.Checked = False
            End If
        End If
        DrawCheck(False)
    End Sub

    ''' <summary>
    ''' The print dialog's printer becomes doc's printer. If the name matches an item in
    ''' cboPrinters, the selection change loads that printer's offsets through LoadPrinterSetting
    ''' before doc.Print runs, so the test page uses them.
    ''' </summary>
    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
        If pd1.ShowDialog = DialogResult.OK Then
            doc.PrinterSettings = pd1.PrinterSettings
            Dim bIsDifferent As Boolean = False
            If cboPrinters.SelectedItem Is Nothing Then
                bIsDifferent = True
            Else
                If pd1.PrinterSettings.PrinterName <> cboPrinters.SelectedItem.ToString Then
                    bIsDifferent = True
                End If
            End If
            If bIsDifferent Then
                cboPrinters.SelectedItem = pd1.PrinterSettings.PrinterName
            End If
            doc.Print()

            DrawCheck(False)
            DrawStub(False)
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the control's Name at run time, so both the back panel and the front panel of
    ''' a slot select the same radio button; renaming a panel silently breaks this.
    ''' </summary>
    Private Sub Panels_Click(sender As System.Object, e As System.EventArgs) Handles pnlTopBack.Click, pnlTop.Click, pnlMiddleBack.Click, pnlMiddle.Click, pnlBottomBack.Click, pnlBottom.Click
        Select Case sender.name
        Case "pnlTopBack", "pnlTop"
            rTop.Checked = True
        Case "pnlMiddleBack", "pnlMiddle"
            rMiddle.Checked = True
        Case "pnlBottomBack", "pnlBottom"
            rBottom.Checked = True
        End Select
    End Sub

    Private Sub Panels_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlTop.Paint, pnlMiddle.Paint, pnlBottom.Paint
        ' Stretches the whole check bitmap into the panel, so each thumbnail always shows the
        ' current rendering.
        e.Graphics.DrawImage(bmpCheck, DirectCast(sender, Panel).ClientRectangle, New Rectangle(0, 0, bmpCheck.Width, bmpCheck.Height), GraphicsUnit.Pixel)
    End Sub

    Private Sub StubPanels_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlTopStub1.Paint, pnlTopStub2.Paint, pnlMiddleStub2.Paint, pnlMiddleStub1.Paint, pnlBottomStub2.Paint, pnlBottomStub1.Paint
        ' The stub panels show the stub bitmap scaled the same way.
        e.Graphics.DrawImage(bmpStub, DirectCast(sender, Panel).ClientRectangle, New Rectangle(0, 0, bmpStub.Width, bmpStub.Height), GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' Index 0 and index 1 are the only dimension options handled here and in doc_PrintPage; any
    ''' other index leaves the preview height unchanged.
    ''' </summary>
    Private Sub cboDimensions_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboDimensions.SelectedIndexChanged
        If cboDimensions.SelectedIndex = 0 Then
            pbCheck.Height = 300
            DrawCheck(False)
        ElseIf cboDimensions.SelectedIndex = 1 Then
            pbCheck.Height = 315
            DrawCheck(False)
        End If
    End Sub

    Private Sub nudMICRSkew_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudMICRSkew.ValueChanged
        ' The skew changes the check bitmap's DPI, which sets its printed size because
        ' doc_PrintPage draws it at its pixels over its DPI. A skew of 4 gives 300 DPI, so the image
        ' prints slightly larger than at skew 0 (304 DPI).
        res = Convert.ToInt32(304 - nudMICRSkew.Value)
        ' res is still updated while bmpCheck is Nothing; only the DPI change is skipped.
        If bmpCheck IsNot Nothing Then
            bmpCheck.SetResolution(res, res)
        End If
        DrawCheck(False)
    End Sub

    Private Sub btnSaveAdjustments_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveAdjustments.Click
        Dim sSQL As String = ""
        ' With no printer selected nothing is saved and no message is shown. The success message
        ' appears only when ExecuteSQL returns True; otherwise the error is shown.
        If cboPrinters.SelectedItem IsNot Nothing Then
            Dim sErr As String = ""
            sSQL = "EXEC SavePrinterAdjustments " & Enums.PrinterSettingsDocTypes.Check & ", " & sNull(cboPrinters.SelectedItem.ToString, 1, True) & ", " & iNull(nudUpDown.Value, 1, True) & ", " & iNull(nudRightLeft.Value, 1, True) & ", " & iNull(nudMICRSkew.Value, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
            If DT.ExecuteSQL(sSQL, sErr, Nothing) Then
                MsgBox("Your adjustments for this printer have been saved.", MsgBoxStyle.Information, "Settings Saved")
            Else
                MsgBox("An error occurred while trying to save these printer adjustments.  The error was:  " & sErr, MsgBoxStyle.Exclamation, "Settings Save Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' With no selection the current spinner values are left as they are.
    ''' </summary>
    Private Sub cboPrinters_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPrinters.SelectedIndexChanged
        If cboPrinters.SelectedItem IsNot Nothing Then
            LoadPrinterSetting(cboPrinters.SelectedItem.ToString)
        End If
    End Sub

    ''' <summary>
    ''' A String item stands for creating a new setting, and CheckSetting items are saved layouts.
    ''' bIsLoading stays True while the form is refilled. A blank name, or one equal to a new
    ''' CheckSetting's default Name, adds nothing. Otherwise the new setting is inserted in ordinal
    ''' name order from index 1, so nothing is ever inserted at position 0. Selecting it re-enters
    ''' this handler, which runs LoadThisSetting before the outer call continues to ResetForm.
    ''' </summary>
    Private Sub cboCheckSettings_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboCheckSettings.SelectedIndexChanged
        mVoidAfterText = ""
        bIsLoading = True
        If cboCheckSettings.SelectedItem IsNot Nothing Then
            If TypeOf cboCheckSettings.SelectedItem Is String Then
                Dim sNewName As String = _
                    InputBox("Please enter the name for this check setting:", "Check Setting Name", "Default Check")
                Dim cs As CheckSetting = New CheckSetting(DT)
                If sNewName.Trim <> "" And sNewName.Trim <> cs.Name Then
                    cs.Name = sNewName
                    cboCheckSettings.Items.Remove(cs)
                    Dim added As Boolean = False

                    ' New settings start with a DY of 370.
                    cs.DY = 370
                    For i As Integer = 1 To cboCheckSettings.Items.Count - 1
                        If cs.Name < DirectCast(cboCheckSettings.Items(i), CheckSetting).Name Then
                            cboCheckSettings.Items.Insert(i, cs)
                            added = True
                            Exit For
                        End If
                    Next
                    If Not added Then
                        cboCheckSettings.Items.Add(cs)
                    End If
                    cboCheckSettings.SelectedItem = cs
                End If
                ResetForm()
            ElseIf TypeOf cboCheckSettings.SelectedItem Is CheckSetting Then
                LoadThisSetting()
            End If
        Else
            ResetForm()
        End If
        bIsLoading = False
        DrawCheck(False)
        DrawStub(False)
    End Sub

    ''' <summary>
    ''' For the String item the user names a new CheckSetting; Cancel or an empty name exits without
    ''' saving. Every control's state is then copied into the setting, with each font stored as its
    ''' family name, style and size, before Save runs against the database.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim cs As CheckSetting
        Dim sErr As String = ""
        Dim newItem As String = False
        Dim saved As Boolean = False
        If cboCheckSettings.SelectedItem IsNot Nothing Then
            If TypeOf cboCheckSettings.SelectedItem Is String Then
                newItem = True
                cs = New CheckSetting(DT)
                Dim sName As String = _
                  InputBox("Please enter the name for this check setting.", "Check Setting Name", "")
                If sName = "" Then Exit Sub
                cs.Name = sName
            Else
                cs = cboCheckSettings.SelectedItem
            End If
            If cs.Name <> "" Then
                With cs
                    If rTop.Checked Then
                        .Position = CheckSetting.CheckPosition.Top
                    ElseIf rMiddle.Checked Then
                        .Position = CheckSetting.CheckPosition.Middle
                    Else
                        .Position = CheckSetting.CheckPosition.Bottom
                    End If
                    .Dimensions = cboDimensions.SelectedIndex
                    .ReturnAddressLeft = nudRALeft.Value
                    .ReturnAddressTop = nudRATop.Value
                    .DY = txtDY.Text
                    .IsDefault = chkDefault.Checked
                    .Logo = chkLogo.Checked
                    .ClientName = chkName.Checked
                    .Phone = chkPhone.Checked
                    .UpperSigLine = chkUpperSigLine.Checked
                    .LowerSigLine = chkLowerSigLine.Checked
                    .UpperSig = chkUpperSig.Checked
                    .LowerSig = chkLowerSig.Checked
                    .Center = chkJustifyCenter.Checked
                    .MICRAmount = chkShowAmount.Checked
                    .Memo = chkMemo.Checked
                    .Address = chkAddress.Checked
                    .PayeeUpperCase = chkPayeeUpperCase.Checked

                    .ClientNameFontName = fntClientName.FontFamily.Name
                    .ClientNameFontStyle = fntClientName.Style
                    .ClientNameFontSize = fntClientName.Size

                    .ClientPhoneFontName = fntClientPhone.FontFamily.Name
                    .ClientPhoneFontStyle = fntClientPhone.Style
                    .ClientPhoneFontSize = fntClientPhone.Size

                    .ClientAddressFontName = fntClientAddress.FontFamily.Name
                    .ClientAddressFontStyle = fntClientAddress.Style
                    .ClientAddressFontSize = fntClientAddress.Size

                    .CheckNumberFontName = fntCheckNumber.FontFamily.Name
                    .CheckNumberFontStyle = fntCheckNumber.Style
                    .CheckNumberFontSize = fntCheckNumber.Size

                    .DateFontName = fntDate.FontFamily.Name
                    .DateFontStyle = fntDate.Style
                    .DateFontSize = fntDate.Size

                    .AddresseeFontName = fntAddressee.FontFamily.Name
                    .AddresseeFontStyle = fntAddressee.Style
                    .AddresseeFontSize = fntAddressee.Size

                    .AmountFontName = fntAmount.FontFamily.Name
                    .AmountFontStyle = fntAmount.Style
                    .AmountFontSize = fntAmount.Size

                    .AmountTextFontName = fntAmountText.FontFamily.Name
                    .AmountTextFontStyle = fntAmountText.Style
                    .AmountTextFontSize = fntAmountText.Size

                    .MailingAddressFontName = fntMailingAddress.FontFamily.Name
                    .MailingAddressFontStyle = fntMailingAddress.Style
                    .MailingAddressFontSize = fntMailingAddress.Size

                    .MemoFontName = fntMemo.FontFamily.Name
                    .MemoFontStyle = fntMemo.Style
                    .MemoFontSize = fntMemo.Size

                    .HeaderFontName = fntHeader.FontFamily.Name
                    .HeaderFontStyle = fntHeader.Style
                    .HeaderFontSize = fntHeader.Size

                    .RowsFontName = fntRows.FontFamily.Name
                    .RowsFontStyle = fntRows.Style
                    .RowsFontSize = fntRows.Size

                    .Headers = GetHeaders()
                    .Rows = GetRows()

                    .UsePrePrintedCheckStock = chkQBStock.Checked

                    .AddresseeUpDown = mAddresseeUpDown
                    .AddresseeLeftRight = mAddresseeLeftRight

                    .WrittenAmountUpDown = mWrittenAmountUpDown
                    .WrittenAmountLeftRight = mWrittenAmountLeftRight

                    .VoidCheckAfter = chkVoidAfter.Checked
                    .VoidCheckAfterText = mVoidAfterText
                    saved = .Save(DT, sErr)
                End With
                If cs.IsDefault Then 'just making sure that we remove the IsDefault on all other settings in the combo:
                    For i As Integer = 1 To cboCheckSettings.Items.Count - 1
                        If DirectCast(cboCheckSettings.Items(i), CheckSetting).CheckSettingID <> cs.CheckSettingID Then
                            DirectCast(cboCheckSettings.Items(i), CheckSetting).IsDefault = False
                        End If
                    Next
                End If
                ' A new setting is added to the list in name order whether or not Save succeeded.
                ' Selecting it raises cboCheckSettings_SelectedIndexChanged, which reloads it into
                ' the form.
                If newItem Then
                    Dim added As Boolean = False
                    For i As Integer = 1 To cboCheckSettings.Items.Count - 1
                        If TypeOf cboCheckSettings.Items(i) Is CheckSetting Then
                            If DirectCast(cboCheckSettings.Items(i), CheckSetting).Name > cs.Name Then
                                cboCheckSettings.Items.Insert(i, cs)
                                added = True
                                Exit For
                            End If
                        End If
                    Next
                    If Not added Then
                        cboCheckSettings.Items.Add(cs)
                    End If
                    cboCheckSettings.SelectedItem = cs
                End If
                If saved Then
                    MsgBox("Check settings were saved.", MsgBoxStyle.Information, "Check Settings Saved")
                Else
                    MsgBox("An error occurred while trying to save these check settings.  The error was:  " & sErr, MsgBoxStyle.Exclamation, "Check Settings Save Error")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scales the click from preview pixels to bitmap coordinates by res / 87. With res = 304 the
    ''' ratio is about 3.49, so a click at (100, 50) tests roughly (349, 175) after rounding. A
    ''' field responds only when the point is inside its rectangle and curRect is that same
    ''' rectangle. A left click just redraws, while a right click opens the font dialog for that
    ''' field.
    ''' </summary>
    Private Sub pbCheck_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCheck.MouseClick
        Dim ratio As Decimal = res / 87

        Dim bSetAmounts As Boolean = False

        bSetAddressee = False
        bSetWrittenAmount = False

        Dim bRight As Boolean = False
        If e.Button = Windows.Forms.MouseButtons.Right Then
            bRight = True
        End If

        If rectClientName.Contains(e.X * ratio, e.Y * ratio) And curRect = rectClientName Then
            SetFont(fntClientName, bRight)
        End If

        If rectClientPhone.Contains(e.X * ratio, e.Y * ratio) And curRect = rectClientPhone Then
            SetFont(fntClientPhone, bRight)
        End If

        If rectClientAddress.Contains(e.X * ratio, e.Y * ratio) And curRect = rectClientAddress Then
            SetFont(fntClientAddress, bRight)
        End If

        If rectCheckNumber.Contains(e.X * ratio, e.Y * ratio) And curRect = rectCheckNumber Then
            SetFont(fntCheckNumber, bRight)
        End If

        If rectDate.Contains(e.X * ratio, e.Y * ratio) And curRect = rectDate Then
            SetFont(fntDate, bRight)
        End If

        If rectAddressee.Contains(e.X * ratio, e.Y * ratio) And curRect = rectAddressee Then
            SetFont(fntAddressee, bRight)
            bSetAmounts = True
            bSetAddressee = True
        End If

        If rectAmount.Contains(e.X * ratio, e.Y * ratio) And curRect = rectAmount Then
            SetFont(fntAmount, bRight)
        End If

        If rectAmountText.Contains(e.X * ratio, e.Y * ratio) And curRect = rectAmountText Then
            SetFont(fntAmountText, bRight)
            bSetAmounts = True
            bSetWrittenAmount = True
        End If

        If rectMailingAddress.Contains(e.X * ratio, e.Y * ratio) And curRect = rectMailingAddress Then
            SetFont(fntMailingAddress, bRight)
        End If

        If rectMemo.Contains(e.X * ratio, e.Y * ratio) And curRect = rectMemo Then
            SetFont(fntMemo, bRight)
        End If

        ' Only the addressee and written-amount fields have movable offsets. Clicking either one
        ' enlarges the form to 605 and loads its stored offsets into the layout spinners; any
        ' other click collapses the form to 558.
        If bSetAmounts Then
            Size = New Size(945, 605)
            grpLayout.Visible = True
            If bSetAddressee Then
                nudLayoutUpDown.Value = mAddresseeUpDown
                nudLayoutLeftRight.Value = mAddresseeLeftRight
            ElseIf bSetWrittenAmount Then
                nudLayoutUpDown.Value = mWrittenAmountUpDown
                nudLayoutLeftRight.Value = mWrittenAmountLeftRight
            End If
        Else
            Size = New Size(945, 558)
            grpLayout.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' f is ByRef, so the font picked in the dialog replaces the caller's field, such as fntMemo.
    ''' Cancelling keeps the old font, and the check is redrawn in every case.
    ''' </summary>
    Private Sub SetFont(ByRef f As Font, bRightClick As Boolean)
        If bRightClick Then
            fd1.Font = f
            If fd1.ShowDialog = DialogResult.OK Then
                f = fd1.Font
            End If
        End If
        DrawCheck(False)
    End Sub

End Class
