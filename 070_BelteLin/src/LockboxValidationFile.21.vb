' Writes two text files for a bank lockbox validation run from client rows already loaded into
' DataSets: a main file with space-separated "A" records, one per account holder and account key,
' and a second file listing only the account keys of clients on hold. The bank's management
' company is looked up first through CaliberData.Data, and a failed lookup ends the run before any
' record is written. Each Clients row is reduced to names, an address and a balance. Up to three
' optional sections (current accounts plus one extra key per transaction account, the prior
' account number, and the second account number) then each emit the same record layout. Both
' writers are flushed and closed at the end, and the Boolean result together with erMsg reports
' success or the failure message.
Imports System.Data.SqlClient
Imports CommonObjects
Imports AlmeVo
Imports System.IO

Partial Public Class LockboxValidationFile

#Region "Private/ Protected Declarations"


    'File and Load Source Properties

#End Region


#Region "Lockbox Validation Output Methods"

    ''' <summary>
    ''' Returns True once every client row has been processed and both files are closed, and False
    ''' with erMsg set when the scalar lookup fails or any step throws. The bIncludeCurrent,
    ''' bIncludePrior and bIncludeAccount2 flags choose which account-number sections run for each
    ''' client. dsValidations must hold Clients and PCGT tables, and dsTransAccounts a TA table,
    ''' with the columns read below; otherwise DataRow.Item or Select throws and the Catch returns
    ''' False.
    ''' </summary>
    Private Function OutputLockboxFileUSBankStylex(ByVal outputPath As String, ByVal STOPFileoutputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, ByVal bRemoveTAcctExtension As Boolean, ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, ByVal bIncludeAccount2 As Boolean, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        Try
            Dim dConn As CaliberData.Data
            Dim tFile As System.IO.FileStream
            Dim sw As System.IO.StreamWriter
            Dim tFiles As System.IO.FileStream
            Dim sws As System.IO.StreamWriter
            Dim strSql As String
            Dim MgmtCoID As String
            Dim ii As Integer

            ' The connection is built from the caller's connection string, web service URL and
            ' connection type, and in this method it is used only for the bank lookup below.
            dConn = New CaliberData.Data(cnString, wsURLStr, cnType)
            ' FileMode.Create truncates an existing file at outputPath or makes a new one, so each
            ' run replaces the previous lockbox file rather than appending to it.
            tFile = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
            sw = New System.IO.StreamWriter(tFile)
            ' The hold file is opened the same way, so it is created or emptied on every call,
            ' even when no client turns out to be on hold.
            tFiles = New FileStream(STOPFileoutputPath, FileMode.Create, FileAccess.ReadWrite)
            sws = New System.IO.StreamWriter(tFiles)
            strSql = ""
            MgmtCoID = ""

            ' mBankID, a member of the class, picks the Banks row; its value read through iNull is
            ' concatenated into the SQL text.
            strSql = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1)
            ' When the scalar lookup reports failure, both writers are closed (StreamWriter.Close
            ' also closes the underlying FileStream) and False is returned, leaving the newly
            ' created empty files in place and erMsg as the lookup set it.
            If Not dConn.SelectScalarString(strSql, MgmtCoID, erMsg) Then
                sw.Close()
                sws.Close()
                Return False
            End If

            ' ii counts the lines written to the hold file across every section and every client;
            ' it is read only after both files are closed.
            ii = 0

            ' Each client row is handled on its own: every local used below is assigned for the
            ' current row before it is read, so only ii and the two open writers carry over from
            ' one client to the next.
            For Each dr As DataRow In dsValidations.Tables("Clients").Rows
                Dim decBalance As Decimal = 0
                Dim stBalance As String = ""
                Dim stDetail As String = ""
                Dim stSystemAcct As String
                Dim stFirstName1 As String = ""
                Dim stLastName1 As String = ""
                Dim stFirstName2 As String = ""
                Dim stLastName2 As String = ""
                Dim stAddress1 As String
                Dim stAddress2 As String
                Dim stCity As String
                Dim stState As String
                Dim stZip As String
                Dim stCountry As String
                Dim bHold As Boolean


                ' A non-empty Entity takes precedence: it becomes the only name, placed in
                ' stLastName1, while the first names and the second person stay empty, so no
                ' spouse line can be written for an entity client.
                If xNullFunctions.sNull(dr.Item("Entity")) <> "" Then
                    stLastName1 = xNullFunctions.sNull(dr.Item("Entity"))
                Else
                    stFirstName1 = xNullFunctions.sNull(dr.Item("FirstName1"))
                    ' LastName1 falls back to DisplayName when empty; e.g. FirstName1 "Ann",
                    ' LastName1 "" and DisplayName "Ann Lee" give Name 1 "Ann" and Name 2 "Ann
                    ' Lee".
                    If xNullFunctions.sNull(dr.Item("LastName1")) <> "" Then
                        stLastName1 = xNullFunctions.sNull(dr.Item("LastName1"))
                    Else
                        stLastName1 = xNullFunctions.sNull(dr.Item("DisplayName"))
                    End If			'				If xNullFunctions.sNull(dr.Item("LastName1")) <> "" Then

                    ' The second person's names are read without any fallback; both must be
                    ' non-empty later for a spouse record to be written.
                    stFirstName2 = xNullFunctions.sNull(dr.Item("FirstName2"))
                    stLastName2 = xNullFunctions.sNull(dr.Item("LastName2"))
                End If      '            If xNullFunctions.sNull(dr.Item("Entity")) <> "" Then


                ' Mailing fields are preferred, and the whole block of six values is replaced
                ' together below, so city, state, zip and country always come from the same source
                ' as the street lines.
                stAddress1 = xNullFunctions.sNull(dr.Item("MailingAddress"))
                stAddress2 = xNullFunctions.sNull(dr.Item("MailingAddress2"))
                stCity = xNullFunctions.sNull(dr.Item("MailingCity"))
                stState = xNullFunctions.sNull(dr.Item("MailingState"))
                stZip = xNullFunctions.sNull(dr.Item("MailingZip"))
                stCountry = xNullFunctions.sNull(dr.Item("MailingCountry"))

                ' The physical address is used only when both mailing street lines are empty; a
                ' mailing city or zip present alongside blank street lines is discarded in favour
                ' of the physical address.
                If stAddress1 = "" And stAddress2 = "" Then
                    stAddress1 = xNullFunctions.sNull(dr.Item("Address1"))
                    stAddress2 = xNullFunctions.sNull(dr.Item("Address2"))
                    stCity = xNullFunctions.sNull(dr.Item("City"))
                    stState = xNullFunctions.sNull(dr.Item("State"))
                    stZip = xNullFunctions.sNull(dr.Item("ZipCode"))
                    stCountry = xNullFunctions.sNull(dr.Item("Country"))
                    ' The unit number is appended after a " # " separator, e.g. Address1 "12 Main
                    ' St" with UnitNumber "4B" gives "12 Main St # 4B", and the combined text is
                    ' then padded to the 30-character Address 1 field.
                    If xNullFunctions.sNull(dr.Item("UnitNumber")) <> "" Then
                        stAddress1 = stAddress1 & " # " & xNullFunctions.sNull(dr.Item("UnitNumber"))
                    End If
                Else
                    ' Just Add The Unit Number When Outputing The Lockbox File
                    If xNullFunctions.sNull(dr.Item("MailingUnitNumber")) <> "" Then
                        ' Same suffix rule for the mailing address, using MailingUnitNumber.
                        stAddress1 = stAddress1 & " # " & xNullFunctions.sNull(dr.Item("MailingUnitNumber"))
                    End If
                End If

                ' bHold decides whether every account key produced for this client in any section
                ' is also written to the hold file.
                bHold = False
                bHold = xNullFunctions.bNull(dr.Item("Hold"))

                ' Balances at or below zero are sent as "0"; a positive value uses
                ' Decimal.ToString, which keeps the stored scale and uses the current culture's
                ' decimal separator, so 120.50 becomes "120.50" and -15.25 becomes "0".
                decBalance = xNullFunctions.decNull(dr.Item("Balance"))
                If decBalance <= 0 Then
                    stBalance = "0"
                Else
                    stBalance = decBalance.ToString
                End If

                'CURRENT CLIENT ACCOUNT VALIDATION CODE............................................................
                If bIncludeCurrent = True Then
                    ' stSystemAcct is reset here so that a key from a previous client cannot be
                    ' reused when the conditions below fail.
                    stSystemAcct = ""
                    ' Both a non-empty AccountNumber and a true AccountNumbersRun are required,
                    ' and And does not short-circuit, so AccountNumbersRun is read even when the
                    ' account number is empty. The key is the trimmed LockBoxID followed directly
                    ' by the account number, e.g. " LB1" and "10045" give "LB110045".
                    If xNullFunctions.sNull(dr.Item("AccountNumber")) <> "" _
                            And xNullFunctions.bNull(dr.Item("AccountNumbersRun")) Then
                        ' Add New Company Name for Account Setup so we can still process duplicate account numbers.
                        stSystemAcct = xNullFunctions.sNull(dr.Item("LockBoxID")).Trim & xNullFunctions.sNull(dr.Item("AccountNumber"))
                        ' Each record is a fixed sequence of 15 fields joined by single spaces:
                        ' source, DDA number, Name 1, sequence, Name 2, address 1, address 2,
                        ' city, state, zip, country, account type, balance, virtual DDA, user
                        ' field 1. PadRight widths are 20 for the DDA, names, city, country and
                        ' type, 30 for each address line, 2 for state and 10 for zip.
                        stDetail = xNullFunctions.dblQNull("A")				              'Transaction Source
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stSystemAcct, 20, CChar(" ")))							          'DDA Number
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stFirstName1, 20, CChar(" ")))					'Name 1
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull("")							'DDA Sequence Number
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stLastName1, 20, CChar(" ")))					'Name 2
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress1, 30, CChar(" ")))						        'Address 1
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress2, 30, CChar(" ")))						        'Address 2
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCity, 20, CChar(" ")))							        'Address 3
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stState, 2, CChar(" ")))			                    'State Code
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stZip, 10, CChar(" ")))
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCountry, 20, CChar(" ")))
                        stDetail = stDetail & " "
                        ' The account type field is a blank value padded to width 20 in every
                        ' record.
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight("    ", 20, CChar(" ")))							'Account Number Type
                        stDetail = stDetail & " "
                        ' The balance string is appended without dblQNull, unlike every other
                        ' field, and it is the same for every record written for this client,
                        ' whichever account key the record carries.
                        stDetail = stDetail & stBalance
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull("")									'Account Virtual DDA
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull("")								'Account User Field 1
                        ' Each finished record goes through ClearStringOfSpecialChars before it is
                        ' written as one line of the main file.
                        sw.WriteLine(ClearStringOfSpecialChars(stDetail))

                        ' Enable the write of second client spouse
                        If Not stFirstName2 = "" And Not stLastName2 = "" Then

                            ' The spouse record repeats the primary layout with the same key,
                            ' address and balance, swapping in FirstName2 and LastName2; it is
                            ' written only when both are non-empty, so a second person with only
                            ' one name part produces no line.
                            stDetail = xNullFunctions.dblQNull("A")				              'Transaction Source
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stSystemAcct, 20, CChar(" ")))							          'DDA Number
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stFirstName2, 20, CChar(" ")))					'Name 1
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")							'DDA Sequence Number
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stLastName2, 20, CChar(" ")))					'Name 2
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress1, 30, CChar(" ")))						        'Address 1
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress2, 30, CChar(" ")))						        'Address 2
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCity, 20, CChar(" ")))							        'Address 3
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stState, 2, CChar(" ")))			                    'State Code
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stZip, 10, CChar(" ")))
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCountry, 20, CChar(" ")))
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight("    ", 20, CChar(" ")))							'Account Number Type
                            stDetail = stDetail & " "
                            stDetail = stDetail & stBalance
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")									'Account Virtual DDA
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")								'Account User Field 1
                            sw.WriteLine(ClearStringOfSpecialChars(stDetail))
                        End If


                        ' The hold file gets only the bare, unpadded key, one line per key; a held
                        ' client with a spouse still produces one hold line per key, not two.
                        If bHold = True Then
                            ' Stamp out a client account to a file that will be used to set the client hold flag in the database.
                            stDetail = stSystemAcct
                            sws.WriteLine(stDetail)
                            ii = ii + 1
                        End If

                        ' Transaction accounts are matched to the client by ClientID. This loop
                        ' sits inside the current-account branch, so a client lacking
                        ' AccountNumber or AccountNumbersRun never gets per-transaction-account
                        ' records, even if TA rows exist for it.
                        Dim dra() As DataRow = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(dr.Item("ClientID"), 1))
                        For Each dArrayTA As DataRow In dra
                            Dim stLockboxCode As String
                            ' The code is reset to the client's LockBoxID for each transaction
                            ' account, so an override found for one transaction account does not
                            ' leak into the next.
                            stLockboxCode = ""
                            stLockboxCode = xNullFunctions.sNull(dr.Item("LockBoxID"))
                            ' PCGT rows with SetAtGroup = 1 that match this client, its group and
                            ' this transaction account can override the code; the IDs are placed
                            ' into the filter text through iNull.
                            Dim draG() As DataRow = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(dr.Item("ClientID"), 0) & " AND GroupID = " & xNullFunctions.iNull(dr.Item("GroupID"), 0) & " AND TAcctID = " & xNullFunctions.iNull(dArrayTA.Item("TAcctID"), 0))
                            ' When several rows match, the last one in Select's order wins; when
                            ' none match, the client's LockBoxID stays.
                            For Each dArrayG As DataRow In draG
                                stLockboxCode = xNullFunctions.sNull(dArrayG.Item("LockboxCode"), 0)
                            Next      'For Each dArrayG As DataRow In draG
                            ' Add New Transit Code with Account Number for Account Setup of Multiple Facility ABA Numbers
                            stSystemAcct = stLockboxCode.Trim & xNullFunctions.sNull(dr.Item("AccountNumber")) & xNullFunctions.sNull(dArrayTA.Item("SystemTAcctID"))

                            ' Add New Company Name for Account Setup so we can still process duplicate account numbers.
                            stDetail = xNullFunctions.dblQNull("A")				              'Transaction Source
                            stDetail = stDetail & " "
                            ' The key built just above is the trimmed code, the account number and
                            ' SystemTAcctID run together, e.g. code "LB2", AccountNumber "10045"
                            ' and SystemTAcctID "7" give "LB2100457". It overwrites stSystemAcct,
                            ' so the client-level key is no longer held once the first transaction
                            ' account is processed.
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stSystemAcct, 20, CChar(" ")))							          'DDA Number
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stFirstName1, 20, CChar(" ")))					'Name 1
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")							'DDA Sequence Number
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stLastName1, 20, CChar(" ")))					'Name 2
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress1, 30, CChar(" ")))						        'Address 1
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress2, 30, CChar(" ")))						        'Address 2
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCity, 20, CChar(" ")))							        'Address 3
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stState, 2, CChar(" ")))			                    'State Code
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stZip, 10, CChar(" ")))
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCountry, 20, CChar(" ")))
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight("    ", 20, CChar(" ")))							'Account Number Type
                            stDetail = stDetail & " "
                            stDetail = stDetail & stBalance
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")									'Account Virtual DDA
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")								'Account User Field 1
                            sw.WriteLine(ClearStringOfSpecialChars(stDetail))

                            ' Enable the write of second client spouse
                            If Not stFirstName2 = "" And Not stLastName2 = "" Then

                                ' Spouse record for this transaction account, under the same
                                ' both-names condition as at client level.
                                stDetail = xNullFunctions.dblQNull("A")				              'Transaction Source
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stSystemAcct, 20, CChar(" ")))							          'DDA Number
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stFirstName2, 20, CChar(" ")))					'Name 1
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull("")							'DDA Sequence Number
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stLastName2, 20, CChar(" ")))					'Name 2
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress1, 30, CChar(" ")))						        'Address 1
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress2, 30, CChar(" ")))						        'Address 2
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCity, 20, CChar(" ")))							        'Address 3
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stState, 2, CChar(" ")))			                    'State Code
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stZip, 10, CChar(" ")))
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCountry, 20, CChar(" ")))
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull(PadRight("    ", 20, CChar(" ")))							'Account Number Type
                                stDetail = stDetail & " "
                                stDetail = stDetail & stBalance
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull("")									'Account Virtual DDA
                                stDetail = stDetail & " "
                                stDetail = stDetail & xNullFunctions.dblQNull("")								'Account User Field 1
                                sw.WriteLine(ClearStringOfSpecialChars(stDetail))
                            End If


                            ' Each transaction-account key of a held client is added to the hold
                            ' file and counted, in addition to the client-level key already
                            ' written above.
                            If bHold = True Then
                                ' Stamp out a client account to a file that will be used to set the client hold flag in the database.
                                stDetail = stSystemAcct
                                sws.WriteLine(stDetail)
                                ii = ii + 1

                            End If

                        Next      'For Each dArrayTA As DataRow In dra

                    End If
                End If

                'PRIOR CLIENT ACCOUNT VALIDATION CODE............................................................
                If bIncludePrior = True Then
                    ' The prior section runs independently of the current one: it needs only a
                    ' non-empty PriorAccountNumber, ignores AccountNumbersRun, and writes no
                    ' per-transaction-account records.
                    If xNullFunctions.sNull(dr.Item("PriorAccountNumber")) <> "" Then
                        Dim stSystemPriorAcct As String

                        stSystemPriorAcct = ""
                        ' The key is the trimmed LockBoxID followed by PriorAccountNumber, e.g.
                        ' "LB1" and "9001" give "LB19001"; PCGT overrides are not consulted here.
                        stSystemPriorAcct = xNullFunctions.sNull(dr.Item("LockBoxID")).Trim & xNullFunctions.sNull(dr.Item("PriorAccountNumber"))			        'Old Acct Num 


                        ' Same 15-field layout as the current-account records, with the prior key
                        ' in the DDA field and the same names, address and balance.
                        stDetail = xNullFunctions.dblQNull("A")				              'Transaction Source
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stSystemPriorAcct, 20, CChar(" ")))							          'DDA Number
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stFirstName1, 20, CChar(" ")))					'Name 1
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull("")							'DDA Sequence Number
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stLastName1, 20, CChar(" ")))					'Name 2
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress1, 30, CChar(" ")))						        'Address 1
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress2, 30, CChar(" ")))						        'Address 2
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCity, 20, CChar(" ")))							        'Address 3
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stState, 2, CChar(" ")))			                    'State Code
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stZip, 10, CChar(" ")))
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCountry, 20, CChar(" ")))
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight("    ", 20, CChar(" ")))							'Account Number Type
                        stDetail = stDetail & " "
                        stDetail = stDetail & stBalance
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull("")									'Account Virtual DDA
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull("")					'Account User Field 1
                        sw.WriteLine(ClearStringOfSpecialChars(stDetail))
                        ' Enable the write of second client spouse
                        If Not stFirstName2 = "" And Not stLastName2 = "" Then

                            ' Spouse record for the prior key, written only when both
                            ' second-person names are present.
                            stDetail = xNullFunctions.dblQNull("A")				              'Transaction Source
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stSystemPriorAcct, 20, CChar(" ")))							          'DDA Number
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stFirstName2, 20, CChar(" ")))					'Name 1
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")							'DDA Sequence Number
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stLastName2, 20, CChar(" ")))					'Name 2
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress1, 30, CChar(" ")))						        'Address 1
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress2, 30, CChar(" ")))						        'Address 2
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCity, 20, CChar(" ")))							        'Address 3
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stState, 2, CChar(" ")))			                    'State Code
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stZip, 10, CChar(" ")))
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCountry, 20, CChar(" ")))
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight("    ", 20, CChar(" ")))							'Account Number Type
                            stDetail = stDetail & " "
                            stDetail = stDetail & stBalance
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")									'Account Virtual DDA
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")					'Account User Field 1
                            sw.WriteLine(ClearStringOfSpecialChars(stDetail))
                        End If

                        ' A held client's prior key goes to the hold file too, so one client can
                        ' contribute several hold lines across the sections.
                        If bHold = True Then
                            ' Stamp out a client account to a file that will be used to set the client hold flag in the database.
                            stDetail = stSystemPriorAcct
                            sws.WriteLine(stDetail)
                            ii = ii + 1

                        End If


                    End If
                End If


                'ACCOUNT NUMBER2 RUN VALIDATION CODE............................................................
                If bIncludeAccount2 = True Then
                    ' The second-account section is gated only by bIncludeAccount2 and a non-empty
                    ' AccountNumber2, so one client can appear under up to three distinct key
                    ' families in the same file.
                    If xNullFunctions.sNull(dr.Item("AccountNumber2")) <> "" Then
                        Dim stSystemAccount2 As String

                        stSystemAccount2 = ""
                        ' The key is the trimmed LockBoxID plus AccountNumber2, built the same way
                        ' as the prior key and without any PCGT lookup.
                        stSystemAccount2 = xNullFunctions.sNull(dr.Item("LockBoxID")).Trim & xNullFunctions.sNull(dr.Item("AccountNumber2"))        'Acct Num 2


                        ' Same record layout once more, carrying the second-account key in the DDA
                        ' field.
                        stDetail = xNullFunctions.dblQNull("A")				              'Transaction Source
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stSystemAccount2, 20, CChar(" ")))							          'DDA Number
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stFirstName1, 20, CChar(" ")))					'Name 1
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull("")							'DDA Sequence Number
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stLastName1, 20, CChar(" ")))					'Name 2
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress1, 30, CChar(" ")))						        'Address 1
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress2, 30, CChar(" ")))						        'Address 2
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCity, 20, CChar(" ")))							        'Address 3
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stState, 2, CChar(" ")))			                    'State Code
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stZip, 10, CChar(" ")))
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCountry, 20, CChar(" ")))
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull(PadRight("    ", 20, CChar(" ")))							'Account Number Type
                        stDetail = stDetail & " "
                        stDetail = stDetail & stBalance
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull("")									'Account Virtual DDA
                        stDetail = stDetail & " "
                        stDetail = stDetail & xNullFunctions.dblQNull("")					'Account User Field 1
                        sw.WriteLine(ClearStringOfSpecialChars(stDetail))


                        ' Enable the write of second client spouse
                        If Not stFirstName2 = "" And Not stLastName2 = "" Then

                            ' Spouse record for the second-account key, under the same both-names
                            ' condition.
                            stDetail = xNullFunctions.dblQNull("A")				              'Transaction Source
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stSystemAccount2, 20, CChar(" ")))							          'DDA Number
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stFirstName2, 20, CChar(" ")))					'Name 1
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")							'DDA Sequence Number
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stLastName2, 20, CChar(" ")))					'Name 2
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress1, 30, CChar(" ")))						        'Address 1
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stAddress2, 30, CChar(" ")))						        'Address 2
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCity, 20, CChar(" ")))							        'Address 3
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stState, 2, CChar(" ")))			                    'State Code
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stZip, 10, CChar(" ")))
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight(stCountry, 20, CChar(" ")))
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull(PadRight("    ", 20, CChar(" ")))							'Account Number Type
                            stDetail = stDetail & " "
                            stDetail = stDetail & stBalance
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")									'Account Virtual DDA
                            stDetail = stDetail & " "
                            stDetail = stDetail & xNullFunctions.dblQNull("")					'Account User Field 1
                            sw.WriteLine(ClearStringOfSpecialChars(stDetail))
                        End If


                        ' The held client's second-account key is written and counted like the
                        ' others.
                        If bHold = True Then
                            ' Stamp out a client account to a file that will be used to set the client hold flag in the database.
                            stDetail = stSystemAccount2
                            sws.WriteLine(stDetail)
                            ii = ii + 1
                        End If


                    End If
                End If

            Next      'For Each dr As DataRow In dsValidations.Tables("Clients").Rows

            ' The main writer is flushed before its stream so that buffered text reaches the file.
            ' Closing the writer also closes tFile, so the later Close and Dispose calls on tFile
            ' act on an already closed stream.
            sw.Flush()
            tFile.Flush()
            sw.Close()
            tFile.Close()
            sw.Dispose()
            tFile.Dispose()

            ' The hold file is finished in the same order, after the main file, so an exception
            ' while closing the main file jumps to the Catch before this step runs.
            sws.Flush()
            tFiles.Flush()
            sws.Close()
            tFiles.Close()
            sws.Dispose()
            tFiles.Dispose()

            ' ii is still zero here only when no key of any held client was written in any
            ' section.
            If ii = 0 Then
                STOPFileoutputPath = ""
            End If


        Catch ex As Exception
            ' Any exception raised while opening files, reading columns, filtering tables or
            ' writing ends the run here, with its message in erMsg and a False result.
            erMsg = ex.Message
            Return False

        Finally

        End Try

        ' Reached only after the client loop has completed and both files have been closed.
        Return True
    End Function

#End Region

End Class
