' Posts a batch of applied payments under one confirmation token and writes one balanced debit and
' credit pair of general ledger entries for their total. Payments come in through the
' constructors, AppliedPaymentsList or AddAppliedPayment. Post then obtains or rechecks the token,
' drops duplicate charge/payment/amount entries, saves each nonzero payment and passes the two
' summed entries to PostGLEntries. Any failure after saving starts runs a rollback stored
' procedure keyed by the token, and ledger failures are recorded in Exceptions. mTokenID is kept
' between calls and cleared only once confirmation is attempted, so a retried Post reuses the
' token and is refused if the database reports it already used.
Imports System.Collections.Generic
Imports System.Collections
Imports System.ComponentModel
Imports System.Reflection
Imports CommonObjects
Imports LoggingService
Imports AlmeVo
Imports CaliberData

Public Class AppliedPaymentProcess


#Region " Members "

    ''' <summary>
    ''' Batch to post; Post replaces it with a deduplicated copy before saving anything.
    ''' </summary>
    Private mAppliedPayments As List(Of AppliedPayment)
    ''' <summary>
    ''' Keys of the form chargeID|paymentID|amount already accepted by AddAppliedPayment; emptied
    ''' whenever the list is replaced or Post runs.
    ''' </summary>
    Private mAppliedPaymentKeys As New HashSet(Of String)
    Private mClientID As Integer = 0
    Private mDebitGLAccountID As Integer = 0
    Private mCreditGLAccountID As Integer = 0
    Private mDebitCostCenterID As Integer = 0
    Private mCreditCostCenterID As Integer = 0
    Private mSource As GeneralLedgerEntry.GLSources
    Private mPostingDate As Date
    ''' <summary>
    ''' Confirmation token shared by every saved payment and both GL entries of one post; 0 means
    ''' none is held, so Post requests a new one.
    ''' </summary>
    Private mTokenID As Integer = 0
    Private mPostedTransactions As New ArrayList
    ''' <summary>
    ''' PostingException records added by PostGLEntries when the ledger write fails.
    ''' </summary>
    Private mExceptions As New ArrayList
    ''' <summary>
    ''' Used as the description of both generated GL entries.
    ''' </summary>
    Private mDescription As String = "Payment Application"
    Private mCnNString As String = ""
    Private mLocalDT As CaliberData.Data

    ''' <summary>
    ''' Raised once per payment in the deduplicated list, zero amounts included, with a whole-number
    ''' percent of the batch.
    ''' </summary>
    Public Event PostAppliedPaymentStatus(ByVal status As String, ByVal percent As Integer)

#End Region

#Region " Constructors "

    ''' <summary>
    ''' When no global user exists, a placeholder user with RefID -1 and the Administrator property
    ''' is installed in the shared globals.
    ''' </summary>
    Public Sub New(ByVal clntID As Integer, ByVal dAcctID As Integer, ByVal cAcctID As Integer, ByVal debitCCID As Integer, ByVal credCCID As Integer, ByVal pDate As Date, ByVal src As GeneralLedgerEntry.GLSources, ByRef dtd As CaliberData.Data)
        mAppliedPayments = New List(Of AppliedPayment)
        mClientID = clntID
        mDebitGLAccountID = dAcctID
        mCreditGLAccountID = cAcctID
        mDebitCostCenterID = debitCCID
        mCreditCostCenterID = credCCID
        mPostingDate = pDate
        mSource = src
        mLocalDT = dtd
        If SharedObjects.Globals.gUsr Is Nothing Then
            SharedObjects.Globals.gUsr = New SharedObjects.Usr
            SharedObjects.Globals.gUsr.RefID = -1
            SharedObjects.Globals.gUsr.AddProp("Administrator")
        End If
    End Sub

    ''' <summary>
    ''' Same as the first constructor but seeds the batch with one applied payment.
    ''' </summary>
    Public Sub New(ByRef ap As AppliedPayment, ByVal clntID As Integer, ByVal dAcctID As Integer, ByVal cAcctID As Integer, ByVal debitCCID As Integer, ByVal credCCID As Integer, ByVal pDate As Date, ByVal src As GeneralLedgerEntry.GLSources, ByRef dtd As CaliberData.Data)
        mAppliedPayments = New List(Of AppliedPayment)
        mAppliedPayments.Add(ap)
        mClientID = clntID
        mDebitGLAccountID = dAcctID
        mCreditGLAccountID = cAcctID
        mDebitCostCenterID = debitCCID
        mCreditCostCenterID = credCCID
        mPostingDate = pDate
        mSource = src
        mLocalDT = dtd
        If SharedObjects.Globals.gUsr Is Nothing Then
            SharedObjects.Globals.gUsr = New SharedObjects.Usr
            SharedObjects.Globals.gUsr.RefID = -1
            SharedObjects.Globals.gUsr.AddProp("Administrator")
        End If
    End Sub

    ''' <summary>
    ''' Seeds the batch with one payment but leaves the stored data object and the global user
    ''' untouched.
    ''' </summary>
    Public Sub New(ByRef ap As AppliedPayment, ByVal clntID As Integer, ByVal dAcctID As Integer, ByVal cAcctID As Integer, ByVal debitCCID As Integer, ByVal credCCID As Integer, ByVal pDate As Date, ByVal src As GeneralLedgerEntry.GLSources)
        mAppliedPayments = New List(Of AppliedPayment)
        mAppliedPayments.Add(ap)
        mClientID = clntID
        mDebitGLAccountID = dAcctID
        mCreditGLAccountID = cAcctID
        mDebitCostCenterID = debitCCID
        mCreditCostCenterID = credCCID
        mPostingDate = pDate
        mSource = src
    End Sub

#End Region

#Region " Properties "

    Public Property AppliedPaymentsList() As List(Of AppliedPayment)
        Get
            Return mAppliedPayments
        End Get
        Set(ByVal Value As List(Of AppliedPayment))
            mAppliedPayments = Value
            ' Replacing the list also empties the key set, so AddAppliedPayment compares later
            ' additions only with keys added after this point; Post deduplicates the whole list
            ' again in any case.
            mAppliedPaymentKeys = New HashSet(Of String)
        End Set
    End Property

    ''' <summary>
    ''' Adds the payment unless one with the same charge ID, payment ID and amount was already added
    ''' through this method; adding charge 12, payment 34, amount 50 twice keeps one copy.
    ''' </summary>
    Public Sub AddAppliedPayment(ByVal ap As AppliedPayment)
        Dim sKey As String =
            ap.ARTransChargeID.ToString + "|" +
            ap.ARTransPaymentID.ToString + "|" +
            ap.Amount.ToString
        If mAppliedPaymentKeys.Add(sKey) Then
            mAppliedPayments.Add(ap)
        End If
    End Sub

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Public Property DebitGLAccountID() As Integer
        Get
            Return mDebitGLAccountID
        End Get
        Set(ByVal Value As Integer)
            mDebitGLAccountID = Value
        End Set
    End Property

    Public Property CreditGLAccountID() As Integer
        Get
            Return mCreditGLAccountID
        End Get
        Set(ByVal Value As Integer)
            mCreditGLAccountID = Value
        End Set
    End Property

    Public Property DebitCostCenterID1() As Integer
        Get
            Return mDebitCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mDebitCostCenterID = Value
        End Set
    End Property

    Public Property CreditCostCenterID1() As Integer
        Get
            Return mCreditCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCreditCostCenterID = Value
        End Set
    End Property

    Public Property PostingDate() As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal Value As Date)
            mPostingDate = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    Public Property Source() As GeneralLedgerEntry.GLSources
        Get
            Return mSource
        End Get
        Set(ByVal Value As GeneralLedgerEntry.GLSources)
            mSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Lets a caller preset the token; a nonzero value makes Post verify it instead of requesting a
    ''' new one.
    ''' </summary>
    Public Property TokenID() As Integer
        Get
            Return mTokenID
        End Get
        Set(ByVal Value As Integer)
            mTokenID = Value
        End Set
    End Property

    Public Property PostedTransactions() As ArrayList
        Get
            Return mPostedTransactions
        End Get
        Set(ByVal Value As ArrayList)
            mPostedTransactions = Value
        End Set
    End Property

    Public Property Exceptions() As ArrayList
        Get
            Return mExceptions
        End Get
        Set(ByVal Value As ArrayList)
            mExceptions = Value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns True when the batch is saved and its GL entries are posted and confirmed, or when no
    ''' payment has a nonzero amount. Otherwise it returns False, with eMsg holding whatever message
    ''' the failing step set. Exceptions are logged and rethrown, and the elapsed time is logged
    ''' either way.
    ''' </summary>
    Public Function Post(ByRef localDT As CaliberData.Data, ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "AR.Posting", New Object() {localDT, eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If IsValid(eMsg) Then
                'Step 1:  Assign the same token to all payments until the user clicks the "Apply Payments" button.
                '=================================================================================================
                Dim bTokenUsed As Boolean = False
                Dim sSQL As String = ""
                ' A fresh token is requested only when none is held; if the database returns 0,
                ' the method stops before anything is written.
                If mTokenID = 0 Then
                    sSQL = "EXEC GetTransactionConfirmationToken"
                    localDT.SelectScalarInteger(sSQL, mTokenID, eMsg)
                    If mTokenID = 0 Then Return False
                Else
                    ' A token held from an earlier call is reused only if the database reports it
                    ' unused, which stops the same batch being written twice.
                    sSQL = "EXEC GetTransactionConfirmationTokenFromID " & xNullFunctions.iNull(mTokenID, 1, True)
                    localDT.SelectScalarInteger(sSQL, bTokenUsed, eMsg)
                    If bTokenUsed Then
                        eMsg = "This transaction has already been written to the database."
                        Return False
                    End If
                End If
                ' Clears any message left by the token lookup, so later failures start from an
                ' empty eMsg.
                eMsg = ""

                'Step 2:  Create the GL entries.
                '===============================
                Dim arE As New ArrayList
                Dim dEntry As GeneralLedgerEntry = Nothing
                Dim cEntry As GeneralLedgerEntry = Nothing
                Dim dedupedAppliedPayments As New List(Of AppliedPayment)
                Dim uniqueKeys As New HashSet(Of String)
                Dim totalApplicationCount As Integer = mAppliedPayments.Count
                Dim duplicateCount As Integer = 0
                ' Keeps the first payment for each chargeID|paymentID|amount key; for example, 5
                ' entries with 2 repeats leave 3 payments and a duplicate count of 2.
                For Each ap In mAppliedPayments
                    Dim sKey As String =
                        ap.ARTransChargeID.ToString + "|" +
                        ap.ARTransPaymentID.ToString + "|" +
                        ap.Amount.ToString
                    If uniqueKeys.Add(sKey) Then
                        dedupedAppliedPayments.Add(ap)
                    Else
                        duplicateCount += 1
                    End If
                Next
                mAppliedPayments = dedupedAppliedPayments
                ' The add-time key set is reset because the list it described has just been
                ' replaced.
                mAppliedPaymentKeys = New HashSet(Of String)
                ' Duplicate removal is logged through the shared Globals.DT rather than localDT,
                ' as text such as "<date> <time> 2 removed of 5". Any logging failure is swallowed
                ' so it cannot stop the post.
                Try
                    If duplicateCount <> 0 Then
                        Dim logMessage As String = Date.Now.ToShortDateString + " " + Date.Now.ToShortTimeString + " " + duplicateCount.ToString + " removed of " + totalApplicationCount.ToString
                        sSQL = "EXEC InsertErrorLog 0, -99, " + xNullFunctions.sNull(logMessage, 1, True)
                        Globals.DT.ExecuteSQL(sSQL, "", Nothing)
                    End If
                Catch ex As Exception

                End Try

                Dim i As Integer = 0
                For Each ap As AppliedPayment In mAppliedPayments
                    ' Zero-amount payments are neither saved nor added to the GL totals, but they
                    ' still advance the progress count.
                    If ap.Amount <> 0 Then
                        ap.GLTransactionID = mTokenID
                        ' A posting date before 2001 is treated as unset and replaced by the batch
                        ' posting date.
                        If ap.PostingDate < #1/1/2001# Then ap.PostingDate = mPostingDate
                        ' A failed save rolls back what was saved under the token and returns
                        ' False, before any GL entry is posted.
                        If Not ap.Save(eMsg, localDT) Then
                            sSQL = "EXEC RollbackAppliedPaymentTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                            localDT.ExecuteSQL(sSQL, "", Nothing)
                            Return False
                        End If

                        ' The first nonzero payment creates one debit and one credit entry dated
                        ' with its posting date, and each later one adds its amount to both, so
                        ' the pair stays equal. For example, payments of 100, 0 and 50 give a
                        ' debit and a credit of 150 each, dated like the 100 payment.
                        If dEntry Is Nothing Then
                            dEntry = New GeneralLedgerEntry
                            dEntry.AccountID = mDebitGLAccountID
                            dEntry.Amount = ap.Amount
                            dEntry.CostCenterID = mDebitCostCenterID
                            dEntry.PostingDate = ap.PostingDate
                            dEntry.Source = mSource
                            dEntry.Debit = True
                            dEntry.Description = mDescription
                            dEntry.ClientID = mClientID
                            dEntry.Reconciled = False
                            dEntry.TransactionID = mTokenID
                            arE.Add(dEntry)

                            cEntry = New GeneralLedgerEntry
                            cEntry.AccountID = mCreditGLAccountID
                            cEntry.Amount = ap.Amount
                            cEntry.CostCenterID = mCreditCostCenterID
                            cEntry.PostingDate = ap.PostingDate
                            cEntry.Source = mSource
                            cEntry.Debit = False
                            cEntry.Description = mDescription
                            cEntry.ClientID = mClientID
                            cEntry.Reconciled = False
                            cEntry.TransactionID = mTokenID
                            arE.Add(cEntry)
                        Else
                            dEntry.Amount += ap.Amount
                            cEntry.Amount += ap.Amount
                        End If
                    End If

                    i += 1
                    ' The percent is i*100/count rounded by CInt, so 3 payments report 33, 67 and
                    ' 100; count is at least 1 inside the loop.
                    RaiseEvent PostAppliedPaymentStatus(String.Format("Applying payment {0} of {1}", i, mAppliedPayments.Count), CInt(i * 100 / mAppliedPayments.Count))
                Next

                ' With no entries (an empty list or only zero amounts), the method returns True
                ' without confirming the token, which stays held.
                If arE.Count > 0 Then
                    ' A ledger failure rolls back the saved payments under the token but keeps
                    ' mTokenID, so a retry checks that token again.
                    If Not PostGLEntries(localDT, arE) Then
                        sSQL = "EXEC RollbackAppliedPaymentTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                        localDT.ExecuteSQL(sSQL, eMsg, Nothing)
                        Return False
                    Else
                        'After updating, complete the confirmation process.
                        '==================================================

                        If Not localDT.ValidateAndConfirmToken(mTokenID, False, eMsg) Then
                            ' A failed confirmation also rolls back, and the token is dropped
                            ' whether confirmation succeeds or fails, so the next Post requests a
                            ' new one.
                            sSQL = "EXEC RollbackAppliedPaymentTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                            localDT.ExecuteSQL(sSQL, eMsg, Nothing)
                            mTokenID = 0
                            Return False
                        Else
                            mTokenID = 0
                        End If
                    End If
                End If

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Posting")
        End Try
    End Function

    ''' <summary>
    ''' Wraps the data layer's GL write so that any failure, returned or thrown, becomes False plus
    ''' a PostingException. The PostingException holds all the entries and the message, and callers
    ''' read it from Exceptions.
    ''' </summary>
    Private Function PostGLEntries(ByRef localDT As CaliberData.Data, ByRef arE As ArrayList) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "AR.Posting", New Object() {localDT, arE}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            'Create a PostingException object and kick-out of function.
            '==========================================================
            Dim bError As Boolean = False
            Dim eMsg As String = ""
            Try
                If Not localDT.PostGLEntries(arE, eMsg) Then bError = True
            Catch ex As Exception
                bError = True
                eMsg = ex.Message
            End Try
            If bError Then
                mExceptions.Add(New PostingException(arE, PostingException.PostingTransactionTypes.GL, eMsg))
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Posting")
        End Try
    End Function

    ''' <summary>
    ''' Accepts every state: it clears eMsg and returns True, so Post always goes on to the token
    ''' step.
    ''' </summary>
    Private Function IsValid(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "AR.Posting", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            eMsg = ""
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Posting")
        End Try
    End Function

#End Region

End Class
