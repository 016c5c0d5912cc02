' Turns account, amount and date values into fixed-width scan-line strings with check digits,
' locks WinForms control trees against editing, wraps TripleDES encryption, works out date ranges
' relative to today and builds integer DataTables. BuildOCRLine picks a field layout by scan-line
' type and builds each field through PadValueLeft, PadValueRight or PadValueMoney. It then passes
' the line built so far, or one field, to BuildCheckDigit, which uses LoadLetterArray to score
' letters. The encryption functions pair up by output form: ENCRYPTOrig with DECRYPTOrig and
' ENCRYPT64 with DECRYPT64, all keyed from AlmeVo.Globals.gBrandName unless a key is passed.
Imports SharedObjects.Encryption
Imports System.Windows.Forms

Public Module Functions

    ''' <summary>
    ''' Builds the line by appending fixed-width fields in the order the chosen layout needs. Each
    ''' field is already cut or padded to its width, so the total length depends only on
    ''' scanLineType. Most layouts end with a check digit computed over everything appended before
    ''' it.
    ''' </summary>
    Public Function BuildOCRLine(ByVal mgmtCoID As String, ByVal AssocCode As String, ByVal LockboxCode As String, ByVal sAccountNum As String, ByVal LastName As String, ByVal FirstName As String, ByVal EntityName As String, ByVal amountDue As Decimal, ByVal lateAmountDue As Decimal, ByVal dueDate As Date, ByVal lateDate As Date, ByVal scanLineType As AlmeVo.Enums.ScanLineTypes) As String

        ' With no last name, the entity name fills the name field and any first name is dropped,
        ' so the name field never mixes the two.
        If LastName = "" Then
            LastName = EntityName
            FirstName = ""
        End If

        Dim sAccount As String = sAccountNum
        ' Only amountDue is clamped to zero here. lateAmountDue is used as passed.
        If amountDue < 0 Then amountDue = 0
        Dim strLine As String = ""

        ' A scanLineType with no Case below falls through and the function returns an empty
        ' string.
        Select Case scanLineType

            Case AlmeVo.Enums.ScanLineTypes.SolbenoRecreation
                strLine &= PadValueLeft(mgmtCoID, 4) & " "
                strLine &= PadValueLeft(LockboxCode, 6) & " "
                strLine &= PadValueLeft(sAccount, 16) & " "
                ' Name field: letters only, uppercased, spaces removed, then right-padded with
                ' zeros. For example, Smith plus Jo gives SMITHJO00000, and longer names are cut
                ' to their first 12 letters.
                strLine &= PadValueRight((CleanUpSpecialChars(LastName) & CleanUpSpecialChars(FirstName)).ToUpper.Replace(" ", ""), 12) & " "
                strLine &= PadValueMoney(amountDue, 6) & " "
                ' The separator spaces are part of the input, but BuildCheckDigit skips spaces, so
                ' they neither score nor shift the alternating weights.
                strLine &= BuildCheckDigit(strLine, scanLineType)

            ' This layout has no separators and no check digit.
            Case AlmeVo.Enums.ScanLineTypes.Renmerex
                strLine &= PadValueLeft(LockboxCode, 6)
                strLine &= PadValueLeft(sAccount, 10)
                strLine &= PadValueMoney(amountDue, 6)

            Case AlmeVo.Enums.ScanLineTypes.CorpComm
                strLine &= PadValueLeft(mgmtCoID, 4)
                strLine &= PadValueLeft(LockboxCode, 4)
                strLine &= PadValueLeft(sAccount, 10)
                strLine &= PadValueMoney(amountDue, 10)
                strLine &= BuildCheckDigit(strLine, scanLineType)

            Case AlmeVo.Enums.ScanLineTypes.MedComm 'Medical Commercial
                strLine &= PadValueLeft(mgmtCoID, 4)
                strLine &= PadValueLeft(LockboxCode, 4)
                strLine &= PadValueLeft(sAccount, 10)
                strLine &= " "
                strLine &= PadValueMoney(amountDue, 8)
                ' Eight literal zeros fill a fixed-width slot ahead of the check digit, so the
                ' check digit also covers them.
                strLine &= "00000000"
                strLine &= BuildCheckDigit(strLine, scanLineType)

            Case AlmeVo.Enums.ScanLineTypes.CornerstoneCommercial
                strLine &= PadValueLeft(mgmtCoID, 4) & " "
                strLine &= PadValueLeft(LockboxCode, 8) & " "
                ' The padded account plus its trailing space is kept separately so a check digit
                ' over the account alone can follow it. The final check digit at the end of this
                ' case then covers the whole line, including this first digit.
                Dim Account As String = PadValueLeft(sAccount, 16) & " "
                strLine &= Account
                strLine &= BuildCheckDigit(Account, scanLineType) & " "
                strLine &= PadValueMoney(amountDue, 8) & " "
                ' The second amount is late plus due, for example 10.00 and 50.00 giving 6000
                ' padded to 00006000.
                strLine &= PadValueMoney(lateAmountDue + amountDue, 8) & " "
                strLine &= BuildCheckDigit(strLine, scanLineType)

            Case AlmeVo.Enums.ScanLineTypes.ClassicResidential
                strLine &= PadValueLeft(LockboxCode, 4)
                strLine &= PadValueLeft(mgmtCoID, 3)
                Dim Account As String = PadValueLeft(sAccount, 20)
                strLine &= Account
                ' This check digit covers the 20-character account only, not the lockbox and
                ' company prefix before it.
                strLine &= BuildCheckDigit(Account, scanLineType)
                ' Padding an empty string gives fifteen zeros as filler.
                strLine &= PadValueLeft("", 15)
                ' Dates are written as MMDDYYYY, for example month 3, day 7 and year 2024 become
                ' 03072024. The 8-wide pad only matters for years shorter than four digits.
                strLine &= PadValueLeft(AlmeVo.xNullFunctions.Ensure2Digits(lateDate.Month) & AlmeVo.xNullFunctions.Ensure2Digits(lateDate.Day) & lateDate.Year, 8)
                strLine &= PadValueLeft(AlmeVo.xNullFunctions.Ensure2Digits(dueDate.Month) & AlmeVo.xNullFunctions.Ensure2Digits(dueDate.Day) & dueDate.Year, 8)
                strLine &= PadValueMoney(amountDue, 10)
                strLine &= PadValueMoney(lateAmountDue + amountDue, 10)
                strLine &= BuildCheckDigit(strLine, scanLineType)

            Case AlmeVo.Enums.ScanLineTypes.IXVARO
                ' The account is padded to 11 characters with spaces before conversion, so it
                ' always yields at least 22 digits, which PadValueRight then cuts to exactly 22.
                Do Until sAccount.Length >= 11
                    sAccount &= " "
                Loop
                sAccount = ConvertString2DigitToASCII(sAccount)
                strLine &= PadValueLeft(mgmtCoID, 4)
                strLine &= PadValueLeft(LockboxCode, 4)
                strLine &= PadValueRight(sAccount, 22)
                strLine &= PadValueMoney(amountDue, 6)
                strLine &= PadValueMoney(lateAmountDue + amountDue, 6)
                ' This date is appended without PadValueLeft, so its width depends on the year's
                ' digit count.
                strLine &= AlmeVo.xNullFunctions.Ensure2Digits(lateDate.Month) & AlmeVo.xNullFunctions.Ensure2Digits(lateDate.Day) & lateDate.Year
                strLine &= BuildCheckDigit(strLine, scanLineType)

            Case AlmeVo.Enums.ScanLineTypes.ClassicRenremexNewAPT
                ' Non-digit characters of the account become their character codes, so the account
                ' can grow before PadValueLeft cuts it to its first 15 characters.
                sAccount = ConvertStringToASCII(sAccount)
                strLine &= PadValueLeft(LockboxCode, 10)
                strLine &= PadValueLeft(mgmtCoID, 4)
                strLine &= PadValueMoney(amountDue, 8)
                strLine &= PadValueLeft(sAccount, 15)
                strLine &= BuildCheckDigit(strLine, scanLineType)

            Case AlmeVo.Enums.ScanLineTypes.Renveza
                strLine &= PadValueLeft(LockboxCode, 3)
                strLine &= "00"
                strLine &= PadValueLeft(sAccount, 10)
                strLine &= PadValueLeft(AlmeVo.xNullFunctions.Ensure2Digits(dueDate.Month) & AlmeVo.xNullFunctions.Ensure2Digits(dueDate.Day) & dueDate.Year, 8)
                strLine &= PadValueMoney(amountDue, 7)
                ' Unlike the layouts that add the two amounts, this field holds lateAmountDue
                ' alone.
                strLine &= PadValueMoney(lateAmountDue, 7)
                strLine &= BuildCheckDigit(strLine, scanLineType)

            Case AlmeVo.Enums.ScanLineTypes.CorpCommLand
                strLine &= "750"
                strLine &= PadValueLeft(mgmtCoID, 4)
                strLine &= PadValueLeft(LockboxCode, 14)
                strLine &= PadValueLeft(sAccount, 16)
                strLine &= AlmeVo.xNullFunctions.Ensure2Digits(lateDate.Month) & AlmeVo.xNullFunctions.Ensure2Digits(lateDate.Day) & lateDate.Year
                strLine &= PadValueMoney(amountDue, 8)
                ' The check digit is left-padded to two characters, so 7 becomes 07.
                strLine &= PadValueLeft(BuildCheckDigit(strLine, scanLineType), 2)

            Case AlmeVo.Enums.ScanLineTypes.ClassicRecreation
                strLine &= PadValueLeft(mgmtCoID, 4)
                strLine &= PadValueLeft(LockboxCode, 6)
                strLine &= PadValueLeft(sAccount, 10)
                ' This layout writes the date as YYYYMMDD, the reverse of the MMDDYYYY form used
                ' by the other layouts.
                Dim dateLine As String = dueDate.Year & AlmeVo.xNullFunctions.Ensure2Digits(dueDate.Month) & AlmeVo.xNullFunctions.Ensure2Digits(dueDate.Day)
                strLine &= dateLine
                strLine &= PadValueMoney(amountDue, 8)
                strLine &= PadValueMoney(lateAmountDue, 8)
                strLine &= BuildCheckDigit(strLine, scanLineType)

            Case AlmeVo.Enums.ScanLineTypes.BelsaFenIL,
                AlmeVo.Enums.ScanLineTypes.BelsaFenIL2

                strLine &= PadValueLeft(mgmtCoID, 4) & " "
                strLine &= PadValueLeft(LockboxCode, 6) & " "
                strLine &= PadValueLeft(sAccount, 16) & " "
                ' Same fields as the first layout, but the name is left-padded with zeros, so the
                ' check digit is also computed over a different string.
                strLine &= PadValueLeft((CleanUpSpecialChars(LastName) & CleanUpSpecialChars(FirstName)).ToUpper.Replace(" ", ""), 12) & " "
                strLine &= PadValueMoney(amountDue, 6) & " "
                strLine &= BuildCheckDigit(strLine, scanLineType)


            Case AlmeVo.Enums.ScanLineTypes.ClassicNDTorrevik
                ' Field order here is lockbox, account, then company, unlike most other layouts.
                strLine &= PadValueLeft(LockboxCode, 4) & " "
                strLine &= PadValueLeft(sAccount, 10) & " "
                strLine &= PadValueLeft(mgmtCoID, 4) & " "
                strLine &= PadValueMoney(amountDue, 10) & " "
                strLine &= BuildCheckDigit(strLine, scanLineType)

            Case AlmeVo.Enums.ScanLineTypes.BeltatiaEntities

                strLine &= PadValueLeft(mgmtCoID, 4) & " "
                strLine &= PadValueLeft(LockboxCode, 6) & " "
                strLine &= PadValueLeft(sAccount, 16) & " "
                strLine &= PadValueRight((CleanUpSpecialChars(LastName) & CleanUpSpecialChars(FirstName)).ToUpper.Replace(" ", ""), 12) & " "
                strLine &= PadValueMoney(amountDue, 6) & " "
                strLine &= BuildCheckDigit(strLine, scanLineType)
        End Select

        Return strLine
    End Function

    ''' <summary>
    ''' Keeps digit characters and replaces every other character with its character code. For
    ''' example, A12 becomes 6512 and a space becomes 32.
    ''' </summary>
    Private Function ConvertStringToASCII(Input As String) As String
        Dim InputChars() As Char = Input.ToCharArray
        Dim retStr As String = ""

        For i = 0 To InputChars.Length - 1
            If IsNumeric(InputChars(i)) Then
                retStr &= InputChars(i)
            Else
                retStr &= Asc(InputChars(i))
            End If
        Next

        Return retStr
    End Function

    ''' <summary>
    ''' Replaces every character, digits included, with its character code. For example, 1 becomes
    ''' 49, so 1234 followed by seven spaces becomes 49505152 plus seven 32s, 22 digits in all.
    ''' </summary>
    Private Function ConvertString2DigitToASCII(Input As String) As String
        Dim InputChars() As Char = Input.ToCharArray
        Dim retStr As String = ""

        For i = 0 To InputChars.Length - 1
            retStr &= Asc(InputChars(i))
        Next

        Return retStr
    End Function

    ''' <summary>
    ''' Keeps only ASCII letters A to Z and a to z, uppercased. Digits, spaces and punctuation are
    ''' all dropped, so O'Neil 2 becomes ONEIL.
    ''' </summary>
    Private Function CleanUpSpecialChars(ByVal inputStr As String) As String
        Dim retStr As String = ""
        Dim i As Integer
        Dim s As Integer

        For i = 0 To inputStr.Length - 1
            'only get letters and numbers
            s = AscW(inputStr.Chars(i))

            If (s >= 65 And s <= 90) Or (s >= 97 And s <= 122) Then
                retStr &= inputStr.Chars(i).ToString.ToUpper
            End If
        Next
        Return retStr
    End Function

    ''' <summary>
    ''' Weighted mod-10 check digit. Each digit or letter is scored, multiplied by the current
    ''' weight and reduced to a single figure, and the weight then cycles. Returned as a
    ''' one-character string through the Integer-to-String conversion.
    ''' </summary>
    Private Function BuildCheckDigit(ByVal ocr As String, ByVal slt As AlmeVo.Enums.ScanLineTypes) As String
        Dim OCRChars() As Char = ocr.ToCharArray
        Dim letterArray As ArrayList = LoadLetterArray()
        Dim mult As Integer = 2
        Dim total As Integer = 0

        ' Weights start at 2 and alternate 2,1,2,1 by default. These types start at 1 instead.
        If slt = AlmeVo.Enums.ScanLineTypes.CorpComm Then mult = 1

        If slt = AlmeVo.Enums.ScanLineTypes.MedComm Then mult = 1

        ' This type scores the line from its last character to its first.
        If slt = AlmeVo.Enums.ScanLineTypes.IXVARO Then Array.Reverse(OCRChars)

        ' This type starts its weights at 7 and steps through 7,5,3,2 in place of the 1/2
        ' alternation, which the loop below handles.
        If slt = AlmeVo.Enums.ScanLineTypes.MedComm Then mult = 7

        For i = 0 To OCRChars.Length - 1
            ' Spaces are skipped before the weight changes, so separators never shift the
            ' weighting. Other characters that are neither digits nor uppercase letters score 0
            ' but still advance the weight.
            If OCRChars(i) = " " Then GoTo SkipSpace

            Dim addValue As Integer = 0
            If IsNumeric(OCRChars(i)) Then
                Dim numberVal As Integer = 0

                If OCRChars(i) = "1" Then
                    numberVal = 1
                ElseIf OCRChars(i) = "2" Then
                    numberVal = 2
                ElseIf OCRChars(i) = "3" Then
                    numberVal = 3
                ElseIf OCRChars(i) = "4" Then
                    numberVal = 4
                ElseIf OCRChars(i) = "5" Then
                    numberVal = 5
                ElseIf OCRChars(i) = "6" Then
                    numberVal = 6
                ElseIf OCRChars(i) = "7" Then
                    numberVal = 7
                ElseIf OCRChars(i) = "8" Then
                    numberVal = 8
                ElseIf OCRChars(i) = "9" Then
                    numberVal = 9
                Else
                    numberVal = 0
                End If
                ' For example, digit 7 at weight 2 gives 14, which the step below reduces to
                ' 1+4=5.
                addValue = AlmeVo.xNullFunctions.iNull(numberVal, 0, True) * mult
            ElseIf letterArray.Contains(OCRChars(i)) Then
                If slt = AlmeVo.Enums.ScanLineTypes.BelsaFenIL OrElse slt = AlmeVo.Enums.ScanLineTypes.BelsaFenIL2 Then
                    addValue = (((letterArray.IndexOf(OCRChars(i)) Mod 9) + 1) * mult)
                Else
                    ' Other types score a letter as its position plus 11, so A is 11 and Z is 36.
                    ' For example, C at weight 2 is 13*2=26, which reduces to 8.
                    addValue = ((letterArray.IndexOf(OCRChars(i)) + 11) * mult)
                End If
            End If

            ' Only the first two characters are summed, so a three-digit product such as Z at
            ' weight 7 (252) contributes 2+5=7.
            If addValue.ToString.Length > 1 Then
                Dim num1 As String = addValue.ToString.Chars(0)
                Dim num2 As String = addValue.ToString.Chars(1)
                addValue = AlmeVo.xNullFunctions.iNull(num1, 0, True) + AlmeVo.xNullFunctions.iNull(num2, 0, True)
            End If

            total += addValue
            If slt = AlmeVo.Enums.ScanLineTypes.MedComm Then
                If mult = 7 Then
                    mult = 5
                ElseIf mult = 5 Then
                    mult = 3
                ElseIf mult = 3 Then
                    mult = 2
                ElseIf mult = 2 Then
                    mult = 7
                End If
            Else
                If mult = 1 Then mult = 2 Else mult = 1
            End If
SkipSpace:
        Next

        ' For example, a total of 37 leaves remainder 7 and check digit 3. A total of 40 gives 10,
        ' which the branches below turn into 0.
        Dim remainder As Integer = (total Mod 10)
        Dim checkDigit As Integer = 10 - remainder

        If slt = AlmeVo.Enums.ScanLineTypes.CorpComm Then
            If checkDigit >= 10 Then
                If checkDigit = 10 Then
                    checkDigit = 0
                ElseIf checkDigit = 11 Then
                    checkDigit = 1
                Else
                    checkDigit = 9
                End If
            End If
        ElseIf slt = AlmeVo.Enums.ScanLineTypes.MedComm Then
            If checkDigit >= 10 Then
                If checkDigit = 10 Then
                    checkDigit = 0
                ElseIf checkDigit = 11 Then
                    checkDigit = 1
                Else
                    checkDigit = 9
                End If
            End If
        Else
            If checkDigit > 10 Then
                checkDigit = 9
            ElseIf checkDigit = 10 Then
                checkDigit = 0
            End If
        End If

        Return checkDigit
    End Function

    ''' <summary>
    ''' Index order matters: BuildCheckDigit scores a letter by its position in this list, A at 0
    ''' through Z at 25.
    ''' </summary>
    Private Function LoadLetterArray() As ArrayList
        Dim al As ArrayList
        al = New ArrayList
        al.Add("A"c)
        al.Add("B"c)
        al.Add("C"c)
        al.Add("D"c)
        al.Add("E"c)
        al.Add("F"c)
        al.Add("G"c)
        al.Add("H"c)
        al.Add("I"c)
        al.Add("J"c)
        al.Add("K"c)
        al.Add("L"c)
        al.Add("M"c)
        al.Add("N"c)
        al.Add("O"c)
        al.Add("P"c)
        al.Add("Q"c)
        al.Add("R"c)
        al.Add("S"c)
        al.Add("T"c)
        al.Add("U"c)
        al.Add("V"c)
        al.Add("W"c)
        al.Add("X"c)
        al.Add("Y"c)
        al.Add("Z"c)

        Return al
    End Function

    ''' <summary>
    ''' Right-pads with spaces or cuts to exactly Len characters, keeping the leftmost ones.
    ''' </summary>
    Public Function PadValue(ByVal input As String, ByVal Len As Integer) As String
        Dim retVal As String = ""

        If input.Length >= Len Then
            retVal = input.Substring(0, Len)
        Else
            Do Until input.Length >= Len
                input &= " "
            Loop

            If input.Length > Len Then
                input = input.Substring(0, Len)
            End If

            retVal = input
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' Cuts to at most Len characters and never pads.
    ''' </summary>
    Public Function Trunc(ByVal input As String, ByVal Len As Integer) As String
        If input.Length > Len Then
            input = input.Substring(0, Len)
        End If
        Return input
    End Function

    ''' <summary>
    ''' Removes all dots, then left-pads with zeros to Len. Longer input keeps its first Len
    ''' characters, so 12345678901 at width 10 becomes 1234567890 and loses its last character.
    ''' </summary>
    Public Function PadValueLeft(ByVal input As String, ByVal Len As Integer) As String
        If input.Contains(".") Then input = input.Replace(".", "")
        Do Until input.Length >= Len
            input = "0" & input
        Loop

        If input.Length > Len Then
            input = input.Substring(0, Len)
        End If

        Return input
    End Function

    ''' <summary>
    ''' Removes dots and right-pads with zeros, so ABC at width 6 becomes ABC000. Longer input keeps
    ''' its first Len characters.
    ''' </summary>
    Public Function PadValueRight(ByVal input As String, ByVal Len As Integer) As String
        If input.Contains(".") Then input = input.Replace(".", "")
        Do Until input.Length >= Len
            input = input & "0"
        Loop

        If input.Length > Len Then
            input = input.Substring(0, Len)
        End If

        Return input
    End Function

    ''' <summary>
    ''' Space-padded counterpart of PadValueLeft. Dots are kept.
    ''' </summary>
    Public Function PadValueLeftSpace(ByVal input As String, ByVal Len As Integer) As String

        Do Until input.Length >= Len
            input = " " & input
        Loop

        If input.Length > Len Then
            input = input.Substring(0, Len)
        End If

        Return input
    End Function

    ''' <summary>
    ''' Right space padding, the same as PadValue but written with the shared cut-after-pad shape.
    ''' </summary>
    Public Function PadValueRightSpace(ByVal input As String, ByVal Len As Integer) As String

        Do Until input.Length >= Len
            input = input & " "
        Loop

        If input.Length > Len Then
            input = input.Substring(0, Len)
        End If

        Return input
    End Function

    ''' <summary>
    ''' Formats an amount as whole cents without a decimal point, zero-padded to Len. For example,
    ''' 12.5 becomes 12.50 and then 001250 at width 6, and 7 becomes 7.00 and then 000700.
    ''' </summary>
    Public Function PadValueMoney(ByVal input As Decimal, ByVal Len As Integer) As String
        Dim retVal As String = ""

        ' InvariantCulture guarantees a dot as the decimal separator, which the Split below
        ' depends on.
        retVal = input.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim temp() As String = retVal.Split(".")
        If temp.Length = 1 Then
            retVal &= ".00"
        ElseIf temp.Length = 2 Then
            retVal = temp(0).ToString & "."
            If temp(1).Length = 2 Then
                retVal &= temp(1)
            ElseIf temp(1).Length = 1 Then
                retVal &= temp(1) & "0"
            Else
                ' Extra decimals are cut, not rounded: 12.345 becomes 12.34.
                retVal &= temp(1).Substring(0, 2)
            End If
        End If
        ' PadValueLeft strips the dot. An amount wider than Len keeps its leftmost digits, so
        ' high-order digits survive and trailing cents are cut.
        Return PadValueLeft(retVal, Len)
    End Function

    ''' <summary>
    ''' Walks the child controls of topCTL, making text boxes and grids read-only and disabling the
    ''' other listed input types. Containers of other types are searched recursively, but the
    ''' children of a matched control are not. Only a Button can be exempted by ExcludedCtl.
    ''' </summary>
    Public Sub RecurseReadonlyControls(ByRef topCTL As Control, ByRef ExcludedCtl As Control)
        For Each ctl As Control In topCTL.Controls
            If TypeOf ctl Is TextBox Then
                CType(ctl, TextBox).ReadOnly = True
            ElseIf TypeOf ctl Is CheckBox Then
                CType(ctl, CheckBox).Enabled = False
            ElseIf TypeOf ctl Is RadioButton Then
                CType(ctl, RadioButton).Enabled = False
            ElseIf TypeOf ctl Is DateTimePicker Then
                CType(ctl, DateTimePicker).Enabled = False
            ElseIf TypeOf ctl Is CheckedListBox Then
                CType(ctl, CheckedListBox).Enabled = False
            ElseIf TypeOf ctl Is ListBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is DataGridView Then
                CType(ctl, DataGridView).ReadOnly = True
            ElseIf TypeOf ctl Is ComboBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is LinkLabel Then
                CType(ctl, LinkLabel).Enabled = False
            ElseIf TypeOf ctl Is Button Then
                If ctl IsNot ExcludedCtl Then ctl.Enabled = False
            ElseIf TypeOf ctl Is PictureBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is NumericUpDown Then
                CType(ctl, NumericUpDown).Enabled = False
            ElseIf TypeOf ctl Is Label Then
            Else
                ' Unmatched controls with children, such as panels and group boxes, are descended
                ' into.
                If ctl.Controls.Count > 0 Then
                    RecurseReadonlyControls(ctl, ExcludedCtl)
                Else
                    Dim area As Label = TryCast(ctl, Label)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same walk, but any control found in arExcluded, of any type, is left untouched and its
    ''' children are not visited. Buttons are all disabled here, and labels and picture boxes fall
    ''' through unchanged.
    ''' </summary>
    Public Sub RecurseReadonlyControls(ByRef topCTL As Control, ByRef arExcluded As ArrayList)
        For Each ctl As Control In topCTL.Controls
            ' Membership is checked first, so exclusion outranks every type test below.
            If arExcluded.Contains(ctl) Then
            ElseIf TypeOf ctl Is TextBox Then
                CType(ctl, TextBox).ReadOnly = True
            ElseIf TypeOf ctl Is CheckBox Then
                CType(ctl, CheckBox).Enabled = False
            ElseIf TypeOf ctl Is RadioButton Then
                CType(ctl, RadioButton).Enabled = False
            ElseIf TypeOf ctl Is DateTimePicker Then
                CType(ctl, DateTimePicker).Enabled = False
            ElseIf TypeOf ctl Is CheckedListBox Then
                CType(ctl, CheckedListBox).Enabled = False
            ElseIf TypeOf ctl Is ListBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is DataGridView Then
                For Each col As DataGridViewColumn In CType(ctl, DataGridView).Columns
                Next
            ElseIf TypeOf ctl Is ComboBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is LinkLabel Then
                CType(ctl, LinkLabel).Enabled = False
            ElseIf TypeOf ctl Is Button Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is NumericUpDown Then
                CType(ctl, NumericUpDown).Enabled = False
            ElseIf TypeOf ctl Is PictureBox Then
            Else
                If ctl.Controls.Count > 0 Then
                    RecurseReadonlyControls(ctl, arExcluded)
                Else
                    Dim area As Label = TryCast(ctl, Label)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Variant with no exclusions. Grids are disabled entirely rather than made read-only, and any
    ''' control not matched above, such as a label or panel, is recursed into when it has children.
    ''' </summary>
    Public Sub RecurseReadonlyControls(ByRef topCTL As Control)
        For Each ctl As Control In topCTL.Controls
            If TypeOf ctl Is TextBox Then
                CType(ctl, TextBox).ReadOnly = True
            ElseIf TypeOf ctl Is CheckBox Then
                CType(ctl, CheckBox).Enabled = False
            ElseIf TypeOf ctl Is RadioButton Then
                CType(ctl, RadioButton).Enabled = False
            ElseIf TypeOf ctl Is DateTimePicker Then
                CType(ctl, DateTimePicker).Enabled = False
            ElseIf TypeOf ctl Is CheckedListBox Then
                CType(ctl, CheckedListBox).Enabled = False
            ElseIf TypeOf ctl Is ListBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is DataGridView Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is ComboBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is LinkLabel Then
                CType(ctl, LinkLabel).Enabled = False
            ElseIf TypeOf ctl Is Button Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is NumericUpDown Then
                CType(ctl, NumericUpDown).Enabled = False
            ElseIf ctl.Controls.Count > 0 Then
                RecurseReadonlyControls(ctl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Encrypts with TripleDES, using gBrandName as the key, and returns the Text form of the
    ''' encrypted Data. Only DECRYPTOrig, or DECRYPT64's fallback path, reads that form back.
    ''' </summary>
    Public Function ENCRYPTOrig(ByVal str As String) As String
        Dim sym As Symmetric = New Symmetric(Symmetric.Provider.TripleDES, True)
        Dim key As Data = New Data(AlmeVo.Globals.gBrandName)
        Dim input As Data = New Data

        input.Text = str
        input = sym.Encrypt(input, key)
        Return input.Text
    End Function

    ''' <summary>
    ''' Decrypts the Text form produced by ENCRYPTOrig with the same global key. A Nothing result
    ''' from Decrypt becomes an empty string.
    ''' </summary>
    Public Function DECRYPTOrig(ByVal str As String) As String
        Dim sym As Symmetric = New Symmetric(Symmetric.Provider.TripleDES, True)
        Dim key As Data = New Data(AlmeVo.Globals.gBrandName)
        Dim input As Data = New Data
        input.Text = str
        input = sym.Decrypt(input, key)
        If input Is Nothing Then
            Return ""
        Else
            Return input.Text
        End If
    End Function

    ''' <summary>
    ''' Same encryption as ENCRYPTOrig but returns Base64 text, which DECRYPT64 decodes.
    ''' </summary>
    Public Function ENCRYPT64(ByVal str As String) As String
        Dim sym As Symmetric = New Symmetric(Symmetric.Provider.TripleDES, True)
        Dim key As Data = New Data(AlmeVo.Globals.gBrandName)
        Dim input As Data = New Data

        input.Text = str
        input = sym.Encrypt(input, key)
        Return input.ToBase64
    End Function

    ''' <summary>
    ''' Uses the caller's key k in place of the global one, so the result can only be decrypted with
    ''' that same key.
    ''' </summary>
    Public Function ENCRYPT64(ByVal str As String, ByVal k As String) As String
        Dim sym As Symmetric = New Symmetric(Symmetric.Provider.TripleDES, True)
        Dim key As Data = New Data(k)
        Dim input As Data = New Data

        input.Text = str
        input = sym.Encrypt(input, key)
        Return input.ToBase64
    End Function

    ''' <summary>
    ''' Decodes Base64 and decrypts with the global key, returning an empty string when decryption
    ''' yields Nothing.
    ''' </summary>
    Public Function DECRYPT64(ByVal str As String) As String
        Dim output() As Byte = Nothing

        Try
            output = Convert.FromBase64String(str)
        Catch ex As System.FormatException
            ' Input that is not valid Base64 is taken to be in ENCRYPTOrig's Text form, so values
            ' from either encryptor decrypt through this one function.
            Return DECRYPTOrig(str)
        Catch ex As Exception
            ' Any other failure during decoding yields an empty string rather than an exception.
            Return ""
        End Try

        Dim sym As Symmetric = New Symmetric(Symmetric.Provider.TripleDES, True)
        Dim key As Data = New Data(AlmeVo.Globals.gBrandName)
        Dim input As Data = New Data
        input.Bytes = output
        input = sym.Decrypt(input, key)
        If input Is Nothing Then
            Return ""
        Else
            Return input.Text
        End If
    End Function

    ''' <summary>
    ''' Sets StartDate and EndDate, passed ByRef, to a range relative to today. Ends are usually the
    ''' last second of the final day. Several ends are built as a short date string plus a time and
    ''' converted back to Date implicitly, which relies on the current culture parsing its own short
    ''' date format.
    ''' </summary>
    Public Sub GetDateRangeFromNow(ByVal drt As AlmeVo.Enums.DateRangeTypes, ByRef StartDate As Date, ByRef EndDate As Date)
        Dim TodayDate As DateTime = Today

        Select Case drt

            Case AlmeVo.Enums.DateRangeTypes.AllDates
                StartDate = #1/1/2000#
                EndDate = #1/1/3000#

            Case AlmeVo.Enums.DateRangeTypes.Today
                StartDate = TodayDate
                EndDate = StartDate.ToShortDateString & " 11:59:59 PM"

            Case AlmeVo.Enums.DateRangeTypes.ThisWeek
                ' DayOfWeek counts Sunday as 0, so the week starts on Sunday. A Wednesday steps
                ' back 3 days, and the end is the following Saturday.
                StartDate = DateAdd(DateInterval.Day, -TodayDate.DayOfWeek, TodayDate).ToShortDateString
                EndDate = DateAdd(DateInterval.Day, 6, StartDate).ToShortDateString & " 11:59:59 PM"

            Case AlmeVo.Enums.DateRangeTypes.ThisMonth
                StartDate = New Date(TodayDate.Year, TodayDate.Month, 1)
                ' One second before the first of next month gives the last second of this month,
                ' whatever its length.
                EndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Month, 1, StartDate))

            Case AlmeVo.Enums.DateRangeTypes.ThisQuarter
                ' Choose maps the month to the first month of its quarter, for example month 5 to
                ' 4, so the range runs from the first of April to one second before the first of
                ' July.
                Dim tQuarter As Integer = CInt(Choose(TodayDate.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10))
                StartDate = New Date(TodayDate.Year, tQuarter, 1)
                EndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Quarter, 1, StartDate))

            Case AlmeVo.Enums.DateRangeTypes.ThisYear
                StartDate = New Date(TodayDate.Year, 1, 1)
                EndDate = New Date(TodayDate.Year, 12, 31, 23, 59, 59)

            Case AlmeVo.Enums.DateRangeTypes.Yesterday
                StartDate = DateAdd(DateInterval.Day, -1, TodayDate)
                EndDate = StartDate.ToShortDateString & " 11:59:59 PM"

            Case AlmeVo.Enums.DateRangeTypes.LastWeek
                ' Steps back 7 days first, then back to that week's Sunday.
                StartDate = DateAdd(DateInterval.Day, -TodayDate.DayOfWeek, DateAdd(DateInterval.Day, -7, TodayDate)).ToShortDateString
                EndDate = DateAdd(DateInterval.Day, 6, StartDate).ToShortDateString & " 11:59:59 PM"

            Case AlmeVo.Enums.DateRangeTypes.LastMonth
                TodayDate = DateAdd(DateInterval.Month, -1, TodayDate)
                StartDate = New Date(TodayDate.Year, TodayDate.Month, 1)
                EndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Month, 1, StartDate))

            Case AlmeVo.Enums.DateRangeTypes.LastQuarter
                ' Moving back one quarter before finding the quarter's start handles January to
                ' March correctly: month 2 becomes month 11 of the previous year, giving a start
                ' in October of that year.
                TodayDate = DateAdd(DateInterval.Quarter, -1, TodayDate)
                Dim tQuarter As Integer = CInt(Choose(TodayDate.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10))
                StartDate = New Date(TodayDate.Year, tQuarter, 1)
                EndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Quarter, 1, StartDate))

            Case AlmeVo.Enums.DateRangeTypes.LastYear
                TodayDate = DateAdd(DateInterval.Year, -1, TodayDate)
                StartDate = New Date(TodayDate.Year, 1, 1)
                EndDate = New Date(TodayDate.Year, 12, 31, 23, 59, 59)

            Case AlmeVo.Enums.DateRangeTypes.AllFuture
                ' Keeps the caller's StartDate with its time stripped through the string round
                ' trip. Only EndDate is fixed.
                StartDate = StartDate.ToShortDateString
                EndDate = #1/1/3000#

            Case AlmeVo.Enums.DateRangeTypes.AllSpecified
                ' Both caller-supplied dates are kept. StartDate is cut to midnight and EndDate is
                ' stretched to 11:59:59 PM of its day.
                StartDate = StartDate.ToShortDateString
                EndDate = EndDate.ToShortDateString & " 11:59:59 PM"

        End Select
    End Sub

    ''' <summary>
    ''' The column name and Integer type match the table type described below, so the DataTable can
    ''' be passed as that table-valued parameter. Duplicates and order in idValues are kept as
    ''' given.
    ''' </summary>
    Public Function BuildIdIdListDatatable(idValues As List(Of Integer)) As DataTable
        '  IDList type
        'CREATE TYPE [dbo].[IdListTable] AS TABLE (
        '    [ID] INT NULL
        ');

        Dim dtIdList As New DataTable("IdListTable")
        dtIdList.Columns.Add("ID", GetType(Integer))

        ' One row per list entry. An empty list gives a table with the column but no rows.
        idValues.ForEach(Sub(id) dtIdList.Rows.Add(id))
        Return dtIdList

    End Function

    ''' <summary>
    ''' Builds a two-column ID/Value table, one row per dictionary entry. Keys are unique because
    ''' they come from a Dictionary.
    ''' </summary>
    Public Function BuildIdValueListDatatable(keyValuePairs As Dictionary(Of Integer, Integer)) As DataTable
        '  IDList type
        'CREATE TYPE [dbo].[IdValueList] AS TABLE (
        '    [ID] INT NULL,
        '    [Value] INT NULL
        ') :

        Dim dt As New DataTable("IDValueList")
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Value", GetType(Integer))

        ' Row order follows the dictionary's enumeration order.
        For Each idValue As KeyValuePair(Of Integer, Integer) In keyValuePairs
            dt.Rows.Add(idValue.Key, idValue.Value)
        Next

        Return dt

    End Function

End Module
