' Writes two comma-separated export files for the selected bank, a client file and a STOP file.
' For each row of the Clients table, the function builds that client's transaction-account numbers
' from the TA table and then writes one "01" record per account. The lockbox code for each record
' comes from the PCGT table. Accounts whose client has Hold set are also written to the STOP file.
' Both files end with a "99" trailer carrying their own record count and today's date.
Imports System.IO
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports BelteLin.TableIDCollections


Partial Public Class LockboxValidationFile

    ''' <summary>
    ''' Returns True when both files are fully written. On any exception it puts the message in
    ''' erMsg and returns False; files opened before the failure are still closed, and whatever was
    ''' written to them stays on disk.
    ''' </summary>
    Private Function OutputLockboxFileAssociationBrameRoStyleRevised6182013(ByVal outputPath As String, ByVal STOPFileoutputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, ByVal bRemoveTAcctExtension As Boolean, ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, ByVal bIncludeAccount2 As Boolean, ByVal cnString As String, ByVal wsURLstr As String, ByVal cnType As ConnectionTypes, ByVal bIncludeNineDigit As Boolean, ByVal bIncludeTenDigit As Boolean, ByRef erMsg As String) As Boolean
        Dim s As String
        Dim cData As CaliberData.Data
        Dim myDataRow As DataRow
        Dim sResult As String
        Dim idx As Integer
        Dim iStopCount As Integer
        Dim iCount As Integer
        Dim fs As FileStream
        Dim sw As StreamWriter
        Dim fs1 As FileStream
        Dim sw1 As StreamWriter
        Dim sMgmtCoID As String = ""
        Dim sLboxCode As String
        Dim dblAmount As Decimal
        Dim sAmount As String
        Dim sRowCustom As String
        Dim sAcctNum As String
        Dim sStop As String
        Dim iCt As Integer
        Dim sLboxID As String
        Dim dNow As Date

        Try

            cData = New CaliberData.Data(cnString, wsURLstr, cnType)

            'get the management company ID
            s = ""
            sResult = ""

            'get the management company for the bankid that was selected.
            s = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID)
            If Not cData.SelectScalarString(s, sResult, erMsg) Then
                Return False
            End If

            ' FileMode.Create overwrites an existing file at this path. The main file is already
            ' open before the STOP file is created, so a failure opening the STOP file leaves the
            ' main file to the Finally block.
            fs = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
            sw = New StreamWriter(fs)

            fs1 = New FileStream(STOPFileoutputPath, FileMode.Create, FileAccess.ReadWrite)
            sw1 = New StreamWriter(fs1)
            sRowCustom = ""
            sStop = ""
            iCount = 0
            iStopCount = 0

            ' dsValidations must hold a Clients table with the columns read below and a PCGT
            ' table. dsTransAccounts must hold a TA table.
            For Each myDataRow In dsValidations.Tables("Clients").Rows

                iCt = 0
                sRowCustom = ""
                sLboxID = ""
                sAcctNum = ""

                ' sAcctNum is set here from the client row, but it is overwritten for every TA row
                ' below. Only the values collected in alTAcctLockbox are written.
                sRowCustom = ""
                sAcctNum = xNullFunctions.sNull(myDataRow.Item("AccountNumber"))
                xNullFunctions.sNull(myDataRow.Item("PriorAccountNumber"))
                sLboxID = xNullFunctions.sNull(myDataRow.Item("LockBoxID"))


                'IF HOLD = TRUE THEN PUT THE ACCOUNT NUMBERS IN THE STOP FILE
                'EXPORT TO ARCLIENTS FILE

                Dim alTAcctLockbox As New System.Collections.ArrayList
                Dim alTAcctIDs As New System.Collections.ArrayList
                Dim dRows() As DataRow
                Dim dRow As DataRow

                'Clients Add


                If Not bRemoveTAcctExtension Then
                    dRows = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(myDataRow("ClientID")))
                    For idx = 0 To dRows.Length - 1
                        dRow = dRows(idx)
                        ' alTAcctIDs is kept parallel to alTAcctLockbox: entry n of one belongs to
                        ' entry n of the other.
                        alTAcctIDs.Add(xNullFunctions.iNull(dRow("SystemTAcctID"), AlmeVo.Enums.xNULLRETURNTYPE.RETURNDEFAULT))

                        ' When AccountNumbersRun is set, SystemTAcctID is appended directly with
                        ' no separator. Otherwise a dash and TAcctID, passed through
                        ' Ensure2Digits, are appended to AccountNumber.
                        If xNullFunctions.bNull(myDataRow("AccountNumbersRun")) Then
                            sAcctNum = xNullFunctions.sNull(myDataRow("AccountNumber")) & xNullFunctions.sNull(dRow("SystemTAcctID"))
                        Else
                            sAcctNum = xNullFunctions.sNull(myDataRow("AccountNumber")) & IIf(bRemoveTAcctExtension, "", "-" & xNullFunctions.Ensure2Digits(CInt(xNullFunctions.iNull(dRow("TAcctID"), AlmeVo.Enums.xNULLRETURNTYPE.RETURNDEFAULT))))
                        End If
                        alTAcctLockbox.Add(sAcctNum)
                    Next
                End If

                Dim sTAcctLBoxCd As String = ""

                'get the transaction account ids to look at.
                For Each sTAcctID As String In alTAcctLockbox
                    ' sLboxID is reset to the client's LockBoxID for each account. It stays at
                    ' that value when no PCGT row matches.
                    sLboxID = xNullFunctions.sNull(myDataRow("LockBoxID"))
                    'get the lockbox for the clientID, groupID, and tacctID
                    dRows = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(myDataRow("ClientID"), AlmeVo.Enums.xNULLRETURNTYPE.RETURNDEFAULT) & " AND GroupID = " & xNullFunctions.iNull(myDataRow("GroupID"), AlmeVo.Enums.xNULLRETURNTYPE.RETURNDEFAULT) & " AND TAcctID = " & xNullFunctions.iNull(alTAcctIDs(alTAcctLockbox.IndexOf(sTAcctID)), AlmeVo.Enums.xNULLRETURNTYPE.RETURNDEFAULT))
                    ' When several PCGT rows match, the loop leaves the LockboxCode of the last
                    ' one.
                    For idx = 0 To dRows.Length - 1
                        sLboxID = xNullFunctions.sNull(dRows(idx)("LockboxCode"))
                    Next


                    'build the first part of the row
                    sRowCustom = "01,"

                    'route
                    sRowCustom += (dblQNullCond(sLboxID) & ",")
                    sRowCustom += (dblQNullCond(sTAcctID) & ",")
                    'add customer information
                    If xNullFunctions.sNull(myDataRow("Entity")) <> "" Then
                        sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("Entity"))) & ",")
                        sRowCustom += (dblQNullCond("") & ",")
                        sRowCustom += (dblQNullCond("") & ",")
                        sRowCustom += (dblQNullCond("") & ",")
                    Else
                        sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("LastName1"))) & ",")
                        sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("FirstName1"))) & ",")
                        sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("LastName2"))) & ",")
                        sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("FirstName2"))) & ",")
                    End If
                    sRowCustom += (dblQNullCond(GetAddress1(myDataRow)) & ",")
                    sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("Address2"))) & ",")
                    ' This adds a bare empty field that is not passed through dblQNullCond.
                    sRowCustom += ","
                    sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("City"))) & ",")
                    sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("State"))) & ",")
                    sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("ZipCode"))) & ",")
                    sRowCustom += (dblQNullCond("") & ",")
                    sRowCustom += (dblQNullCond("") & ",")
                    sRowCustom += (dblQNullCond("") & ",")
                    sRowCustom += (dblQNullCond("") & ",")
                    sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("MailingAddress"))) & ",")
                    sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("MailingAddress2"))) & ",")
                    sRowCustom += (dblQNullCond("") & ",")
                    sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("MailingCity"))) & ",")
                    sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("MailingState"))) & ",")
                    sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("MailingZip"))) & ",")

                    ' A held account gets "Y" in the hold column and also gets a STOP line. That
                    ' line holds "01", the lockbox code and the raw account string; the account
                    ' string is not passed through dblQNullCond.
                    If xNullFunctions.bNull(myDataRow("Hold")) Then
                        sRowCustom += (dblQNullCond("Y") & ",")
                        sStop = "01," & dblQNullCond(sLboxID) & "," & sTAcctID
                        iStopCount += 1
                        sw1.WriteLine(sStop)
                    Else
                        sRowCustom += (dblQNullCond("N") & ",")

                    End If

                    'get the prior account number ane account number 2
                    If bIncludePrior Then
                        sRowCustom += (dblQNullCond(xNullFunctions.sNull(myDataRow("PriorAccountNumber"))) & ",")
                    Else
                        sRowCustom += (dblQNullCond("") & ",")
                    End If
                    If bIncludeAccount2 Then
                        sRowCustom &= (dblQNullCond(xNullFunctions.sNull(myDataRow("AccountNumber2"))) & ",")
                    Else
                        sRowCustom &= (dblQNullCond("") & ",")
                    End If

                    'Validation Balance
                    dblAmount = 0
                    sAmount = ""
                    dblAmount = xNullFunctions.decNull(myDataRow("Balance"))
                    ' Zero and negative balances are written as 0. For example, a balance of
                    ' -25.50 exports as "0", while 25.50 exports as its Decimal ToString text.
                    If dblAmount <= 0 Then
                        sAmount = "0"
                    Else
                        sAmount = dblAmount.ToString
                    End If

                    sRowCustom &= (dblQNullCond(sAmount) & ",")

                    'Alt Account Number Label
                    sRowCustom &= (dblQNullCond("") & ",")

                    ' ClearStringOfSpecialChars runs on the finished line, and iCount counts every
                    ' line written here for the trailer.
                    sw.WriteLine(ClearStringOfSpecialChars(sRowCustom))
                    iCount += 1
                Next
            Next

            'put in the last record that has the record count.
            sw.WriteLine("99," & iCount.ToString & "," & Date.Today.Year.ToString & xNullFunctions.Ensure2Digits(Date.Today.Month).ToString & xNullFunctions.Ensure2Digits(Date.Today.Day).ToString)
            sw1.WriteLine("99," & iStopCount & "," & Date.Today.Year.ToString & xNullFunctions.Ensure2Digits(Date.Today.Month).ToString & xNullFunctions.Ensure2Digits(Date.Today.Day).ToString)
            sw1.Flush()
            fs1.Flush()
            sw.Flush()
            fs.Flush()

            ' The explicit Close and Dispose calls run only on success. The Finally block closes
            ' the same objects again on both paths, and closing an already-closed stream has no
            ' further effect.
            sw1.Close()
            fs1.Close()
            sw.Close()
            fs.Close()

            sw1.Dispose()
            fs1.Dispose()
            sw.Dispose()
            fs.Dispose()


        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            ' Each object is checked for Nothing, because an exception can occur before any or all
            ' of the streams are opened.
            If sw1 IsNot Nothing Then sw1.Close()
            If fs1 IsNot Nothing Then fs1.Close()
            If sw IsNot Nothing Then sw.Close()
            If fs IsNot Nothing Then fs.Close()
        End Try

        Return True

    End Function

End Class
