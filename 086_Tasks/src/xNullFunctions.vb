' Converts values in two directions, chosen by the dir flag. With dir 0, a possibly-null database
' field becomes a plain .NET value, and a missing value becomes a type default: empty string,
' zero, False, a fixed date or Guid.Empty. With any other dir, the value becomes a SQL literal, or
' the bare word NULL, for building query text. AllowNull decides whether a missing or unusable
' value becomes NULL or a typed placeholder, and the optional ByRef ex receives a caught
' conversion exception instead of it being thrown. The date function relies on Ensure2Digits for
' padding, and the two double-quote helpers reuse sNull in its read direction.
Imports System.Math
Imports System.Double
Imports System.Convert
Imports System.Object
Imports System.Runtime.InteropServices
Imports CaliberData.AppSettings
Imports AlmeVo.FunctionHandler


''' <summary>
''' Module members are reachable by bare name wherever the module is in scope, which is how callers
''' use these functions.
''' </summary>
Module xNullFunctions

#Region "Type Safe Functions"

    ''' <summary>
    ''' The read direction returns "" for Nothing or DBNull and CStr otherwise. The write direction
    ''' wraps the text in single quotes and doubles each embedded quote, so O'Brien becomes
    ''' 'O''Brien'. Trimming runs after the replacement, so surrounding spaces never reach the
    ''' literal.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function sNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As String
        If dir = 0 Then                                                                            'If Its converting from the DB to object
            If value Is Nothing Then sNull = "" : Exit Function
            If IsDBNull(value) Then sNull = "" : Exit Function
            Try
                sNull = CStr(value)
            Catch exc As Exception
                ex = exc
                sNull = ""
            End Try
            Exit Function
        End If
        If value Is Nothing Then If AllowNull Then sNull = "NULL" : Exit Function Else sNull = "''" : Exit Function
        If IsDBNull(value) Then If AllowNull Then sNull = "NULL" : Exit Function Else sNull = "''" : Exit Function
        ' Blank text counts as missing only when AllowNull is set. With AllowNull False,
        ' whitespace-only input falls through to the Try and is trimmed to the empty literal ''.
        If CStr(value).Trim = "" And AllowNull Then sNull = "NULL" : Exit Function
        Try
            sNull = "'" & Replace(CStr(value), "'", "''").Trim & "'"
        Catch exc As Exception
            ex = exc
            If AllowNull Then sNull = "NULL" Else sNull = "''"
        End Try
    End Function

    ''' <summary>
    ''' Returns Object because the write direction yields either an Integer or the string NULL. CInt
    ''' rounds half to even, so 2.5 gives 2 and 3.5 gives 4. A numeric value outside Integer range,
    ''' such as 3000000000, passes IsNumeric but fails CInt, which is caught and gives 0 with ex
    ''' set.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function iNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then                                                                            'If Its converting from the DB to object
            If value Is Nothing Then iNull = 0 : Exit Function
            If IsDBNull(value) Then iNull = 0 : Exit Function
            ' Testing IsNumeric first sends text like abc straight to 0 without raising, so ex is
            ' left untouched for non-numeric input.
            If IsNumeric(value) Then
                Try
                    iNull = CInt(value)
                Catch exc As Exception
                    ex = exc
                    iNull = 0
                End Try
            Else : iNull = 0 : End If
            Exit Function
        End If
        If value Is Nothing Then
            If AllowNull Then iNull = "NULL" : Exit Function Else iNull = 0 : Exit Function
        End If
        If IsDBNull(value) Then If AllowNull Then iNull = "NULL" : Exit Function Else iNull = 0 : Exit Function
        ' When writing, non-numeric input becomes NULL if AllowNull is set; reading turns the same
        ' input into 0.
        If IsNumeric(value) Then
            Try : iNull = CInt(value) : Catch exc As Exception : ex = exc : iNull = 0 : End Try
        Else : If AllowNull Then iNull = "NULL" Else iNull = 0
        End If
    End Function
    ''' <summary>
    ''' Wraps the read-direction result of sNull in double quotes, so a Nothing input yields two
    ''' double quotes with nothing between them.
    ''' </summary>
    Public Function dblQNull(input As String) As String
        Return """" & sNull(input) & """"

    End Function

    ''' <summary>
    ''' Quotes only text containing a comma or an apostrophe, so a,b comes back as "a,b" while ab
    ''' stays bare. Contains is called on input directly, so a Nothing input raises here before
    ''' sNull can substitute an empty string.
    ''' </summary>
    Public Function dblQNullCond(input As String) As String
        If input.Contains(",") Or input.Contains("'") Then Return """" & sNull(input) & """" Else Return sNull(input)

    End Function

    ''' <summary>
    ''' Follows the same flow as iNull but through CLng, so a value like 3000000000 converts instead
    ''' of overflowing. The read direction has no IsNumeric guard: non-numeric text reaches CLng,
    ''' and the caught exception turns it into 0 with ex set.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function iNull64(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then
            If value Is Nothing Then iNull64 = 0 : Exit Function
            If IsDBNull(value) Then iNull64 = 0 : Exit Function
            Try
                iNull64 = CLng(value)
            Catch exc As Exception
                ex = exc
                iNull64 = 0
            End Try
            Exit Function
        End If
        If value Is Nothing Then If AllowNull Then iNull64 = "NULL" : Exit Function Else iNull64 = 0 : Exit Function
        If IsDBNull(value) Then If AllowNull Then iNull64 = "NULL" : Exit Function Else iNull64 = 0 : Exit Function
        If IsNumeric(value) Then
            Try
                iNull64 = CLng(value)
            Catch exc As Exception
                ex = exc
                iNull64 = 0
            End Try
        Else
            If AllowNull Then iNull64 = "NULL" Else iNull64 = 0
        End If
    End Function

    ''' <summary>
    ''' The read direction uses CBool, which maps 0 to False and any other number to True. The write
    ''' direction emits a bare number rather than a quoted literal, and with AllowNull False a
    ''' missing value becomes 0.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function bNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then
            If value Is Nothing Then bNull = False : Exit Function
            If IsDBNull(value) Then bNull = False : Exit Function
            Try
                bNull = CBool(value)
            Catch exc As Exception
                ex = exc
                bNull = False
            End Try
            Exit Function
        End If
        If value Is Nothing Then If AllowNull Then bNull = "NULL" : Exit Function Else bNull = 0 : Exit Function
        If IsDBNull(value) Then If AllowNull Then bNull = "NULL" : Exit Function Else bNull = 0 : Exit Function
        If IsNumeric(value) Then
            Try
                ' Abs makes a negative input positive, so -1 becomes 1; a value such as 2 passes
                ' through as 2.
                bNull = Abs(CInt(value))
            Catch exc As Exception
                ex = exc
                bNull = 0
            End Try
        Else
            If AllowNull Then bNull = "NULL" Else bNull = 0
        End If
    End Function

    ''' <summary>
    ''' The read direction returns the fixed default date for anything that is not a date. The write
    ''' direction formats the value as a quoted yyyyMMdd HH:mm:ss literal, the same shape as the
    ''' fixed default literal used when AllowNull is False.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function dNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then
            ' There is no Exit Function on this line, but a Nothing value then fails the IsDate
            ' test below and still ends with the default date.
            If value Is Nothing Then dNull = #1/1/2000#
            If IsDBNull(value) Then dNull = #1/1/2000# : Exit Function
            If Not IsDate(value) Then dNull = #1/1/2000# : Exit Function
            Try
                dNull = CDate(value)
            Catch exc As Exception
                ex = exc
                dNull = #1/1/2000#
            End Try
            Exit Function
        End If
        If value Is Nothing Then If AllowNull Then dNull = "NULL" : Exit Function Else dNull = "'20000101 00:00:00'" : Exit Function
        If IsDBNull(value) Then If AllowNull Then dNull = "NULL" : Exit Function Else dNull = "'20000101 00:00:00'" : Exit Function
        If IsDate(value) Then
            Dim sDate As String = ""
            Dim dd As Date = CDate(value)
            ' Month, day and time parts are padded through Ensure2Digits, so a time of 9:05 is
            ' written as 09:05. The year is written as its plain integer text.
            sDate = dd.Year & Ensure2Digits(dd.Month) & Ensure2Digits(dd.Day) & " " & Ensure2Digits(dd.Hour) & ":" & Ensure2Digits(dd.Minute) & ":" & Ensure2Digits(dd.Second)
            dNull = "'" & sDate & "'"
        Else
            If AllowNull Then dNull = "NULL" Else dNull = "'20000101 00:00:00'"
        End If
    End Function

    ''' <summary>
    ''' Pads a one-character number with a leading zero, so 7 gives 07, while 12 and 123 come back
    ''' unchanged.
    ''' </summary>
    Function Ensure2Digits(ByVal val As Integer) As String
        If val.ToString.Length = 1 Then
            Ensure2Digits = "0" & val.ToString
        Else
            Ensure2Digits = val.ToString
        End If
    End Function

    ''' <summary>
    ''' Takes the third and fourth characters, so 4321 gives 21. A number with fewer than four
    ''' characters makes Substring throw.
    ''' </summary>
    Public Function Ensure2DigitYear(ByVal val As Integer) As String
        Return val.ToString.Substring(2, 2)
    End Function

    ''' <summary>
    ''' Behaves exactly like iNull64. The read direction converts with CLng and has no IsNumeric
    ''' guard; the write direction checks IsNumeric first and returns NULL or 0 for other input.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function lNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then                                                                            'If Its converting from the DB to object
            If value Is Nothing Then lNull = 0 : Exit Function
            If IsDBNull(value) Then lNull = 0 : Exit Function
            Try
                lNull = CLng(value)
            Catch exc As Exception
                ex = exc
                lNull = 0
            End Try
            Exit Function
        End If
        If value Is Nothing Then If AllowNull Then lNull = "NULL" : Exit Function Else lNull = 0 : Exit Function
        If IsDBNull(value) Then If AllowNull Then lNull = "NULL" : Exit Function Else lNull = 0 : Exit Function
        If IsNumeric(value) Then
            Try
                lNull = CLng(value)
            Catch exc As Exception
                ex = exc
                lNull = 0
            End Try
        Else : If AllowNull Then lNull = "NULL" Else lNull = 0
        End If
    End Function

    ''' <summary>
    ''' Converts with CDec, so a successful result is a Decimal while a fallback is the Double 0.0.
    ''' Neither direction checks for Nothing. When reading, CDec turns Nothing into 0. When writing,
    ''' IsNumeric(Nothing) is False, so Nothing becomes NULL or 0.0.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function fNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then                                                                            'If Its converting from the DB to object
            If IsDBNull(value) Then fNull = 0.0 : Exit Function
            Try
                fNull = CDec(value)
            Catch exc As Exception
                ex = exc
                fNull = 0.0
            End Try
            Exit Function
        End If
        If IsDBNull(value) Then If AllowNull Then fNull = "NULL" : Exit Function Else fNull = 0.0 : Exit Function
        If IsNumeric(value) Then
            Try
                fNull = CDec(value)
            Catch exc As Exception
                ex = exc
                fNull = 0.0
            End Try
        Else : If AllowNull Then fNull = "NULL" Else fNull = 0.0
        End If
    End Function

    ''' <summary>
    ''' Converts with CDec, so a successful result is a Decimal. Failures and missing values give
    ''' the Double 0.0, or the word NULL when writing with AllowNull set.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function dblNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then                                                                            'If Its converting from the DB to object
            If value Is Nothing Then dblNull = 0.0 : Exit Function
            If IsDBNull(value) Then dblNull = 0.0 : Exit Function
            Try
                dblNull = CDec(value)
            Catch exc As Exception
                ex = exc
                dblNull = 0.0
            End Try
            Exit Function
        End If

        If value Is Nothing Then If AllowNull Then dblNull = "NULL" : Exit Function Else dblNull = 0.0 : Exit Function
        If IsDBNull(value) Then If AllowNull Then dblNull = "NULL" : Exit Function Else dblNull = 0.0 : Exit Function
        If IsNumeric(value) Then
            Try
                dblNull = CDec(value)
            Catch exc As Exception
                ex = exc
                dblNull = 0.0
            End Try
        Else : If AllowNull Then dblNull = "NULL" Else dblNull = 0.0
        End If
    End Function

    ''' <summary>
    ''' Follows the same flow as dblNull but through CSng, so a result keeps only Single precision;
    ''' 0.1, for example, is held as the nearest Single.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function sngNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then                                                                            'If Its converting from the DB to object
            If value Is Nothing Then sngNull = 0.0 : Exit Function
            If IsDBNull(value) Then sngNull = 0.0 : Exit Function
            Try
                sngNull = CSng(value)
            Catch exc As Exception
                ex = exc
                sngNull = 0.0
            End Try
            Exit Function
        End If
        If value Is Nothing Then If AllowNull Then sngNull = "NULL" : Exit Function Else sngNull = 0.0 : Exit Function
        If IsDBNull(value) Then If AllowNull Then sngNull = "NULL" : Exit Function Else sngNull = 0.0 : Exit Function
        If IsNumeric(value) Then
            Try
                sngNull = CSng(value)
            Catch exc As Exception
                ex = exc
                sngNull = 0.0
            End Try
        Else : If AllowNull Then sngNull = "NULL" Else sngNull = 0.0
        End If
    End Function

    ''' <summary>
    ''' The read direction parses the text form with the Guid constructor and falls back to
    ''' Guid.Empty. A Nothing value reaches the Try, where the failed ToString call is caught and ex
    ''' is set.
    ''' </summary>
    Public Function gNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then
            If IsDBNull(value) Then gNull = New Guid : Exit Function
            Try
                gNull = New Guid(value.ToString)
            Catch exc As Exception
                ex = exc
                gNull = New Guid
            End Try
            Exit Function
        End If
        If value Is Nothing Then If AllowNull Then gNull = "NULL" : Exit Function Else gNull = "''" : Exit Function
        If IsDBNull(value) Then If AllowNull Then gNull = "NULL" : Exit Function Else gNull = "''" : Exit Function
        ' Only emptiness is tested in the write direction: any other text is quoted as it stands,
        ' and empty text becomes NULL only when AllowNull is set.
        If value.ToString = "" And AllowNull Then gNull = "NULL" : Exit Function
        Try
            ' Single quotes in the text are doubled before it is quoted.
            gNull = "'" & Replace(value.ToString, "'", "''") & "'"
        Catch exc As Exception
            ex = exc
            If AllowNull Then gNull = "NULL" Else gNull = "''"
        End Try
    End Function

    ''' <summary>
    ''' Matches dblNull step for step: CDec conversion, a Decimal on success, and the Double 0.0 on
    ''' failure or missing input.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function decNull(ByVal value As Object, Optional ByVal dir As Integer = 0, Optional ByVal AllowNull As Boolean = True, Optional ByRef ex As Exception = Nothing) As Object
        If dir = 0 Then                                                                            'If Its converting from the DB to object
            If value Is Nothing Then decNull = 0.0 : Exit Function
            If IsDBNull(value) Then decNull = 0.0 : Exit Function
            Try
                decNull = CDec(value)
            Catch exc As Exception
                ex = exc
                decNull = 0.0
            End Try
            Exit Function
        End If
        If value Is Nothing Then If AllowNull Then decNull = "NULL" : Exit Function Else decNull = 0.0 : Exit Function
        If IsDBNull(value) Then If AllowNull Then decNull = "NULL" : Exit Function Else decNull = 0.0 : Exit Function
        If IsNumeric(value) Then
            Try
                decNull = CDec(value)
            Catch exc As Exception
                ex = exc
                decNull = 0.0
            End Try
        Else : If AllowNull Then decNull = "NULL" Else decNull = 0.0
        End If
    End Function

#End Region

End Module
