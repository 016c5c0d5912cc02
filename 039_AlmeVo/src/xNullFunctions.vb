''' <summary>
''' Converts values between database fields and program values, with the direction chosen by dir.
''' With dir 0 the dir-taking functions read a value into a plain type, turning Nothing, DBNull or
''' an unconvertible value into a default such as "", 0, False, dNull()'s fallback date or an empty
''' Guid. Any other dir builds a value for a SQL statement: a quoted literal or a bare number, with
''' "NULL" for a missing or invalid value when AllowNull is True, else a fallback such as '' or 0.
''' Functions returning Object may give one caller either a number or a string, and a ByRef ex
''' receives any caught conversion error.
''' </summary>
Public Module xNullFunctions
    ''' <summary>
    ''' The dir that reads a database value into a default: "" for sNull (the field code chooser's
    ''' name for dir 0).
    ''' </summary>
    Public Const ZeroLengthString As Integer = 0
    ''' <summary>
    ''' With dir 0, Nothing and DBNull read as "", and a value CStr cannot convert also gives "".
    ''' Otherwise the result is a SQL string literal: apostrophes are doubled, then the whole text
    ''' is trimmed and wrapped in apostrophes, so " it's ok " becomes 'it''s ok'. Blank or all-space
    ''' text gives NULL when AllowNull is True and '' when it is False.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function sNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True) As String
        If dir = 0 Then
            If value Is Nothing Then Return ""
            If IsDBNull(value) Then Return ""
            Try
                Return CStr(value)
            Catch
                Return ""
            End Try
        Else
            If value Is Nothing Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return "''"
                End If
            End If
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return "''"
                End If
            End If
            If CStr(value).Trim = "" And AllowNull Then Return "NULL"
            Try
                Return "'" & Replace(CStr(value), "'", "''").Trim & "'"
            Catch ex As Exception
                If AllowNull Then
                    Return "NULL"
                Else
                    Return "''"
                End If
            End Try
        End If
    End Function
    
    ''' <summary>
    ''' Only values IsNumeric accepts are converted. CInt rounds halves to the even neighbour ("2.5"
    ''' gives 2, "3.5" gives 4), and a number past Integer's range, such as 3000000000, falls to 0.
    ''' With dir not 0 the result is the Integer itself, not quoted text, or "NULL" when AllowNull
    ''' is True and the value is missing or not numeric, else 0.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function iNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True) As Object
        If dir = 0 Then
            If value Is Nothing Then Return 0
            If IsDBNull(value) Then Return 0
            If IsNumeric(value) Then
                Try
                    Return CInt(value)
                Catch
                    Return 0
                End Try
            End If
            Return 0
        Else
            If value Is Nothing Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0
                End If
            End If
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0
                End If
            End If
            If IsNumeric(value) Then
                Try
                    Return CInt(value)
                Catch
                    Return 0
                End Try
            End If
            If AllowNull Then
                Return "NULL"
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Wraps the text in double quotes and doubles any inside, so He said "hi" becomes "He said
    ''' ""hi"""; Nothing becomes a pair of quotes with nothing between them.
    ''' </summary>
    Public Function dblQNull(ByVal input As String) As String
        Return """" & sNull(input).Replace("""", """""") & """"
    End Function
    ''' <summary>
    ''' Nothing gives empty text. Text with a comma, apostrophe, double quote or line break gets
    ''' double quotes, with inner double quotes doubled.
    ''' </summary>
    Public Function dblQNullCond(ByVal input As String) As String
        ' The test runs on sNull's result; for example, a,b comes back as "a,b" and abc comes back
        ' unchanged.
        If sNull(input).IndexOfAny({","c, "'"c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return dblQNull(input)
        End If
        Return sNull(input)

    End Function


    
    ''' <summary>
    ''' Unlike iNull, dir 0 tries CLng on any value without an IsNumeric check, so "abc" gives 0 and
    ''' sets ex to the conversion error. ex is written only on failure, so a reused variable should
    ''' be cleared first. With dir not 0, a non-numeric value becomes "NULL" or 0 without touching
    ''' ex.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function iNull64(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then
            If value Is Nothing Then Return 0
            If IsDBNull(value) Then Return 0
            Try
                Return CLng(value)
            Catch x As Exception
                ex = x
                Return 0
            End Try
        Else
            If value Is Nothing Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0
                End If
            End If
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0
                End If
            End If
            If IsNumeric(value) Then
                Try
                    Return CLng(value)
                Catch x As Exception
                    ex = x
                    Return 0
                End Try
            End If
            If AllowNull Then
                Return "NULL"
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' dir 0 uses CBool: a nonzero number or the text "True" gives True, and text CBool rejects
    ''' gives False. Other dirs give a bit-style number, where Math.Abs turns -1, the value CInt
    ''' gives for True, into 1 and 0 stays 0, though 2 stays 2. Missing or non-numeric values give
    ''' "NULL", or 0 when AllowNull is False.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function bNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True) As Object
        If dir = 0 Then
            If value Is Nothing Then Return False
            If IsDBNull(value) Then Return False
            Try
                Return CBool(value)
            Catch
                Return False
            End Try
        Else
            If value Is Nothing Then
                If AllowNull Then
                    Return "NULL"

                Else
                    Return 0
                End If
            End If
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"

                Else
                    Return 0
                End If
            End If
            If IsNumeric(value) Then
                Try
                    Return Math.Abs(CInt(value))
                Catch
                    Return 0
                End Try
            End If
            If AllowNull Then
                Return "NULL"
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>The date dNull gives for a missing value (1 January 2000): the "no date" callers compare against.</summary>
    Public Function dNull() As Date
        Return #1/1/2000#
    End Function

    ''' <summary>
    ''' dir 0 returns dNull()'s fallback date when the value is missing or IsDate rejects it. Other
    ''' dirs write a quoted SQL literal: the year as its plain number, then month, day, hour, minute
    ''' and second each padded to two digits, so month 3 and hour 9 appear as 03 and 09, and
    ''' fractions of a second are dropped. Missing or non-date values give "NULL", or the fallback
    ''' date's literal when AllowNull is False.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function dNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True) As Object
        If dir = 0 Then
            If value Is Nothing Then Return #1/1/2000#
            If IsDBNull(value) Then Return #1/1/2000#
            If Not IsDate(value) Then Return #1/1/2000#
            Try
                Return CDate(value)
            Catch
                Return #1/1/2000#
            End Try
        Else
            If value Is Nothing Then
                If AllowNull Then
                    Return "NULL"

                Else

                    Return "'20000101 00:00:00'"
                End If
            End If
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"

                Else
                    Return "'20000101 00:00:00'"
                End If
            End If
            If IsDate(value) Then
                Dim str As String = ""
                ' IsDate also accepts date text, which this assignment converts from Object to
                ' Date.
                Dim tmpDate As Date = value

                str = tmpDate.Year & Ensure2Digits(tmpDate.Month) & Ensure2Digits(tmpDate.Day) & " " _
                & Ensure2Digits(tmpDate.Hour) & ":" & Ensure2Digits(tmpDate.Minute) & ":" & Ensure2Digits(tmpDate.Second)
                Return "'" & str & "'"
            Else
                If AllowNull Then
                    Return "NULL"
                Else
                    Return "'20000101 00:00:00'"
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Pads only a one-character number, so 7 gives "07" while 12, 123 and -5 come back unchanged.
    ''' </summary>
    Function Ensure2Digits(ByVal val As Integer) As String
        If val.ToString.Length = 1 Then Return "0" & val.ToString Else Return val.ToString
    End Function
    ''' <summary>
    ''' "5" gives "05", and an empty or longer string is returned as it is.
    ''' </summary>
    Function Ensure2DigitsString(ByVal val As String) As String
        If val.Length = 1 Then Return "0" & val Else Return val
    End Function
    ''' <summary>
    ''' Keeps the third and fourth characters of the number's text, so 1999 gives "99"; a value with
    ''' fewer than four characters makes Substring throw ArgumentOutOfRangeException.
    ''' </summary>
    Function Ensure2DigitYear(ByVal val As Integer) As String
        Return val.ToString.Substring(2, 2)
    End Function


    ''' <summary>
    ''' Behaves as iNull64 does. dir 0 tries CLng on any value, which rounds halves to even ("12.5"
    ''' gives 12) and reports a failure through ex. Other dirs convert only IsNumeric values and
    ''' return the Long itself rather than quoted text.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function lNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then
            If value Is Nothing Then Return 0
            If IsDBNull(value) Then Return 0
            Try
                Return CLng(value)
            Catch x As Exception
                ex = x
                Return 0
            End Try
        Else
            If value Is Nothing Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0
                End If
            End If
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0
                End If
            End If
            If IsNumeric(value) Then
                Try
                    Return CLng(value)
                Catch x As Exception
                    ex = x
                    Return 0
                End Try
            End If
            If AllowNull Then
                Return "NULL"
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' The conversion is CDec, so success yields a Decimal while the numeric fallbacks are the
    ''' Double 0.0, and a caller unboxing the result must allow for both types. There is no Nothing
    ''' check; with dir 0, CDec turns Nothing into 0.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function fNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then
            If IsDBNull(value) Then Return 0.0
            Try
                Return CDec(value)
            Catch x As Exception
                ex = x
                Return 0.0

            End Try

        Else
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0.0
                End If
            End If
            If IsNumeric(value) Then

                Try
                    Return CDec(value)

                Catch x As Exception
                    ex = x
                    Return 0.0

                End Try
            End If
            If AllowNull Then
                Return "NULL"
            Else
                Return 0.0
            End If
        End If
    End Function

    ''' <summary>
    ''' Converts with CDec, as decNull does, so a successful result is a Decimal and a numeric
    ''' fallback is the Double 0.0. Nothing is handled the same way as DBNull.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function dblNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then
            If value Is Nothing Then Return 0.0
            If IsDBNull(value) Then Return 0.0
            Try
                Return CDec(value)
            Catch x As Exception
                ex = x
                Return 0.0
            End Try
        Else
            If value Is Nothing Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0.0
                End If
            End If
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0.0
                End If
            End If
            If IsNumeric(value) Then
                Try
                    Return CDec(value)
                Catch x As Exception
                    ex = x
                    Return 0.0
                End Try
            End If
            If AllowNull Then
                Return "NULL"
            Else
                Return 0.0
            End If
        End If
    End Function

    ''' <summary>
    ''' CSng keeps only about seven significant digits, so 16777217 comes back as 16777216. Numeric
    ''' fallbacks are the Double 0.0.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
   Public Function sngNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        'to and from database
        'dir<>0 is sending a string to database, which returns a string for null
        If dir = 0 Then
            If value Is Nothing Then Return 0.0
            If IsDBNull(value) Then Return 0.0
            Try
                Return CSng(value)
            Catch x As Exception
                ex = x
                Return 0.0
            End Try
        Else
            If value Is Nothing Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0.0
                End If
            End If
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0.0
                End If
            End If
            If IsNumeric(value) Then
                Try
                    Return CSng(value)
                Catch x As Exception
                    ex = x
                    Return 0.0
                End Try
            End If
            If AllowNull Then
                Return "NULL"
            Else
                Return 0.0
            End If
        End If
    End Function

    ''' <summary>
    ''' dir 0 parses the value's text as a Guid. DBNull, unparseable text and Nothing (whose
    ''' ToString throws) all give the empty Guid, and the last two also set ex. Other dirs quote the
    ''' text as it stands, with apostrophes doubled and no Guid parsing. Empty text or Nothing gives
    ''' "NULL" when AllowNull is True.
    ''' </summary>
    Public Function gNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then
            If IsDBNull(value) Then Return New System.Guid()
            Try
                Return New Guid(value.ToString)

            Catch x As Exception
                ex = x
                Return New Guid()
            End Try
        Else
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return "''"
                End If
            End If

            If (value Is Nothing OrElse value.ToString = "") And AllowNull Then Return "NULL"
            Try
                Return "'" & Replace(value.ToString, "'", "''") & "'"
            Catch x As Exception
                ex = x
                If AllowNull Then
                    Return "NULL"
                Else
                    Return "''"
                End If
            End Try
        End If
    End Function

    ''' <summary>
    ''' Follows the same rules as dblNull: CDec on any value for dir 0, an IsNumeric check first for
    ''' other dirs, a Decimal on success and the Double 0.0 as the numeric fallback.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function decNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then
            If value Is Nothing Then Return 0.0
            If IsDBNull(value) Then Return 0.0
            Try
                Return CDec(value)
            Catch x As Exception
                ex = x
                Return 0.0
            End Try
        Else
            If value Is Nothing Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0.0
                End If
            End If
            If IsDBNull(value) Then
                If AllowNull Then
                    Return "NULL"
                Else
                    Return 0.0
                End If
            End If
            If IsNumeric(value) Then
                Try
                    Return CDec(value)
                Catch x As Exception
                    ex = x
                    Return 0.0
                End Try
            End If
            If AllowNull Then
                Return "NULL"
            Else
                Return 0.0
            End If
        End If
    End Function
End Module
