' Builds two export files from client validation data for a Smart Streets export. The first is a
' quoted, comma-separated customer file with one or two lines per client. The second is a
' space-separated payment STOP file that lists the account numbers of clients on hold.
' OutputLockboxSmartStreet reads the bank's MgmtCoID as the customer number, resolves each
' client's lockbox code and transaction-account suffix from the TA and PCGT tables, then writes
' both files in one pass over the Clients rows. The padding, truncation and address helpers here
' are not called by that pass. Each method times itself and logs the elapsed milliseconds under
' the same label in a Finally block.
#Region "Imports"
Imports System.IO
Imports System.Reflection
Imports CaliberData
Imports CommonObjects.Objects
Imports CommonObjects.Enums
Imports AlmeVo
Imports LoggingService
Imports SharedObjects.Functions
#End Region

Partial Public Class LockboxValidationFile

#Region "Smart Streets"

    ''' <summary>
    ''' Create the Customer file and the payment STOP file for Smart Streets Export
    ''' </summary>
    Private Function OutputLockboxSmartStreet(ByVal outputPath As String, ByVal STOPFileoutputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, ByVal bRemoveTAcctExtension As Boolean, _
                                              ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, _
                                              ByVal bIncludeAccount2 As Boolean, _
                                              ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, _
              ByRef erMsg As String) As Boolean

#Region "Timer Logic"

        ' The outer Try/Finally exists only for timing, so the log entry is written on every exit
        ' path, including the early Return False and the error path.
        Dim stopWatch As Stopwatch = Stopwatch.StartNew

        Try

#End Region

            Dim pdFileStream As FileStream = Nothing
            Dim pdStreamWriter As StreamWriter = Nothing
            Dim STOPFileStream As FileStream = Nothing
            Dim STOPStreamWriter As StreamWriter = Nothing

            Try

                Dim cb As New CaliberData.Data(cnString, wsURLStr, cnType)

                ' FileMode.Create replaces any existing file at the path, so each run starts both
                ' output files empty.
                pdFileStream = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)

                pdStreamWriter = New StreamWriter(pdFileStream)


                'PAYMENT STOP FILE 
                STOPFileStream = New FileStream(STOPFileoutputPath, FileMode.Create, FileAccess.ReadWrite)

                STOPStreamWriter = New StreamWriter(STOPFileStream)

                'get customer number
                Dim sql As String = "", customerNo As String = ""

                'Get Customer number (MgmtCoID to serve as our subscription ID
                sql = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1)
                ' When this query fails, both files have already been created and may be left
                ' empty; the inner Finally still releases their streams.
                If Not cb.SelectScalarString(sql, customerNo, erMsg) Then
                    Return False
                End If

                ' Counts clients whose Hold flag is set, whether or not they produced a new STOP
                ' line.
                Dim Counter As Integer = 0

                ' Remembers every account number already written to the STOP file, so a number
                ' shared by several clients, or used as both current and prior, appears there
                ' once.
                Dim ListGroup As New ArrayList

                For Each dr As DataRow In dsValidations.Tables("Clients").Rows

                    Dim PayMethodT As String = ""
                    ' The client's own LockBoxID is the default lockbox code; it is kept when the
                    ' client has no TA rows.
                    Dim srtLBID As String = xNullFunctions.sNull(dr.Item("LockBoxID"), 0)

                    'Loop through TransAccounts table and find the correct record
                    Dim Selectdr() As DataRow = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(dr("ClientID"), 1))
                    ' Because of the Exit For below, only the first matching TA row is used; its
                    ' SystemTAcctID becomes the account suffix and the key for the PCGT lookup.
                    For ii As Integer = 0 To Selectdr.Length - 1
                        PayMethodT = xNullFunctions.sNull(Selectdr(ii).Item("SystemTAcctID"), 0)
                        srtLBID = xNullFunctions.sNull(dr.Item("LockBoxID"), 0)

                        'PayMethod ID at Account LEVEL
                        Dim dr3() As DataRow = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(dr.Item("ClientID"), 0) & " AND GroupID = " & xNullFunctions.iNull(dr.Item("GroupID"), 0) & " AND TAcctID = " & xNullFunctions.iNull(PayMethodT, 0))
                        For Each dr3row As DataRow In dr3
                            srtLBID = xNullFunctions.sNull(dr3row.Item("LockboxCode"), 0)
                        Next
                        Exit For
                    Next

                    Dim OutString As String = ""
                    Dim firstName As String = ""
                    Dim lastName As String = ""

                    Dim firstName1 As String = ""
                    Dim lastName1 As String = ""

                    ' A non-empty Entity is written as the last name with a blank first name, and
                    ' the second-holder names stay empty, so such clients get only one customer
                    ' line.
                    If xNullFunctions.sNull(dr.Item("Entity"), 0) <> "" Then
                        lastName = xNullFunctions.sNull(dr.Item("Entity"), 0)
                    Else
                        firstName = xNullFunctions.sNull(dr.Item("FirstName1"), 0)
                        ' A missing LastName1 falls back to DisplayName, so a person with only a
                        ' display name still has a last name field.
                        If xNullFunctions.sNull(dr.Item("LastName1"), 0) = "" Then
                            lastName = xNullFunctions.sNull(dr.Item("DisplayName"), 0)
                        Else
                            lastName = xNullFunctions.sNull(dr.Item("LastName1"), 0)
                        End If

                        firstName1 = xNullFunctions.sNull(dr.Item("FirstName2"), 0)
                        lastName1 = xNullFunctions.sNull(dr.Item("LastName2"), 0)
                    End If


                    Dim mailingAddress As String = xNullFunctions.sNull(dr.Item("MailingAddress"), 0)
                    Dim mailingCity As String = xNullFunctions.sNull(dr.Item("MailingCity"), 0)
                    Dim mailingState As String = xNullFunctions.sNull(dr.Item("MailingState"), 0)
                    Dim mailingZip As String = xNullFunctions.sNull(dr.Item("MailingZip"), 0)
                    Dim mailingCountry As String = xNullFunctions.sNull(dr.Item("MailingCountry"), 0)

                    ' Without a mailing address the property address fields are used instead; a
                    ' unit number is appended after " # ", so "12 Main St" with unit "4B" becomes
                    ' "12 Main St # 4B".
                    If mailingAddress = "" Then
                        mailingAddress = xNullFunctions.sNull(dr.Item("Address1"), 0)
                        mailingCity = xNullFunctions.sNull(dr.Item("City"), 0)
                        mailingState = xNullFunctions.sNull(dr.Item("State"), 0)
                        mailingZip = xNullFunctions.sNull(dr.Item("ZipCode"), 0)
                        mailingCountry = xNullFunctions.sNull(dr.Item("Country"), 0)
                        If xNullFunctions.sNull(dr.Item("UnitNumber"), 0) <> "" Then
                            mailingAddress = mailingAddress & " # " & xNullFunctions.sNull(dr.Item("UnitNumber"), 0)
                        End If
                    Else
                        If xNullFunctions.sNull(dr.Item("MailingUnitNumber"), 0) <> "" Then
                            mailingAddress = mailingAddress & " # " & xNullFunctions.sNull(dr.Item("MailingUnitNumber"), 0)
                        End If
                    End If

                    Dim bHold As Boolean = False

                    ' Only clients with this flag set get STOP file lines.
                    bHold = xNullFunctions.bNull(dr.Item("Hold"), 0)

                    ' The suffix is appended directly: AccountNumber "1001" with SystemTAcctID "7"
                    ' gives "10017", or "1001" when bRemoveTAcctExtension is set or no TA row
                    ' matched.
                    Dim accountNo As String = xNullFunctions.sNull(dr.Item("AccountNumber"), 0) & IIf(PayMethodT = "" OrElse bRemoveTAcctExtension, "", PayMethodT)

                    Dim pStr As String = xNullFunctions.sNull(dr.Item("PriorAccountNumber"), 0)
                    ' Blanking the prior number here removes it from both the customer line and
                    ' the STOP file.
                    If Not bIncludePrior Then pStr = ""

                    ' Clients whose combined account number is empty are skipped completely, with
                    ' no customer line and no STOP entry.
                    If accountNo <> "" Then
                        ' Field order of a customer line: lockbox (width 8), account (16), prior
                        ' account (16), first name, last name, address, city, state, zip; each
                        ' field goes through dblQNull and the whole line through
                        ' ClearStringOfSpecialChars.
                        OutString = xNullFunctions.dblQNull(PadValueLeft(srtLBID, 8)) & ","
                        OutString &= xNullFunctions.dblQNull(PadValueLeft(accountNo, 16)) & ","
                        OutString &= xNullFunctions.dblQNull(PadValueLeft(pStr, 16)) & ","
                        OutString &= xNullFunctions.dblQNull(firstName) & ","
                        OutString &= xNullFunctions.dblQNull(lastName) & ","
                        OutString &= xNullFunctions.dblQNull(mailingAddress) & ","
                        OutString &= xNullFunctions.dblQNull(mailingCity) & ","
                        OutString &= xNullFunctions.dblQNull(mailingState) & ","
                        OutString &= xNullFunctions.dblQNull(mailingZip)

                        pdStreamWriter.WriteLine(ClearStringOfSpecialChars(OutString))

                        'Include Account 2
                        If firstName1 <> "" And lastName1 <> "" Then
                            OutString = xNullFunctions.dblQNull(PadValueLeft(srtLBID, 8)) & ","
                            OutString &= xNullFunctions.dblQNull(PadValueLeft(accountNo, 16)) & ","
                            OutString &= xNullFunctions.dblQNull(PadValueLeft(pStr, 16)) & ","
                            OutString &= xNullFunctions.dblQNull(firstName1) & ","
                            OutString &= xNullFunctions.dblQNull(lastName1) & ","
                            OutString &= xNullFunctions.dblQNull(mailingAddress) & ","
                            OutString &= xNullFunctions.dblQNull(mailingCity) & ","
                            OutString &= xNullFunctions.dblQNull(mailingState) & ","

                            OutString &= xNullFunctions.dblQNull(mailingZip)

                            pdStreamWriter.WriteLine(ClearStringOfSpecialChars(OutString))
                        End If

                        ' STOP lines are unquoted and space-separated: customer number (width 4),
                        ' lockbox (8), account number (16).
                        If bHold Then

                            If Not ListGroup.Contains(accountNo) AndAlso accountNo <> "" Then
                                OutString = PadValueLeft(customerNo, 4) & " "
                                OutString &= PadValueLeft(srtLBID, 8) & " "
                                OutString &= PadValueLeft(accountNo, 16)
                                STOPStreamWriter.WriteLine(OutString)
                                ListGroup.Add(accountNo)
                            End If

                            ' The prior account number gets its own STOP line, so a held client
                            ' can add up to two lines.
                            If Not ListGroup.Contains(pStr) AndAlso pStr <> "" Then
                                OutString = PadValueLeft(customerNo, 4) & " "
                                OutString &= PadValueLeft(srtLBID, 8) & " "
                                OutString &= PadValueLeft(pStr, 16)
                                STOPStreamWriter.WriteLine(OutString)
                                ListGroup.Add(pStr)
                            End If

                            ' Counter rises even when both numbers were already listed and nothing
                            ' new was written.
                            Counter += 1
                        End If

                    End If

                Next

                ' Each writer is flushed before its FileStream so buffered text reaches the file
                ' before closing.
                pdStreamWriter.Flush()
                pdFileStream.Flush()

                pdStreamWriter.Close()
                pdFileStream.Close()

                pdStreamWriter.Dispose()
                pdFileStream.Dispose()

                STOPStreamWriter.Flush()
                STOPFileStream.Flush()

                STOPStreamWriter.Close()
                STOPFileStream.Close()

                STOPStreamWriter.Dispose()
                STOPFileStream.Dispose()

                If Counter = 0 Then
                    STOPFileoutputPath = ""
                End If

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            Finally
                ' Disposing here releases the files on the error and early-return paths; on the
                ' normal path the streams are already disposed and disposing again has no further
                ' effect.
                If pdStreamWriter IsNot Nothing Then pdStreamWriter.Dispose()
                If pdFileStream IsNot Nothing Then pdFileStream.Dispose()
                If STOPStreamWriter IsNot Nothing Then STOPStreamWriter.Dispose()
                If STOPFileStream IsNot Nothing Then STOPFileStream.Dispose()
            End Try

            Return True

#Region "Timer Logic"

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Create Validation File")
        End Try

#End Region

    End Function


#End Region

    Private Function Truncate(ByVal input As String, ByVal len As Integer) As String

#Region "Timer Logic"

        Dim stopWatch As Stopwatch = Stopwatch.StartNew

        Try

#End Region

            ' A longer input keeps its first len characters, so ("ABCDEF", 3) gives "ABC"; a
            ' shorter or equal one is returned unchanged. A Nothing input or a negative len
            ' throws.
            If input.Length > len Then
                Truncate = input.Substring(0, len)
            Else
                Truncate = input
            End If

#Region "Timer Logic"

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Create Validation File")
        End Try

#End Region

    End Function

    Private Function PadLeft(ByVal OrigStr As String, ByVal Length As Integer) As String

#Region "Timer Logic"

        Dim stopWatch As Stopwatch = Stopwatch.StartNew

        Try

#End Region

            ' Surrounding spaces are trimmed before measuring, so they never count toward the
            ' width.
            OrigStr = OrigStr.Trim()
            If OrigStr.Length <> Length Then
                If OrigStr.Length > Length Then
                    ' A too-long value keeps its rightmost characters, so ("1234567", 4) gives
                    ' "4567".
                    OrigStr = OrigStr.Substring(OrigStr.Length - Length)
                Else
                    ' Zeros are prepended until the width is reached, so ("  42 ", 5) gives
                    ' "00042". The loop is entered only when the trimmed value is shorter than
                    ' Length.
                    Do
                        OrigStr = "0" & OrigStr
                    Loop Until OrigStr.Length >= Length
                End If
            End If
            PadLeft = OrigStr
#Region "Timer Logic"

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Create Validation File")
        End Try

#End Region

    End Function

    Private Function PadRight(ByVal OrigStr As String, ByVal Length As Integer, ByVal PadChar As Char) As String

#Region "Timer Logic"

        Dim stopWatch As Stopwatch = Stopwatch.StartNew

        Try

#End Region

            OrigStr = OrigStr.Trim
            If OrigStr.Length <> Length Then
                If OrigStr.Length > Length Then
                    ' Unlike PadLeft, a too-long value keeps its leftmost characters, so
                    ' ("ABCDEF", 4) gives "ABCD".
                    OrigStr = OrigStr.Substring(0, Length)
                Else
                    ' PadChar is appended until the width is reached, so ("AB", 4, "*"c) gives
                    ' "AB**".
                    Do
                        OrigStr = OrigStr & PadChar
                    Loop Until OrigStr.Length >= Length
                End If
            End If
            PadRight = OrigStr

#Region "Timer Logic"

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Create Validation File")
        End Try

#End Region

    End Function

    Private Function GetMailingAddress1(ByVal dr As DataRow) As String

#Region "Timer Logic"

        Dim stopWatch As Stopwatch = Stopwatch.StartNew

        Try

#End Region

            ' Starting from "" means an exception on the first read still returns an empty string
            ' rather than Nothing.
            GetMailingAddress1 = ""
            Try
                GetMailingAddress1 = xNullFunctions.sNull(dr("MailingAddress")).Trim
                ' The unit is appended as " #unit", with no space after "#", and only when it is
                ' neither blank nor "0"; a missing column or other error is swallowed, leaving
                ' whatever was built so far.
                If xNullFunctions.sNull(dr("MailingUnitNumber")).Trim <> "" And xNullFunctions.sNull(dr("MailingUnitNumber")).Trim <> "0" Then GetMailingAddress1 &= " #" & xNullFunctions.sNull(dr("MailingUnitNumber")).Trim
            Catch
            End Try

#Region "Timer Logic"

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Create Validation File")
        End Try

#End Region

    End Function

    Private Function GetAddress1(ByVal dr As DataRow) As String

#Region "Timer Logic"

        Dim stopWatch As Stopwatch = Stopwatch.StartNew

        Try

#End Region

            ' Starting from "" means an exception on the first read still returns an empty string
            ' rather than Nothing.
            GetAddress1 = ""
            Try
                GetAddress1 = xNullFunctions.sNull(dr("Address1")).Trim
                ' Same rule as the mailing version: "10 Oak Ave" with unit "3" gives "10 Oak Ave
                ' #3", while unit "0" or blank leaves the address alone.
                If xNullFunctions.sNull(dr("UnitNumber")).Trim <> "" And xNullFunctions.sNull(dr("UnitNumber")).Trim <> "0" Then GetAddress1 &= " #" & xNullFunctions.sNull(dr("UnitNumber")).Trim
            Catch
            End Try

#Region "Timer Logic"

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Create Validation File")
        End Try

#End Region

    End Function

End Class
