' Produces one account's statement output during a statement run, in a mode chosen by the form's
' radio buttons: queued vendor statement objects for a custom coupon format, PDF statements that
' can be stored, e-mailed and batched, or files and objects for an automated print provider. The
' account's transaction rows are first reduced to one delivery choice per contact and an e-mail
' send list, and a hold test may stop all output for the account. Each branch then runs a print
' routine for each contact, usually once per account type as well, inside _syncLock, and adds the
' results to the shared lists passed in. Finally the account's mailed PDF readers are stored in a
' sparse queue at its sort index. The call whose slot lets the queue advance writes every
' consecutive finished slot to the batch, in order.
Imports DevExpress.XtraEditors
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.PCShare
Imports System.Data.OleDb
Imports System.IO
Imports ThirdPartyPrinting
Imports EmailLibrary.Classes
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CommonClasses
Imports CaliberData

Partial Public Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Produces the output for one account row (dr) in the chosen mode: vendor statement objects,
    ''' PDFs, or files for an automated print provider. It also e-mails contacts who chose e-mail.
    ''' Many ByRef and list arguments are shared between calls. They are written only inside
    ''' SyncLock _syncLock, and sortIndex fixes where this account's PDFs fall in the batch.
    ''' </summary>
    Private Sub ProcessGroup(ByVal sortIndex As Integer, ByRef pdfQueue As SparseVector(Of List(Of PdfReader)), ByVal batchStatements As Boolean, ByVal bLimitToMinMax As Boolean, ByVal dmin As Decimal, ByVal dmax As Decimal, ByVal bHardCopiesForAll As Boolean, ByVal bSavePDF As Boolean, ByVal bIgnoreHold As Boolean, ByVal bSendEmailStatements As Boolean, ByVal bIncludeEmailStatements As Boolean, ByVal pa As Assignment, ByRef lClientFiles As List(Of ClientFile), ByVal stadj As Common_Objects.StatementAdjustments, ByVal bDoubleNames As Boolean, ByVal arFiles As ArrayList, ByVal dsTAcct As DataSet, ByVal arSelectedTAccts As ArrayList, ByRef erMsg As String, ByRef dsTacctLockboxCode As DataSet, ByVal stmtStartDate As Date, ByVal stmtEndDate As Date, ByVal stmtDueDate As Date, ByVal bPrintAsInvoices As Boolean, ByVal bOverrideMailMatrix As Boolean, ByVal CouponNote As String, ByVal stments As Statements, ByRef filename As String, ByRef eMsg As String, ByVal mgmtCoNote As String, ByRef ClientNote As String, ByRef iCount As Integer, ByRef totStatementCount As Integer, ByVal curBank As Bank, ByVal CoupDR As DataRow, ByRef pdfDoc As iTextSharp.text.Document, ByRef batchPdfCopy As PdfCopy, ByVal arOptimalStatementObjs As ArrayList, ByVal arBankACountStatementObjects As ArrayList, ByVal arLetterStreamStatementObjects As ArrayList, ByVal arSouthDataStatementObjects As ArrayList, ByVal arPPPStatementObjects As ArrayList, ByVal filePath As String, ByRef arErrors As ArrayList, ByVal cot As Enums.CouponTypes, ByVal BACClientCode1 As String, ByVal BACClientCodeSuffix As String, ByRef maxTransactions As Integer, ByVal masterSendList As List(Of EmailLibrary.Classes.EmailAlertHelper), ByVal arIncludedGroups As ArrayList, ByRef remitAddress As String, ByRef PayableTo As String, ByVal curClientID As Integer, ByVal bIncludeCoupon As Boolean, ByVal ds As DataSet, ByVal dsTransactionData As DataSet, ByVal LateFeeFixedAmount As Decimal, ByVal LateFeePercentage As Decimal, ByVal LateFeeDays As Integer, ByVal ZeroBalanceStatements As Boolean, ByVal bSendACHStatements As Boolean, ByVal sMailCode As String, ByVal SDINumber As String, ByVal dn As Date, ByVal sendList As List(Of EmailLibrary.Classes.EmailAlertHelper), ByRef dr As DataRow, ByVal supportQRCodeURL As Boolean, ByRef pQRRequests As List(Of QRRequest), ByVal cynoViaScheduledPayments As List(Of Common_Objects.ScheduledPayments))
        ' Holds the readers for paper copies of this account. It stays empty unless the PDF mode
        ' adds a mailed contact, but it is always handed to the queue at the end.
        Dim lStatementPdfList As New List(Of PdfReader)

        ' Groups not in arIncludedGroups produce nothing here. They still reach the queue step
        ' below, so their sort slot gets filled.
        If arIncludedGroups.Contains(iNull(dr("GroupID"))) Then

            ' One entry per contact who receives this account's statement by e-mail, mail or both,
            ' in the order the contacts first appear in the transaction rows. Every output branch
            ' below walks this list, so it fixes the order in which a contact's objects, files and
            ' PDFs are produced for the account. When no row has either delivery flag the list
            ' stays empty, and the account produces nothing but its empty queue slot.
            Dim arhm As New List(Of ContactMMStatement)

            ' Set by the ACH and scheduled-payment checks below. It is later handed to the HOA
            ' mailer, PPP, advanced Optimal Output, South Data QR and alternate, and BankACount
            ' print routines. The Optimal Output, Letter Stream, South Data output and PDF
            ' routines do not take it. Its value is kept even when the account is not held,
            ' because bSendACHStatements lets automatic-payment accounts through.
            Dim hasACHAutomaticPayment As Boolean = False
            Dim isOnHold As Boolean = False
            ' The row's own hold flag is the starting point. The code below can clear it only
            ' through bIgnoreHold and can set it only through an active automatic payment. With
            ' bIgnoreHold off, a held row stays held whatever the ACH data says.
            isOnHold = CType(bNull(dr("StatementHold")), Boolean)
            ' With bIgnoreHold set, the ACH and scheduled-payment checks are skipped entirely.
            ' hasACHAutomaticPayment then stays False for every print call below.
            If bIgnoreHold Then
                isOnHold = False
            Else
                ' Holds this account's ACHDat rows only. An account with no rows there goes
                ' straight on to the scheduled-payment check.
                Dim sACHNotes As DataRow()
                ' When holds are not ignored, ds must contain an ACHDat table, or this Select
                ' fails on a missing table.
                sACHNotes = ds.Tables("ACHDat").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True))
                ' Example: a plan ending a month after the statement end date passes the first
                ' test. A plan ending a month before it, but later than the cut-off date, fails
                ' both tests and does not mark the account.
                For Each ACHnote As DataRow In sACHNotes
                    ' An ACH plan counts as active when it ends on or after the statement end
                    ' date. It also counts when its end date is on or before the fixed cut-off
                    ' date in the code, which is taken as having no real end. One match is enough.
                    If dNull(ACHnote("EndDate")) >= stmtEndDate Or dNull(ACHnote("EndDate")) <= New Date(2001, 1, 1) Then
                        hasACHAutomaticPayment = True
                        Exit For
                    End If
                Next ACHnote

                'if not found with the ach data, try to check scheduled payments
                If Not hasACHAutomaticPayment AndAlso IsFormatAllowedForCynoViaScheduledPayments(cot) AndAlso cynoViaScheduledPayments IsNot Nothing Then
                    ' Reached only when no ACH plan matched, the coupon format allows it and a
                    ' scheduled-payment list was supplied. The rows come from dsTransactionData
                    ' rather than ds, the same data set the print routines later receive.
                    Dim transactions As DataRow() = dsTransactionData.Tables("TransactionData").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True))
                    ' Stops at the first transaction row that matches. An account with no
                    ' transaction rows is never marked by this check.
                    For Each transaction In transactions
                        ' A match on any one transaction row's account number, TAcctID and default
                        ' flag marks the account as on automatic payment.
                        If Common_Objects.Globals.MatchWithCynoViaAccountNumbers(sNull(transaction("AccountNumber")), CInt(iNull(transaction("TAcctID"))), bNull(transaction("IsDefaultTAcct")), cynoViaScheduledPayments) Then
                            hasACHAutomaticPayment = True
                            Exit For
                        End If
                    Next transaction
                End If

                ' Accounts on automatic payment are held only when ACH statements are not being
                ' sent. Otherwise they go through, with hasACHAutomaticPayment passed to the
                ' formats that take it.
                If bSendACHStatements = False Then
                    If hasACHAutomaticPayment Then
                        isOnHold = True
                    End If
                End If

            End If

            ' A held account skips the contact scan, the e-mail list and every output mode. It
            ' still reaches the queue step at the end with an empty list, so the batch can move
            ' past its slot.
            If Not isOnHold Then


                ' Local to one account. It stops the same address being queued twice for this
                ' account. Duplicates across accounts are left to the sendList and masterSendList
                ' checks.
                Dim sendEmail As New List(Of String)
                ' Only rows where the contact wants e-mail or mail are read, so a contact with
                ' neither flag never gets a statement.
                For Each dr2a As DataRow In dsTransactionData.Tables("TransactionData").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 0, True) & " AND (Email = 1 OR MailStatement = 1)").ToList
                    ' A contact marked for e-mail with no address, or any contact when the mail
                    ' matrix is overridden, is switched to mail only. The change is written back
                    ' into the shared TransactionData row, under the lock. That way the print
                    ' routines reading that table see the same choice as the contact object built
                    ' next.
                    If (bNull(dr2a("Email"), 0, True) AndAlso String.IsNullOrEmpty(sNull(dr2a("EmailAddress"), 0))) OrElse bOverrideMailMatrix Then
                        SyncLock _syncLock
                            dr2a("MailStatement") = True
                            dr2a("Email") = False
                        End SyncLock
                    End If
                    ' The contact's flags are read after the possible write-back above. An
                    ' overridden or address-less contact is therefore built here as Mail True and
                    ' Email False, and no send entry is made for it below.
                    Dim contact As New ContactMMStatement
                    contact.ContactID = iNull(dr2a("ContactID"))
                    contact.Email = bNull(dr2a("Email"))
                    contact.Mail = bNull(dr2a("MailStatement"))
                    contact.EmailAddress = (sNull(dr2a("EmailAddress")))

                    ' sendEmail keeps lower-cased addresses already queued for this account. Two
                    ' contacts with the same address, in any letter case, produce one send entry.
                    If bNull(dr2a("Email")) And bSendEmailStatements And Not sendEmail.Contains(contact.EmailAddress.ToLower) Then
                        'sendinglist info
                        Dim eah As New EmailLibrary.Classes.EmailAlertHelper
                        ' Manager, Name and ClientName on this helper later fill the [Manager],
                        ' [Name] and [ClientName] field codes when PDF mode sends the e-mail
                        ' itself.
                        eah.Manager = sNull(dr2a("Manager"))
                        If sNull(dr2a("r_DisplayName")) <> "" Then
                            eah.Name = sNull(dr2a("r_DisplayName"))
                        Else
                            ' A blank display name becomes "N/A", so the [Name] field code in the
                            ' e-mail is never empty.
                            eah.Name = "N/A"
                        End If
                        ' Unlike Name, ClientName gets no fallback text. A blank column leaves the
                        ' helper's default value in place.
                        If sNull(dr2a("ClientName")) <> "" Then
                            eah.ClientName = sNull(dr2a("ClientName"))
                        End If

                        eah.ContactID = iNull(dr2a("ContactID"))
                        eah.Email = contact.EmailAddress
                        ' The address is marked as used for this account whether or not the shared
                        ' list accepts the entry below. Later contacts of this account with the
                        ' same address are skipped either way.
                        sendEmail.Add(contact.EmailAddress.ToLower)
                        If bSendEmailStatements Or rdoPDF.Checked Then
                            SyncLock _syncLock
                                ' sendList may be shared with other calls. The lock and the
                                ' case-insensitive address check keep one entry per address.
                                If Not sendList.Exists(Function(s) s.Email.ToLower = eah.Email.ToLower) Then
                                    ' The entry carries the ContactID of the first contact seen
                                    ' with this address. PDF mode finds sends by ContactID, so
                                    ' another contact who shares the address has no entry of its
                                    ' own and is not e-mailed from there. That applies within this
                                    ' account, and to an account handled earlier with the same
                                    ' list.
                                    sendList.Add(eah)
                                End If
                            End SyncLock
                        End If
                    End If

                    ' arhm holds each ContactID once, even when the contact appears on several
                    ' transaction rows. The first row seen decides that contact's Email and Mail
                    ' flags.
                    If (bNull(dr2a("Email")) Or bNull(dr2a("MailStatement"))) AndAlso Not arhm.Exists(Function(s) s.ContactID = iNull(dr2a("ContactID"))) Then
                        arhm.Add(contact)
                    End If

                Next

                'cleanup
                GCwrap.Collect()
                ' Lets the form handle pending messages between accounts.
                Application.DoEvents()

                ' remitAddress and PayableTo are ByRef and filled only while remitAddress is still
                ' blank. The first account processed supplies them, and every later account reuses
                ' them. The result is three CRLF-separated lines when RemitAddress2 is blank and
                ' four when it is not. The last line reads "City, State  Zip", with two spaces
                ' before the zip.
                If remitAddress = "" Then
                    PayableTo = sNull(dr("LegalName"))
                    ' Example with placeholders: LegalName L, RemitAddress1 A1, blank
                    ' RemitAddress2, city C, state S and zip Z give L, CRLF, A1, CRLF, then "C, S
                    ' Z". A non-blank RemitAddress2 A2 adds A2 and its own CRLF after A1. IIf
                    ' evaluates both branches, which does no harm here because both are plain
                    ' strings.
                    remitAddress = remitAddress & _
                    sNull(dr("LegalName")) & Chr(13) & Chr(10) & _
                    sNull(dr("RemitAddress1")) & Chr(13) & Chr(10) & _
                    IIf(sNull(dr("RemitAddress2")) = "", "", sNull(dr("RemitAddress2")) & Chr(13) & Chr(10)) & _
                    sNull(dr("RemitCity")) & ", " & _
                    sNull(dr("RemitState")) & "  " & _
                    sNull(dr("RemitZip"))
                End If

                ' ClientNote is ByRef and is overwritten for every account, so it always holds the
                ' current account's note.
                ClientNote = sNull(dr("ClientStatementNote"))
                ' Custom coupon output. Each format adds statement objects to the lists passed in
                ' and leaves lStatementPdfList empty, so this account's queue slot carries no
                ' pages in this mode.
                If rdoOutput.Checked Then  'xml type display layout - custom
                    ' arTAcct lists the account types to print for this account. Every custom
                    ' format below iterates it, either as the outer loop or inside each contact.
                    Dim arTAcct As New ArrayList
                    ' Builds the distinct, non-zero TAcctIDs that appear in this account's
                    ' transactions and are also in the selected list. Each one gets its own
                    ' statement pass below.
                    Dim tkDRs As DataRow() = dsTransactionData.Tables("TransactionData").Select("UnitAccountID = " & iNull(iNull(dr("UnitAccountID")), 1, True))
                    ' Example: selected types {3, 5, 7} and rows with TAcctID 5, 0, 3, 5 and 9
                    ' give arTAcct {5, 3}. The 0 is dropped, the repeated 5 is kept once, 9 is not
                    ' selected, and the order is the order first seen. That order is the order in
                    ' which the per-type statements are produced.
                    For Each tkDR As DataRow In tkDRs
                        If Not arTAcct.Contains(iNull(tkDR("TAcctID"))) AndAlso (Not iNull(tkDR("TAcctID")) = 0) Then
                            If arSelectedTAccts.Contains(iNull(tkDR("TAcctID"))) Then 'only add it if it is already in the selected tacct array
                                arTAcct.Add(iNull(tkDR("TAcctID")))
                            End If
                        End If
                    Next
                    ' With no matching transactions and exactly one type selected, that single
                    ' type is still used, so the account gets a statement. With two or more
                    ' selected and none matching, the account produces nothing in this mode.
                    If arTAcct.Count = 0 And arSelectedTAccts.Count = 1 Then
                        ' This points arTAcct at the caller's list rather than copying it. The
                        ' loops below only read it, so the caller's list is left unchanged.
                        arTAcct = arSelectedTAccts
                    End If

                    ' bHasTransactions is passed to every print call in this mode and tested after
                    ' it. Nothing here resets it between calls, so each test sees whatever the
                    ' latest call left in it.
                    Dim bHasTransactions As Boolean = False
                    ' These start as Nothing and are replaced with new lists before each print
                    ' call that takes them.
                    Dim arTAcctContact As ArrayList = Nothing
                    Dim arMessages As ArrayList = Nothing

                    ' Each coupon format calls its own print routine and queues its own statement
                    ' object type. Paper output and e-mail are decided separately for every
                    ' contact.
                    If cot = Enums.CouponTypes.OptimalOutput Then
                        ' Outer loop over account types, inner loop over contacts. An e-mail
                        ' contact therefore reaches EmailPDF once per type. An account with no
                        ' types in arTAcct makes no print or e-mail calls at all in this format.
                        For Each TAcctID1 As Integer In arTAcct

                            Dim arFiles2 As New ArrayList
                            ' Print routines get only dsTransactionData, so ACH data is copied
                            ' into it once. A copy is needed because a DataTable cannot belong to
                            ' two DataSets at once.
                            If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                            ' Objects are queued type by type: every contact's object for the
                            ' first type comes before any object for the second.
                            For Each con As ContactMMStatement In arhm

                                ' Contacts without a positive ContactID get neither paper nor
                                ' e-mail.
                                If con.ContactID > 0 Then
                                    ' A paper copy is made for contacts who chose mail. E-mail
                                    ' contacts also get one when bIncludeEmailStatements asks for
                                    ' hard copies of e-mailed statements.
                                    If con.Mail = True Or (con.Email = True And bIncludeEmailStatements = True) Then 'need to print paper copy
                                        ' Fresh lists for each contact, so one contact's lines
                                        ' never leak into the next queued object.
                                        arFiles2 = New ArrayList
                                        arTAcctContact = New ArrayList
                                        arMessages = New ArrayList
                                        ' The print routine, the shared stments object and the
                                        ' shared output lists are used only under this lock. A
                                        ' message box raised inside it keeps other threads waiting
                                        ' until it is closed.
                                        SyncLock _syncLock
                                            ' ClientCode is upper-cased before it is passed. The
                                            ' remit fields go in one by one from the account row,
                                            ' not as the combined remitAddress built above. The
                                            ' lists passed here are the ones placed on the queued
                                            ' object when the call succeeds.
                                            If Not stments.PrintStatementByPeriodForOptimalOutput(bDoubleNames, curBank, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")), _
                                                            sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), _
                                                            stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, _
                                                            ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFiles2, arTAcctContact, arMessages, bHasTransactions, con.ContactID, dmin, dmax, bLimitToMinMax, MailMatrixDelivery.EmailEnableValue(con.Mail, con.Email, bSendEmailStatements, False), dsTacctLockboxCode, bPrintAsInvoices, eMsg) Then
                                                ' A failed print shows the message and queues
                                                ' nothing for this contact and type. The contact's
                                                ' e-mail step below still runs.
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                            Else
                                                ' Only statements with transactions are queued for
                                                ' the vendor file.
                                                If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim ooso As New OptimalOutsourceStatementObject
                                                    ' Each list was created fresh for this contact just
                                                    ' above, so the queued object shares none of its
                                                    ' lists with any other object.
                                                    ooso.ARTransactionItems = arTAcctContact
                                                    ooso.ARFileItems = arFiles2
                                                    ooso.ARMessages = arMessages
                                                    arOptimalStatementObjs.Add(ooso)
                                                End If
                                            End If
                                        End SyncLock
                                    End If

                                    'email
                                    If con.Email = True And bSendEmailStatements Then
                                        ' A False result shows eMsg, and the loop then moves on.
                                        ' One failed e-mail does not stop later contacts or types.
                                        If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                            MsgBox(eMsg, MsgBoxStyle.OkOnly, Nothing)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    ElseIf cot = Enums.CouponTypes.MailbyAccount Then
                        ' Same type-then-contact layout as Optimal Output, using the HOA mailer
                        ' routine. Its objects join the same arOptimalStatementObjs list, so the
                        ' two formats produce the same object shape.
                        For Each TAcctID1 As Integer In arTAcct
                            Dim arFiles2 As New ArrayList
                            If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                            For Each con As ContactMMStatement In arhm
                                If con.ContactID > 0 Then
                                    If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                        arFiles2 = New ArrayList
                                        arTAcctContact = New ArrayList
                                        arMessages = New ArrayList
                                        SyncLock _syncLock
                                            ' Unlike the Optimal Output call, the mail-matrix
                                            ' value here is built with True as the last argument.
                                            ' This call also takes the QR requests and the ACH
                                            ' flag.
                                            If Not stments.PrintStatementByPeriodForHOAMailers(bDoubleNames, curBank, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")),
                                                            sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")),
                                                            stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount,
                                                            ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFiles2, arTAcctContact, arMessages, bHasTransactions, con.ContactID, dmin, dmax, bLimitToMinMax, MailMatrixDelivery.EmailEnableValue(con.Mail, con.Email, bSendEmailStatements, True), dsTacctLockboxCode, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                            Else
                                                If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim ooso As New OptimalOutsourceStatementObject
                                                    ooso.ARTransactionItems = arTAcctContact
                                                    ooso.ARFileItems = arFiles2
                                                    ooso.ARMessages = arMessages
                                                    arOptimalStatementObjs.Add(ooso)
                                                End If
                                            End If
                                        End SyncLock
                                    End If
                                    'email
                                    If con.Email = True And bSendEmailStatements Then
                                        If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                            MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                        End If
                                    End If
                                End If
                            Next



                        Next
                    ElseIf cot = Enums.CouponTypes.LetterStream Then
                        ' Letter Stream keeps the type-then-contact layout. Its routine takes
                        ' ContactID after the min and max arguments and has no mail-matrix value.
                        ' Its objects go to the separate arLetterStreamStatementObjects list.
                        For Each TAcctID1 As Integer In arTAcct
                            Dim arFiles2 As New ArrayList
                            If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                            For Each con As ContactMMStatement In arhm
                                If con.ContactID > 0 Then
                                    If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                        arFiles2 = New ArrayList
                                        arTAcctContact = New ArrayList
                                        arMessages = New ArrayList
                                        SyncLock _syncLock
                                            If Not stments.PrintStatementByPeriodForLetterStream(bDoubleNames, curBank, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")), _
                                                            sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), _
                                                            stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, _
                                                            ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFiles2, arTAcctContact, arMessages, bHasTransactions, dmin, dmax, bLimitToMinMax, con.ContactID, dsTacctLockboxCode, bPrintAsInvoices, eMsg) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                            Else
                                                If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim ooso As New LetterStreamObject
                                                    ooso.ARTransactionItems = arTAcctContact
                                                    ooso.ARFileItems = arFiles2
                                                    ooso.ARMessages = arMessages
                                                    arLetterStreamStatementObjects.Add(ooso)
                                                End If
                                            End If
                                        End SyncLock
                                    End If
                                    'email
                                    If con.Email = True And bSendEmailStatements Then
                                        If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                            MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                        End If
                                    End If
                                End If
                            Next



                        Next
                    ElseIf cot = Enums.CouponTypes.PPPStatements Then
                        ' Page-per-page format. Same type-then-contact layout, with objects queued
                        ' in arPPPStatementObjects.
                        For Each TAcctID1 As Integer In arTAcct
                            Dim arFiles2 As New ArrayList
                            If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                            For Each con As ContactMMStatement In arhm
                                If con.ContactID > 0 Then
                                    If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                        arFiles2 = New ArrayList
                                        arTAcctContact = New ArrayList
                                        arMessages = New ArrayList
                                        SyncLock _syncLock
                                            ' BACClientCode1 is passed as a string here. The
                                            ' Sonoran formats below convert it to an integer.
                                            If Not stments.PrintStatementByPeriodForPagePerPage1(bDoubleNames, curBank, sNull(dr("ClientCode")).ToUpper, BACClientCode1,
                                                sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")),
                                                iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote,
                                                TAcctID1, dsTransactionData, arFiles2, arTAcctContact, arMessages, bHasTransactions, con.ContactID, dmin, dmax, bLimitToMinMax, dsTacctLockboxCode, curClientID, CouponNote, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                            Else
                                                If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    ' maxTransactions is shared by all accounts. It
                                                    ' keeps the largest line count of any queued PPP
                                                    ' statement in the run.
                                                    If maxTransactions < arTAcctContact.Count Then maxTransactions = arTAcctContact.Count
                                                    ' PPP objects carry the transaction and file lists
                                                    ' only. arMessages is not placed on them.
                                                    Dim ppps As New PPPStatementObject
                                                    ppps.ARTransactionItems = arTAcctContact
                                                    ppps.ARFileItems = arFiles2

                                                    arPPPStatementObjects.Add(ppps)
                                                End If
                                            End If
                                        End SyncLock
                                    End If
                                    'email
                                    If con.Email = True And bSendEmailStatements Then
                                        If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                            MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    ElseIf cot = Enums.CouponTypes.SonoranBankStatements Or cot = Enums.CouponTypes.SonoranBankStatementsScheduledPayments Then

                        ' Any exception in this branch leaves the method and is not reported here.
                        Try
                            ' Both Sonoran coupon types share this loop and routine. cot is not
                            ' passed on, so they are handled identically here.
                            For Each TAcctID1 As Integer In arTAcct
                                Dim arFiles2 As New ArrayList
                                If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                                For Each con As ContactMMStatement In arhm
                                    If con.ContactID > 0 Then
                                        If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then
                                            'need to print paper copy
                                            arFiles2 = New ArrayList
                                            arTAcctContact = New ArrayList
                                            arMessages = New ArrayList
                                            ' If the conversion in the call below throws, SyncLock
                                            ' still releases the lock as the exception leaves the
                                            ' block, so other calls are not left waiting on it.
                                            SyncLock _syncLock
                                                ' BACClientCode1 must be numeric for these formats.
                                                ' CInt throws on any other text, and that stops this
                                                ' account.
                                                If Not stments.PrintStatementByPeriodForAdvancedOptimalOutput(bDoubleNames, curBank, sNull(dr("ClientCode")).ToUpper, CInt(BACClientCode1),
                                                            sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")),
                                                            iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount,
                                                            ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFiles2, arTAcctContact, arMessages, bHasTransactions, con.ContactID, dmin, dmax, bLimitToMinMax, dsTacctLockboxCode, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices,
                                                            supportQRCodeURL
                                                        ) Then
                                                    MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                Else
                                                    If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                        ' The Sonoran formats raise the shared maximum too,
                                                        ' even though their objects join the Optimal list
                                                        ' rather than the PPP list.
                                                        If maxTransactions < arTAcctContact.Count Then maxTransactions = arTAcctContact.Count
                                                        Dim ooso As New OptimalOutsourceStatementObject
                                                        ooso.ARTransactionItems = arTAcctContact
                                                        ooso.ARFileItems = arFiles2
                                                        ooso.ARMessages = arMessages
                                                        arOptimalStatementObjs.Add(ooso)
                                                    End If
                                                End If
                                            End SyncLock
                                        End If
                                        'email
                                        If con.Email = True And bSendEmailStatements Then
                                            If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                                MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        Catch ex As Exception
                            Throw ex
                        End Try
                    ElseIf cot = Enums.CouponTypes.SouthDataXMLOutput Then
                        For Each TAcctID1 As Integer In arTAcct
                            Dim arFiles2 As New ArrayList
                            If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                            For Each con As ContactMMStatement In arhm
                                If con.ContactID > 0 Then
                                    If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                        arFiles2 = New ArrayList
                                        arTAcctContact = New ArrayList
                                        arMessages = New ArrayList
                                        ' The South Data routines identify the client by SDINumber
                                        ' and sMailCode instead of the upper-cased ClientCode, and
                                        ' they take no lockbox data set.
                                        SyncLock _syncLock
                                            ' South Data output queues only file items. It has no
                                            ' transaction or message lists.
                                            If Not stments.PrintStatementByPeriodForSouthDataOutput(bDoubleNames, curBank, SDINumber, sMailCode, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFiles2, bHasTransactions, con.ContactID, dmin, dmax, bLimitToMinMax, bPrintAsInvoices, eMsg) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                            Else
                                                If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim ssd As New SouthDataStatementObject
                                                    ssd.ARFileItems = arFiles2
                                                    arSouthDataStatementObjects.Add(ssd)
                                                End If
                                            End If
                                        End SyncLock
                                    End If
                                    'email
                                    If con.Email = True And bSendEmailStatements Then
                                        If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                            MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    ElseIf cot = Enums.CouponTypes.SouthDataQrCodeOutput Then
                        ' South Data QR output. It uses the same layout and tests as the South
                        ' Data branch, but the routine also takes the QR requests and the ACH
                        ' flag.
                        For Each TAcctID1 As Integer In arTAcct
                            If Not dsTransactionData.Tables.Contains("AchDat") AndAlso ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                            For Each con As ContactMMStatement In arhm
                                If con.ContactID > 0 Then
                                    ' Uses short-circuit tests, but the rules match the other
                                    ' formats: paper for mail contacts, or for e-mail contacts
                                    ' when hard copies are included.
                                    If con.Mail = True OrElse (con.Email = True AndAlso bIncludeEmailStatements) Then 'need to print paper copy
                                        ' A new list for each contact and type, so each queued
                                        ' object owns its file items.
                                        Dim arFileItems As New ArrayList
                                        SyncLock _syncLock
                                            If Not stments.PrintStatementByPeriodForSouthDataQrCodeOutput(bDoubleNames, curBank, SDINumber, sMailCode, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFileItems, bHasTransactions, con.ContactID, dmin, dmax, bLimitToMinMax, bPrintAsInvoices, eMsg, pQRRequests, hasACHAutomaticPayment) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                            Else
                                                If bHasTransactions Then
                                                    If bIncludeEmailStatements OrElse con.Mail Then
                                                        Dim ssd As New SouthDataStatementObject
                                                        ssd.ARFileItems = arFileItems
                                                        arSouthDataStatementObjects.Add(ssd)
                                                    End If
                                                End If
                                            End If
                                        End SyncLock
                                    End If
                                    'email
                                    If con.Email Then
                                        If bSendEmailStatements Then
                                            If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                                MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    ElseIf cot = Enums.CouponTypes.SouthDataAlternateQrCodeOutput Then
                        ' Alternate South Data QR. The routine takes the ACH flag before
                        ' bPrintAsInvoices and the QR requests last.
                        For Each TAcctID1 As Integer In arTAcct
                            If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                            For Each con As ContactMMStatement In arhm
                                If con.ContactID > 0 Then
                                    If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                        ' x is created fresh for each contact and type and becomes
                                        ' the queued object's file items.
                                        Dim x As New ArrayList
                                        SyncLock _syncLock
                                            If Not stments.PrintStatementByPeriodForAlternateSouthDataOutputQrCode(bDoubleNames, curBank, SDINumber, sMailCode, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, x, bHasTransactions, con.ContactID, dmin, dmax, bLimitToMinMax, hasACHAutomaticPayment, bPrintAsInvoices, eMsg, pQRRequests) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                            Else
                                                If bHasTransactions = True And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim ssd As New SouthDataStatementObject
                                                    ssd.ARFileItems = x
                                                    arSouthDataStatementObjects.Add(ssd)
                                                End If
                                            End If
                                        End SyncLock
                                    End If
                                    'email
                                    If con.Email = True And bSendEmailStatements Then
                                        If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                            MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    ElseIf cot = Enums.CouponTypes.SouthDataAlternateOutput Then
                        ' Alternate South Data output. Identical to the alternate QR branch except
                        ' that no QR request list is passed.
                        For Each TAcctID1 As Integer In arTAcct
                            If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                            For Each con As ContactMMStatement In arhm
                                If con.ContactID > 0 Then
                                    If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                        Dim x As New ArrayList
                                        SyncLock _syncLock
                                            If Not stments.PrintStatementByPeriodForAlternateSouthDataOutput(bDoubleNames, curBank, SDINumber, sMailCode, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, x, bHasTransactions, con.ContactID, dmin, dmax, bLimitToMinMax, hasACHAutomaticPayment, bPrintAsInvoices, eMsg) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                            Else
                                                If bHasTransactions = True And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim ssd As New SouthDataStatementObject
                                                    ssd.ARFileItems = x
                                                    arSouthDataStatementObjects.Add(ssd)
                                                End If
                                            End If
                                        End SyncLock
                                    End If
                                    'email
                                    If con.Email = True And bSendEmailStatements Then
                                        If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                            MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    ElseIf cot = Enums.CouponTypes.SonoranBankStatementsAI Then 'this statement merges the entire account under one statement.
                        ' In the merged formats the contact loop is on the outside and the
                        ' account-type loop on the inside. Each contact's paper statements for all
                        ' types are queued together before that contact's single e-mail.
                        For Each con As ContactMMStatement In arhm
                            If con.ContactID > 0 Then
                                If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                    ' With an empty arTAcct this loop does nothing, yet the
                                    ' contact still reaches the e-mail step below. In the
                                    ' type-then-contact formats, an empty list means no e-mail
                                    ' call at all.
                                    For Each TAcctID1 As Integer In arTAcct
                                        ' Each type still yields its own BankACount object here,
                                        ' with file and message lists made fresh for that type.
                                        arMessages = New ArrayList
                                        Dim arFileItems As New ArrayList
                                        SyncLock _syncLock
                                            ' ClientCode is passed together with
                                            ' BACClientCodeSuffix. These routines take file and
                                            ' message lists but no transaction list, and the
                                            ' BankACount object carries no transaction items.
                                            If Not stments.PrintStatementByPeriodForBankACountBAM08005(bDoubleNames, curBank, BACClientCodeSuffix, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFileItems, arMessages, dmin, dmax, bLimitToMinMax, bHasTransactions, con.ContactID, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                ' After a failed print, only this account type is
                                                ' skipped. Leaving SyncLock through Continue For
                                                ' still releases the lock.
                                                Continue For
                                            Else
                                                If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim dsoso As New BankACountStatementObject
                                                    dsoso.ARFileItems = arFileItems
                                                    dsoso.ARMessages = arMessages
                                                    arBankACountStatementObjects.Add(dsoso)
                                                End If
                                            End If
                                        End SyncLock
                                    Next
                                End If
                                'email
                                If con.Email = True And bSendEmailStatements Then
                                    ' Runs even when every type failed to print for this contact,
                                    ' because Continue For only moves on to the next type.
                                    If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                        MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                    End If
                                End If
                            End If
                        Next

                    ElseIf cot = Enums.CouponTypes.SonoranBAM8006 Then 'this statement merges the entire account under one statement.
                        ' Same contact-then-type layout and queueing as the previous format. Only
                        ' the print routine differs, and it takes the same arguments in the same
                        ' order.
                        For Each con As ContactMMStatement In arhm
                            If con.ContactID > 0 Then
                                If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                    For Each TAcctID1 As Integer In arTAcct
                                        Dim arFileItems As New ArrayList
                                        arMessages = New ArrayList
                                        SyncLock _syncLock
                                            If Not stments.PrintStatementByPeriodForBankACountBAM080056(bDoubleNames, curBank, BACClientCodeSuffix, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFileItems, arMessages, dmin, dmax, bLimitToMinMax, bHasTransactions, con.ContactID, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                Continue For
                                            Else
                                                If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim dsoso As New BankACountStatementObject
                                                    dsoso.ARFileItems = arFileItems
                                                    dsoso.ARMessages = arMessages
                                                    arBankACountStatementObjects.Add(dsoso)
                                                End If
                                            End If
                                        End SyncLock
                                    Next
                                End If
                                'email
                                If con.Email = True And bSendEmailStatements Then
                                    If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                        MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                    End If
                                End If
                            End If
                        Next

                    ElseIf cot = Enums.CouponTypes.SonoranBAM08011CP Then
                        ' A further merged variant with the same arguments and queueing, calling
                        ' its own print routine.
                        For Each con As ContactMMStatement In arhm
                            If con.ContactID > 0 Then
                                If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                    For Each TAcctID1 As Integer In arTAcct
                                        Dim arFileItems As New ArrayList
                                        arMessages = New ArrayList
                                        SyncLock _syncLock
                                            If Not stments.PrintStatementByPeriodForBankACountBAM080051CP(bDoubleNames, curBank, BACClientCodeSuffix, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFileItems, arMessages, dmin, dmax, bLimitToMinMax, bHasTransactions, con.ContactID, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                Continue For
                                            Else
                                                If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim bacco As New BankACountStatementObject
                                                    bacco.ARFileItems = arFileItems
                                                    bacco.ARMessages = arMessages
                                                    arBankACountStatementObjects.Add(bacco)
                                                End If
                                            End If
                                        End SyncLock
                                    Next
                                End If

                                'email
                                If con.Email = True And bSendEmailStatements Then
                                    If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                        MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                    End If
                                End If
                            End If
                        Next
                    ElseIf cot = Enums.CouponTypes.SonoranBankStatements1CPStatements Then

                        For Each con As ContactMMStatement In arhm
                            If con.ContactID > 0 Then
                                If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy

                                    For Each TAcctID1 As Integer In arTAcct
                                        Dim arFileItems As New ArrayList
                                        arMessages = New ArrayList

                                        SyncLock _syncLock
                                            ' This format always passes False in place of
                                            ' bDoubleNames.
                                            If Not stments.PrintStatementByPeriodForBankACountBAM080051Statement(False, curBank, BACClientCodeSuffix, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFileItems, arMessages, dmin, dmax, bLimitToMinMax, bHasTransactions, con.ContactID, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                Continue For
                                            Else
                                                If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim bacco As New BankACountStatementObject
                                                    bacco.ARFileItems = arFileItems
                                                    bacco.ARMessages = arMessages
                                                    arBankACountStatementObjects.Add(bacco)
                                                End If
                                            End If
                                        End SyncLock
                                    Next

                                End If

                                'email
                                If con.Email = True And bSendEmailStatements Then
                                    If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                        MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                    End If
                                End If
                            End If
                        Next

                    ElseIf cot = Enums.CouponTypes.BankAcount8PageStatement OrElse cot = Enums.CouponTypes.BankAcount8PageNothingUnder3 Then

                        ' Both 8-page coupon types call the same routine with the same arguments.
                        ' cot is not passed, so this code treats them identically.
                        For Each con As ContactMMStatement In arhm
                            If con.ContactID > 0 Then
                                If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy

                                    For Each TAcctID1 As Integer In arTAcct
                                        Dim arFileItems As New ArrayList
                                        arMessages = New ArrayList

                                        SyncLock _syncLock
                                            If Not stments.PrintStatementByPeriodForBankACountBAM080081(bDoubleNames, curBank, BACClientCodeSuffix, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFileItems, arMessages, dmin, dmax, bLimitToMinMax, bHasTransactions, con.ContactID, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                Continue For
                                            Else
                                                If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                    Dim bacco As New BankACountStatementObject
                                                    bacco.ARFileItems = arFileItems
                                                    bacco.ARMessages = arMessages
                                                    arBankACountStatementObjects.Add(bacco)
                                                End If
                                            End If
                                        End SyncLock

                                    Next

                                End If

                                'email
                                If con.Email = True And bSendEmailStatements Then
                                    If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                        MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                    End If
                                End If
                            End If
                        Next
                    End If
                ElseIf rdoPDF.Checked Then 'pdf type display layout - non custom
                    ' One byte buffer for the whole account. Each contact's print call writes into
                    ' it, and the success flag below decides whether its contents are used.
                    Dim abPDFStmt() As Byte = Nothing
                    Dim bMailAllSDIRecordsToCustomer As Boolean = False
                    ' The same active-plan test as the hold check, run whatever bIgnoreHold is set
                    ' to. ds must contain ACHDat here too.
                    Dim statementCheck As DataRow() = ds.Tables("ACHDat").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True))

                    ' Unlike the hold check, this loop has no early exit, but the result is the
                    ' same: any one matching row sets the flag.
                    For Each achNote As DataRow In statementCheck
                        If dNull(achNote("EndDate")) >= stmtEndDate Or dNull(achNote("EndDate")) <= New Date(2001, 1, 1) Then
                            bMailAllSDIRecordsToCustomer = True
                        End If
                    Next
                    ' Print routines read TAccts from dsTransactionData, so the table is copied in
                    ' once, for the same one-DataSet reason as ACHDat.
                    If Not dsTransactionData.Tables.Contains("TAccts") Then dsTransactionData.Tables.Add(dsTAcct.Tables("TAccts").Copy)

                    'PDF
                    For Each con As ContactMMStatement In arhm
                        ' abPDFStmt is reused for every contact. success stops bytes left over
                        ' from an earlier contact being saved, mailed or e-mailed after a failed
                        ' print.
                        Dim success As Boolean = True
                        ' Only the print call is locked. The BLOB upload, the attachment file and
                        ' the e-mail sends below run outside the lock.
                        SyncLock _syncLock
                            ' Invoices and statements take slightly different argument lists. Both
                            ' fill abPDFStmt with the finished PDF bytes.
                            If bPrintAsInvoices Then
                                ' PDF mode passes the account row's ClientID column, where the
                                ' custom formats pass curClientID.
                                If Not stments.PrintInvoiceByPeriod(curBank, sNull(dr("ClientCode")).ToUpper, iNull(dr("UnitAccountID")), iNull(dr("ClientID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, 0, abPDFStmt, ClientNote, mgmtCoNote, remitAddress, PayableTo, CoupDR, bIncludeCoupon, False, arSelectedTAccts, dsTransactionData, bMailAllSDIRecordsToCustomer,
                                 con.Email, con.EmailAddress, con.Mail, con.ContactID, eMsg, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, False,
                                 stadj.RetLeftRight, stadj.RetUpDown, stadj.RecLeftRight, stadj.RecUpDown, stadj.RetFont, stadj.RecFont, pQRRequests) Then
                                    MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                    success = False
                                End If
                            Else
                                If Not stments.PrintStatementByPeriod1(curBank, sNull(dr("ClientCode")).ToUpper, iNull(dr("UnitAccountID")), iNull(dr("ClientID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, 0, abPDFStmt, ClientNote, mgmtCoNote, remitAddress, PayableTo, CoupDR, bIncludeCoupon, False, arSelectedTAccts, dsTransactionData, bMailAllSDIRecordsToCustomer,
                                 con.Email, con.EmailAddress, con.Mail, con.ContactID, eMsg, dmin, dmax, bLimitToMinMax, CouponNote, False, False, dsTacctLockboxCode,
                                 stadj.RetLeftRight, stadj.RetUpDown, stadj.RecLeftRight, stadj.RecUpDown, stadj.RetFont, stadj.RecFont, pQRRequests, False, False) Then
                                    MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                    success = False
                                End If
                            End If
                        End SyncLock

                        ' A contact whose print failed, or returned no bytes, gets no stored PDF,
                        ' no e-mail and no paper copy.
                        If success AndAlso abPDFStmt IsNot Nothing Then
                            Dim strBLOBFilter As String = String.Empty
                            ' The PDF is stored as a BLOB first. The statement record is written
                            ' only when the upload succeeded, and it is linked through newID.
                            If bSavePDF Then
                                Dim newID As Integer = 0
                                newID = 0
                                ' When the upload reports failure, no statement row is saved, but
                                ' the PDF is still e-mailed and queued below.
                                If DT.UploadObject(abPDFStmt, "Statements", "StatementID", "StatementBLOB", newID, strBLOBFilter) Then
                                    ' The record is tied to the account twice, once as
                                    ' UnitAccountID and once as RefID with the Accounts type.
                                    ' PreviousDate takes the statement start date. Keep this order
                                    ' in step with SaveStatement, because OleDb binds parameters
                                    ' by position.
                                    Dim parameters As OleDbParameter() = DirectCast((New ArrayList() From {BuildParam.BuildParam(OleDbType.[Integer], newID, "@StatementID", ParameterDirection.Input), BuildParam.BuildParam(OleDbType.[Integer], iNull(dr("ClientID")), "@ClientID", ParameterDirection.Input), BuildParam.BuildParam(OleDbType.[Integer], iNull(dr("UnitAccountID")), "@UnitAccountID", ParameterDirection.Input), BuildParam.BuildParam(OleDbType.[Integer], iNull(dr("UnitAccountID")), "@RefID", ParameterDirection.Input), BuildParam.BuildParam(OleDbType.[Integer], Enums.ObjectTypes.Accounts, "@RefType", ParameterDirection.Input), BuildParam.BuildParam(OleDbType.[Date], stmtStartDate, "@PreviousDate", ParameterDirection.Input), BuildParam.BuildParam(OleDbType.[Date], stmtEndDate, "@StatementDate", ParameterDirection.Input), BuildParam.BuildParam(OleDbType.[Integer], SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input)}).ToArray(GetType(OleDbParameter)), OleDbParameter())
                                    ' strBLOBFilter is handed to both the upload and this call,
                                    ' and it is checked once afterwards.
                                    DT.ExecuteSP("SaveStatement", parameters, strBLOBFilter)
                                End If
                            End If
                            SyncLock _syncLock
                                ' Any text left in strBLOBFilter is passed back through erMsg. The
                                ' last non-blank value from any contact wins.
                                If Not String.IsNullOrWhiteSpace(strBLOBFilter) Then erMsg = strBLOBFilter
                            End SyncLock
                            ' A reader is built for every contact that gets this far, but only a
                            ' mailed contact's reader is kept in the account's list.
                            Dim reader As New PdfReader(abPDFStmt)
                            ' The condition holds for a single named workstation and user
                            ' combination, or when hard copies are wanted for everyone. In either
                            ' case the contact is switched to mail only for the rest of this call.
                            ' Because this runs before the e-mail test, no e-mail is sent.
                            If (Environment.MachineName = "DEVWORKSTATION" And Environment.UserName = "Sample User") Or bHardCopiesForAll Then
                                con.Email = False
                                con.Mail = True
                            End If

                            If con.Email Then
                                'did this customer need this email to be sent.

                                Dim emailFileName As String = stments.GetNextFileName(bPrintAsInvoices)

                                ' Copies every page of the statement into a new letter-size file
                                ' at the next file name, which becomes the attachment. iTextSharp
                                ' numbers pages from 1.
                                Using fs As New FileStream(emailFileName, FileMode.Create, FileAccess.ReadWrite)
                                    ' The attachment is built from the bytes, not from the reader
                                    ' above, so the reader kept for the paper batch is not used up
                                    ' here. The file is closed when the Using block ends, before
                                    ' its name is placed on the send list.
                                    Dim doc1 As New iTextSharp.text.Document(PageSize.LETTER)
                                    PdfWriter.GetInstance(doc1, fs)
                                    doc1.Open()
                                    Dim pdfCopy1 As PdfCopy
                                    pdfCopy1 = New PdfCopy(doc1, fs)
                                    doc1.Open()
                                    Using ms3 As New MemoryStream(abPDFStmt)
                                        ms3.Position = 0

                                        Dim read As New PdfReader(ms3)

                                        ' Example: a three-page statement imports pages 1, 2 and 3
                                        ' in that order, so the attachment matches the printed
                                        ' statement page for page.
                                        For page As Integer = 1 To read.NumberOfPages
                                            Dim importedPage As PdfImportedPage = pdfCopy1.GetImportedPage(read, page)
                                            pdfCopy1.AddPage(importedPage)
                                        Next
                                        read.Close()
                                    End Using

                                    pdfCopy1.Close()
                                End Using

                                Dim arFilestoSend As New List(Of String)
                                arFilestoSend.Add(emailFileName)
                                ' Every send entry with this ContactID gets the same file. Entries
                                ' come only from this account's contacts or earlier accounts,
                                ' deduplicated by address.
                                Dim sendingEmail = sendList.FindAll(Function(x) x.ContactID = con.ContactID)
                                ' Each matching entry is sent on its own and gets its own result
                                ' flags. A contact with entries under two addresses gets two sends
                                ' of the same file.
                                For Each sendEmailStatement As EmailLibrary.Classes.EmailAlertHelper In sendingEmail

                                    ' A new Email object is built for each entry from the current
                                    ' connection details and user.
                                    Dim email As New EmailLibrary.Email(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), EmailLibrary.Email.EmailProviders.None)
                                    Dim emailresult As Boolean = False
                                    ' Chooses between two paths. The templated library path sends
                                    ' a split recipient list, attachment helpers and field codes.
                                    ' The older Functions.SendEmail path sends the raw address
                                    ' field and the file list.
                                    If EmailLibrary.Email.IsEmailBeta(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr)) Then
                                        Dim recipents As New List(Of String)
                                        ' One address field may hold several addresses separated
                                        ' by semicolons. Blank parts and exact repeats are
                                        ' dropped. Kept parts are added untrimmed, so " a@x" and
                                        ' "a@x" both stay.
                                        For Each s As String In sendEmailStatement.Email.Split(";"c)
                                            ' Example: "a@x; b@x;;a@x" splits into "a@x", " b@x",
                                            ' "" and "a@x". The empty part and the second "a@x"
                                            ' are dropped, leaving "a@x" and " b@x".
                                            If s.Trim <> "" And recipents.Contains(s) = False Then
                                                recipents.Add(s)
                                            End If
                                        Next


                                        Dim attachments As New List(Of AttachmentHelper)

                                        For Each attch As String In arFilestoSend
                                            attachments.Add(New AttachmentHelper(attch))
                                        Next

                                        Dim fieldcodes As New List(Of FieldCodeHelper)
                                        ' Fills the template placeholders. Codes not used for
                                        ' statements are given empty strings, so they print blank.
                                        fieldcodes.AddRange(New FieldCodeHelper() {
                                            New FieldCodeHelper("[Name]", sendEmailStatement.Name),
                                            New FieldCodeHelper("[Manager]", sendEmailStatement.Manager),
                                            New FieldCodeHelper("[ManagerEmail]", ""),
                                            New FieldCodeHelper("[ClientName]", sendEmailStatement.ClientName),
                                            New FieldCodeHelper("[WONum]", ""),
                                            New FieldCodeHelper("[WorkOrderNumber]", ""),
                                            New FieldCodeHelper("[ViolationNumber]", "")
                                            })
                                        ' Subject and body are passed as empty strings. The
                                        ' recipients, the attachment and the field codes are the
                                        ' only statement-specific input.
                                        emailresult = email.SendEmail(EmailLibrary.Email.EmailSettingTypes.FourthAccount, False, recipents, Nothing, attachments, "", "", eMsg, fieldcodes, Nothing, False, -1, 0, Nothing)
                                    Else
                                        ' The older path passes the whole address field unsplit,
                                        ' so semicolon handling is left to that function.
                                        emailresult = Functions.SendEmail(sendEmailStatement.Email, "", "", New ArrayList, arFilestoSend, EmailFactory.Email.Setting.EmailSettingTypes.FourthAccount, eMsg)
                                    End If
                                    ' A failed send does not stop the run. It is recorded on the
                                    ' entry, and Attempted is set either way.
                                    If Not emailresult Then
                                        ' The message ties the failure to the account number and
                                        ' to the eMsg text from this attempt.
                                        sendEmailStatement.ErrorMessage = "Error Sending Email: " & sNull(dr("AccountNumber")) & " " & eMsg
                                    Else
                                        sendEmailStatement.Successful = True
                                    End If

                                    sendEmailStatement.Attempted = True
                                Next
                            End If

                            ' A contact that is both mailed and e-mailed gets an e-mail and also a
                            ' batch copy.
                            If con.Mail Then

                                ' Only mailed contacts add pages to the batch. The reader is
                                ' written later, in queue order.
                                lStatementPdfList.Add(reader)

                            End If
                        End If
                    Next
                ElseIf rdoAutomatedOutput.Checked = True Then
                    ' Automated output branches on the print provider set for this assignment.
                    Select Case pa.Provider.PrinterProvider
                        ' Direct provider. It prints PDF-style statements, writes each one to a
                        ' file under filePath, and records it as a ClientFile with the account's
                        ' mailing address.
                        Case Enums.PrintingProviders.Direct
                            Dim arTAcct As New ArrayList
                            Dim tkDRs As DataRow() = dsTransactionData.Tables("TransactionData").Select("UnitAccountID = " & iNull(iNull(dr("UnitAccountID")), 1, True))
                            For Each tkDR As DataRow In tkDRs
                                If Not arTAcct.Contains(iNull(tkDR("TAcctID"))) AndAlso (Not iNull(tkDR("TAcctID")) = 0) Then
                                    If arSelectedTAccts.Contains(iNull(tkDR("TAcctID"))) Then 'only add it if it is already in the selected tacct array
                                        arTAcct.Add(iNull(tkDR("TAcctID")))
                                    End If
                                End If
                            Next
                            If arTAcct.Count = 0 And arSelectedTAccts.Count = 1 Then
                                arTAcct = arSelectedTAccts
                            End If

                            ' TAcctID1 is not passed to the print routines here, which receive the
                            ' whole arSelectedTAccts list. With the Exit For at the end, only
                            ' whether arTAcct is empty matters. If it is empty, the account gets
                            ' no file and no e-mail.
                            For Each TAcctID1 As Integer In arTAcct
                                Dim arFiles2 As New ArrayList
                                ' Copies ACH data into dsTransactionData, as in the custom
                                ' formats.
                                If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                                Dim bMailAllSDIRecordsToCustomer As Boolean = False
                                ' When bUseOldThirdPartyProcess is set,
                                ' bMailAllSDIRecordsToCustomer stays False for every account.
                                If Not bUseOldThirdPartyProcess Then
                                    If ds.Tables.Contains("ACHDat") Then
                                        Dim sACHNotes As DataRow()
                                        ' This lookup first checks that ACHDat exists, unlike the
                                        ' hold check and PDF mode, so a data set without that
                                        ' table leaves the flag False.
                                        sACHNotes = ds.Tables("ACHDat").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True))
                                        For Each ACHnote As DataRow In sACHNotes
                                            If dNull(ACHnote("EndDate")) >= stmtEndDate Or dNull(ACHnote("EndDate")) <= New Date(2001, 1, 1) Then
                                                bMailAllSDIRecordsToCustomer = True
                                            End If
                                        Next ACHnote
                                    End If
                                End If

                                For Each con As ContactMMStatement In arhm

                                    If con.ContactID > 0 Then
                                        If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                            ' Declared inside the loop, so a failed print leaves
                                            ' Nothing and no file is written for that contact.
                                            Dim abStmt As Byte() = Nothing
                                            SyncLock _syncLock
                                                If bPrintAsInvoices Then
                                                    ' The same invoice and statement routines and fixed
                                                    ' arguments as PDF mode, writing into abStmt instead
                                                    ' of abPDFStmt.
                                                    If Not stments.PrintInvoiceByPeriod(curBank, sNull(dr("ClientCode")).ToUpper, iNull(dr("UnitAccountID")), iNull(dr("ClientID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage,
                                                                                     ZeroBalanceStatements, 0, abStmt, ClientNote, mgmtCoNote, remitAddress, PayableTo, CoupDR, bIncludeCoupon, False, arSelectedTAccts, dsTransactionData, bMailAllSDIRecordsToCustomer,
                                                                    con.Email, con.EmailAddress, con.Mail, con.ContactID, eMsg, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, False,
                                                                                     stadj.RetLeftRight, stadj.RetUpDown, stadj.RecLeftRight, stadj.RecUpDown, stadj.RetFont, stadj.RecFont, pQRRequests) Then
                                                        MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                    End If
                                                Else
                                                    If Not stments.PrintStatementByPeriod1(curBank, sNull(dr("ClientCode")).ToUpper, iNull(dr("UnitAccountID")), iNull(dr("ClientID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage,
                                                                                     ZeroBalanceStatements, 0, abStmt, ClientNote, mgmtCoNote, remitAddress, PayableTo, CoupDR, bIncludeCoupon, False, arSelectedTAccts, dsTransactionData, bMailAllSDIRecordsToCustomer,
                                                                    con.Email, con.EmailAddress, con.Mail, con.ContactID, eMsg, dmin, dmax, bLimitToMinMax, CouponNote, False, False, dsTacctLockboxCode,
                                                                                     stadj.RetLeftRight, stadj.RetUpDown, stadj.RecLeftRight, stadj.RecUpDown, stadj.RetFont, stadj.RecFont, pQRRequests, False, False) Then
                                                        MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                    End If
                                                End If
                                            End SyncLock

                                            If abStmt IsNot Nothing Then


                                                ' filePath is joined as plain text, so it must end
                                                ' with a path separator. The stamp is 17 digits:
                                                ' month, day, year, 12-hour hour with no AM/PM
                                                ' marker, minutes, seconds and milliseconds. For
                                                ' example, filePath "C:\out\" and account 1001 give
                                                ' "C:\out\Statement_1001_<17 digits>.pdf".
                                                Dim sFileName As String = filePath & "Statement_" & sNull(dr("AccountNumber")) & "_" & Date.Now.ToString("MMddyyyyhhmmssfff") & ".pdf"

                                                ' Each paper contact writes its own file, so an
                                                ' account with two paper contacts yields two files
                                                ' and two ClientFile entries.
                                                System.IO.File.WriteAllBytes(sFileName, abStmt)

                                                Dim statementsAddress As Address = New Address
                                                ' The rows are selected again for each paper
                                                ' contact, only to read the first row's address.
                                                Dim stmtDR As DataRow() = dsTransactionData.Tables("TransactionData").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True))


                                                ' The mailing address comes from the first
                                                ' transaction row of the account only. With no rows
                                                ' the address stays empty.
                                                For Each s As DataRow In stmtDR
                                                    statementsAddress.Name = sNull(s("r_DisplayName"))
                                                    statementsAddress.InCareOf = sNull(s("r_InCareOf"))
                                                    statementsAddress.Address1 = sNull(s("r_Address1"))
                                                    statementsAddress.Address2 = sNull(s("r_Address2"))
                                                    statementsAddress.UnitNumber = sNull(s("r_UnitNumber"))
                                                    statementsAddress.City = sNull(s("r_City"))
                                                    statementsAddress.State = sNull(s("r_State"))
                                                    statementsAddress.Zip = sNull(s("r_ZipCode"))
                                                    statementsAddress.Country = sNull(s("r_Country"))
                                                    Exit For
                                                Next

                                                ' Every entry for the account uses the first-row
                                                ' address, so all of its contacts' files go under
                                                ' that one address.
                                                Dim thirdPartyFile As New ClientFile(iNull(dr("ClientID")), sFileName, statementsAddress, sNull(dr("AccountNumber")), Nothing)
                                                SyncLock _syncLock
                                                    ' The shared list is created on first use, so a
                                                    ' caller may pass Nothing.
                                                    If lClientFiles Is Nothing Then lClientFiles = New List(Of ClientFile)
                                                    lClientFiles.Add(thirdPartyFile)
                                                End SyncLock
                                            End If


                                        End If

                                        'email
                                        If con.Email = True And bSendEmailStatements Then
                                            ' E-mail goes through EmailPDF, as in the custom
                                            ' formats, not through the inline sending used in PDF
                                            ' mode.
                                            If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                                MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                            End If
                                        End If
                                    End If
                                Next
                                ' The statement already covers every selected account type, so
                                ' one pass prints, files and e-mails it for the whole account.
                                Exit For
                            Next
                        Case Enums.PrintingProviders.Alliance
                            ' This provider has no single-selection fallback. An account whose
                            ' transactions match no selected type produces no output.
                            Dim tkArTAcct As New ArrayList
                            Dim tkDRs As DataRow() = dsTransactionData.Tables("TransactionData").Select("UnitAccountID = " & iNull(iNull(dr("UnitAccountID")), 1, True))
                            For Each tkDR As DataRow In tkDRs
                                If Not tkArTAcct.Contains(iNull(tkDR("TAcctID"))) AndAlso (Not iNull(tkDR("TAcctID")) = 0) Then
                                    If arSelectedTAccts.Contains(iNull(tkDR("TAcctID"))) Then 'only add it if it is already in the selected tacct array
                                        tkArTAcct.Add(iNull(tkDR("TAcctID")))
                                    End If
                                End If
                            Next

                            ' Here bAllPagesNotCaptured plays the role of the has-transactions
                            ' flag in the queue test below.
                            Dim bAllPagesNotCaptured As Boolean = False

                            Dim arFiles2 As ArrayList = Nothing

                            ' Types with no matching transactions are never visited here. Each
                            ' visited type runs every paper contact through the Optimal Output
                            ' routine.
                            For Each TAcctID1 As Integer In tkArTAcct

                                arFiles2 = New ArrayList
                                If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                                For Each con As ContactMMStatement In arhm

                                    If con.ContactID > 0 Then
                                        If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                            arFiles2 = New ArrayList
                                            Dim arTAcctContact As ArrayList = New ArrayList
                                            Dim arMessages As ArrayList = New ArrayList

                                            SyncLock _syncLock
                                                ' Alliance reuses the Optimal Output routine and its
                                                ' False mail-matrix argument and queues into
                                                ' arOptimalStatementObjs. Its objects have the same
                                                ' shape as that custom format's.
                                                If Not stments.PrintStatementByPeriodForOptimalOutput(bDoubleNames, curBank, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")), _
                                                          sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), _
                                                          stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, _
                                                          ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFiles2, arTAcctContact, arMessages, bAllPagesNotCaptured, con.ContactID, dmin, dmax, bLimitToMinMax, MailMatrixDelivery.EmailEnableValue(con.Mail, con.Email, bSendEmailStatements, False), dsTacctLockboxCode, bPrintAsInvoices, eMsg) Then
                                                    MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                Else
                                                    ' bAllPagesNotCaptured is declared once for the
                                                    ' branch and is not reset between calls, so this
                                                    ' test sees whatever the latest call left in it.
                                                    If bAllPagesNotCaptured = True And (bIncludeEmailStatements Or (con.Mail)) Then
                                                        Dim oso As New OptimalOutsourceStatementObject
                                                        oso.ARTransactionItems = arTAcctContact
                                                        oso.ARFileItems = arFiles2
                                                        oso.ARMessages = arMessages
                                                        arOptimalStatementObjs.Add(oso)
                                                    End If
                                                End If
                                            End SyncLock
                                        End If

                                        'email
                                        If con.Email = True And bSendEmailStatements Then
                                            If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                                MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        ' South Data provider. It has the same fallback and type-then-contact
                        ' layout as the custom South Data formats, but uses the XML routine and a
                        ' different object shape.
                        Case Enums.PrintingProviders.SouthData
                            Dim arTAcct As New ArrayList
                            Dim tkDRs As DataRow() = dsTransactionData.Tables("TransactionData").Select("UnitAccountID = " & iNull(iNull(dr("UnitAccountID")), 1, True))
                            For Each tkDR As DataRow In tkDRs
                                If Not arTAcct.Contains(iNull(tkDR("TAcctID"))) AndAlso (Not iNull(tkDR("TAcctID")) = 0) Then
                                    If arSelectedTAccts.Contains(iNull(tkDR("TAcctID"))) Then 'only add it if it is already in the selected tacct array
                                        arTAcct.Add(iNull(tkDR("TAcctID")))
                                    End If
                                End If
                            Next
                            ' Same single-selection fallback as the custom output mode.
                            If arTAcct.Count = 0 And arSelectedTAccts.Count = 1 Then
                                arTAcct = arSelectedTAccts
                            End If

                            Dim bAllPagesNotCaptured As Boolean = False

                            For Each TAcctID1 As Integer In arTAcct

                                If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                                For Each con As ContactMMStatement In arhm

                                    If con.ContactID > 0 Then
                                        If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                            ' Declared fresh for each paper contact, with no
                                            ' value. It is passed to the routine together with
                                            ' arFileItems, and both end up on the queued object.
                                            Dim objSDXSI As SouthDataXMLStatementInfo
                                            Dim arFileItems As New ArrayList
                                            SyncLock _syncLock
                                                If Not stments.PrintStatementByPeriodForSouthDataXMLOutput(bDoubleNames, curBank, SDINumber, sMailCode, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, objSDXSI, bAllPagesNotCaptured, con.ContactID, dmin, dmax, bLimitToMinMax, arFileItems, bPrintAsInvoices, eMsg) Then
                                                    MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                Else
                                                    ' The South Data XML object carries the SDI number,
                                                    ' the statement info and the line items, not the
                                                    ' file-item lists the other formats use.
                                                    If bAllPagesNotCaptured = True And ((bIncludeEmailStatements) Or (con.Mail)) Then
                                                        Dim ssd As New SouthDataStatementObject
                                                        ssd.SDINumber = SDINumber
                                                        ssd.XMLFileItemsHelper = objSDXSI
                                                        ssd.LineItems = arFileItems
                                                        arSouthDataStatementObjects.Add(ssd)
                                                    End If
                                                End If
                                            End SyncLock

                                        End If

                                        'email
                                        If con.Email = True And bSendEmailStatements Then
                                            If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                                MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        Case Enums.PrintingProviders.MailingDivison
                            Dim arTAcct As New ArrayList
                            Dim tkDRs As DataRow() = dsTransactionData.Tables("TransactionData").Select("UnitAccountID = " & iNull(iNull(dr("UnitAccountID")), 1, True))
                            For Each tkDR As DataRow In tkDRs
                                If Not arTAcct.Contains(iNull(tkDR("TAcctID"))) AndAlso (Not iNull(tkDR("TAcctID")) = 0) Then
                                    If arSelectedTAccts.Contains(iNull(tkDR("TAcctID"))) Then 'only add it if it is already in the selected tacct array
                                        arTAcct.Add(iNull(tkDR("TAcctID")))
                                    End If
                                End If
                            Next

                            ' Mailing Division has no single-selection fallback either.
                            Dim bHasTransactions As Boolean = False
                            Dim arTAcctContact As ArrayList = Nothing
                            Dim arMessages As ArrayList = Nothing

                            For Each TAcctID1 As Integer In arTAcct
                                Dim arFiles2 As New ArrayList
                                If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                                For Each con As ContactMMStatement In arhm

                                    If con.ContactID > 0 Then
                                        If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                            arFiles2 = New ArrayList
                                            arTAcctContact = New ArrayList
                                            arMessages = New ArrayList
                                            SyncLock _syncLock
                                                ' The same HOA mailer routine and True mail-matrix
                                                ' argument as the MailbyAccount custom format, with
                                                ' objects queued in arOptimalStatementObjs.
                                                If Not stments.PrintStatementByPeriodForHOAMailers(bDoubleNames, curBank, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")), _
                                                                                   sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), _
                                                                                   stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, _
                                                                                   ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFiles2, arTAcctContact, arMessages, bHasTransactions, con.ContactID, dmin, dmax, bLimitToMinMax, MailMatrixDelivery.EmailEnableValue(con.Mail, con.Email, bSendEmailStatements, True), dsTacctLockboxCode, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices) Then
                                                    MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                Else
                                                    If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                        Dim ooso As New OptimalOutsourceStatementObject
                                                        ooso.ARTransactionItems = arTAcctContact
                                                        ooso.ARFileItems = arFiles2
                                                        ooso.ARMessages = arMessages
                                                        arOptimalStatementObjs.Add(ooso)
                                                    End If
                                                End If
                                            End SyncLock
                                        End If

                                        'email
                                        If con.Email Then
                                            ' AndAlso means EmailPDF is called only when e-mail
                                            ' sending was requested.
                                            If bSendEmailStatements AndAlso Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                                MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        Case Enums.PrintingProviders.MultiService
                            Dim arTAcct As New ArrayList
                            Dim tkDRs As DataRow() = dsTransactionData.Tables("TransactionData").Select("UnitAccountID = " & iNull(iNull(dr("UnitAccountID")), 1, True))
                            For Each tkDR As DataRow In tkDRs
                                If Not arTAcct.Contains(iNull(tkDR("TAcctID"))) AndAlso (Not iNull(tkDR("TAcctID")) = 0) Then
                                    If arSelectedTAccts.Contains(iNull(tkDR("TAcctID"))) Then 'only add it if it is already in the selected tacct array
                                        arTAcct.Add(iNull(tkDR("TAcctID")))
                                    End If
                                End If
                            Next

                            ' Like Alliance and Mailing Division, MultiService has no
                            ' single-selection fallback. An account whose transactions match no
                            ' selected type produces no output and no e-mail here.
                            Dim bHasTransactions As Boolean = False
                            Dim arTAcctContact As ArrayList = Nothing
                            Dim arMessages As ArrayList = Nothing

                            For Each TAcctID1 As Integer In arTAcct
                                Dim arFiles2 As New ArrayList
                                If Not dsTransactionData.Tables.Contains("AchDat") And ds.Tables.Contains("ACHDat") Then dsTransactionData.Tables.Add(ds.Tables("ACHDat").Copy)

                                For Each con As ContactMMStatement In arhm

                                    If con.ContactID > 0 Then
                                        If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy
                                            arFiles2 = New ArrayList
                                            arTAcctContact = New ArrayList
                                            arMessages = New ArrayList
                                            SyncLock _syncLock
                                                ' MultiService uses the PPP routine and updates the
                                                ' shared maxTransactions the same way the PPP format
                                                ' does.
                                                If Not stments.PrintStatementByPeriodForPagePerPage1(bDoubleNames, curBank, sNull(dr("ClientCode")).ToUpper, BACClientCode1,
                                                    sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")),
                                                    iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote,
                                                    TAcctID1, dsTransactionData, arFiles2, arTAcctContact, arMessages, bHasTransactions, con.ContactID, dmin, dmax, bLimitToMinMax, dsTacctLockboxCode, curClientID, CouponNote, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices) Then
                                                    MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                Else
                                                    If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                        If maxTransactions < arTAcctContact.Count Then maxTransactions = arTAcctContact.Count
                                                        Dim ppps As New PPPStatementObject
                                                        ppps.ARTransactionItems = arTAcctContact
                                                        ppps.ARFileItems = arFiles2

                                                        arPPPStatementObjects.Add(ppps)
                                                    End If
                                                End If
                                            End SyncLock
                                        End If

                                        'email
                                        If con.Email Then
                                            If bSendEmailStatements AndAlso Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                                MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        Case Enums.PrintingProviders.ACT2
                            Dim arTAcct As New ArrayList
                            Dim tkDRs As DataRow() = dsTransactionData.Tables("TransactionData").Select("UnitAccountID = " & iNull(iNull(dr("UnitAccountID")), 1, True))
                            For Each tkDR As DataRow In tkDRs
                                If Not arTAcct.Contains(iNull(tkDR("TAcctID"))) AndAlso (Not iNull(tkDR("TAcctID")) = 0) Then
                                    If arSelectedTAccts.Contains(iNull(tkDR("TAcctID"))) Then 'only add it if it is already in the selected tacct array
                                        arTAcct.Add(iNull(tkDR("TAcctID")))
                                    End If
                                End If
                            Next

                            ' ACT2 uses the merged layout: contact outer, account type inner, with
                            ' no single-selection fallback.
                            Dim bHasTransactions As Boolean = False
                            Dim arMessages As ArrayList = Nothing

                            ' As in the merged custom formats, each contact reaches the e-mail
                            ' step once, even when arTAcct is empty.
                            For Each con As ContactMMStatement In arhm

                                If con.ContactID > 0 Then
                                    If con.Mail = True Or (con.Email = True And bIncludeEmailStatements) Then 'need to print paper copy

                                        For Each TAcctID1 As Integer In arTAcct
                                            Dim arFileItems As New ArrayList
                                            arMessages = New ArrayList

                                            SyncLock _syncLock
                                                ' As in the 1CP format, False always takes the place
                                                ' of bDoubleNames here.
                                                If Not stments.PrintStatementByPeriodForBankACountBAM080051Statement(False, curBank, BACClientCodeSuffix, sNull(dr("ClientCode")).ToUpper, curClientID, sNull(dr("RemitAddress1")), sNull(dr("RemitAddress2")), sNull(dr("RemitCity")), sNull(dr("RemitState")), sNull(dr("RemitZip")), iNull(dr("UnitAccountID")), stmtStartDate, stmtEndDate, stmtDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, ClientNote, mgmtCoNote, TAcctID1, dsTransactionData, arFileItems, arMessages, dmin, dmax, bLimitToMinMax, bHasTransactions, con.ContactID, eMsg, pQRRequests, hasACHAutomaticPayment, bPrintAsInvoices) Then
                                                    MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                                                    Continue For
                                                Else
                                                    If bHasTransactions And (bIncludeEmailStatements Or (con.Mail)) Then
                                                        Dim bacco As New BankACountStatementObject
                                                        bacco.ARFileItems = arFileItems
                                                        bacco.ARMessages = arMessages
                                                        arBankACountStatementObjects.Add(bacco)
                                                    End If
                                                End If
                                            End SyncLock
                                        Next

                                    End If

                                    'email
                                    If con.Email = True And bSendEmailStatements Then
                                        If Not EmailPDF(ds, dsTransactionData, dsTAcct, dr, con.ContactID, stmtEndDate, bPrintAsInvoices, stments, stmtStartDate, LateFeeFixedAmount, LateFeePercentage, stmtDueDate, LateFeeDays, curBank, ZeroBalanceStatements, ClientNote, mgmtCoNote, remitAddress, PayableTo, bIncludeCoupon, con.Email, con.EmailAddress, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, arSelectedTAccts, CoupDR, arErrors, stadj, bSavePDF, eMsg, sendList, pQRRequests) Then
                                            MsgBox(eMsg, MsgBoxStyle.OkOnly)
                                        End If
                                    End If
                                End If
                            Next
                    End Select
                End If
            End If

        End If

        ' All shared outputs are merged under the same lock the print calls use. The merge and the
        ' ordered PDF flush must not interleave between threads.
        SyncLock _syncLock
            'add these reports to the masterSendList
            If sendList.Count > 0 Then
                ' If the caller passes the same sendList to several calls, entries from earlier
                ' accounts are offered again here. The ContactID and address test keeps them from
                ' being added twice.
                For Each sendEmailStatement As EmailLibrary.Classes.EmailAlertHelper In sendList
                    ' An entry is skipped if the master list already has the same ContactID or
                    ' exactly the same address string. This comparison is case-sensitive, unlike
                    ' the case-insensitive check used when sendList was filled.
                    If Not masterSendList.Exists(Function(x) x.ContactID = sendEmailStatement.ContactID OrElse x.Email = sendEmailStatement.Email) Then
                        masterSendList.Add(sendEmailStatement)
                    End If
                Next

            End If
            ' Each call stores its PDF list in the slot for its own sortIndex, so statements from
            ' groups that finish out of order still print in sort order. The list is never
            ' Nothing, even when it is empty. So a group that was skipped, held or had no mailed
            ' contacts still fills its slot, and the queue can move past it.
            pdfQueue.SetValue(sortIndex, lStatementPdfList)
            'within for each row object the above will change the current index as it iterates completing each objet and sets their final value to the appropriate sequence.  The below will continue to iterate though all the values in the sequence until it enounters a value which hasn't been set.  That is after the last set value and is the next one to be processed. 
            'note, that the below for each row check may only have one or even zero elements in it in the call.
            While pdfQueue.CurrentIndex >= sortIndex
                ' Example: slots 0 and 2 are set and CurrentIndex is 0. The call for 2 stored its
                ' list while CurrentIndex was below 2, so it wrote nothing. The call for 0 writes
                ' slot 0, moves to 1, finds it empty and stops. When the call for 1 stores its
                ' list, CurrentIndex is 1, so it writes slot 1, then slot 2, and stops at the
                ' empty slot 3.
                Dim rblA As Object = pdfQueue.CurrentValue
                ' A slot with no value means a lower or later sort index has not finished yet. Its
                ' own thread will pick up the flush when it stores its list.
                If rblA Is Nothing Then Exit While
                ' A slot holding anything other than a reader list writes nothing, but it is still
                ' cleared and passed over.
                If TypeOf rblA Is List(Of PdfReader) Then
                    For Each pdfr As PdfReader In DirectCast(rblA, List(Of PdfReader))
                        ' filename, totStatementCount, pdfDoc and batchPdfCopy are this method's
                        ' ByRef arguments. They are passed on so that changes to the running batch
                        ' document and counts reach the caller.
                        WritePdf(batchStatements, arFiles, bPrintAsInvoices, stments, filename, totStatementCount, pdfDoc, batchPdfCopy, pdfr)
                    Next
                End If
                ' Clearing the slot after writing drops the readers, so they are not held for the
                ' rest of the run. The index then moves on to the next sequence position.
                pdfQueue.CurrentValue = Nothing
                pdfQueue.CurrentIndex += 1
            End While

        End SyncLock
    End Sub
End Class
