' Writes a comma-separated lockbox validation file: a header row holding the management company's
' Paylease ID and today's date, then one or more rows for each client in the Clients table of
' dsValidations. Each client gets up to two passes, first under the primary resident's names and
' then under a distinct second resident's. Within a pass, the flags decide which lines are
' written: the current-account line, Account2 lines and a prior-account line. Both the current and
' Account2 lines can be followed by one line per matching transaction-account row from
' dsTransAccounts, and lockbox codes can be overridden per transaction account from the PCGT
' table. Failures while writing come back as False with erMsg set, and timing is logged on every
' exit.
Imports EO.Pdf
Imports CaliberData
Imports AlmeVo
Imports System.IO
Imports System.IO.StringWriter

Partial Public Class LockboxValidationFile

    ''' <summary>
    ''' Returns True once every client row has been written and the file closed. Returns False with
    ''' erMsg set when the company ID query fails or anything during the write throws.
    ''' bRemoveTAcctExtension suppresses the per-transaction-account lines entirely.
    ''' bIncludeCurrent, bIncludeAccount2 and bIncludePrior switch the three line kinds
    ''' independently. The connection arguments are used only for the single settings query.
    ''' </summary>
    Private Function OutputLockboxPayleaseStyleWithSecondaryResidentID(ByVal outputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet,
                                    ByVal bRemoveTAcctExtension As Boolean,
                                    ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, ByVal bIncludeAccount2 As Boolean,
                                    ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean

        ' Logs entry with the method, the "AR.Create Validation File" label and every argument.
        ' The matching Log call sits in the outer Finally, so each exit path, including early
        ' False returns and rethrows, is timed by swTimer.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURLStr, cnType, erMsg}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        ' Declared outside the inner Try so that its Finally can dispose whatever was opened
        ' before a failure.
        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing
        Try
            Try
                ' Data access object used only for the scalar settings query below.
                Dim clsLocal As New CaliberData.Data(cnString, wsURLStr, cnType)
                ' FileMode.Create replaces any existing file at outputPath, so the file is emptied
                ' before the settings query runs. If that query fails, the method returns False
                ' and an empty file remains.
                fs = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
                sw = New StreamWriter(fs)
                Dim sSql As String = ""
                Dim sPayleaseMgmtCoID As String = ""

                sSql = "SELECT PayleaseMgmtCoID from MgmtCoSettings"
                ' SelectScalarString fills sPayleaseMgmtCoID and erMsg by reference. A False
                ' result returns at once, and the inner Finally still disposes the writer and
                ' stream.
                If Not clsLocal.SelectScalarString(sSql, sPayleaseMgmtCoID, erMsg) Then
                    Return False
                End If

                'HEADER ROW IS: '12345,02-09-2017

                Dim iResidentSeq As Integer = 0

                ' The header has exactly two fields: the company ID and DateTime.Today formatted
                ' by ToShortDateString. That format follows the current culture, so the date
                ' layout depends on the machine's regional settings.
                sw.WriteLine(xNullFunctions.dblQNull(sPayleaseMgmtCoID) & "," & xNullFunctions.dblQNull(DateTime.Today.ToShortDateString))

                ' Every Clients row must carry the columns read below: Entity, the name columns,
                ' the account numbers, LockBoxID, Balance, the addresses, Hold, Email, ClientID,
                ' GroupID and AccountNumbersRun. A missing one makes the DataRow indexer throw,
                ' which the inner Catch turns into a False return with the file partly written.
                ' ContactID is the only optional column.
                For Each oRow As DataRow In dsValidations.Tables("Clients").Rows

                    Dim sLockboxID As String = ""
                    Dim sAcctNbr As String = ""
                    Dim decBal As Decimal = 0
                    Dim sBal As String = ""
                    Dim sOutRow As String = ""
                    Dim sHold As String = ""
                    Dim sFirstResidentName1 As String = ""
                    Dim sEntityName As String = ""
                    Dim sFirstResidentName2 As String = ""
                    Dim sLastResidentName2 As String = ""

                    ' A non-empty Entity marks the client as an entity. Its name goes in the
                    ' last-name column, the first-name column stays empty and no second-resident
                    ' names are read, which limits the client to one pass of the loop below.
                    If Not xNullFunctions.sNull(oRow("Entity"), , True) = "" Then
                        sEntityName = xNullFunctions.sNull(oRow("Entity"), , True)
                        iResidentSeq = 0
                    Else
                        ' For a person, the last-name column takes LastName1, or DisplayName when
                        ' LastName1 is empty. FirstName2 and LastName2 are kept for the second
                        ' pass.
                        sFirstResidentName1 = xNullFunctions.sNull(oRow("FirstName1"), , True)
                        If xNullFunctions.sNull(oRow("LastName1"), , True) = "" Then
                            sEntityName = xNullFunctions.sNull(oRow("DisplayName"), , True)
                        Else
                            sEntityName = xNullFunctions.sNull(oRow("LastName1"), , True)
                        End If
                        sFirstResidentName2 = xNullFunctions.sNull(oRow("FirstName2"), , True)
                        sLastResidentName2 = xNullFunctions.sNull(oRow("LastName2"), , True)
                    End If
                    ' These two hold the names written into every line of the current pass. They
                    ' start as the primary resident's names and are swapped for the second
                    ' resident's at the end of the first pass.
                    Dim sCurrFirstResidentName1 As String = sFirstResidentName1
                    Dim sCurrEntityName As String = sEntityName

                    ' Sequence 0 tags lines for the primary resident and 1 tags lines for the
                    ' second resident. The value reaches the file only through the ContactID
                    ' field.
                    iResidentSeq = 0

                    'ok, lets try this if bincludecurrent = true then create record for primary info
                    'then check for secondary tacctids then output those instead
                    'then if bincludeaccount2 is = true then create one for account2
                    Dim bContinue As Boolean = True
                    ' Runs at most twice per client. Example: FirstName1 "Ann", LastName1 "Lee",
                    ' FirstName2 "Bob", LastName2 "Lee" gives a pass as Ann Lee with sequence 0,
                    ' then a pass as Bob Lee with sequence 1. After that the names equal the
                    ' second resident's and the loop stops. With no second resident, or for an
                    ' entity, the names become empty after the first pass and the loop stops
                    ' there.
                    While bContinue
                        If bIncludeCurrent Then
                            Dim sCurrLine As String = ""

                            ' Current-account line: one row for AccountNumber with the client's
                            ' own LockBoxID, written before any transaction-account rows for the
                            ' same account.
                            sAcctNbr = xNullFunctions.sNull(oRow("AccountNumber"), , True)
                            sLockboxID = xNullFunctions.sNull(oRow("LockBoxID"), , True)

                            sAcctNbr = PadLeft(sAcctNbr, 16)
                            decBal = xNullFunctions.decNull(oRow("Balance"))

                            ' Zero and negative balances are written as "0", so -12.50 becomes 0.
                            ' A positive balance such as 125.75 is written by Decimal.ToString,
                            ' which uses the current culture's decimal separator.
                            If decBal <= 0 Then
                                sBal = "0"
                            Else
                                sBal = decBal.ToString
                            End If

                            ' Field order is the same for every line kind: lockbox, account,
                            ' last/entity name, first name, display name, balance, property
                            ' address, city, state, zip, mailing address, mailing city, mailing
                            ' state, mailing zip, hold, email, then the optional ContactID field.
                            ' Each value is passed through Truncate with the limit shown and then
                            ' through dblQNull before its comma is added.
                            sCurrLine = xNullFunctions.dblQNull(Truncate(sLockboxID, 10)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(sAcctNbr, 20)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(sCurrEntityName, 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(sCurrFirstResidentName1, 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("DisplayName"), , True), 100)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(sBal) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(GetAddress1(oRow), 100)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("City"), , True), 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("State"), , True), 20)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("ZipCode"), , True), 15)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(oRow), 100)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingCity"), , True), 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingState"), , True), 20)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingZip"), , True), 25)) & ","
                            sHold = ""
                            If xNullFunctions.bNull(oRow("Hold"), , True) Then
                                sHold = "Y"
                            Else
                                sHold = "N"
                            End If
                            ' The Hold field is written as HOLD when the client's Hold flag is
                            ' set, and as an empty value otherwise.
                            If xNullFunctions.bNull(oRow("Hold"), , True) Then
                                sHold = "HOLD"
                            Else
                                sHold = ""
                            End If
                            sCurrLine &= xNullFunctions.dblQNull(sHold) & ","
                            ' Email is the last fixed field and takes no trailing comma, so a
                            ' comma is added only in front of the optional ContactID field.
                            sCurrLine &= xNullFunctions.dblQNull(xNullFunctions.sNull(oRow("Email"), , True))
                            ' The ContactID field appears only when the Clients table has that
                            ' column, giving 17 fields instead of 16. Its value joins the contact
                            ' ID and the resident sequence with a pipe, so contact 4521 on the
                            ' second pass becomes 4521|1.
                            If oRow.Table.Columns.Contains("ContactID") Then
                                sCurrLine &= "," & xNullFunctions.dblQNull(xNullFunctions.iNull(oRow("ContactID"), , True) & "|" & iResidentSeq.ToString())
                            End If
                            ' ClearStringOfSpecialChars runs over the whole assembled line, commas
                            ' included, just before the line is written.
                            sw.WriteLine(ClearStringOfSpecialChars(sCurrLine))

                            ' When extensions are kept, each transaction-account row for the
                            ' client adds one more line with a suffixed account number. A client
                            ' with three TA rows therefore yields four current-account lines per
                            ' pass.
                            If Not bRemoveTAcctExtension Then
                                Dim aPrimary() As DataRow
                                ' The filter is built by concatenating the ClientID value into the
                                ' expression. A client with no TA rows produces no extra lines.
                                aPrimary = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(oRow("ClientID"), 1, True))

                                For Each PrimaryRow As DataRow In aPrimary


                                    ' Inside this branch bRemoveTAcctExtension is False, so both
                                    ' IIf calls always take the suffix. With AccountNumbersRun
                                    ' set, SystemTAcctID is appended with no separator; otherwise
                                    ' a hyphen and Ensure2Digits of TAcctID are appended.
                                    If xNullFunctions.bNull(oRow("AccountNumbersRun"), , True) Then
                                        sAcctNbr = xNullFunctions.sNull(oRow("AccountNumber"), , True) & IIf(bRemoveTAcctExtension, "", xNullFunctions.sNull(PrimaryRow("SystemTAcctID"), , True))
                                    Else
                                        sAcctNbr = xNullFunctions.sNull(oRow("AccountNumber"), , True) & IIf(bRemoveTAcctExtension, "", "-" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(PrimaryRow("TAcctID"), , True)))
                                    End If
                                    ' Reset to the client's lockbox ID for each TA row, so an
                                    ' override taken from a previous row does not carry over.
                                    sLockboxID = xNullFunctions.sNull(oRow("LockBoxID"), , True)

                                    ' PCGT rows set at group level for the same client, group and
                                    ' transaction account supply an overriding LockboxCode. When
                                    ' several match, the last one in the Select result wins; with
                                    ' none, the client's LockBoxID stays.
                                    Dim ParRow() As DataRow = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(oRow("ClientID"), , True) & " AND GroupID = " & xNullFunctions.iNull(oRow("GroupID"), , True) & " AND TAcctID = " & xNullFunctions.iNull(PrimaryRow("TAcctID"), , True))

                                    For Each ParR As DataRow In ParRow
                                        sLockboxID = xNullFunctions.sNull(ParR("LockboxCode"), , True)
                                    Next

                                    sAcctNbr = PadLeft(sAcctNbr, 16)
                                    ' Balance still comes from the client row, not the TA row, so
                                    ' every suffixed line repeats the client's balance.
                                    decBal = xNullFunctions.decNull(oRow("Balance"))

                                    If decBal <= 0 Then
                                        sBal = "0"
                                    Else
                                        sBal = decBal.ToString
                                    End If

                                    ' The suffixed line uses the same field layout and
                                    ' current-pass names as the plain current-account line; only
                                    ' the account number and possibly the lockbox differ.
                                    sCurrLine = xNullFunctions.dblQNull(Truncate(sLockboxID, 10)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(sAcctNbr, 20)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(sCurrEntityName, 50)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(sCurrFirstResidentName1, 50)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("DisplayName"), , True), 100)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(sBal) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(GetAddress1(oRow), 100)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("City"), , True), 50)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("State"), , True), 20)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("ZipCode"), , True), 15)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(oRow), 100)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingCity"), , True), 50)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingState"), , True), 20)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingZip"), , True), 25)) & ","
                                    sHold = ""
                                    If xNullFunctions.bNull(oRow("Hold"), , True) Then
                                        sHold = "Y"
                                    Else
                                        sHold = "N"
                                    End If
                                    If xNullFunctions.bNull(oRow("Hold"), , True) Then
                                        sHold = "HOLD"
                                    Else
                                        sHold = ""
                                    End If
                                    sCurrLine &= xNullFunctions.dblQNull(sHold) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(xNullFunctions.sNull(oRow("Email"), , True))
                                    If oRow.Table.Columns.Contains("ContactID") Then
                                        sCurrLine &= "," & xNullFunctions.dblQNull(xNullFunctions.iNull(oRow("ContactID"), , True) & "|" & iResidentSeq.ToString())
                                    End If
                                    sw.WriteLine(ClearStringOfSpecialChars(sCurrLine))
                                Next

                            End If
                        End If

                        ' Account2 lines are written whenever AccountNumber2 is non-empty and
                        ' bIncludeAccount2 is set, regardless of bIncludeCurrent. They reuse the
                        ' client's LockBoxID, Balance and current-pass names.
                        If Not xNullFunctions.sNull(oRow("AccountNumber2"), , True) = "" And bIncludeAccount2 = True Then

                            Dim sCurrLine As String

                            sLockboxID = xNullFunctions.sNull(oRow("LockBoxID"), , True)
                            sAcctNbr = xNullFunctions.sNull(oRow("AccountNumber2"), , True)
                            sAcctNbr = PadLeft(sAcctNbr, 16)
                            decBal = xNullFunctions.decNull(oRow("Balance"))

                            sBal = ""
                            If decBal <= 0 Then
                                sBal = "0"
                            Else
                                sBal = decBal.ToString
                            End If

                            sCurrLine = ""

                            sCurrLine = xNullFunctions.dblQNull(Truncate(sLockboxID, 10)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(sAcctNbr, 20)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(sCurrEntityName, 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(sCurrFirstResidentName1, 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("DisplayName"), , True), 100)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(sBal) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(GetAddress1(oRow), 100)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("City"), , True), 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("State"), , True), 20)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("ZipCode"), , True), 15)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(oRow), 100)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingCity"), , True), 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingState"), , True), 20)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingZip"), , True), 25)) & ","
                            ' Here Hold goes straight to HOLD or an empty value, matching the
                            ' other line kinds.
                            sHold = ""
                            If xNullFunctions.bNull(oRow("Hold"), , True) Then
                                sHold = "HOLD"
                            Else
                                sHold = ""
                            End If
                            sCurrLine &= xNullFunctions.dblQNull(sHold) & ","
                            sCurrLine &= xNullFunctions.dblQNull(xNullFunctions.sNull(oRow("Email"), , True))
                            If oRow.Table.Columns.Contains("ContactID") Then
                                sCurrLine &= "," & xNullFunctions.dblQNull(xNullFunctions.iNull(oRow("ContactID"), , True) & "|" & iResidentSeq.ToString())
                            End If
                            sw.WriteLine(ClearStringOfSpecialChars(sCurrLine))

                            ' Account2's TA lines always append a hyphen and Ensure2Digits of
                            ' TAcctID to AccountNumber2. Unlike the current-account lines,
                            ' AccountNumbersRun is not consulted.
                            If Not bRemoveTAcctExtension Then
                                Dim aPrimary() As DataRow
                                aPrimary = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(oRow("ClientID"), 1, True))

                                For Each PrimaryRow As DataRow In aPrimary


                                    sAcctNbr = xNullFunctions.sNull(oRow("AccountNumber2"), , True) & IIf(bRemoveTAcctExtension, "", "-" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(PrimaryRow("TAcctID"), , True)))
                                    sLockboxID = xNullFunctions.sNull(oRow("LockBoxID"), , True)

                                    ' Same PCGT lockbox override as for the current account, keyed
                                    ' on this TA row's TAcctID.
                                    Dim ParRow() As DataRow = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(oRow("ClientID"), , True) & " AND GroupID = " & xNullFunctions.iNull(oRow("GroupID"), , True) & " AND TAcctID = " & xNullFunctions.iNull(PrimaryRow("TAcctID"), , True))

                                    For Each ParR As DataRow In ParRow
                                        sLockboxID = xNullFunctions.sNull(ParR("LockboxCode"), , True)
                                    Next

                                    sAcctNbr = PadLeft(sAcctNbr, 16)
                                    decBal = xNullFunctions.decNull(oRow("Balance"))

                                    If decBal <= 0 Then
                                        sBal = "0"
                                    Else
                                        sBal = decBal.ToString
                                    End If
                                    sCurrLine = xNullFunctions.dblQNull(Truncate(sLockboxID, 10)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(sAcctNbr, 20)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(sCurrEntityName, 50)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(sCurrFirstResidentName1, 50)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("DisplayName"), , True), 100)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(sBal) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(GetAddress1(oRow), 100)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("City"), , True), 50)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("State"), , True), 20)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("ZipCode"), , True), 15)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(oRow), 100)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingCity"), , True), 50)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingState"), , True), 20)) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingZip"), , True), 25)) & ","
                                    sHold = ""
                                    If xNullFunctions.bNull(oRow("Hold"), , True) Then
                                        sHold = "Y"
                                    Else
                                        sHold = "N"
                                    End If
                                    If xNullFunctions.bNull(oRow("Hold"), , True) Then
                                        sHold = "HOLD"
                                    Else
                                        sHold = ""
                                    End If
                                    sCurrLine &= xNullFunctions.dblQNull(sHold) & ","
                                    sCurrLine &= xNullFunctions.dblQNull(xNullFunctions.sNull(oRow("Email"), , True))
                                    If oRow.Table.Columns.Contains("ContactID") Then
                                        sCurrLine &= "," & xNullFunctions.dblQNull(xNullFunctions.iNull(oRow("ContactID"), , True) & "|" & iResidentSeq.ToString())
                                    End If
                                    sw.WriteLine(ClearStringOfSpecialChars(sCurrLine))
                                Next
                            End If

                        End If

                        ' The prior-account line is a single row for PriorAccountNumber, written
                        ' on each pass when bIncludePrior is set and the value is non-empty. No
                        ' transaction-account lines are added for it.
                        If Not xNullFunctions.sNull(oRow("PriorAccountNumber"), , True) = "" And bIncludePrior = True Then

                            Dim sCurrLine As String

                            sLockboxID = xNullFunctions.sNull(oRow("LockBoxID"), , True)
                            sAcctNbr = xNullFunctions.sNull(oRow("PriorAccountNumber"), , True)
                            sAcctNbr = PadLeft(sAcctNbr, 16)
                            decBal = xNullFunctions.decNull(oRow("Balance"))

                            sBal = ""
                            If decBal <= 0 Then
                                sBal = "0"
                            Else
                                sBal = decBal.ToString
                            End If

                            sCurrLine = ""

                            sCurrLine = xNullFunctions.dblQNull(Truncate(sLockboxID, 10)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(sAcctNbr, 20)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(sCurrEntityName, 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(sCurrFirstResidentName1, 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("DisplayName"), , True), 100)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(sBal) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(GetAddress1(oRow), 100)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("City"), , True), 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("State"), , True), 20)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("ZipCode"), , True), 15)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(oRow), 100)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingCity"), , True), 50)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingState"), , True), 20)) & ","
                            sCurrLine &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oRow("MailingZip"), , True), 25)) & ","
                            sHold = ""
                            If xNullFunctions.bNull(oRow("Hold"), , True) Then
                                sHold = "HOLD"
                            Else
                                sHold = ""
                            End If
                            sCurrLine &= xNullFunctions.dblQNull(sHold) & ","
                            sCurrLine &= xNullFunctions.dblQNull(xNullFunctions.sNull(oRow("Email"), , True))
                            If oRow.Table.Columns.Contains("ContactID") Then
                                sCurrLine &= "," & xNullFunctions.dblQNull(xNullFunctions.iNull(oRow("ContactID"), , True) & "|" & iResidentSeq.ToString())
                            End If
                            sw.WriteLine(ClearStringOfSpecialChars(sCurrLine))

                        End If


                        'now if bincludeaccount2 is false or has no account2 then check for sec-- if there is any carry on ...

                        If sCurrFirstResidentName1 <> sFirstResidentName2 Or sCurrEntityName <> sLastResidentName2 Then
                            ' Reached when either current name differs from the second resident's,
                            ' so the next pass uses FirstName2 and LastName2 with sequence 1. On
                            ' the second pass both names already match, and the Else ends the
                            ' loop.
                            sCurrFirstResidentName1 = sFirstResidentName2
                            sCurrEntityName = sLastResidentName2
                            iResidentSeq = 1
                        Else
                            bContinue = False
                        End If

                        ' Ends the loop after the first pass when both second-resident names are
                        ' empty, which covers entities and clients without a co-resident. A second
                        ' resident with only one name part still gets a pass.
                        If sCurrFirstResidentName1 = "" And sCurrEntityName = "" Then
                            bContinue = False
                        End If

                    End While

                    If sCurrFirstResidentName1 <> sFirstResidentName2 Or sCurrEntityName <> sLastResidentName2 Then
                        sCurrFirstResidentName1 = sFirstResidentName2
                        sCurrEntityName = sLastResidentName2
                        iResidentSeq = 1
                    Else
                        bContinue = False
                    End If

                    If sCurrFirstResidentName1 = "" And sCurrEntityName = "" Then
                        bContinue = False
                    End If


                Next

                ' On success the writer is flushed into the stream, then the stream is flushed,
                ' and both are closed. Closing the StreamWriter also closes the FileStream it
                ' wraps.
                sw.Flush()
                fs.Flush()
                sw.Close()
                fs.Close()
                sw.Dispose()
                fs.Dispose()

            Catch ex As Exception
                ' Any exception while building or writing lines is reported through erMsg and a
                ' False return rather than thrown. Lines already handed to the writer are flushed
                ' to the file when the writer is disposed in Finally.
                erMsg = ex.Message
                Return False
            Finally
                ' Runs on success, on the early False return and after a caught exception. Calling
                ' Dispose again on streams that are already closed raises no error.
                If sw IsNot Nothing Then sw.Dispose()
                If fs IsNot Nothing Then fs.Dispose()
            End Try

            Return True
        Catch exFault As Exception
            ' Reached only by exceptions that escape the inner block, such as from its Finally.
            ' The fault is logged and the exception rethrown unchanged.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exFault)
            Throw
        Finally
            swTimer.Stop()
            ' Logs the elapsed milliseconds under the same label used at entry, after the
            ' stopwatch is stopped.
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swTimer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function

End Class
