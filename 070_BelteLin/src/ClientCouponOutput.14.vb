' Formats values into fixed-width text for coupon output. Amounts become digit strings with the
' decimal point removed, strings are cut or space-padded to a set length, dates become
' slash-separated text, and account IDs become either a zero-padded number or a system account
' number looked up from the database. Each method wraps its work the same way:
' MethodTimeLogger.Enter with the method found by reflection, a Stopwatch, MethodTimeLogger.Fault
' and a rethrow on any exception, and MethodTimeLogger.Log with the elapsed milliseconds in
' Finally. The only shared state is mARTAcctObjects, the account list that GetTAcctNumber fills on
' first new-style use and then reuses for the life of the instance.
Imports Common_Objects.Globals
Imports AlmeVo

Imports CaliberData
Imports LoggingService

Partial Public Class ClientCouponOutput

#Region " Miscellaneous "

    ''' <summary>
    ''' Returns the amount in hundredths as a string of digits with no separator. For example, 12.5
    ''' becomes "12.50" and then "1250", 7 becomes "700", and 0.05 becomes "005" with its leading
    ''' zeros kept. A negative amount keeps its minus sign, so -12.5 gives "-1250".
    ''' </summary>
    Private Function ConverAmountRemoveDecimal(ByVal input As Decimal) As String
        ' The reflection lookup matches both the method name and the exact parameter type array.
        ' If the method is renamed or its parameters change, GetMethod returns Nothing, so the
        ' name and types here, in Fault and in Log must be kept in step with the signature.
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("ConverAmountRemoveDecimal",
                                                   Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                   Nothing,
                                                   New Type() {GetType(Decimal)},
                                                   Nothing),
                               "AR.Create Coupons",
                               New Object() {input},
                               False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim amount As String
            ' Math.Round defaults to banker's rounding, so 2.345 becomes 2.34 and 2.355 becomes
            ' 2.36. The conversion to String keeps the decimal's scale, so 12.5 gives
            ' "12.5", not "12.50", which is why the padding below is needed.
            amount = Math.Round(input, 2).ToString(Globalization.CultureInfo.InvariantCulture)
            ' InvariantCulture above makes the separator a period, so this test and the split
            ' below behave the same under any machine locale.
            If amount.Contains(".") Then
                Dim sParts() As String = amount.Split(".")
                ' After rounding to two places the fraction part has zero, one or two digits. Only
                ' the shorter cases need zeros added so that removing the point leaves exactly two
                ' digits of cents.
                If sParts.Length = 2 Then
                    If sParts(1).Length = 0 Then
                        amount &= "00"
                    ElseIf sParts(1).Length = 1 Then
                        ' One fraction digit, as in "12.5", becomes "12.50".
                        amount &= "0"
                    End If
                End If

                If amount.EndsWith(".") Then amount &= "00"

            Else    'no decimal
                ' A whole amount such as "7" has no fraction digits, so two zeros are appended to
                ' give "700" in hundredths.
                amount &= "00"
            End If

            ' Dropping the point turns the two-place text into a whole count of hundredths. The
            ' result is not padded to any fixed width.
            amount = amount.Replace(".", "")
            Return amount
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("ConverAmountRemoveDecimal",
                                                       Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                       Nothing,
                                                       New Type() {GetType(Decimal)},
                                                       Nothing),
                                   ex)
            ' Throw without an argument rethrows the original exception with its stack trace after
            ' Fault has recorded it, and the Finally block still logs the elapsed time.
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("ConverAmountRemoveDecimal",
                                                         Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                         Nothing,
                                                         New Type() {GetType(Decimal)},
                                                         Nothing),
                                           sw.ElapsedMilliseconds,
                                           "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' Returns at most maxLength characters from the start of input, so "ABCDEF" with 4 gives
    ''' "ABCD", while a shorter string comes back unchanged and unpadded. A Nothing input fails on
    ''' Length, and a negative maxLength makes Substring throw; either exception is recorded by
    ''' Fault and rethrown.
    ''' </summary>
    Private Function TruncateString(ByVal input As String, ByVal maxLength As Integer) As String
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("TruncateString",
                                                   Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                   Nothing,
                                                   New Type() {GetType(String), GetType(Integer)},
                                                   Nothing),
                               "AR.Create Coupons",
                               New Object() {input, maxLength},
                               False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim string_temp As String
            ' Equal lengths take the Else branch, so a string of exactly maxLength characters is
            ' returned as is.
            If (input.Length > maxLength) Then
                string_temp = input.Substring(0, maxLength)
            Else
                string_temp = input
            End If
            Return string_temp
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("TruncateString",
                                                       Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                       Nothing,
                                                       New Type() {GetType(String), GetType(Integer)},
                                                       Nothing),
                                   ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("TruncateString",
                                                         Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                         Nothing,
                                                         New Type() {GetType(String), GetType(Integer)},
                                                         Nothing),
                                           sw.ElapsedMilliseconds,
                                           "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' Unlike TruncateString, short input is padded on the right with spaces. For example, "AB"
    ''' with 5 gives "AB   " and "ABCDEFG" with 5 gives "ABCDE", which keeps fixed-width fields
    ''' aligned. A Nothing input fails on Length here too.
    ''' </summary>
    Private Function TruncateStringFill(ByVal input As String, ByVal maxLength As Integer) As String
        'makes or truncates a string to be exactly the length of maxLength
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("TruncateStringFill",
                                                   Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                   Nothing,
                                                   New Type() {GetType(String), GetType(Integer)},
                                                   Nothing),
                               "AR.Create Coupons",
                               New Object() {input, maxLength},
                               False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim string_temp As String

            'if greater than maxLength, only return a string of length maxLength
            If (input.Length > maxLength) Then
                string_temp = input.Substring(0, maxLength)
            Else
                ' Spaces are appended one at a time until the length equals maxLength; an empty
                ' string with maxLength 0 skips the loop and returns "".
                While (input.Length < maxLength)
                    input &= " "    'add spaces
                End While
                string_temp = input 'return exactly maxLength characters
            End If

            Return string_temp
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("TruncateStringFill",
                                                       Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                       Nothing,
                                                       New Type() {GetType(String), GetType(Integer)},
                                                       Nothing),
                                   ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("TruncateStringFill",
                                                         Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                         Nothing,
                                                         New Type() {GetType(String), GetType(Integer)},
                                                         Nothing),
                                           sw.ElapsedMilliseconds,
                                           "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' Returns month, day and year separated by slashes, with month and day each passed through
    ''' xNullFunctions.Ensure2Digits. Any time of day in dt has no effect on the text.
    ''' </summary>
    Private Function FormatPaddedDate(ByVal dt As DateTime) As String
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("FormatPaddedDate",
                                                   Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                   Nothing,
                                                   New Type() {GetType(DateTime)},
                                                   Nothing),
                               "AR.Create Coupons",
                               New Object() {dt},
                               False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Building a new DateTime from year, month and day drops the time component, so only
            ' the date parts reach the text below.
            Dim temp As New DateTime(dt.Year, dt.Month, dt.Day)
            ' The year is appended with its plain integer ToString and gets no extra formatting;
            ' the parentheses only group the concatenation.
            Return ((xNullFunctions.Ensure2Digits(temp.Month) + "/") _
                    + (xNullFunctions.Ensure2Digits(temp.Day) + "/") _
                    + (temp.Year.ToString))
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("FormatPaddedDate",
                                                       Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                       Nothing,
                                                       New Type() {GetType(DateTime)},
                                                       Nothing),
                                   ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("FormatPaddedDate",
                                                         Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                         Nothing,
                                                         New Type() {GetType(DateTime)},
                                                         Nothing),
                                           sw.ElapsedMilliseconds,
                                           "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' Turns an account ID into coupon text. With NewStyle, the ID is mapped to its SystemTAcctID
    ''' through the cached list, falling back to the ID itself when no entry matches or the list
    ''' cannot be loaded. Otherwise, the ID is only padded to two characters.
    ''' </summary>
    Private Function GetTAcctNumber(ByVal TAcctID As Integer, ByVal NewStyle As Boolean) As String
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("GetTAcctNumber",
                                                   Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                   Nothing,
                                                   New Type() {GetType(Integer), GetType(Boolean)},
                                                   Nothing),
                               "AR.Create Coupons",
                               New Object() {TAcctID, NewStyle},
                               False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' temp holds the stored procedure text in the new-style path and the ID text in the
            ' old-style path.
            Dim temp As String = ""
            If NewStyle Then
                ' The list is loaded only once per instance and never refreshed. If the fill call
                ' returns False, the error is logged and the list is reset to Nothing, so the next
                ' lookup loads it again and this lookup falls back to the plain ID.
                If mARTAcctObjects Is Nothing Then
                    mARTAcctObjects = New ArrayList()
                    ' The list comes from the GetSystemTAccts stored procedure, read into a
                    ' DataSet table named "TAcct".
                    temp = "EXEC [GetSystemTAccts]"
                    Dim ds As New DataSet
                    Dim errorMessage As String = ""
                    If DT.SelectFill(temp, "TAcct", ds, errorMessage) Then
                        ' If the procedure returns no rows, the list stays empty but not Nothing.
                        ' It is then not reloaded, and every new-style lookup returns the plain
                        ' ID.
                        For Each row As DataRow In ds.Tables("TAcct").Rows
                            ' Each row becomes a ComboObj whose ID is the row's TAcctID and whose
                            ' Text is its SystemTAcctID, each read through an xNullFunctions
                            ' helper with 0 as the default.
                            Dim ComboObj As New SharedObjects.ComboObj(CInt(xNullFunctions.iNull(row("TAcctID"), 0, True)), xNullFunctions.sNull(row("SystemTAcctID"), 0, True))
                            mARTAcctObjects.Add(ComboObj)
                        Next
                    Else
                        mARTAcctObjects = Nothing
                        ' A failed load is recorded through Fault with the error message from the
                        ' fill call, but no exception is thrown, so coupon creation goes on with
                        ' the unmapped ID.
                        MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("GetTAcctNumber",
                                                                   Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                                   Nothing,
                                                                   New Type() {GetType(Integer), GetType(Boolean)},
                                                                   Nothing),
                                               New Exception(errorMessage))
                        Return TAcctID.ToString()
                    End If
                End If
                ' The search is a linear scan in load order, so if two rows share a TAcctID the
                ' first one loaded wins. For example, ID 12 matching an entry with Text "4010"
                ' returns "4010".
                For Each tAcctObj As SharedObjects.ComboObj In mARTAcctObjects
                    If tAcctObj.ID = TAcctID Then
                        Return tAcctObj.Text
                    End If
                Next
                ' An ID with no entry in the list is returned as its own digits, so an unmapped ID
                ' still yields output rather than an error.
                Return TAcctID.ToString()

            Else
                temp = TAcctID.ToString

                ' Only single-character results get a leading zero. So 5 becomes "05", 12 and 123
                ' stay as they are, and -5 stays "-5" because its text is already two characters
                ' long.
                If temp.Length = 1 Then
                    Return "0" + temp
                Else
                    Return temp
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("GetTAcctNumber",
                                                       Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                       Nothing,
                                                       New Type() {GetType(Integer), GetType(Boolean)},
                                                       Nothing),
                                   ex)
            Throw
        Finally
            sw.Stop()
            ' The elapsed time is logged in Finally, so it is recorded for early returns and
            ' rethrown exceptions alike.
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("GetTAcctNumber",
                                                         Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                                         Nothing,
                                                         New Type() {GetType(Integer), GetType(Boolean)},
                                                         Nothing),
                                           sw.ElapsedMilliseconds,
                                           "AR.Create Coupons")
        End Try
    End Function

#End Region

End Class
