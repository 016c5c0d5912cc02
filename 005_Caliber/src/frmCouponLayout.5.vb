' Edits one stored coupon layout: it loads the layout into checkboxes and per-item fields, saves
' edits back, and renames, soft-deletes and prints it from the toolbar. LoadThisSetting copies
' each LayoutItem of curCoupon into the li field matching its ItemType, and btnSave_Click later
' rebuilds the coupon's LayoutItems from those same fields, so the fields are the state that links
' loading and saving. The constructor must create mPnl and mGraphics before LoadThisSetting runs,
' because the fallback lockbox item is measured with them. The settings combo is walked from index
' 1 upward, and a String selection is treated as a new, unsaved layout.
Imports APVBCheckPrinting.BarcodeFormatTypes
Imports APVBCheckPrinting.APVBCheckPrinting
Imports APVBCheckPrinting.PrinterEngine
Imports System.Drawing.Printing
Imports System.Drawing
Imports DevExpress.XtraBars
Imports System.Security.Claims
Imports System.Drawing.Drawing2D
Imports DevExpress.DXperience
Imports iTextSharp.text.pdf
Imports DevExpress.XtraSpellChecker
Imports AlmeVo
Imports Common_Objects
Imports SharedObjects

Partial Public Class frmCouponLayout
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Field initializers run once per form instance, so f and resolutionFactor are fixed at res /
    ''' 100, which gives 3 for 300; changing res later does not update them.
    ''' </summary>
    Dim res As Integer = 300
    Dim f As Decimal = res / 100
    Dim doc As New PrintDocument
    Dim bMouseIsDown As Boolean = False


    Dim arLayoutItems As New ArrayList

    Private bIn As Boolean = False

    Private bIsLoading As Boolean = True

    Private resolution As Integer = 300
    ''' <summary>
    ''' The large and small-with-stub sizes share the 2550 width, while the small and
    ''' small-with-stub sizes share the 825 height.
    ''' </summary>
    Private mSmallSize As Size = New Size(1819, 825)
    Private mLargeSize As Size = New Size(2550, 1100)
    Private mSmallWithStubSize As Size = New Size(2550, 825)
    Private screenFactor As Decimal = 1
    Private resolutionFactor As Decimal = res / 100

    ''' <summary>
    ''' Fields for item types that the coupon lacks are not cleared here, so they keep whatever a
    ''' previous load set. If an item type appears twice, the last one wins.
    ''' </summary>
    Private Sub LoadThisSetting()
        ' When curCoupon is Nothing, only the lockbox fallback below runs.
        If Not curCoupon Is Nothing Then
            With curCoupon
                chkDefault.Checked = .IsDefault

                For Each l As LayoutItem In .LayoutItems
                    Select Case l.ItemType
                        Case LayoutItem.LayoutItemTypes.AccountNumber
                            liAccountNumber = l
                            chkAccountNumber.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.LockboxAcctNumber
                            liLockboxAccountNumber = l
                            chkLockboxAccountNumber.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.AmountDue
                            liAmountDue = l
                            chkAmountDue.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.ARCCheck21
                            liARCCheck21 = l
                            chkARCCheck21.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.DueDate
                            liDueDate = l
                            chkDueDate.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.LateAmountDue
                            liLateAmount = l
                            chkLateAmount.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.LateDueDate
                            liLateDate = l
                            chkLateDate.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.LockboxAddress
                            liLockboxAddr = l
                            chkRemitAddress.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.MailingAddress
                            ' The owner-name box is unchecked first so the previous coupon's state
                            ' cannot carry over. It is checked only when the item is both shown
                            ' and has IncludeChild set.
                            chkMailingIncludeOwnerName.Checked = False
                            liMailingAddress = l
                            chkMailingAddress.Checked = l.Show
                            If (l.Show And l.IncludeChild) Then
                                chkMailingIncludeOwnerName.Checked = True
                            End If

                            ' This branch only ever enables the box. A hidden address leaves
                            ' Enabled as it was.
                            If chkMailingAddress.Checked Then
                                chkMailingIncludeOwnerName.Enabled = True
                            End If
                        Case LayoutItem.LayoutItemTypes.UnitAddress
                            ' Same reset-then-set pattern as the mailing address, driven by the
                            ' unit address item.
                            chkUnitIncludeOwnerName.Checked = False
                            liUnitAddress = l
                            chkUnitAddress.Checked = l.Show
                            If (l.Show And l.IncludeChild) Then
                                chkUnitIncludeOwnerName.Checked = True
                            End If

                            If chkUnitAddress.Checked Then
                                chkUnitIncludeOwnerName.Enabled = True
                            End If
                        Case LayoutItem.LayoutItemTypes.MakeCheckPayableTo
                            liMakeCheckPayableTo = l
                            chkMakeCheckPayableTo.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.HorizontalOcrLine
                            liOCRLine = l
                            chkOCRLine.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.SequenceNumber
                            liSequenceNumber = l
                            chkSequenceNumber.Checked = l.Show
                        Case LayoutItem.LayoutItemTypes.StubAccountNum
                            liStubAccountNum = l
                            chkStubAccountNum.Checked = liStubAccountNum.Show
                        Case LayoutItem.LayoutItemTypes.StubAmount
                            liStubAmount = l
                            chkStubAmount.Checked = liStubAmount.Show
                        Case LayoutItem.LayoutItemTypes.StubAmountPaidLine
                            liStubAmountPaidLn = l
                            chkStubAmountPaidLn.Checked = liStubAmountPaidLn.Show
                        Case LayoutItem.LayoutItemTypes.StubCheckNumLine
                            liStubCheckNumLin = l
                            chkStubCheckNumLin.Checked = liStubCheckNumLin.Show
                        Case LayoutItem.LayoutItemTypes.StubClientName
                            liStubClientName = l
                            chkStubClientName.Checked = liStubClientName.Show
                        Case LayoutItem.LayoutItemTypes.StubDueDate
                            liStubDueDate = l
                            chkStubDueDate.Checked = liStubDueDate.Show
                        Case LayoutItem.LayoutItemTypes.StubSequenceNumber
                            liStubSequenceNumber = l
                            chkStubSequenceNumber.Checked = liStubSequenceNumber.Show
                        Case LayoutItem.LayoutItemTypes.Note
                            liNote = l
                            chkNote.Checked = liNote.Show
                        Case LayoutItem.LayoutItemTypes.QRCode
                            liQRCode = l
                            chkQRCode.Checked = liQRCode.Show
                            ' Unlike the address cases, the CTA box is both unchecked and disabled
                            ' first. A hidden QR code therefore always leaves it unchecked and
                            ' disabled.
                            chkIncludeCTAImage.Checked = False
                            chkIncludeCTAImage.Enabled = False
                            If (l.Show And l.IncludeChild) Then
                                chkIncludeCTAImage.Checked = True
                            End If

                            If chkQRCode.Checked Then
                                chkIncludeCTAImage.Enabled = True
                            End If
                    End Select
                Next

                ' Selects the dimension whose ID equals the stored CouponDimensions. If none
                ' matches, the combo's current selection is left unchanged.
                For Each dimension As ComboObj In cboCoupDimensions.Items
                    If dimension.ID = .CouponDimensions Then
                        cboCoupDimensions.SelectedItem = dimension
                        Exit For
                    End If
                Next
            End With
        End If

        ' This runs even when curCoupon is Nothing. It supplies a hidden default lockbox item with
        ' sample text, so the save below always has an object for this field.
        If liLockboxAccountNumber Is Nothing Then
            liLockboxAccountNumber = New LayoutItem
            With liLockboxAccountNumber
                .Location = New Point(465, 50)
                .Show = False
                .ItemType = LayoutItem.LayoutItemTypes.LockboxAcctNumber
                .LabelText = "Account Number"
                .LabelFont = New Font("Arial", 9, FontStyle.Regular)
                .DataText = "12341010001011"
                .DataFont = New Font("Arial", 9, FontStyle.Regular)
                .Justified = LayoutItem.Justification.Right
                .LineSpacing = -2
                ' Measures the item with the offscreen panel and graphics created in the
                ' constructor.
                .CalculateRectangleHiRes(mPnl, mGraphics)
            End With
        End If


    End Sub

    ''' <summary>
    ''' Does nothing without a combo selection. oCoup is the same object as curCoupon, so every edit
    ''' below changes curCoupon directly.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim msg = ""
        Dim bIsNewLayout As Boolean = False
        Dim bSaved As Boolean = False
        Dim oCoup As CouponSetting

        If Not cboCouponSettings.SelectedItem Is Nothing Then
            oCoup = curCoupon

            If TypeOf cboCouponSettings.SelectedItem Is String Then
                bIsNewLayout = True
                Dim newCouponName As String = InputBox("Please enter the name for this check setting.", "Check Setting Name")
                ' InputBox returns an empty string on Cancel as well, so both abort before
                ' anything is changed.
                If newCouponName = "" Then Exit Sub

                oCoup.Name = newCouponName
            End If

            ' An existing coupon with an empty Name skips saving. bSaved then stays False, and the
            ' failure message appears with an empty msg.
            If oCoup.Name <> "" Then
                With oCoup
                    If Not (cboCoupDimensions.SelectedItem Is Nothing) Then
                        ' The selected ComboObj ID is cast to the CouponSizes enum. With no
                        ' selection, -1 is stored.
                        .CouponDimensions = CType(CType(cboCoupDimensions.SelectedItem, ComboObj).ID, AlmeVo.Enums.CouponSizes)
                    Else
                        .CouponDimensions = -1
                    End If

                    .IsDefault = chkDefault.Checked

                    ' Clear plus these fixed adds make the saved list exactly these 22 fields in
                    ' this order. Any other item type the coupon held is dropped.
                    .LayoutItems.Clear()
                    .LayoutItems.Add(liAccountNumber)
                    .LayoutItems.Add(liLockboxAccountNumber)
                    .LayoutItems.Add(liAmountDue)
                    .LayoutItems.Add(liARCCheck21)
                    .LayoutItems.Add(liDueDate)
                    .LayoutItems.Add(liLateAmount)
                    .LayoutItems.Add(liLateDate)
                    .LayoutItems.Add(liLockboxAddr)
                    .LayoutItems.Add(liUnitAddress)
                    .LayoutItems.Add(liMailingAddress)
                    .LayoutItems.Add(liMakeCheckPayableTo)
                    .LayoutItems.Add(liOCRLine)
                    .LayoutItems.Add(liSequenceNumber)

                    .LayoutItems.Add(liStubAccountNum)
                    .LayoutItems.Add(liStubAmount)
                    .LayoutItems.Add(liStubAmountPaidLn)
                    .LayoutItems.Add(liStubCheckNumLin)
                    .LayoutItems.Add(liStubClientName)
                    .LayoutItems.Add(liStubDueDate)
                    .LayoutItems.Add(liStubSequenceNumber)

                    .LayoutItems.Add(liNote)
                    .LayoutItems.Add(liQRCode)

                    bSaved = .Save(msg)
                End With

                ' Keeps a single default. Once this coupon is saved as default, every other
                ' default coupon in the combo is cleared and saved. This assumes every item from
                ' index 1 is a CouponSetting, and it ignores the results of those saves.
                If oCoup.IsDefault And bSaved Then
                    For i As Integer = 1 To cboCouponSettings.Items.Count - 1
                        If CType(cboCouponSettings.Items(i), CouponSetting).ID <> oCoup.ID And CType(cboCouponSettings.Items(i), CouponSetting).IsDefault Then
                            CType(cboCouponSettings.Items(i), CouponSetting).IsDefault = False
                            CType(cboCouponSettings.Items(i), CouponSetting).Save(msg)
                        End If
                    Next
                End If


                ' Inserts the new layout before the first CouponSetting whose Name compares
                ' greater. For example, with "Alpha" at 1 and "Delta" at 2, "Beta" goes in at
                ' index 2; with no greater name, it is appended.
                If bIsNewLayout And bSaved Then
                    Dim blnAdded As Boolean = False
                    Dim newCou As CouponSetting = oCoup
                    For x As Integer = 1 To cboCouponSettings.Items.Count - 1
                        If TypeOf (cboCouponSettings.Items(x)) Is CouponSetting AndAlso CType(cboCouponSettings.Items(x), CouponSetting).Name > newCou.Name Then
                            cboCouponSettings.Items.Insert(x, newCou)
                            blnAdded = True
                            Exit For
                        End If
                    Next

                    If Not blnAdded Then cboCouponSettings.Items.Add(newCou)

                    ' Selecting the new entry makes it the coupon shown in the combo after the
                    ' save.
                    cboCouponSettings.SelectedItem = newCou
                End If
            End If
            ' bSaved is False both on a failed Save and when the name check above skipped saving.
            If bSaved Then
                MsgBox("The Coupon Layout has been saved.", MsgBoxStyle.Information, "Coupon Saved")
            Else
                MsgBox("A problem occurred while saving this Coupon Layout.  The error message was:  " & msg, MsgBoxStyle.Exclamation, "Save Failed")
            End If
        End If
    End Sub

    Private Sub tsbSave_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbSave.ItemClick
        ' Routes the toolbar through the button so both share one save path.
        btnSave.PerformClick()
    End Sub

    ''' <summary>
    ''' Renames the current coupon. An unchanged or empty name does nothing. On a failed Save, the
    ''' new name stays on the in-memory object.
    ''' </summary>
    Private Sub tsbEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEdit.ItemClick
        If Not curCoupon Is Nothing Then
            Dim newName As String = ""

            newName = curCoupon.Name
            newName = InputBox("Enter new coupon layout name.", "Edit Name", newName)

            If newName <> curCoupon.Name And newName <> "" Then
                curCoupon.Name = newName
                Dim errorMessage As String = ""

                If Not curCoupon.Save(errorMessage) Then
                    MsgBox(errorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' Removing and re-adding the entry, then enabling Sorted, moves the renamed entry
                ' to its sorted position before it is reselected.
                cboCouponSettings.Items.Remove(curCoupon)
                cboCouponSettings.Items.Add(curCoupon)
                cboCouponSettings.Sorted = True
                cboCouponSettings.SelectedItem = curCoupon
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refuses deletion when the CheckCouponSettingUsage procedure reports any linking banks.
    ''' Otherwise it soft-deletes by saving IsDeleted = True.
    ''' </summary>
    Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick
        If Not curCoupon Is Nothing Then
            Dim alParams As New ArrayList
            alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, curCoupon.ID, "@CouponSettingID", ParameterDirection.Input, 0))

            Dim count As Integer = 0
            Dim errorMessage As String = ""
            ' count starts at 0, and errorMessage is not inspected, so only a positive count
            ' blocks the delete.
            Globals.DT.ExecuteSPScalarInteger("[CheckCouponSettingUsage]", alParams.ToArray(GetType(OleDb.OleDbParameter)), count, errorMessage)

            If count > 0 Then
                MsgBox("This coupon layout cannot be deleted, it is in use by one or more banks.  To delete this layout you must first unlink it as the coupon setting from all banks.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If


            If MsgBox("Are you sure that you wish to permanently delete this coupon layout from the system?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
                curCoupon.IsDeleted = True
                Dim saveMessage As String = ""
                If Not curCoupon.Save(saveMessage) Then
                    ' Restores the flag on failure so the in-memory coupon matches what is stored.
                    curCoupon.IsDeleted = False
                    MsgBox(saveMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                cboCouponSettings.Items.Remove(curCoupon)

                ' Selects the first entry at or after index 1 if any remains. Otherwise it clears
                ' the selection.
                If cboCouponSettings.Items.Count > 1 Then
                    cboCouponSettings.SelectedIndex = 1
                Else
                    cboCouponSettings.SelectedIndex = -1
                End If
            End If
        End If
    End Sub

    Private Sub tsbPrint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbPrint.ItemClick
        ' Printing from the toolbar reuses the test button's handler.
        btnTest.PerformClick()
    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' This panel and its Graphics exist only for measuring layout items, and LoadThisSetting
        ' relies on them already existing.
        mPnl = New Panel
        mGraphics = mPnl.CreateGraphics
    End Sub

    ''' <summary>
    ''' Shared hover handler for both account-number checkboxes. It sets a balloon tooltip
    ''' explaining which value each option uses, resetting the text on every hover.
    ''' </summary>
    Private Sub chkLockboxAccountNumber_MouseHover(sender As Object, e As EventArgs) Handles chkAccountNumber.MouseHover, chkLockboxAccountNumber.MouseHover
        tt.IsBalloon = True

        If sender Is chkLockboxAccountNumber Then
            tt.SetToolTip(chkLockboxAccountNumber, "This option will use the Lockbox Code combined with the Unit Account Number for the account number value.")
        ElseIf sender Is chkAccountNumber Then
            tt.SetToolTip(chkAccountNumber, "This option will use the standard Unit Account Number for the account number value.")
        End If
    End Sub
End Class
