' Holds the payer, recipient, amount and state-tax values for one 1099 form, and draws them as
' text onto a new transparent bitmap each time the kd property is read. Callers set the properties
' first. Reading kd calls Draw1099, which sizes the bitmap from Type1099 and TaxYear and then
' picks one of two layouts. Before the separate-address cutoff year, Draw1099 places combined
' address blocks at fixed coordinates. From the cutoff year on, Draw1099Nec2026 or
' Draw1099Misc2026 put each address part in its own box through DrawField, which shrinks or wraps
' text to fit. Shared helpers also give the reporting threshold for a form type and how many forms
' fit on a page.
Imports Caliber.Data
Imports Caliber.Base
Imports Caliber.Base.DTOs
Imports System.Drawing.Drawing2D
Public Class Form1099
    ''' <summary>
    ''' These public cutoff years are for callers. The drawing code compares TaxYear with its own
    ''' literal in UsesSeparateAddressFields and FormsPerPage, so changing these constants alone
    ''' does not move the layout switch.
    ''' </summary>
    Public Const FirstNecTaxYearWithSeparateAddressFields As Integer = 2026
    Public Const FirstMiscTaxYearWithSeparateAddressFields As Integer = 2026
    ''' <summary>
    ''' Bitmap heights in pixels. NecHeight2025 is used only for NEC on the legacy layout; every
    ''' other case, including NEC on the separate-field layout, uses MiscHeight.
    ''' </summary>
    Private Const NecHeight2025 As Integer = 1100
    Private Const NecHeight2026 As Integer = 1650
    Private Const MiscHeight As Integer = 1650
    ''' <summary>
    ''' Rebuilt on every read of kd, so a bitmap assigned through the setter is replaced on the next
    ''' read.
    ''' </summary>
    Private mBMP1099 As Drawing.Bitmap
    ''' <summary>
    ''' Resolution passed to SetResolution on each new bitmap; all coordinates below are pixel
    ''' positions on that bitmap.
    ''' </summary>
    Private res As Integer = 304
    ''' <summary>
    ''' Payer address parts. The legacy layout joins them into one block; the separate-field layout
    ''' draws each part in its own box.
    ''' </summary>
    Private mAssocAddressName As String = ""
    Private mAssocAddressName2 As String = ""
    Private mAssocAddress1 As String = ""
    Private mAssocAddress2 As String = ""
    Private mAssocCity As String = ""
    Private mAssocState As String = ""
    Private mAssocZip As String = ""
    ''' <summary>
    ''' The foreign flags only change which state and postal values are drawn, through
    ''' StateOrProvince and ZipOrPostalCode, and only when the matching foreign value is not blank.
    ''' </summary>
    Private mIsForeignAddress As Boolean = False
    Private mForeignStateOrProvince As String = ""
    Private mForeignPostalCode As String = ""
    Private mAssociationCountryCode As String = ""
    Private mVendorIsForeignAddress As Boolean = False
    Private mVendorForeignStateOrProvince As String = ""
    Private mVendorForeignPostalCode As String = ""
    Private mVendorCountryCode As String = ""
    Private mAssocPhone As String = ""
    Private mSoleProprietorName As String = ""
    Private mIsSoleProprietor As Boolean = False
    Private mSSN As String = ""
    Private mAssocEIN As String = ""
    Private mVendorFederalTaxID As String = ""
    Private mVendorName As String = ""
    Private mVendorName2 As String = ""
    Private mDBA As String = ""
    Private mVendorAddress1 As String = ""
    Private mVendorAddress2 As String = ""
    Private mVendorCity As String = ""
    Private mVendorState As String = ""
    Private mVendorZip As String = ""
    Private mStateAbbrv1 As String = ""
    Private mStateAbbrv2 As String = ""
    Private mCompensationAmount As Decimal = 0
    ''' <summary>
    ''' Tax year as text. Draw1099 and Draw2026Year both fill it with the current year when it is
    ''' empty, so reading kd can change Year1099.
    ''' </summary>
    Private mYear1099 As String = ""
    Private mUse4DigitYear As Boolean = False
    ''' <summary>
    ''' Base font for all drawn text. Scaled copies are built from it when a value must shrink;
    ''' those copies are disposed after use, while this font is kept.
    ''' </summary>
    Private m1099Font As Font = New Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    ''' <summary>
    ''' Nothing gives the enum its zero value, which decides the layout until Type1099 is set.
    ''' </summary>
    Private m1099Type As AlmeVo.Enums.Ten99Types = Nothing
    Private mPrinted As Boolean = False
    '** Client Box Amounts
    Private mAssociationID, mVendorID, mClientID As Integer
    Private mBox1Rents As Decimal = 0
    Private mBox2Royalties As Decimal = 0
    Private mBox3OtherIncome As Decimal = 0
    Private mBox4FITWH As Decimal = 0
    Private mBox5FishBoatProcedes As Decimal = 0
    Private mBox6Medical As Decimal = 0
    Private mBox1NonEmployee As Decimal = 0
    Private mBox8SubstitutePayments As Decimal = 0
    Private mBox7DirectSalesInd As Boolean = False
    Private mBox9Crop As Decimal = 0
    Private mBox13GoldenP As Decimal = 0
    Private mBox10Attorney As Decimal = 0
    Private mBox11FishPurchForResale As Decimal = 0
    Private mBox12_409def As Decimal = 0
    Private mBox14_409inc As Decimal = 0
    Public Const DefaultReportingThreshold As Decimal = 2000D
    Public Const AttorneyGrossProceedsReportingThreshold As Decimal = 600D
    ''' <summary>
    ''' Two state rows: suffix 1 is the upper row and suffix 2 the row beneath it.
    ''' </summary>
    Private mStTax1, mStTax2 As Decimal
    Private mStateTaxID1 As String = "", mStateTaxID2 As String = ""
    Private mSTinc1, mSTinc2 As Decimal
    Private mTestAcctNum As String = ""
    Private mFATCAFilingRequirement As Boolean = False
    Private mCashTips As Decimal = 0
    Private mOvertimeComp As Decimal = 0
    Private mTreasTipOccupationCode1 As String = ""
    Private mTreasTipOccupationCode2 As String = ""

    ''' <summary>
    ''' Gross proceeds use the lower of the configured threshold and
    ''' AttorneyGrossProceedsReportingThreshold. For example, a configured 2000 gives 600, and a
    ''' configured 500 stays 500. Every other type returns the configured value unchanged.
    ''' </summary>
    Public Shared Function GetReportingThreshold(type1099 As AlmeVo.Enums.Ten99Types, configuredThreshold As Decimal) As Decimal
        If type1099 = AlmeVo.Enums.Ten99Types.GrossProceeds Then
            Return Math.Min(configuredThreshold, AttorneyGrossProceedsReportingThreshold)
        End If

        Return configuredThreshold
    End Function

    ''' <summary>
    ''' NEC before the cutoff year fits three per page and everything else fits two. This matches
    ''' the bitmap heights: 3 × 1100 and 2 × 1650 both come to 3300.
    ''' </summary>
    Public Shared Function FormsPerPage(type1099 As AlmeVo.Enums.Ten99Types, taxYear As Integer) As Integer
        If type1099 = AlmeVo.Enums.Ten99Types.NonEmployee AndAlso taxYear < 2026 Then
            Return 3
        End If

        Return 2
    End Function

    '** Draw on blank 1099 bitmap
    '** Updated 2/2/2018
    Private Sub Draw1099()
        ' Decides the bitmap height and, on the legacy layout, which of two coordinate sets each
        ' field uses.
        Dim isNec = m1099Type = AlmeVo.Enums.Ten99Types.NonEmployee
        Dim isSeparateField = UsesSeparateAddressFields
        ' Width is fixed at 3300. Height is NecHeight2025 only for NEC on the legacy layout;
        ' otherwise it is MiscHeight.
        mBMP1099 = New Drawing.Bitmap(3300, If(isNec, If(isSeparateField, MiscHeight, NecHeight2025), MiscHeight))
        mBMP1099.SetResolution(res, res)
        If mBMP1099 IsNot Nothing Then
            Dim g As Graphics = Graphics.FromImage(CType(mBMP1099, System.Drawing.Image))
            g.FillRectangle(Drawing.Brushes.Transparent, 0, 0, mBMP1099.Width, mBMP1099.Height)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            ' Separate-field years hand the Graphics to the newer layout routines and return
            ' early, so nothing below runs for them. The Graphics is disposed here because the
            ' early return skips the dispose at the end.
            If isSeparateField Then
                If isNec Then
                    Draw1099Nec2026(g)
                Else
                    Draw1099Misc2026(g)
                End If
                g.Dispose()
                Return
            End If

            Dim TextSize As System.Drawing.SizeF
            ' Builds the payer block line by line. A line break is added only after non-empty
            ' parts, so blank parts leave no gaps. The city/state/zip line always follows, and the
            ' phone goes on its own last line when set.
            Dim AddressBlock As String = mAssocAddressName & IIf(mAssocAddressName = "", "", vbNewLine)
            AddressBlock &= mAssocAddress1 & IIf(mAssocAddress1 = "", "", vbNewLine)
            AddressBlock &= mAssocAddress2 & IIf(mAssocAddress2 = "", "", vbNewLine)
            AddressBlock &= AssociationAddress3
            AddressBlock &= If(mAssocPhone = "", "", vbNewLine & mAssocPhone)
            ' Measured within a 950 by 300 box so long lines wrap. The width then gets 4 pixels of
            ' slack before it becomes the drawing rectangle.
            TextSize = g.MeasureString(AddressBlock, m1099Font, New System.Drawing.SizeF(950, 300), StringFormat.GenericDefault)
            TextSize.Width = TextSize.Width + 4
            g.DrawString(AddressBlock, m1099Font, Drawing.Brushes.Black, New Rectangle(230, 250, TextSize.Width, TextSize.Height))

            TextSize = g.MeasureString(mAssocEIN, m1099Font)
            TextSize.Width = TextSize.Width + 4
            ' The EIN sits at y 515 on the NEC layout and at y 650 otherwise. Each legacy field
            ' below picks its coordinates the same way, through isNec.
            g.DrawString(mAssocEIN, m1099Font, Drawing.Brushes.Black, New Rectangle(230, If(isNec, 515, 650), TextSize.Width, TextSize.Height))

            ' An empty year is replaced with the current year and stored back into mYear1099.
            If mYear1099 = "" Then mYear1099 = DateTime.Now.ToString("yyyy")
            ' Right takes the last four or two characters of the year text. The two-digit string
            ' starts further right, at x 1820 instead of 1780.
            If mUse4DigitYear Then
                Dim FourDigitYear As String = Microsoft.VisualBasic.Right(mYear1099, 4)
                TextSize = g.MeasureString(FourDigitYear, m1099Font)
                TextSize.Width = TextSize.Width + 4
                g.DrawString(FourDigitYear, m1099Font, Drawing.Brushes.Black, New Rectangle(1780, 398, TextSize.Width, TextSize.Height))
            Else
                Dim TwoDigitYear As String = Microsoft.VisualBasic.Right(mYear1099, 2)
                TextSize = g.MeasureString(TwoDigitYear, m1099Font)
                TextSize.Width = TextSize.Width + 4
                g.DrawString(TwoDigitYear, m1099Font, Drawing.Brushes.Black, New Rectangle(1820, 398, TextSize.Width, TextSize.Height))
            End If

            ' On the state rows, each amount or ID is drawn only when it is positive or not blank,
            ' so zero amounts leave their box empty.
            If mStTax1 > 0 Then
                TextSize = g.MeasureString(FormatNumber(mStTax1, 2).ToString, m1099Font)
                TextSize.Width = TextSize.Width + 4
                g.DrawString(FormatNumber(mStTax1, 2).ToString, m1099Font, Drawing.Brushes.Black, New Rectangle(If(isNec, 1210, 1295), If(isNec, 920, 1430), TextSize.Width, TextSize.Height))
            End If
            If Not String.IsNullOrWhiteSpace(mStateTaxID1) Then
                ' When an abbreviation is set, the ID is prefixed with it and a slash; for
                ' example, AB and 123 give AB/123.
                Dim stateText = If(String.IsNullOrWhiteSpace(mStateAbbrv1), mStateTaxID1, $"{mStateAbbrv1}/{mStateTaxID1}")
                Dim stateFont As Font = m1099Font
                Dim stateWidth As Single = If(isNec, 500, 400)
                TextSize = g.MeasureString(stateText, m1099Font)
                ' Text wider than its box (500 on NEC, 400 otherwise) is drawn with a font scaled
                ' by box width over text width. For example, 600 wide in a 500 box gives 8.25 ×
                ' 500 / 600 = 6.875 points. The rectangle still uses the unscaled measured width.
                If TextSize.Width > stateWidth Then
                    Dim fontSize = m1099Font.Size * stateWidth / TextSize.Width
                    stateFont = New Font(m1099Font.FontFamily, fontSize, m1099Font.Style)
                End If
                TextSize.Width = TextSize.Width + 4
                g.DrawString(stateText, stateFont, Drawing.Brushes.Black, New Rectangle(If(isNec, 1590, 1690), If(isNec, 920, 1430), TextSize.Width, TextSize.Height))
                ' Only a scaled copy is disposed; the shared base font must survive for the later
                ' fields.
                If stateFont IsNot m1099Font Then stateFont.Dispose()
            End If

            If mSTinc1 > 0 Then
                TextSize = g.MeasureString(FormatNumber(mSTinc1, 2).ToString, m1099Font)
                TextSize.Width = TextSize.Width + 4
                g.DrawString(FormatNumber(mSTinc1, 2).ToString, m1099Font, Drawing.Brushes.Black, New Rectangle(If(isNec, 2130, 2145), If(isNec, 920, 1430), TextSize.Width, TextSize.Height))
            End If
            If mStTax2 > 0 Then
                TextSize = g.MeasureString(FormatNumber(mStTax2, 2).ToString, m1099Font)
                TextSize.Width = TextSize.Width + 4
                g.DrawString(FormatNumber(mStTax2, 2).ToString, m1099Font, Drawing.Brushes.Black, New Rectangle(If(isNec, 1210, 1295), If(isNec, 970, 1480), TextSize.Width, TextSize.Height))
            End If
            If Not String.IsNullOrWhiteSpace(mStateTaxID2) Then
                Dim stateText = If(String.IsNullOrWhiteSpace(mStateAbbrv2), mStateTaxID2, $"{mStateAbbrv2}/{mStateTaxID2}")
                Dim stateFont As Font = m1099Font
                Dim stateWidth As Single = If(isNec, 500, 400)
                TextSize = g.MeasureString(stateText, m1099Font)
                If TextSize.Width > stateWidth Then
                    Dim fontSize = m1099Font.Size * stateWidth / TextSize.Width
                    stateFont = New Font(m1099Font.FontFamily, fontSize, m1099Font.Style)
                End If
                TextSize.Width = TextSize.Width + 4
                ' On NEC, the second row's ID and income start 70 and 60 pixels left of the first
                ' row's (1520 vs 1590, 2070 vs 2130). The non-NEC layout uses the same x for both
                ' rows.
                g.DrawString(stateText, stateFont, Drawing.Brushes.Black, New Rectangle(If(isNec, 1520, 1690), If(isNec, 970, 1480), TextSize.Width, TextSize.Height))
                If stateFont IsNot m1099Font Then stateFont.Dispose()
            End If

            If mSTinc2 > 0 Then
                TextSize = g.MeasureString(FormatNumber(mSTinc2, 2).ToString, m1099Font)
                TextSize.Width = TextSize.Width + 4
                g.DrawString(FormatNumber(mSTinc2, 2).ToString, m1099Font, Drawing.Brushes.Black, New Rectangle(If(isNec, 2070, 2145), If(isNec, 970, 1480), TextSize.Width, TextSize.Height))
            End If

            TextSize = g.MeasureString(mVendorFederalTaxID, m1099Font)
            TextSize.Width = TextSize.Width + 4
            g.DrawString(mVendorFederalTaxID, m1099Font, Drawing.Brushes.Black, New Rectangle(750, If(isNec, 515, 650), TextSize.Width, TextSize.Height))
            ' RecipientNameText may start with a blank line, which puts a lone vendor name on the
            ' second line of this box.
            Dim VendorNameBlock As String = RecipientNameText()
            TextSize = g.MeasureString(VendorNameBlock, m1099Font, New System.Drawing.SizeF(950, 200))
            TextSize.Width = TextSize.Width + 4
            g.DrawString(VendorNameBlock, m1099Font, Drawing.Brushes.Black, New Rectangle(230, If(isNec, 600, 820), TextSize.Width, TextSize.Height))

            ' When the first address line is empty, the second line moves up and the lower line is
            ' left empty.
            Dim VendorAddress1 As String = "", VendorAddress2 As String = ""
            If mVendorAddress1 <> "" Then
                VendorAddress1 = mVendorAddress1
                VendorAddress2 = mVendorAddress2
            Else
                VendorAddress1 &= mVendorAddress2
            End If

            TextSize = g.MeasureString(VendorAddress1, m1099Font)
            g.DrawString(VendorAddress1, m1099Font, Drawing.Brushes.Black, New Rectangle(230, If(isNec, 750, 980), TextSize.Width + 4, TextSize.Height))

            TextSize = g.MeasureString(VendorAddress2, m1099Font)
            g.DrawString(VendorAddress2, m1099Font, Drawing.Brushes.Black, New Rectangle(230, If(isNec, 780, 1020), TextSize.Width + 4, TextSize.Height))

            ' VendorAddress3 uses the raw zip field, so a zip stored with an extension prints in
            ' full here.
            TextSize = g.MeasureString(VendorAddress3, m1099Font)
            TextSize.Width = TextSize.Width + 4
            g.DrawString(VendorAddress3, m1099Font, Drawing.Brushes.Black, New Rectangle(230, If(isNec, 860, 1120), TextSize.Width, TextSize.Height))

            ' One amount is drawn per form, in the box chosen by Type1099. OtherIncome and
            ' NonEmployee share the same coordinates, and a type not listed here draws no amount.
            TextSize = g.MeasureString(FormatNumber(mCompensationAmount, 2).ToString, m1099Font)
            TextSize.Width = TextSize.Width + 4
            Select Case m1099Type
                Case AlmeVo.Enums.Ten99Types.GrossProceeds
                    g.DrawString(FormatNumber(mCompensationAmount, 2).ToString, m1099Font, Drawing.Brushes.Black, New Rectangle(1730, 1022, TextSize.Width, TextSize.Height))
                Case AlmeVo.Enums.Ten99Types.OtherIncome
                    g.DrawString(FormatNumber(mCompensationAmount, 2).ToString, m1099Font, Drawing.Brushes.Black, New Rectangle(1300, 515, TextSize.Width, TextSize.Height))
                Case AlmeVo.Enums.Ten99Types.NonEmployee
                    g.DrawString(FormatNumber(mCompensationAmount, 2).ToString, m1099Font, Drawing.Brushes.Black, New Rectangle(1300, 515, TextSize.Width, TextSize.Height))
                Case AlmeVo.Enums.Ten99Types.Rents
                    g.DrawString(FormatNumber(mCompensationAmount, 2).ToString, m1099Font, Drawing.Brushes.Black, New Rectangle(1300, 260, TextSize.Width, TextSize.Height))
            End Select
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' NEC separate-field layout: passes its own recipient row positions to the shared
    ''' payer/recipient routine, then draws the year, the single amount and both state rows.
    ''' </summary>
    Private Sub Draw1099Nec2026(g As Graphics)
        Draw2026PayerAndRecipient(g, 806, 960, 1026, 1062, 1162)
        Draw2026Year(g, 1651, 418)
        DrawField(g, FormatNumber(mCompensationAmount, 2), AmountColumnX, 577, 350)
        DrawStateLine(g, mStTax1, mStateAbbrv1, mStateTaxID1, mSTinc1, 1438)
        DrawStateLine(g, mStTax2, mStateAbbrv2, mStateTaxID2, mSTinc2, 1489)
    End Sub

    ''' <summary>
    ''' MISC separate-field layout: uses the same payer/recipient routine with slightly different
    ''' recipient rows. The amount box depends on Type1099, and types other than Rents, OtherIncome
    ''' and GrossProceeds draw no amount.
    ''' </summary>
    Private Sub Draw1099Misc2026(g As Graphics)
        Draw2026PayerAndRecipient(g, 780, 932, 1023, 1060, 1160)
        Draw2026Year(g, 1650, 413)
        Dim amount = FormatNumber(mCompensationAmount, 2)
        Select Case m1099Type
            Case AlmeVo.Enums.Ten99Types.Rents
                DrawField(g, amount, AmountColumnX, 273, 350)
            Case AlmeVo.Enums.Ten99Types.OtherIncome
                DrawField(g, amount, AmountColumnX, 576, 350)
            Case AlmeVo.Enums.Ten99Types.GrossProceeds
                DrawField(g, amount, SecondAmountColumnX, 981, 350)
        End Select
        DrawStateLine(g, mStTax1, mStateAbbrv1, mStateTaxID1, mSTinc1, 1437)
        DrawStateLine(g, mStTax2, mStateAbbrv2, mStateTaxID2, mSTinc2, 1487)
    End Sub

    ''' <summary>
    ''' Draws the payer block at fixed rows and the recipient block at the rows passed in. Both
    ''' names get two wrapped lines. Street and unit are split so that a unit too wide for its box
    ''' rejoins the street. Foreign addresses swap in the province and postal code when those are
    ''' given.
    ''' </summary>
    Private Sub Draw2026PayerAndRecipient(g As Graphics, recipientNameY As Integer, recipientStreetY As Integer, recipientStreetBottom As Integer, recipientCityY As Integer, recipientStateY As Integer)
        DrawField(g, mAssocAddressName, LeftColumnX, 199, 1005, 2)
        Dim streetText = ""
        Dim unitText = ""
        SplitStreetAndUnit(mAssocAddress1, mAssocAddress2, streetText, unitText)
        ' The payer street and unit share the row at y 350 with a box bottom of 417, so an
        ' overlong street can wrap down to that limit.
        DrawStreetAndUnit(g, streetText, unitText, LeftColumnX, RightColumnX, 350, 417, 640, 340)
        DrawField(g, mAssocCity, LeftColumnX, 452, 640)
        ' The phone goes in the right column, beside the city.
        DrawField(g, mAssocPhone, RightColumnX, 452, 340)
        DrawField(g, StateOrProvince(mIsForeignAddress, mAssocState, mForeignStateOrProvince), LeftColumnX, 554, 490)
        DrawField(g, mAssociationCountryCode, MidColumnX, 554, 125)
        DrawField(g, ZipOrPostalCode(mIsForeignAddress, mAssocZip, mForeignPostalCode), RightColumnX, 554, 340)
        ' Both taxpayer IDs share row 655: the payer's in the left column and the recipient's in
        ' the middle column.
        DrawField(g, mAssocEIN, LeftColumnX, 655, 490)
        DrawField(g, mVendorFederalTaxID, MidColumnX, 655, 490)

        DrawField(g, RecipientNameText(), LeftColumnX, recipientNameY, 1005, 2)
        Dim recipientStreet As String = ""
        Dim recipientUnit As String = ""
        SplitStreetAndUnit(mVendorAddress1, mVendorAddress2, recipientStreet, recipientUnit)
        ' The recipient unit box at AptX is only 191 pixels wide, so longer units are folded into
        ' the street text by DrawStreetAndUnit.
        DrawStreetAndUnit(g, recipientStreet, recipientUnit, LeftColumnX, AptX, recipientStreetY, recipientStreetBottom, 799, 191)
        DrawField(g, mVendorCity, LeftColumnX, recipientCityY, 1012)
        DrawField(g, StateOrProvince(mVendorIsForeignAddress, mVendorState, mVendorForeignStateOrProvince), LeftColumnX, recipientStateY, 490)
        DrawField(g, mVendorCountryCode, MidColumnX, recipientStateY, 125)
        DrawField(g, ZipOrPostalCode(mVendorIsForeignAddress, mVendorZip, mVendorForeignPostalCode), RightColumnX, recipientStateY, 340)
    End Sub

    ''' <summary>
    ''' Always draws four digits, whatever Use4DigitYear says. Like the legacy path, it stores the
    ''' current year when none was set.
    ''' </summary>
    Private Sub Draw2026Year(g As Graphics, x As Integer, y As Integer)
        If mYear1099 = "" Then mYear1099 = DateTime.Now.ToString("yyyy")
        DrawField(g, Microsoft.VisualBasic.Right(mYear1099, 4), x, y, 190)
    End Sub

    ''' <summary>
    ''' Draws one state row at the given y: the tax in the amount column, the prefixed ID at x 1559
    ''' and the income at x 2038. Each is skipped when zero or blank.
    ''' </summary>
    Private Sub DrawStateLine(g As Graphics, stateTax As Decimal, stateAbbrv As String, stateTaxID As String, stateIncome As Decimal, y As Integer)
        If stateTax > 0 Then
            DrawField(g, FormatNumber(stateTax, 2), AmountColumnX, y, 350)
        End If
        If Not String.IsNullOrWhiteSpace(stateTaxID) Then
            DrawField(g, If(String.IsNullOrWhiteSpace(stateAbbrv), stateTaxID, $"{stateAbbrv}/{stateTaxID}"), 1559, y, 400)
        End If
        If stateIncome > 0 Then
            DrawField(g, FormatNumber(stateIncome, 2), 2038, y, 250)
        End If
    End Sub

    ''' <summary>
    ''' A unit wider than its box is appended to the street after a space and then cleared, so both
    ''' end up as one street string. Both fields are drawn with the same box bottom, so wrapping
    ''' stops there.
    ''' </summary>
    Private Sub DrawStreetAndUnit(g As Graphics, street As String, unit As String, streetX As Integer, unitX As Integer, y As Integer, boxBottom As Integer, streetWidth As Integer, unitWidth As Integer)
        If unit <> "" AndAlso g.MeasureString(unit, m1099Font).Width > unitWidth Then
            street = (street & " " & unit).Trim()
            unit = ""
        End If
        DrawField(g, street, streetX, y, streetWidth, 1, boxBottom)
        DrawField(g, unit, unitX, y, unitWidth, 1, boxBottom)
    End Sub

    ''' <summary>
    ''' Layout constants for the separate-field routines, as pixel positions on the bitmap.
    ''' </summary>
    Private Const FieldIndent As Integer = 9
    Private Const LeftColumnX As Integer = 100
    Private Const MidColumnX As Integer = 617
    Private Const RightColumnX As Integer = 769
    Private Const AptX As Integer = 921
    Private Const AmountColumnX As Integer = 1188
    Private Const SecondAmountColumnX As Integer = 1612
    ''' <summary>
    ''' When a caller gives no box bottom, wrapped text may extend this many pixels below y.
    ''' </summary>
    Private Const DefaultSpaceBelowField As Integer = 64
    ''' <summary>
    ''' Text up to about 1/0.85 times the box width stays on one line with a shrunk font; anything
    ''' wider goes to the wrap loop.
    ''' </summary>
    Private Const MinSingleLineScale As Single = 0.85
    Private Const MinWrapScale As Single = 0.5

    ''' <summary>
    ''' Draws one trimmed value into a box that starts at x, y and is maxWidth wide, using one of
    ''' three strategies. When lines &gt; 1 it uses a fixed multi-line box. When the text is at most
    ''' about 17.6% too wide it draws a single line with a shrunk font. Otherwise a loop shrinks the
    ''' font in 5% steps and wraps within the space down to boxBottom.
    ''' </summary>
    Private Sub DrawField(g As Graphics, value As String, x As Integer, y As Integer, maxWidth As Integer, Optional lines As Integer = 1, Optional boxBottom As Integer = 0)
        ' Blank or Nothing values draw nothing.
        If String.IsNullOrWhiteSpace(value) Then Return
        value = value.Trim()
        Dim lineHeight As Single = m1099Font.GetHeight(g)
        Using format As StringFormat = New StringFormat(StringFormat.GenericDefault)
            ' Multi-line fields wrap at word boundaries into a box lines tall, plus 2 pixels.
            ' LineLimit drops a partial last line instead of showing it clipped, and the font
            ' never shrinks on this path.
            If lines > 1 Then
                format.FormatFlags = format.FormatFlags Or StringFormatFlags.LineLimit
                format.Trimming = StringTrimming.Word
                g.DrawString(value, m1099Font, Drawing.Brushes.Black,
                    New RectangleF(CSng(x), CSng(y), CSng(maxWidth), lineHeight * lines + 2), format)
                Return
            End If

            Dim measuredSize = g.MeasureString(value, m1099Font)
            Dim measuredWidth = measuredSize.Width
            ' Example with maxWidth 350: text measuring 400 passes (400 × 0.85 = 340). Because 400
            ' > 350, it is drawn at 8.25 × 350 / 400, about 7.2 points. Text measuring 500 fails
            ' (425) and falls to the wrap loop.
            If measuredWidth * MinSingleLineScale <= maxWidth Then
                format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoWrap
                format.Trimming = StringTrimming.Character
                If measuredWidth <= maxWidth Then
                    g.DrawString(value, m1099Font, Drawing.Brushes.Black,
                        New RectangleF(CSng(x), CSng(y), CSng(maxWidth), lineHeight + 2), format)
                Else
                    ' The scaled font lives only for this one DrawString; NoWrap and character
                    ' trimming keep the text on a single line.
                    Using scaledFont As Font = New Font(m1099Font.FontFamily, m1099Font.Size * maxWidth / measuredWidth, m1099Font.Style)
                        g.DrawString(value, scaledFont, Drawing.Brushes.Black,
                            New RectangleF(CSng(x), CSng(y), CSng(maxWidth), lineHeight + 2), format)
                    End Using
                End If
                Return
            End If

            ' Without a boxBottom, the text may use DefaultSpaceBelowField pixels below y.
            Dim availableBottom As Integer = If(boxBottom = 0, y + DefaultSpaceBelowField, boxBottom)
            Dim startY As Single = y
            format.FormatFlags = format.FormatFlags Or StringFormatFlags.LineLimit
            format.Trimming = StringTrimming.Character
            ' Tries 85%, 80% and so on down to 50% of the base size. The first size at which
            ' MeasureString reports every character fitting is drawn. At 50% the text is drawn
            ' regardless, trimmed by character.
            For scalePercent As Integer = 85 To 50 Step -5
                Using scaledFont As Font = New Font(m1099Font.FontFamily, m1099Font.Size * scalePercent / 100, m1099Font.Style)
                    Dim scaledLineHeight As Single = scaledFont.GetHeight(g)
                    ' Counts the lines that fit between startY and the bottom less 2 pixels, with
                    ' a minimum of 1. For example, 62 pixels of room and a 20-pixel line height
                    ' allow 3 lines.
                    Dim allowedLines As Integer = Math.Max(1, CInt(Math.Floor((availableBottom - 2 - startY) / scaledLineHeight)))
                    Dim layout As SizeF = New SizeF(maxWidth, scaledLineHeight * allowedLines + 1)
                    Dim fittedChars As Integer, linesFilled As Integer
                    g.MeasureString(value, scaledFont, layout, format, fittedChars, linesFilled)
                    If fittedChars >= value.Length OrElse scalePercent <= 50 Then
                        g.DrawString(value, scaledFont, Drawing.Brushes.Black,
                            New RectangleF(CSng(x), startY, layout.Width, layout.Height), format)
                        Exit For
                    End If
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Nothing becomes empty and both inputs are trimmed. If the first line is empty, the second
    ''' becomes the street and the unit is empty; otherwise the two lines map to street and unit in
    ''' order.
    ''' </summary>
    Public Shared Sub SplitStreetAndUnit(address1 As String, address2 As String, ByRef street As String, ByRef unit As String)
        address1 = If(address1, "").Trim()
        address2 = If(address2, "").Trim()
        If address1 = "" Then
            street = address2
            unit = ""
        Else
            street = address1
            unit = address2
        End If
    End Sub

    ''' <summary>
    ''' The foreign value wins only when the address is foreign and that value is not blank.
    ''' Otherwise the domestic state is returned, even for a foreign address.
    ''' </summary>
    Private Shared Function StateOrProvince(isForeign As Boolean, state As String, foreignStateOrProvince As String) As String
        If isForeign AndAlso Not String.IsNullOrWhiteSpace(foreignStateOrProvince) Then
            Return foreignStateOrProvince
        End If

        Return state
    End Function

    ''' <summary>
    ''' Same rule as StateOrProvince, applied to the zip and the foreign postal code.
    ''' </summary>
    Private Shared Function ZipOrPostalCode(isForeign As Boolean, zip As String, foreignPostalCode As String) As String
        If isForeign AndAlso Not String.IsNullOrWhiteSpace(foreignPostalCode) Then
            Return foreignPostalCode
        End If

        Return zip
    End Function

    ''' <summary>
    ''' Parses Year1099 only when it trims to exactly four characters that form an integer. Anything
    ''' else, such as a two-digit year or empty text, yields the current calendar year.
    ''' </summary>
    Public ReadOnly Property TaxYear As Integer
        Get
            Dim year As Integer
            If mYear1099 IsNot Nothing AndAlso mYear1099.Trim().Length = 4 AndAlso
                Integer.TryParse(mYear1099.Trim(), year) Then
                Return year
            End If

            Return DateTime.Now.Year
        End Get
    End Property

    ''' <summary>
    ''' True from the cutoff year on. The result depends on TaxYear alone, so NEC and MISC change
    ''' layout in the same year.
    ''' </summary>
    Public ReadOnly Property UsesSeparateAddressFields As Boolean
        Get
            Dim selectedType = m1099Type
            Return TaxYear >= 2026
        End Get
    End Property

    ''' <summary>
    ''' Returns one of three shapes. A sole proprietor gets their own name, then a DBA line showing
    ''' the DBA, or the vendor name when DBA is empty. A non-proprietor without a DBA gets a blank
    ''' first line, then the vendor name. Anyone else gets the vendor name, then a DBA line. The
    ''' proprietor branch tests for an empty DBA; the next branch tests for a blank one.
    ''' </summary>
    Private Function RecipientNameText() As String
        If mIsSoleProprietor Then
            Return mSoleProprietorName & vbNewLine & "DBA  " & IIf(mDBA = "", mVendorName, mDBA)
        ElseIf String.IsNullOrWhiteSpace(mDBA) Then
            Return vbNewLine & mVendorName
        Else
            Return mVendorName & vbNewLine & "DBA  " & mDBA
        End If
    End Function

    ''' <summary>
    ''' City, then a comma only when the city is set, then the state, two spaces and the full stored
    ''' zip.
    ''' </summary>
    ReadOnly Property VendorAddress3() As String
        Get
            Return mVendorCity & IIf(mVendorCity = "", "", ", ") & mVendorState & "  " & mVendorZip
        End Get
    End Property

    ''' <summary>
    ''' Each read redraws from the current field values into a new bitmap and returns it.
    ''' </summary>
    Property kd() As Drawing.Bitmap
        Get
            Draw1099()
            Return mBMP1099
        End Get
        Set(ByVal Value As Drawing.Bitmap)
            mBMP1099 = Value
        End Set
    End Property
    Property AssociationName() As String
        Get
            Return mAssocAddressName
        End Get
        Set(ByVal Value As String)
            mAssocAddressName = Value
        End Set
    End Property
    Property AssociationName2() As String
        Get
            Return mAssocAddressName2
        End Get
        Set(ByVal Value As String)
            mAssocAddressName2 = Value
        End Set
    End Property
    Property AssociationAddress1() As String
        Get
            Return mAssocAddress1
        End Get
        Set(ByVal Value As String)
            mAssocAddress1 = Value
        End Set
    End Property
    Property AssociationAddress2() As String
        Get
            Return mAssocAddress2
        End Get
        Set(ByVal Value As String)
            mAssocAddress2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Same format as VendorAddress3, built from the raw payer zip. The legacy payer block uses it
    ''' as its city line.
    ''' </summary>
    ReadOnly Property AssociationAddress3() As String
        Get
            Return mAssocCity & IIf(mAssocCity = "", "", ", ") & mAssocState & "  " & mAssocZip
        End Get
    End Property
    Property AssociationCity() As String
        Get
            Return mAssocCity
        End Get
        Set(ByVal Value As String)
            mAssocCity = Value
        End Set
    End Property
    Property AssociationState() As String
        Get
            Return mAssocState
        End Get
        Set(ByVal Value As String)
            mAssocState = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the part before the first hyphen, so 12345-6789 gives 12345; values without a hyphen
    ''' come back unchanged. The setter stores the full text, which the drawing code reads directly.
    ''' </summary>
    Property AssociationZip() As String
        Get
            If mAssocZip.Contains("-") Then
                Try
                    Return mAssocZip.Split("-")(0)
                Catch ex As Exception
                    'ignore
                End Try
            End If
            Return mAssocZip
        End Get
        Set(ByVal Value As String)
            mAssocZip = Value
        End Set
    End Property
    Property AssociationIsForeignAddress() As Boolean
        Get
            Return mIsForeignAddress
        End Get
        Set(ByVal Value As Boolean)
            mIsForeignAddress = Value
        End Set
    End Property
    Property AssociationForeignStateOrProvince() As String
        Get
            Return mForeignStateOrProvince
        End Get
        Set(ByVal Value As String)
            mForeignStateOrProvince = Value
        End Set
    End Property
    Property AssociationForeignPostalCode() As String
        Get
            Return mForeignPostalCode
        End Get
        Set(ByVal Value As String)
            mForeignPostalCode = Value
        End Set
    End Property
    Property AssociationCountryCode() As String
        Get
            Return mAssociationCountryCode
        End Get
        Set(ByVal Value As String)
            mAssociationCountryCode = Value
        End Set
    End Property
    Property VendorIsForeignAddress() As Boolean
        Get
            Return mVendorIsForeignAddress
        End Get
        Set(ByVal Value As Boolean)
            mVendorIsForeignAddress = Value
        End Set
    End Property
    Property VendorForeignStateOrProvince() As String
        Get
            Return mVendorForeignStateOrProvince
        End Get
        Set(ByVal Value As String)
            mVendorForeignStateOrProvince = Value
        End Set
    End Property
    Property VendorForeignPostalCode() As String
        Get
            Return mVendorForeignPostalCode
        End Get
        Set(ByVal Value As String)
            mVendorForeignPostalCode = Value
        End Set
    End Property
    Property VendorCountryCode() As String
        Get
            Return mVendorCountryCode
        End Get
        Set(ByVal Value As String)
            mVendorCountryCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The part after the last hyphen, so 12345-6789 gives 6789; empty when there is no hyphen.
    ''' </summary>
    ReadOnly Property AssociationZipPlus4() As String
        Get
            If mAssocZip.Contains("-") Then
                Try
                    Return mAssocZip.Split("-").Last
                Catch ex As Exception
                    'ignore
                End Try
            End If
            Return ""
        End Get
    End Property
    Property AssociationEIN() As String
        Get
            Return mAssocEIN
        End Get
        Set(ByVal Value As String)
            mAssocEIN = Value
        End Set
    End Property
    Property AssociationID() As Integer
        Get
            Return mAssociationID
        End Get
        Set(ByVal Value As Integer)
            mAssociationID = Value
        End Set
    End Property
    Property VendorFederalTaxID() As String
        Get
            Return mVendorFederalTaxID
        End Get
        Set(ByVal Value As String)
            mVendorFederalTaxID = Value
        End Set
    End Property
    Property Printed() As Boolean
        Get
            Return mPrinted
        End Get
        Set(ByVal Value As Boolean)
            mPrinted = Value
        End Set
    End Property
    ''' <summary>
    ''' Selects the bitmap height, the legacy coordinate set and which box receives
    ''' CompensationAmount.
    ''' </summary>
    Property Type1099() As AlmeVo.Enums.Ten99Types
        Get
            Return m1099Type
        End Get
        Set(ByVal Value As AlmeVo.Enums.Ten99Types)
            m1099Type = Value
        End Set
    End Property
    Property VendorName() As String
        Get
            Return mVendorName
        End Get
        Set(ByVal Value As String)
            mVendorName = Value
        End Set
    End Property
    Property VendorID() As Integer
        Get
            Return mVendorID
        End Get
        Set(ByVal Value As Integer)
            mVendorID = Value
        End Set
    End Property
    Property DBA() As String
        Get
            Return mDBA
        End Get
        Set(ByVal Value As String)
            mDBA = Value
        End Set
    End Property
    Property VendorAddress1() As String
        Get
            Return mVendorAddress1
        End Get
        Set(ByVal Value As String)
            mVendorAddress1 = Value
        End Set
    End Property
    Property VendorAddress2() As String
        Get
            Return mVendorAddress2
        End Get
        Set(ByVal Value As String)
            mVendorAddress2 = Value
        End Set
    End Property
    Property VendorCity() As String
        Get
            Return mVendorCity
        End Get
        Set(ByVal Value As String)
            mVendorCity = Value
        End Set
    End Property
    Property VendorState() As String
        Get
            Return mVendorState
        End Get
        Set(ByVal Value As String)
            mVendorState = Value
        End Set
    End Property
    ''' <summary>
    ''' Prefix for StateTaxID1 on the first state row; ignored when StateTaxID1 is blank.
    ''' </summary>
    Property StateAbbrv1() As String
        Get
            Return mStateAbbrv1
        End Get
        Set(ByVal Value As String)
            mStateAbbrv1 = Value
        End Set
    End Property
    Property StateAbbrv2() As String
        Get
            Return mStateAbbrv2
        End Get
        Set(ByVal Value As String)
            mStateAbbrv2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Same hyphen handling as AssociationZip, applied to the recipient zip.
    ''' </summary>
    Property VendorZip() As String
        Get
            If mVendorZip.Contains("-") Then
                Try
                    Return mVendorZip.Split("-")(0)
                Catch ex As Exception
                    'ignore
                End Try
            End If
            Return mVendorZip
        End Get
        Set(ByVal Value As String)
            mVendorZip = Value
        End Set
    End Property
    ''' <summary>
    ''' Recipient counterpart of AssociationZipPlus4.
    ''' </summary>
    ReadOnly Property VendorZipExtension() As String
        Get
            If mVendorZip.Contains("-") Then
                Try
                    Return mVendorZip.Split("-").Last
                Catch ex As Exception
                    'ignore
                End Try
            End If
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' The single amount drawn on the form, formatted to two decimals.
    ''' </summary>
    Property CompensationAmount() As Decimal
        Get
            Return mCompensationAmount
        End Get
        Set(ByVal Value As Decimal)
            mCompensationAmount = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored in mAssocPhone. It is the last line of the legacy payer block and sits in the right
    ''' column beside the city on the separate-field layout.
    ''' </summary>
    Property BillingPhone() As String
        Get
            Return mAssocPhone
        End Get
        Set(ByVal Value As String)
            mAssocPhone = Value
        End Set
    End Property
    Property SoleProprietorName() As String
        Get
            Return mSoleProprietorName
        End Get
        Set(ByVal Value As String)
            mSoleProprietorName = Value
        End Set
    End Property
    ''' <summary>
    ''' Switches RecipientNameText to the proprietor-name-plus-DBA shape.
    ''' </summary>
    Property IsSoleProprietor() As Boolean
        Get
            Return mIsSoleProprietor
        End Get
        Set(ByVal Value As Boolean)
            mIsSoleProprietor = Value
        End Set
    End Property
    Property SSN() As String
        Get
            Return mSSN
        End Get
        Set(ByVal Value As String)
            mSSN = Value
        End Set
    End Property
    ''' <summary>
    ''' Read by TaxYear to pick the layout. Both drawing paths write the current year here when it
    ''' is empty.
    ''' </summary>
    Property Year1099() As String
        Get
            Return mYear1099
        End Get
        Set(ByVal Value As String)
            mYear1099 = Value
        End Set
    End Property
    ''' <summary>
    ''' Only the legacy layout reads this flag; the separate-field layout always prints four digits.
    ''' </summary>
    Property Use4DigitYear() As Boolean
        Get
            Return mUse4DigitYear
        End Get
        Set(ByVal Value As Boolean)
            mUse4DigitYear = Value
        End Set
    End Property
    Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property
    Property TestAcctNum() As String
        Get
            Return mTestAcctNum
        End Get
        Set(ByVal Value As String)
            mTestAcctNum = Value
        End Set
    End Property

    Property Box1Rents() As Decimal
        Get
            Return mBox1Rents
        End Get
        Set(ByVal Value As Decimal)
            mBox1Rents = Value
        End Set
    End Property
    Property Box2Royalties() As Decimal
        Get
            Return mBox2Royalties
        End Get
        Set(ByVal Value As Decimal)
            mBox2Royalties = Value
        End Set
    End Property
    Property Box3OtherIncome() As Decimal
        Get
            Return mBox3OtherIncome
        End Get
        Set(ByVal Value As Decimal)
            mBox3OtherIncome = Value
        End Set
    End Property
    Property Box4FITWH() As Decimal
        Get
            Return mBox4FITWH
        End Get
        Set(ByVal Value As Decimal)
            mBox4FITWH = Value
        End Set
    End Property
    Property Box5FishingBoat() As Decimal
        Get
            Return mBox5FishBoatProcedes
        End Get
        Set(ByVal Value As Decimal)
            mBox5FishBoatProcedes = Value
        End Set
    End Property
    Property Box6Medical() As Decimal
        Get
            Return mBox6Medical
        End Get
        Set(ByVal Value As Decimal)
            mBox6Medical = Value
        End Set
    End Property
    Property Box1NonEmployee() As Decimal
        Get
            Return mBox1NonEmployee
        End Get
        Set(ByVal Value As Decimal)
            mBox1NonEmployee = Value
        End Set
    End Property
    Property Box8SubstitutePayments() As Decimal
        Get
            Return mBox8SubstitutePayments
        End Get
        Set(ByVal Value As Decimal)
            mBox8SubstitutePayments = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposed as nullable but stored as a plain Boolean. Setting Nothing stores False, so a later
    ''' read returns False rather than Nothing.
    ''' </summary>
    Property FATCAFilingRequirement() As Boolean?
        Get
            Return mFATCAFilingRequirement
        End Get
        Set(ByVal Value As Boolean?)
            mFATCAFilingRequirement = Value.GetValueOrDefault()
        End Set
    End Property
    Property Box7DirectSalesInd() As Boolean?
        Get
            Return mBox7DirectSalesInd
        End Get
        Set(ByVal Value As Boolean?)
            mBox7DirectSalesInd = Value
        End Set
    End Property
    Property Box9Crop() As Decimal
        Get
            Return mBox9Crop
        End Get
        Set(ByVal Value As Decimal)
            mBox9Crop = Value
        End Set
    End Property
    Property Box13GoldenP() As Decimal
        Get
            Return mBox13GoldenP
        End Get
        Set(ByVal Value As Decimal)
            mBox13GoldenP = Value
        End Set
    End Property
    Property Box11FishPurchForResale() As Decimal
        Get
            Return mBox11FishPurchForResale
        End Get
        Set(ByVal Value As Decimal)
            mBox11FishPurchForResale = Value
        End Set
    End Property
    Property Box10Attorney() As Decimal
        Get
            Return mBox10Attorney
        End Get
        Set(ByVal Value As Decimal)
            mBox10Attorney = Value
        End Set
    End Property
    Property Box12_409def() As Decimal
        Get
            Return mBox12_409def
        End Get
        Set(ByVal Value As Decimal)
            mBox12_409def = Value
        End Set
    End Property
    Property Box14_409inc() As Decimal
        Get
            Return mBox14_409inc
        End Get
        Set(ByVal Value As Decimal)
            mBox14_409inc = Value
        End Set
    End Property
    Public Property CashTips As Decimal
        Get
            Return mCashTips
        End Get
        Set(value As Decimal)
            mCashTips = value
        End Set
    End Property

    Public Property OvertimeComp As Decimal
        Get
            Return mOvertimeComp
        End Get
        Set(value As Decimal)
            mOvertimeComp = value
        End Set
    End Property

    Public Property TreasTipOccupationCode1 As String
        Get
            Return mTreasTipOccupationCode1
        End Get
        Set(value As String)
            mTreasTipOccupationCode1 = value
        End Set
    End Property

    Public Property TreasTipOccupationCode2 As String
        Get
            Return mTreasTipOccupationCode2
        End Get
        Set(value As String)
            mTreasTipOccupationCode2 = value
        End Set
    End Property

    ''' <summary>
    ''' Drawn on the first state row only when greater than zero.
    ''' </summary>
    Public Property StTax1() As Decimal
        Get
            Return mStTax1
        End Get
        Set(ByVal Value As Decimal)
            mStTax1 = Value
        End Set
    End Property
    Public Property StTax2() As Decimal
        Get
            Return mStTax2
        End Get
        Set(ByVal Value As Decimal)
            mStTax2 = Value
        End Set
    End Property
    ''' <summary>
    ''' A blank ID draws neither the ID nor its abbreviation on the first state row.
    ''' </summary>
    Public Property StateTaxID1() As String
        Get
            Return mStateTaxID1
        End Get
        Set(ByVal Value As String)
            mStateTaxID1 = Value
        End Set
    End Property
    Public Property StateTaxID2() As String
        Get
            Return mStateTaxID2
        End Get
        Set(ByVal Value As String)
            mStateTaxID2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Drawn in the income column of the first state row only when greater than zero.
    ''' </summary>
    Public Property STinc1() As Decimal
        Get
            Return mSTinc1
        End Get
        Set(ByVal Value As Decimal)
            mSTinc1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Drawn on the second state row only when greater than zero.
    ''' </summary>
    Public Property STinc2() As Decimal
        Get
            Return mSTinc2
        End Get
        Set(ByVal Value As Decimal)
            mSTinc2 = Value
        End Set
    End Property

End Class
