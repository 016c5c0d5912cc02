' Writes two text files for one lockbox layout from the client rows in dsValidations. The first is
' an account file of space-separated records, one per account number, plus a second record when a
' second borrower is present. The second is a stop file listing the account numbers of held
' clients. Each client's name and billing address are worked out once and reused for the current
' account and each of its transaction accounts, then for the prior account and the second account,
' as bIncludeCurrent, bIncludePrior and bIncludeAccount2 allow. The function returns True once
' both files are closed, and False when the bank lookup reports failure or an exception is caught.
Imports System.Data.Common
Imports CaliberData
Imports CaliberData.TypeEnum
Imports AlmeVo.Enums
Imports AlmeVo

Partial Public Class LockboxValidationFile

#Region "Variables"

#End Region

#Region "Files"

#Region "Florida Shores Bank"

    '***********************************************************************************
    'B-Record Account Record
    ' 1   2              3              4            5            6            7          8        
    'File Type Account Number Name/Company Co-Borrower 1st Name Co-Borrower Last Name Borrower 3rd Name
    ' 9           10             11          12          13        14           15            16
    'Borrower 3rd Last Name Mailing Address 2 Mailing Address  City Mailing State ZIP Code Foreign Postal Country 4th Name
    ' 17                 18            19            20            
    'Borrower 4th Last Name Coupon Amount Principal Amount Original Loan Amount
    '***********************************************************************************

    ''' <summary>
    ''' Output Lockbox File Florida Shores Bank
    ''' </summary>
    Private Function OutputLockboxFileFloridaShoresBank(ByVal outputPath As String, ByVal STOPFileoutputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, ByVal bRemoveTAcctExtension As Boolean, ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, ByVal bIncludeAccount2 As Boolean, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean

        ' All four stream variables are declared outside the Try and start as Nothing, so the
        ' Finally block can reach them whichever step fails. fs and m_writer carry the account
        ' file, and fs2 and m_writer2 carry the stop file.
        Dim fs As System.IO.FileStream = Nothing
        Dim m_writer As System.IO.StreamWriter = Nothing
        Dim fs2 As System.IO.FileStream = Nothing
        Dim m_writer2 As System.IO.StreamWriter = Nothing
        Try

            ' The connection object is built from the three connection arguments and is used only
            ' for the bank lookup below. All client and account data comes from the two datasets
            ' passed in.
            Dim cnData As New CaliberData.Data(cnString, wsURLStr, cnType)
            ' FileMode.Create makes a new file or truncates an existing one, so both output files
            ' are emptied before the lookup runs. A return right after a failed lookup leaves them
            ' on disk with no content.
            fs = New System.IO.FileStream(outputPath, IO.FileMode.Create, IO.FileAccess.ReadWrite)
            m_writer = New System.IO.StreamWriter(fs)
            ' The stop file is opened the same way as the account file. It receives only bare
            ' account numbers for clients whose Hold flag is set.
            fs2 = New System.IO.FileStream(STOPFileoutputPath, IO.FileMode.Create, IO.FileAccess.ReadWrite)
            m_writer2 = New System.IO.StreamWriter(fs2)

            Dim qry As String = ""
            ' Receives the MgmtCoID read by the bank lookup below.
            Dim parentCode As String = ""


            ' The bank ID from the mBankID field is passed through xNullFunctions.iNull and
            ' concatenated into the WHERE clause. The single value returned is read as a string
            ' into parentCode.
            qry = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)

            ' If the scalar lookup reports failure, the function returns False at once, with erMsg
            ' passed through to that call. The Finally block still runs and hands the four
            ' already-open streams to DisposeQuietly.
            If Not cnData.SelectScalarString(qry, parentCode, erMsg) Then
                Return False
            End If

            ' Counts lines written to the stop file, one per held account number. It is tested
            ' after the loop to tell whether the stop file received any content.
            Dim reccount As Integer = 0

            ' One record is built in this variable at a time and written before the next one
            ' starts. That is why each record block begins by assigning "A" rather than appending.
            Dim outputString As String = ""

            ' The name and billing fields are declared once outside the loop and overwritten for
            ' each client row. The billing fields are reassigned on every pass, so no reset is
            ' needed for them.
            Dim firstName As String = ""
            Dim secondName As String = ""
            Dim lastName As String = ""
            Dim secondLastName As String = ""
            Dim billAddress As String = ""
            Dim billAddress2 As String = ""
            Dim billCity As String = ""
            Dim billState As String = ""
            Dim billZipCode As String = ""
            Dim billCountry As String = ""
            Dim hold As Boolean = False

            ' Holds the PCGT rows matched for one transaction account. It is reassigned for every
            ' TA row inside the transaction-account loop.
            Dim parentCodeList() As System.Data.DataRow

            ' Assigned from the Balance column for every client before use, so no value carries
            ' over between rows.
            Dim balance As Decimal = 0.0

            ' Each row of the Clients table produces all of that client's account-file lines and
            ' stop-file entries. A missing table or column raises an exception, which ends the run
            ' through the Catch block.
            For Each drV As DataRow In dsValidations.Tables("Clients").Rows

                ' Declared inside the loop so each client starts with an empty amount string.
                Dim totalamount As String = ""

                'set name stuff
                lastName = ""
                ' This reset matters because an entity row sets only lastName. Without it,
                ' firstName and the second borrower's names would carry over from the previous
                ' client.
                firstName = ""
                secondName = ""
                secondLastName = ""

                ' A non-empty Entity puts that name in the last-name field and leaves firstName,
                ' secondName and secondLastName empty. As a result, no borrower-2 lines are ever
                ' written for an entity row.
                If xNullFunctions.sNull(drV("Entity"), 0, True) <> "" Then
                    lastName = xNullFunctions.sNull(drV("Entity"), 0, True)
                Else
                    ' For a person row, the first name always comes from FirstName1, even when it
                    ' is empty.
                    firstName = xNullFunctions.sNull(drV("FirstName1"), 0, True)

                    'if no lastname grab displayname
                    If xNullFunctions.sNull(drV("LastName1"), 0, True) = "" Then
                        ' When LastName1 is empty, DisplayName fills the last-name field instead.
                        ' A person row with only a display name still gets a name in its record.
                        lastName = xNullFunctions.sNull(drV("DisplayName"), 0, True)
                    Else
                        lastName = xNullFunctions.sNull(drV("LastName1"), 0, True)
                    End If


                    ' The second borrower's names are taken as they stand. The borrower-2 lines
                    ' later require both of them to be non-empty.
                    secondName = xNullFunctions.sNull(drV("FirstName2"), 0, True)
                    secondLastName = xNullFunctions.sNull(drV("LastName2"), 0, True)
                End If

                ' The mailing fields are read first. All six are replaced together by the
                ' physical-address fields when both mailing address lines are empty.
                billAddress = xNullFunctions.sNull(drV("MailingAddress"), 0, True)
                billAddress2 = xNullFunctions.sNull(drV("MailingAddress2"), 0, True)
                billCity = xNullFunctions.sNull(drV("MailingCity"), 0, True)
                billState = xNullFunctions.sNull(drV("MailingState"), 0, True)
                billZipCode = xNullFunctions.sNull(drV("MailingZip"), 0, True)
                billCountry = xNullFunctions.sNull(drV("MailingCountry"), 0, True)

                ' The fallback test looks only at the two address lines. If either holds text, the
                ' mailing city, state, ZIP and country are kept even when they are empty. If
                ' neither does, a non-empty MailingCity is still replaced by the physical City.
                If billAddress = "" And billAddress2 = "" Then
                    'use physical address
                    billAddress = xNullFunctions.sNull(drV("Address1"), 0, True)
                    billAddress2 = xNullFunctions.sNull(drV("Address2"), 0, True)
                    billCity = xNullFunctions.sNull(drV("City"), 0, True)
                    billState = xNullFunctions.sNull(drV("State"), 0, True)
                    billZipCode = xNullFunctions.sNull(drV("ZipCode"), 0, True)
                    ' Country also switches to the physical Country, so a client with no mailing
                    ' lines takes every billing field from the physical address.
                    billCountry = xNullFunctions.sNull(drV("Country"), 0, True)

                    ' A unit number is appended to the first address line with " # " between them.
                    ' For example, Address1 "12 Main St" and UnitNumber "4B" give "12 Main St #
                    ' 4B", which is then passed to PadRight as the 30-wide address field.
                    If xNullFunctions.sNull(drV("UnitNumber"), 0, True) <> "" Then
                        billAddress = billAddress & " # " & xNullFunctions.sNull(drV("UnitNumber"), 0, True)
                    End If
                Else
                    'if mailing unit number then add it.
                    If xNullFunctions.sNull(drV("MailingUnitNumber"), 0, True) <> "" Then
                        ' The same joining rule applies to the mailing address, using
                        ' MailingUnitNumber in place of UnitNumber.
                        billAddress = billAddress & " # " & xNullFunctions.sNull(drV("MailingUnitNumber"), 0, True)
                    End If
                End If


                ' hold decides whether this client's account numbers are also written to the stop
                ' file. It is read fresh from the Hold column for every client.
                hold = False

                'Hold Indicator  		
                'Format	    Type No
                hold = xNullFunctions.bNull(drV("Hold"), 0, True)

                'total amount 
                'decimal(11,2) 
                totalamount = ""
                ' Zero or negative balances are written as the literal "0"; any other balance uses
                ' Decimal.ToString, which follows the current culture's number format. For
                ' example, -12.50 gives "0" and 150.25 gives "150.25". The amount is appended
                ' without dblQNull.
                balance = xNullFunctions.decNull(drV("Balance"), 0, True)
                If balance <= 0 Then
                    totalamount = "0"
                Else
                    totalamount = balance.ToString()
                End If

                ' Used for the current account and then for each transaction account. Inside the
                ' TA loop it is overwritten, so the stop-file entry after each TA record carries
                ' that TA's combined number.
                Dim accountToOutput As String

                ' Current-account lines are written only when this flag is set. The
                ' transaction-account lines are nested inside this branch, so they depend on the
                ' same flag and the same conditions.
                If bIncludeCurrent Then
                    accountToOutput = ""



                    ' Both conditions are required: a non-empty AccountNumber and a true
                    ' AccountNumbersRun. If either fails, this client gets neither current-account
                    ' nor transaction-account lines.
                    If xNullFunctions.sNull(drV("AccountNumber"), 0, True) <> "" And xNullFunctions.bNull(drV("AccountNumbersRun"), 0, True) Then
                        ' The account number is the trimmed LockBoxID followed directly by
                        ' AccountNumber. For example, LockBoxID " 07 " and AccountNumber "12345"
                        ' give "0712345", which is passed to PadRight with width 14 for the
                        ' record's account field.
                        accountToOutput = xNullFunctions.sNull(drV("LockBoxID"), 0, True).Trim() & xNullFunctions.sNull(drV("AccountNumber"), 0, True)


                        'activity code
                        outputString = xNullFunctions.dblQNull("A")
                        'separator
                        outputString = outputString & " "
                        'Account Number - Account Number 1 50 char
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(accountToOutput, 14, " "))
                        'separator
                        outputString = outputString & " "
                        'First Name - A20
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(firstName, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'Second Name
                        outputString = outputString & xNullFunctions.dblQNull("")
                        'separator
                        outputString = outputString & " "
                        'Last Name - A20
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(lastName, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'mailingAddress - A30
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress, 30, " "))
                        'separator
                        outputString = outputString & " "
                        'mailingAddress2 - A30
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress2, 30, " "))
                        'separator
                        outputString = outputString & " "
                        'City - A20
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billCity, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'State - A2
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billState, 2, " "))
                        'separator
                        outputString = outputString & " "
                        'zipCode - A10
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billZipCode, 10, " "))
                        'separator
                        outputString = outputString & " "
                        'Borrower 3rd Name
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billCountry, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'Borrower 4th Name
                        outputString = outputString & xNullFunctions.dblQNull(PadRight("    ", 20, " "))
                        'separator
                        outputString = outputString & " "
                        'Coupon Amount
                        outputString = outputString & totalamount
                        'separator
                        outputString = outputString & " "
                        'Principal Amount
                        outputString = outputString & xNullFunctions.dblQNull("")
                        'separator
                        outputString = outputString & " "
                        'Original Loan Amount
                        outputString = outputString & xNullFunctions.dblQNull("")

                        ' The record has 15 fields separated by single spaces: activity "A",
                        ' account, first name, an empty second name, last name, two address lines,
                        ' city, state, ZIP, country (in the slot labelled Borrower 3rd Name), four
                        ' spaces padded as the 4th name, coupon amount, and two empty amounts.
                        ' ClearStringOfSpecialChars is applied to the whole line before it is
                        ' written.
                        m_writer.WriteLine(ClearStringOfSpecialChars(outputString))


                        'borrower 2
                        If secondName <> "" And secondLastName <> "" Then

                            'activity code
                            outputString = xNullFunctions.dblQNull("A")
                            'separator
                            outputString = outputString & " "
                            'Account Number - Account Number 1 50 char
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(accountToOutput, 14, " "))
                            'separator
                            outputString = outputString & " "
                            'First Name - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(secondName, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Second Name
                            outputString = outputString & xNullFunctions.dblQNull("")
                            'separator
                            outputString = outputString & " "
                            'Last Name - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(secondLastName, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'mailingAddress - A30
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress, 30, " "))
                            'separator
                            outputString = outputString & " "
                            'mailingAddress2 - A30
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress2, 30, " "))
                            'separator
                            outputString = outputString & " "
                            'City - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billCity, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'State - A2
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billState, 2, " "))
                            'separator
                            outputString = outputString & " "
                            'zipCode - A10
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billZipCode, 10, " "))
                            'separator
                            outputString = outputString & " "
                            'Borrower 3rd Name
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billCountry, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Borrower 4th Name
                            outputString = outputString & xNullFunctions.dblQNull(PadRight("    ", 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Coupon Amount
                            outputString = outputString & totalamount
                            'separator
                            outputString = outputString & " "
                            'Principal Amount
                            outputString = outputString & xNullFunctions.dblQNull("")
                            'separator
                            outputString = outputString & " "
                            'Original Loan Amount
                            outputString = outputString & xNullFunctions.dblQNull("")

                            ' The borrower-2 line repeats the primary record with the names
                            ' replaced by secondName and secondLastName. Account, address and
                            ' coupon amount are the same, so the amount appears on both lines.
                            m_writer.WriteLine(ClearStringOfSpecialChars(outputString))
                        End If

                        If hold Then
                            outputString = accountToOutput
                            ' The stop-file entry is the raw account string, with no padding, no
                            ' dblQNull and no ClearStringOfSpecialChars. It is written once per
                            ' account number, however many borrower lines that account produced.
                            m_writer2.WriteLine(outputString)
                            reccount += 1
                        End If


                        ' Transaction accounts for this client are found with DataTable.Select on
                        ' ClientID. A client with no TA rows simply produces no extra lines.
                        For Each drTA As DataRow In dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(drV("ClientID"), 1, True))

                            Dim tacctid As String = ""

                            'Parent Code / Prior Code Type

                            tacctid = ""

                            ' The prefix defaults to the client's LockBoxID and is replaced only
                            ' when a matching PCGT row exists.
                            tacctid = xNullFunctions.sNull(drV("LockBoxID"), 0, True)
                            ' A PCGT row must have SetAtGroup = 1 and match this client, this
                            ' client's GroupID and this TA's TAcctID. The filter is a DataTable
                            ' expression built by concatenating the integer values.
                            parentCodeList = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(drV("ClientID"), 0, True) & " AND GroupID = " & xNullFunctions.iNull(drV("GroupID"), 0, True) & " AND TAcctID = " & xNullFunctions.iNull(drTA("TAcctID"), 0, True))
                            For Each drPC As DataRow In parentCodeList

                                ' If several PCGT rows match, each one overwrites tacctid, so the
                                ' last row returned by Select supplies the prefix.
                                tacctid = xNullFunctions.sNull(drPC("LockboxCode"), 0, True)

                            Next

                            ' A transaction account number is the trimmed prefix, the client's
                            ' AccountNumber and SystemTAcctID joined without separators. For
                            ' example, LockboxCode "09", AccountNumber "12345" and SystemTAcctID
                            ' "2" give "09123452".
                            accountToOutput = tacctid.Trim() & xNullFunctions.sNull(drV("AccountNumber"), 0, True) & xNullFunctions.sNull(drTA("SystemTAcctID"), 0, True)

                            'activity code
                            outputString = xNullFunctions.dblQNull("A")
                            'separator
                            outputString = outputString & " "
                            'Account Number - Account Number 1 50 char
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(accountToOutput, 14, " "))
                            'separator
                            outputString = outputString & " "
                            'First Name - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(firstName, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Second Name
                            outputString = outputString & xNullFunctions.dblQNull("")
                            'separator
                            outputString = outputString & " "
                            'Last Name - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(lastName, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'mailingAddress - A30
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress, 30, " "))
                            'separator
                            outputString = outputString & " "
                            'mailingAddress2 - A30
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress2, 30, " "))
                            'separator
                            outputString = outputString & " "
                            'City - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billCity, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'State - A2
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billState, 2, " "))
                            'separator
                            outputString = outputString & " "
                            'zipCode - A10
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billZipCode, 10, " "))
                            'separator
                            outputString = outputString & " "
                            'Borrower 3rd Name
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billCountry, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Borrower 4th Name
                            outputString = outputString & xNullFunctions.dblQNull(PadRight("    ", 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Coupon Amount
                            outputString = outputString & totalamount
                            'separator
                            outputString = outputString & " "
                            'Principal Amount
                            outputString = outputString & xNullFunctions.dblQNull("")
                            'separator
                            outputString = outputString & " "
                            'Original Loan Amount
                            outputString = outputString & xNullFunctions.dblQNull("")

                            ' Each TA gets a full primary record with the same name, address and
                            ' coupon amount as the client's current-account line; only the account
                            ' field differs.
                            m_writer.WriteLine(ClearStringOfSpecialChars(outputString))


                            'borrower 2
                            If secondName <> "" And secondLastName <> "" Then

                                'activity code
                                outputString = xNullFunctions.dblQNull("A")
                                'separator
                                outputString = outputString & " "
                                'Account Number - Account Number 1 50 char
                                outputString = outputString & xNullFunctions.dblQNull(PadRight(accountToOutput, 14, " "))
                                'separator
                                outputString = outputString & " "
                                'First Name - A20
                                outputString = outputString & xNullFunctions.dblQNull(PadRight(secondName, 20, " "))
                                'separator
                                outputString = outputString & " "
                                'Second Name
                                outputString = outputString & xNullFunctions.dblQNull("")
                                'separator
                                outputString = outputString & " "
                                'Last Name - A20
                                outputString = outputString & xNullFunctions.dblQNull(PadRight(secondLastName, 20, " "))
                                'separator
                                outputString = outputString & " "
                                'mailingAddress - A30
                                outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress, 30, " "))
                                'separator
                                outputString = outputString & " "
                                'mailingAddress2 - A30
                                outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress2, 30, " "))
                                'separator
                                outputString = outputString & " "
                                'City - A20
                                outputString = outputString & xNullFunctions.dblQNull(PadRight(billCity, 20, " "))
                                'separator
                                outputString = outputString & " "
                                'State - A2
                                outputString = outputString & xNullFunctions.dblQNull(PadRight(billState, 2, " "))
                                'separator
                                outputString = outputString & " "
                                'zipCode - A10
                                outputString = outputString & xNullFunctions.dblQNull(PadRight(billZipCode, 10, " "))
                                'separator
                                outputString = outputString & " "
                                'Borrower 3rd Name
                                outputString = outputString & xNullFunctions.dblQNull(PadRight(billCountry, 20, " "))
                                'separator
                                outputString = outputString & " "
                                'Borrower 4th Name
                                outputString = outputString & xNullFunctions.dblQNull(PadRight("    ", 20, " "))
                                'separator
                                outputString = outputString & " "
                                'Coupon Amount
                                outputString = outputString & totalamount
                                'separator
                                outputString = outputString & " "
                                'Principal Amount
                                outputString = outputString & xNullFunctions.dblQNull("")
                                'separator
                                outputString = outputString & " "
                                'Original Loan Amount
                                outputString = outputString & xNullFunctions.dblQNull("")

                                ' The TA borrower-2 line follows the same rule as for the current
                                ' account: it is written only when both second-borrower names are
                                ' present.
                                m_writer.WriteLine(ClearStringOfSpecialChars(outputString))

                            End If


                            ' A held client gets one stop-file line per transaction account, on
                            ' top of the one for the current account, and each adds one to
                            ' reccount.
                            If hold Then
                                outputString = accountToOutput
                                m_writer2.WriteLine(outputString)
                                reccount += 1
                            End If

                        Next

                    End If
                End If

                ' Prior-account lines do not depend on bIncludeCurrent or AccountNumbersRun. Only
                ' a non-empty PriorAccountNumber is required.
                If bIncludePrior Then

                    If xNullFunctions.sNull(drV("PriorAccountNumber"), 0, True) <> "" Then
                        Dim accountNumberO2 As String
                        accountNumberO2 = ""


                        ' Built like the current account number: the trimmed LockBoxID followed by
                        ' PriorAccountNumber. The PCGT prefix override applies only to transaction
                        ' accounts, not here.
                        accountNumberO2 = xNullFunctions.sNull(drV("LockBoxID"), 0, True).Trim() & xNullFunctions.sNull(drV("PriorAccountNumber"), 0, True)

                        'activity code
                        outputString = xNullFunctions.dblQNull("A")
                        'separator
                        outputString = outputString & " "
                        'Account Number - Account Number 1 50 char
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(accountNumberO2, 14, " "))
                        'separator
                        outputString = outputString & " "
                        'First Name - A20
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(firstName, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'Second Name
                        outputString = outputString & xNullFunctions.dblQNull("")
                        'separator
                        outputString = outputString & " "
                        'Last Name - A20
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(lastName, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'mailingAddress - A30
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress, 30, " "))
                        'separator
                        outputString = outputString & " "
                        'mailingAddress2 - A30
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress2, 30, " "))
                        'separator
                        outputString = outputString & " "
                        'City - A20
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billCity, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'State - A2
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billState, 2, " "))
                        'separator
                        outputString = outputString & " "
                        'zipCode - A10
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billZipCode, 10, " "))
                        'separator
                        outputString = outputString & " "
                        'Borrower 3rd Name
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billCountry, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'Borrower 4th Name
                        outputString = outputString & xNullFunctions.dblQNull(PadRight("    ", 20, " "))
                        'separator
                        outputString = outputString & " "
                        'Coupon Amount
                        outputString = outputString & totalamount
                        'separator
                        outputString = outputString & " "
                        'Principal Amount
                        outputString = outputString & xNullFunctions.dblQNull("")
                        'separator
                        outputString = outputString & " "
                        'Original Loan Amount
                        outputString = outputString & xNullFunctions.dblQNull("")

                        ' The prior-account record uses the same 15-field layout and the same
                        ' name, address and amount as the current-account line.
                        m_writer.WriteLine(ClearStringOfSpecialChars(outputString))

                        'borrower 2
                        If secondName <> "" And secondLastName <> "" Then

                            'activity code
                            outputString = xNullFunctions.dblQNull("A")
                            'separator
                            outputString = outputString & " "
                            'Account Number - Account Number 1 50 char
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(accountNumberO2, 14, " "))
                            'separator
                            outputString = outputString & " "
                            'First Name - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(secondName, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Second Name
                            outputString = outputString & xNullFunctions.dblQNull("")
                            'separator
                            outputString = outputString & " "
                            'Last Name - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(secondLastName, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'mailingAddress - A30
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress, 30, " "))
                            'separator
                            outputString = outputString & " "
                            'mailingAddress2 - A30
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress2, 30, " "))
                            'separator
                            outputString = outputString & " "
                            'City - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billCity, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'State - A2
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billState, 2, " "))
                            'separator
                            outputString = outputString & " "
                            'zipCode - A10
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billZipCode, 10, " "))
                            'separator
                            outputString = outputString & " "
                            'Borrower 3rd Name
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billCountry, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Borrower 4th Name
                            outputString = outputString & xNullFunctions.dblQNull(PadRight("    ", 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Coupon Amount
                            outputString = outputString & totalamount
                            'separator
                            outputString = outputString & " "
                            'Principal Amount
                            outputString = outputString & xNullFunctions.dblQNull("")
                            'separator
                            outputString = outputString & " "
                            'Original Loan Amount
                            outputString = outputString & xNullFunctions.dblQNull("")

                            ' Borrower-2 line for the prior account, written under the same
                            ' both-names rule.
                            m_writer.WriteLine(ClearStringOfSpecialChars(outputString))
                        End If

                        If hold Then
                            ' A held client also has the prior account number listed in the stop
                            ' file.
                            outputString = accountNumberO2
                            m_writer2.WriteLine(outputString)
                            reccount += 1
                        End If

                    End If

                End If

                ' Second-account lines follow the same pattern as the prior account, keyed on
                ' AccountNumber2. For the same client they are written after the prior-account
                ' lines.
                If bIncludeAccount2 Then

                    If xNullFunctions.sNull(drV("AccountNumber2"), 0, True) <> "" Then
                        Dim accountNumberO2 As String

                        accountNumberO2 = ""
                        ' The trimmed LockBoxID followed by AccountNumber2, held in a block-local
                        ' variable of the same name as in the prior-account block.
                        accountNumberO2 = xNullFunctions.sNull(drV("LockBoxID"), 0, True).Trim() & xNullFunctions.sNull(drV("AccountNumber2"), 0, True)

                        'activity code
                        outputString = xNullFunctions.dblQNull("A")
                        'separator
                        outputString = outputString & " "
                        'Account Number - Account Number 1 50 char
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(accountNumberO2, 14, " "))
                        'separator
                        outputString = outputString & " "
                        'First Name - A20
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(firstName, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'Second Name
                        outputString = outputString & xNullFunctions.dblQNull("")
                        'separator
                        outputString = outputString & " "
                        'Last Name - A20
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(lastName, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'mailingAddress - A30
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress, 30, " "))
                        'separator
                        outputString = outputString & " "
                        'mailingAddress2 - A30
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress2, 30, " "))
                        'separator
                        outputString = outputString & " "
                        'City - A20
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billCity, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'State - A2
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billState, 2, " "))
                        'separator
                        outputString = outputString & " "
                        'zipCode - A10
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billZipCode, 10, " "))
                        'separator
                        outputString = outputString & " "
                        'Borrower 3rd Name
                        outputString = outputString & xNullFunctions.dblQNull(PadRight(billCountry, 20, " "))
                        'separator
                        outputString = outputString & " "
                        'Borrower 4th Name
                        outputString = outputString & xNullFunctions.dblQNull(PadRight("    ", 20, " "))
                        'separator
                        outputString = outputString & " "
                        'Coupon Amount
                        outputString = outputString & totalamount
                        'separator
                        outputString = outputString & " "
                        'Principal Amount
                        outputString = outputString & xNullFunctions.dblQNull("")
                        'separator
                        outputString = outputString & " "
                        'Original Loan Amount
                        outputString = outputString & xNullFunctions.dblQNull("")

                        ' Primary record for the second account, in the same 15-field layout.
                        m_writer.WriteLine(ClearStringOfSpecialChars(outputString))

                        'borrower 2
                        If secondName <> "" And secondLastName <> "" Then

                            'activity code
                            outputString = xNullFunctions.dblQNull("A")
                            'separator
                            outputString = outputString & " "
                            'Account Number - Account Number 1 50 char
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(accountNumberO2, 14, " "))
                            'separator
                            outputString = outputString & " "
                            'First Name - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(secondName, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Second Name
                            outputString = outputString & xNullFunctions.dblQNull("")
                            'separator
                            outputString = outputString & " "
                            'Last Name - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(secondLastName, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'mailingAddress - A30
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress, 30, " "))
                            'separator
                            outputString = outputString & " "
                            'mailingAddress2 - A30
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billAddress2, 30, " "))
                            'separator
                            outputString = outputString & " "
                            'City - A20
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billCity, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'State - A2
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billState, 2, " "))
                            'separator
                            outputString = outputString & " "
                            'zipCode - A10
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billZipCode, 10, " "))
                            'separator
                            outputString = outputString & " "
                            'Borrower 3rd Name
                            outputString = outputString & xNullFunctions.dblQNull(PadRight(billCountry, 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Borrower 4th Name
                            outputString = outputString & xNullFunctions.dblQNull(PadRight("    ", 20, " "))
                            'separator
                            outputString = outputString & " "
                            'Coupon Amount
                            outputString = outputString & totalamount
                            'separator
                            outputString = outputString & " "
                            'Principal Amount
                            outputString = outputString & xNullFunctions.dblQNull("")
                            'separator
                            outputString = outputString & " "
                            'Original Loan Amount
                            outputString = outputString & xNullFunctions.dblQNull("")

                            ' Borrower-2 line for the second account, written only when both
                            ' second-borrower names are present.
                            m_writer.WriteLine(ClearStringOfSpecialChars(outputString))

                        End If

                        If hold Then
                            ' A held client with current, prior and second accounts and two TA
                            ' rows therefore adds 1 + 2 + 1 + 1 = 5 stop-file lines.
                            outputString = accountNumberO2
                            m_writer2.WriteLine(outputString)
                            reccount += 1
                        End If

                    End If

                End If

            Next


            ' StreamWriter.Flush pushes buffered text into the FileStream, and the FileStream
            ' flush then writes it to the file, before the writer is closed.
            m_writer.Flush()
            fs.Flush()


            ' Closing the StreamWriter also closes the FileStream beneath it, so the account file
            ' is complete before the stop file is finalized.
            m_writer.Close()
            fs.Close()

            m_writer.Dispose()
            fs.Dispose()

            ' The stop file is finalized in the same order as the account file: writer flush,
            ' stream flush, close, dispose.
            m_writer2.Flush()
            fs2.Flush()

            m_writer2.Close()
            fs2.Close()

            m_writer2.Dispose()
            fs2.Dispose()

            ' reccount is zero when no held account number was written. In that case the stop file
            ' exists but is empty, and the STOPFileoutputPath parameter is set to an empty string.
            If reccount = 0 Then
                STOPFileoutputPath = ""
            End If

        Catch ex As Exception
            ' Any exception from file creation, dataset access or writing ends the run here. erMsg
            ' gets only the exception message, and the files may already hold the lines written
            ' before the failure.
            erMsg = ex.Message
            Return False
        Finally
            ' Finally runs on every exit, including the early Return False after the bank lookup
            ' and the Catch path. The four objects are passed to DisposeQuietly even when they
            ' were already closed above, or are still Nothing because construction stopped
            ' partway.
            DisposeQuietly(m_writer)
            DisposeQuietly(fs)
            DisposeQuietly(m_writer2)
            DisposeQuietly(fs2)
        End Try

        ' Reached only when the client loop finished and both files were closed without an
        ' exception.
        Return True
    End Function

#End Region

#End Region

End Class
