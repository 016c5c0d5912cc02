' Posts a batch of AR transactions under one confirmation token and then writes a balancing pair
' of general ledger entries for the batch total. Each public method first reserves or checks a
' token, stamps it on every transaction, and posts the transactions one by one, or in parallel in
' the enhanced reversal path. It sums their amounts and, for accrual clients or GL-type posting
' codes, posts a debit and a credit entry for the absolute total through PostGLEntries. The token
' is then confirmed through the data object, and many failure paths run RollbackARTransactions
' with the token so that everything written under it is undone. Failed items collect in
' Exceptions, successful ones in PostedTransactions, and progress goes out through the two status
' events.
Imports System.Threading
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums

''' <summary>
''' An instance holds one batch and its GL settings. mTokenID, mExceptions and mPostedTransactions
''' persist after a call, so reusing an instance carries the token and both result lists into the
''' next post.
''' </summary>
Public Class TransactionProcess
#Region "Events"
    ''' <summary>
    ''' Raised only by PostARQuick: per-item progress while the statements are generated, then 0 and
    ''' 100 around the batch execution and again around GL posting.
    ''' </summary>
    Public Event PostArQuickStatusChanged(ByVal message As String, ByVal percent As Integer)
    ''' <summary>
    ''' Raised by PostAR and by PostBatchReversalAREnhanced. In the enhanced method it is raised
    ''' from worker threads, so handlers run on those threads.
    ''' </summary>
    Public Event PostArStatusChanged(ByVal message As String, ByVal percent As Integer)

#End Region

#Region "Public Variables"

    Private mARTransactions As New ArrayList

    ''' <summary>
    ''' Every item must be an ARTransaction, because each posting method iterates or casts the list
    ''' as that type. The setter stores the reference itself, so the caller and this object share
    ''' one list.
    ''' </summary>
    Public Property ARTransactions() As ArrayList
        Get
            Return mARTransactions
        End Get
        Set(ByVal Value As ArrayList)
            mARTransactions = Value
        End Set
    End Property
    Public Property AddToDepositSlip() As Boolean
        Get
            Return mAddToDepositSlip
        End Get
        Set(ByVal value As Boolean)
            mAddToDepositSlip = value
        End Set
    End Property


    ''' <summary>
    ''' Copied onto both GL entries of the batch. The ccID constructors set it too.
    ''' </summary>
    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal value As Integer)
            mCostCenterID = value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal value As Decimal)
            mAmount = value
        End Set
    End Property
    ''' <summary>
    ''' When Nothing, each posting method adopts the first transaction's code. Its Type, its debit
    ''' and credit account IDs and its ClientID decide whether and how the balancing GL pair is
    ''' written.
    ''' </summary>
    Public Property PostingCode() As PostingCode
        Get
            Return mPostingCode
        End Get
        Set(ByVal value As PostingCode)
            mPostingCode = value
        End Set
    End Property
    ''' <summary>
    ''' Becomes the posting date of both GL entries written for the batch.
    ''' </summary>
    Public Property PostingDate() As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal value As Date)
            mPostingDate = value
        End Set
    End Property

    ''' <summary>
    ''' Read only by PostAR. There it copies each transaction code's credit account into its debit
    ''' account and makes both GL entries use the credit account.
    ''' </summary>
    Public Property RentsRecievedPaymentBatch() As Boolean
        Get
            Return mIsRentsRecievedPayment
        End Get
        Set(ByVal value As Boolean)
            mIsRentsRecievedPayment = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as the source of each GL entry written for the batch.
    ''' </summary>
    Public Property Source() As TelmeviaData.GeneralLedgerEntry.GLSources
        Get
            Return mSource
        End Get
        Set(ByVal value As TelmeviaData.GeneralLedgerEntry.GLSources)
            mSource = value
        End Set
    End Property
    ''' <summary>
    ''' Gets a PostingException for each failed transaction and for each failed GL post. This class
    ''' only appends to it and never clears it.
    ''' </summary>
    Public Property Exceptions() As ArrayList
        Get
            Return mExceptions
        End Get
        Set(ByVal value As ArrayList)
            mExceptions = value
        End Set
    End Property
    ''' <summary>
    ''' Zero makes a posting method request a new token. A nonzero value is checked first, and the
    ''' post is refused if the database reports that token as already written. After a successful
    ''' post the token stays set, so posting again on the same instance goes through that existence
    ''' check.
    ''' </summary>
    Public Property TokenID() As Integer
        Get
            Return mTokenID
        End Get
        Set(ByVal value As Integer)
            mTokenID = value
        End Set
    End Property
    ''' <summary>
    ''' Each transaction whose Post succeeded is appended. In the enhanced reversal the order
    ''' follows the order in which threads took the lock.
    ''' </summary>
    Public Property PostedTransactions() As ArrayList
        Get
            Return mPostedTransactions
        End Get
        Set(ByVal value As ArrayList)
            mPostedTransactions = value
        End Set
    End Property
    ''' <summary>
    ''' Used as the description of both GL entries and in PostARQuick's status messages.
    ''' </summary>
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    ''' <summary>
    ''' Flips which side each GL entry lands on. In PostAR and PostARQuick this happens only when
    ''' the posting code is GL type; in the batch reversal methods it applies to every code.
    ''' </summary>
    Public Property IsReversal() As Boolean
        Get
            Return mIsReversal
        End Get
        Set(ByVal value As Boolean)
            mIsReversal = value
        End Set
    End Property

#End Region

#Region "Private Variables"

    Private mAmount As Decimal
    Private mPostingCode As PostingCode
    Private mPostingDate As Date
    Private mSource As GeneralLedgerEntry.GLSources
    Private mExceptions As New ArrayList
    Private mTokenID As Integer
    Private mPostedTransactions As New ArrayList
    Private mDescription As String
    Private mIsReversal As Boolean = False
    Private mCostCenterID As Integer = 0
    Private mAddToDepositSlip As Boolean = False
    Private mIsRentsRecievedPayment As Boolean = False
    ''' <summary>
    ''' Upper bound on concurrent Post calls in PostBatchReversalAREnhanced.
    ''' </summary>
    Private Const cPostBatchReversalARParallelism As Integer = 5
    ''' <summary>
    ''' Total attempts per transaction, counting the first, when Post keeps failing with a deadlock
    ''' message.
    ''' </summary>
    Private Const cMaxPostRetries As Integer = 3
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Sets only the cost center. The token starts at zero and the posting code at Nothing, so the
    ''' first post requests a token and takes its code from the first transaction.
    ''' </summary>
    Public Sub New(ByVal ccID As Integer)
        mCostCenterID = ccid
    End Sub

    ''' <summary>
    ''' Stores the passed list reference rather than a copy of its items, so later changes the
    ''' caller makes to that list are seen when posting.
    ''' </summary>
    Public Sub New(ByRef arTrans As ArrayList, ByVal amt As Decimal, _
        ByVal pc As PostingCode, ByVal desc As String, ByVal pDate As Date, _
        ByVal src As GeneralLedgerEntry.GLSources, ByVal bRev As Boolean, ByVal ccID As Integer)
        mARTransactions = arTrans
        mAmount = amt
        mPostingCode = pc
        mDescription = desc
        mPostingDate = pDate
        mSource = src
        mIsReversal = bRev
        mCostCenterID = ccid
    End Sub
#End Region

#Region "Public"

    ''' <summary>
    ''' Posts every transaction in order under one token. It stops and rolls back at the first
    ''' failed Post, basis mismatch or mix of positive and negative AR amounts, then writes the GL
    ''' pair and confirms the token. It returns True and sets NewTokenID only on full success;
    ''' otherwise erMsg carries the reason. bRefund may be passed in, or is turned on by any
    ''' transaction flagged Refund.
    ''' </summary>
    Public Function PostAR(ByRef localDT As TelmeviaData.Data, ByRef NewTokenID As Integer, ByRef erMsg As String, Optional ByVal bRefund As Boolean = False) As Boolean
        Try
            Dim S As String
            S = ""
            ' IsValid clears erMsg and returns True, so execution always enters this branch.
            If IsValid(erMsg) Then
                RaiseEvent PostArStatusChanged("Preparing to post AR Transactions", 0)
                Dim nTransTotal As Decimal = 0
                Dim bTransactionAlreadyExists As Boolean
                bTransactionAlreadyExists = False
                Dim bLoadedPos As Boolean = False
                Dim bLoadedNeg As Boolean = False
                ' With no token yet, a fresh one is read into mTokenID. Otherwise the existing
                ' token is looked up, and a true result means rows were already written under it,
                ' so nothing is posted.
                If mTokenID = 0 Then
                    S = "EXEC GetTransactionConfirmationToken"
                    localDT.SelectScalarInteger(S, mTokenID, erMsg)
                Else
                    S = "EXEC GetTransactionConfirmationTokenFromID " & xNullFunctions.iNull(mTokenID, 1, True)
                    localDT.SelectScalarInteger(S, bTransactionAlreadyExists, erMsg)
                    If bTransactionAlreadyExists Then
                        erMsg = ("This transaction has already been written to the database.")
                        Return False
                    End If
                End If
                RaiseEvent PostArStatusChanged("Preparing to post AR Transactions", 100)
                Dim loop_index As Integer = 0
                ' After the loop this holds the last transaction's basis, and that value decides
                ' whether GL entries are written and how the token is confirmed.
                Dim _accountingBasis As AccountingBasis
                For Each art As ARTransaction In mARTransactions
                    ' Once any transaction is a refund, bRefund stays True for the rest of the
                    ' batch and redirects both GL entries to the debit account.
                    If art.Refund Then
                        bRefund = True
                    End If
                    erMsg = ""

                    ' The client's basis takes precedence. None falls back to the transaction's
                    ' own basis, which makes the mismatch check below pass for that client.
                    _accountingBasis = SharedObjects.Globals.GetClientARBasis(art.ClientID)

                    If _accountingBasis = AccountingBasis.None Then
                        _accountingBasis = art.ARBasis
                    End If

                    'Sanity Check, make sure transaction basis is the same as the client basis
                    If _accountingBasis <> art.ARBasis Then
                        ' A mismatch aborts the whole batch: everything already posted under the
                        ' token is rolled back and False is returned.
                        erMsg = "ARTransaction " & art.Description & " on UnitAccountID " & art.UnitAccountID & " attempted to post a transaction of type " & IIf(art.ARBasis = AccountingBasis.Cash, "Cash", "Accrual") & " to a client of type " & IIf(_accountingBasis = AccountingBasis.Cash, "Cash", "Accrual") & vbCrLf & "Please report this situation to Telmevia Software ASAP, and include as many details as possible."
                        S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                        localDT.ExecuteSQL(S, erMsg, Nothing)
                        Return False
                    End If

                    ' Stamping the token on each transaction ties it to the GL entries and to
                    ' RollbackARTransactions, which all use the same value.
                    art.GLTransactionID = mTokenID
                    'All Transactions at this point have the correct Posting code loaded based on if postingrule is used or
                    'in the case of ACH the entire batch is selected in Setup as one PostingCode

                    If (mPostingCode Is Nothing) Then
                        ' When the caller supplied no code, the first transaction's code is kept
                        ' for the batch-level GL pair.
                        mPostingCode = art.PostingCode(localDT)
                    End If

                    If RentsRecievedPaymentBatch Then
                        ' Sets the debit account of this transaction's posting code to its credit
                        ' account before Post runs.
                        art.PostingCode(localDT).DebitGLAcctID = art.PostingCode(localDT).CreditGLAcctID
                    End If

                    ' A successful Post adds the signed amount to the running total; for example,
                    ' 100 then 40 gives 140.
                    If (art.Post(erMsg, localDT)) Then  'ARTransactions.vb
                        nTransTotal += art.Amount
                        mPostedTransactions.Add(art)

                        ' Only AR-type codes take part in the sign check. For a batch of +100 and
                        ' -40 on AR codes, the first item sets bLoadedPos; the second sets
                        ' bLoadedNeg, finds bLoadedPos already set, and the batch is rolled back.
                        ' Zero amounts set neither flag.
                        If Not bLoadedPos And art.PostingCode(localDT).Type = PostingCodeTypes.AR And art.Amount > 0 Then
                            bLoadedPos = True
                            If bLoadedNeg Then
                                S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                                localDT.ExecuteSQL(S, erMsg, Nothing)
                                erMsg = "You have attempted to post a negative charge, this action is not allowed within Telmevia.  All transactions have been rolled back."
                                Return False
                            End If
                        End If
                        If Not bLoadedNeg And art.PostingCode(localDT).Type = PostingCodeTypes.AR And art.Amount < 0 Then
                            bLoadedNeg = True
                            If bLoadedPos Then
                                S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                                localDT.ExecuteSQL(S, erMsg, Nothing)
                                erMsg = "You have attempted to post a negative charge, this action is not allowed within Telmevia.  All transactions have been rolled back."
                                Return False
                            End If
                        End If

                    Else
                        ' A failed Post is recorded with its message and ends the batch, and
                        ' transactions posted earlier under the token are rolled back.
                        mExceptions.Add(New PostingException(art, PostingException.PostingTransactionTypes.AR, erMsg))
                        S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                        localDT.ExecuteSQL(S, erMsg, Nothing)
                        Return False
                    End If
                    loop_index += 1
                    ' The percent uses floating division and is converted to Integer: item 1 of 3
                    ' gives 100 / 3 = 33.33, reported as 33.
                    RaiseEvent PostArStatusChanged("Posting AR Transactions " & loop_index & " of " & mARTransactions.Count, (loop_index * 100) / mARTransactions.Count)
                Next

                'If we post positive amounts we want negative to cash and positive to AR on the debit side
                'If we post negative amounts we want positive to cash and negative to AR on the credit side

                ' I am not changeing the GL account on the reversing process in PostBatchReversal because there is also case for writeing new ARtransactions w/negative values in that module.
                'Case is if the item is short paid or overpaid then you only haft/overpay your part making the value of the original transaction different then the reversing transaction.

                Dim arE As ArrayList = New ArrayList
                ' The GL pair uses the absolute total, and its direction comes from bLoadedPos
                ' instead of the sign. For example, -100 and -50 give 150 with bLoadedPos False.
                nTransTotal = Math.Abs(nTransTotal)
                ' Cash-basis batches with AR codes write no GL entries here, and neither does a
                ' zero total.
                If nTransTotal <> 0 And (_accountingBasis = AccountingBasis.Accrual Or mPostingCode.Type = PostingCodeTypes.GL) Then
                    Dim objGL As GeneralLedgerEntry
                    objGL = New TelmeviaData.GeneralLedgerEntry
                    With objGL
                        ' For positive AR amounts or any GL code, the first entry goes to the
                        ' debit account; otherwise it goes to the credit account. For example, the
                        ' -150 batch puts its first entry on the credit account as a debit of 150.
                        If bLoadedPos Or mPostingCode.Type = PostingCodeTypes.GL Then .AccountID = mPostingCode.DebitGLAcctID Else .AccountID = mPostingCode.CreditGLAcctID
                        .Amount = nTransTotal
                        .CostCenterID = mCostCenterID
                        .PostingDate = mPostingDate
                        .Source = mSource
                        ' The first entry is a debit, except for a GL-type reversal, where it
                        ' becomes a credit. The second entry below always takes the opposite flag.
                        If mPostingCode.Type = PostingCodeTypes.GL And mIsReversal Then .Debit = False Else .Debit = True
                        .Description = mDescription
                        .ClientID = mPostingCode.ClientID
                        .Reconciled = False
                        .TransactionID = mTokenID
                    End With
                    ' Not bRefund = False evaluates as Not (bRefund = False), which is True for
                    ' refunds, so a refund puts this entry on the debit account.
                    If Not bRefund = False Then
                        objGL.AccountID = mPostingCode.DebitGLAcctID
                    End If
                    ' This is applied after the refund rule, so for a rents-received batch the
                    ' credit account wins.
                    If RentsRecievedPaymentBatch Then
                        objGL.AccountID = mPostingCode.CreditGLAcctID
                    End If

                    arE.Add(objGL)
                    objGL = New TelmeviaData.GeneralLedgerEntry
                    ' The balancing entry mirrors the first one's account and flag for the same
                    ' amount. The refund and rents-received overrides below apply here too, so
                    ' under either override both entries use the same account.
                    If bLoadedPos Or mPostingCode.Type = PostingCodeTypes.GL Then objGL.AccountID = mPostingCode.CreditGLAcctID Else objGL.AccountID = mPostingCode.DebitGLAcctID
                    objGL.Amount = nTransTotal
                    objGL.CostCenterID = mCostCenterID
                    objGL.PostingDate = mPostingDate
                    objGL.Source = mSource
                    If mPostingCode.Type = PostingCodeTypes.GL And mIsReversal Then objGL.Debit = True Else objGL.Debit = False
                    objGL.Description = mDescription
                    objGL.ClientID = mPostingCode.ClientID
                    objGL.Reconciled = False
                    objGL.TransactionID = mTokenID
                    If Not bRefund = False Then
                        objGL.AccountID = mPostingCode.DebitGLAcctID
                    End If
                    If RentsRecievedPaymentBatch Then
                        objGL.AccountID = mPostingCode.CreditGLAcctID
                    End If
                    arE.Add(objGL)

                    ' PostGLEntries has already recorded the GL failure in mExceptions; here the
                    ' AR side is rolled back.
                    If Not PostGLEntries(localDT, arE) Then
                        S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                        localDT.ExecuteSQL(S, erMsg, Nothing)
                        Return False
                    End If
                End If

                ' The second argument is True for cash basis. Confirmation is tried twice on the
                ' given connection, then once more on a new Data object built from its connection
                ' string, URL, connection type and the global user.
                Dim bSuccess As Boolean = localDT.ValidateAndConfirmToken(mTokenID, (_accountingBasis = AccountingBasis.Cash), erMsg)
                If (Not bSuccess) Then
                    bSuccess = localDT.ValidateAndConfirmToken(mTokenID, (_accountingBasis = AccountingBasis.Cash), erMsg)
                    If (Not bSuccess) Then
                        Dim dt As New TelmeviaData.Data(New TelmeviaData.ConnectionParameters(localDT.ConnectionString, localDT.URL, localDT.ConnectionType, SharedObjects.Globals.gUsr))
                        bSuccess = dt.ValidateAndConfirmToken(mTokenID, (_accountingBasis = AccountingBasis.Cash), erMsg)
                    End If
                End If

                ' If all three attempts fail, False is returned without running
                ' RollbackARTransactions.
                If (Not bSuccess) Then
                    Return False
                End If

                ' NewTokenID is assigned only on success.
                NewTokenID = mTokenID
                Return True

            Else

                Return False

            End If
        Catch ex As Exception
            Dim S As String
            S = ""
            ' Any exception rolls back whatever was written under the current token, and erMsg is
            ' then replaced by the exception text.
            S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
            localDT.ExecuteSQL(S, erMsg, Nothing)
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as PostAR, but each Post call receives artSQLS, and the statements in
    ''' that list are executed together by ExecuteMultiple after the loop, before the GL pair is
    ''' written. No positive/negative mix check and no refund or rents-received redirection is
    ''' applied here. The token is confirmed once, without retries.
    ''' </summary>
    Public Function PostARQuick(ByRef localDT As TelmeviaData.Data, ByRef NewTokenID As Integer, ByRef artSQLS As ArrayList, ByRef erMsg As String) As Boolean
        Try
            Dim S As String
            S = ""
            If IsValid(erMsg) Then
                Dim nTransTotal As Decimal = 0
                Dim bTransactionAlreadyExists As Boolean
                bTransactionAlreadyExists = False
                Dim bLoadedPos As Boolean = False
                If mTokenID = 0 Then
                    S = "EXEC GetTransactionConfirmationToken"
                    localDT.SelectScalarInteger(S, mTokenID, erMsg)
                Else
                    S = "EXEC GetTransactionConfirmationTokenFromID " & xNullFunctions.iNull(mTokenID, 1, True)
                    localDT.SelectScalarInteger(S, bTransactionAlreadyExists, erMsg)
                    If bTransactionAlreadyExists Then
                        erMsg = ("This transaction has already been written to the database.")
                        Return False
                    End If
                End If
                Dim loop_index As Integer = 0
                Dim _accountingBasis As AccountingBasis
                For Each art As ARTransaction In mARTransactions
                    erMsg = ""

                    _accountingBasis = SharedObjects.Globals.GetClientARBasis(art.ClientID)

                    If _accountingBasis = AccountingBasis.None Then
                        _accountingBasis = art.ARBasis
                    End If

                    'Sanity Check, make sure transaction basis is the same as the client basis
                    If _accountingBasis <> art.ARBasis Then
                        erMsg = "ARTransaction " & art.Description & " on UnitAccountID " & art.UnitAccountID & " attempted to post a transaction of type " & IIf(art.ARBasis = AccountingBasis.Cash, "Cash", "Accrual") & " to a client of type " & IIf(_accountingBasis = AccountingBasis.Cash, "Cash", "Accrual") & vbCrLf & "Please report this situation to Telmevia Software ASAP, and include as many details as possible."
                        S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                        localDT.ExecuteSQL(S, erMsg, Nothing)
                        Return False
                    End If

                    art.GLTransactionID = mTokenID
                    If (mPostingCode Is Nothing) Then
                        mPostingCode = art.PostingCode(localDT)
                    End If

                    If (art.Post(erMsg, artSQLS, localDT)) Then  'ARTransactions.vb
                        ' bLoadedPos only chooses the GL sides here; a mix of signs is not
                        ' rejected.
                        If Not bLoadedPos And art.PostingCode(localDT).Type = PostingCodeTypes.AR And art.Amount > 0 Then bLoadedPos = True
                        nTransTotal += art.Amount
                        mPostedTransactions.Add(art)
                    Else
                        mExceptions.Add(New PostingException(art, PostingException.PostingTransactionTypes.AR, erMsg))
                        S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                        localDT.ExecuteSQL(S, erMsg, Nothing)
                        Return False
                    End If
                    loop_index += 1
                    ' The percent here is (index / count) * 100: for example, 2 of 3 gives 66.67,
                    ' converted to 67.
                    RaiseEvent PostArQuickStatusChanged("Generating AR Transactions", (loop_index / mARTransactions.Count) * 100)
                Next

                RaiseEvent PostArQuickStatusChanged(String.Format("Posting AR Transactions - {0} ({1})", mDescription, mARTransactions.Count), 0)
                ' If the batched statements fail, the message gets a prefix and everything under
                ' the token is rolled back.
                If Not localDT.ExecuteMultiple(artSQLS, erMsg) Then
                    erMsg = "Batch Failed to Post: " + erMsg
                    S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                    localDT.ExecuteSQL(S, erMsg, Nothing)
                    Return False
                End If
                RaiseEvent PostArQuickStatusChanged(String.Format("Posting AR Transactions - {0} ({1})", mDescription, mARTransactions.Count), 100)

                'If we post positive amounts we want negative to cash and positive to AR on the debit side
                'If we post negative amounts we want positive to cash and negative to AR on the credit side
                Dim arE As ArrayList = New ArrayList
                nTransTotal = Math.Abs(nTransTotal)
                ' GL entries are written only for a nonzero total with accrual basis or a GL-type
                ' code.
                If nTransTotal <> 0 And (_accountingBasis = AccountingBasis.Accrual Or mPostingCode.Type = PostingCodeTypes.GL) Then
                    Dim objGL As GeneralLedgerEntry
                    objGL = New TelmeviaData.GeneralLedgerEntry
                    With objGL
                        ' Sides follow the same bLoadedPos/GL rule as PostAR, without the refund
                        ' or rents-received overrides.
                        If bLoadedPos = True Or mPostingCode.Type = PostingCodeTypes.GL Then .AccountID = mPostingCode.DebitGLAcctID Else .AccountID = mPostingCode.CreditGLAcctID
                        .Amount = nTransTotal
                        .CostCenterID = mCostCenterID
                        .PostingDate = mPostingDate
                        .Source = mSource
                        If mPostingCode.Type = PostingCodeTypes.GL And mIsReversal Then .Debit = False Else .Debit = True
                        .Description = mDescription
                        .ClientID = mPostingCode.ClientID
                        .Reconciled = False
                        .TransactionID = mTokenID
                    End With
                    arE.Add(objGL)
                    objGL = New TelmeviaData.GeneralLedgerEntry
                    With objGL
                        If bLoadedPos = True Or mPostingCode.Type = PostingCodeTypes.GL Then .AccountID = mPostingCode.CreditGLAcctID Else .AccountID = mPostingCode.DebitGLAcctID
                        .Amount = nTransTotal
                        .CostCenterID = mCostCenterID
                        .PostingDate = mPostingDate
                        .Source = mSource
                        If mPostingCode.Type = PostingCodeTypes.GL And mIsReversal Then .Debit = True Else .Debit = False
                        .Description = mDescription
                        .ClientID = mPostingCode.ClientID
                        .Reconciled = False
                        .TransactionID = mTokenID
                    End With
                    arE.Add(objGL)
                    RaiseEvent PostArQuickStatusChanged(String.Format("Posting General Ledger Entries - {0}", mDescription), 0)
                    If Not PostGLEntries(localDT, arE) Then
                        S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                        localDT.ExecuteSQL(S, erMsg, Nothing)
                        Return False
                    End If
                    RaiseEvent PostArQuickStatusChanged(String.Format("Posting General Ledger Entries - {0}", mDescription), 100)
                End If

                ' Only one confirmation attempt is made; a failure returns False without rollback.
                If (Not localDT.ValidateAndConfirmToken(mTokenID, (_accountingBasis = AccountingBasis.Cash), erMsg)) Then
                    Return False
                End If

                NewTokenID = mTokenID
                Return True

            Else

                Return False

            End If
        Catch ex As Exception
            Dim S As String
            S = ""
            S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
            localDT.ExecuteSQL(S, erMsg, Nothing)
            erMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Posts reversing AR transactions in sequence and, for each success, queues an UPDATE that
    ''' marks as reversed the original it points to. It then writes the GL pair, confirms the token,
    ''' and only then runs those UPDATEs. A failed Post is recorded and skipped rather than ending
    ''' the batch; only a mix of positive and negative AR amounts or a GL failure triggers rollback.
    ''' There is no exception handler, so exceptions reach the caller.
    ''' </summary>
    Public Function PostBatchReversalAR(ByRef localDT As TelmeviaData.Data, ByRef eMsg As String) As Boolean
        If IsValid(eMsg) Then

            Dim arSQLS As New ArrayList
            Dim S As String
            S = ""

            Dim nTransTotal As Decimal = 0
            Dim bTransactionAlreadyExists As Boolean
            bTransactionAlreadyExists = False
            Dim bLoadedPos As Boolean = False
            Dim bLoadedNeg As Boolean = False
            If mTokenID = 0 Then
                S = "EXEC GetTransactionConfirmationToken"
                localDT.SelectScalarInteger(S, mTokenID, eMsg)
            Else
                S = "EXEC GetTransactionConfirmationTokenFromID " & xNullFunctions.iNull(mTokenID, 1, True)
                localDT.SelectScalarInteger(S, bTransactionAlreadyExists, eMsg)
                If bTransactionAlreadyExists Then
                    eMsg = "This transaction has already been written to the database."
                    Return False
                End If
            End If

            Dim arBasis As AccountingBasis
            For Each art As ARTransaction In mARTransactions
                eMsg = ""

                ' The basis comes from the transaction itself, not from the client lookup that
                ' PostAR uses. The last one seen decides GL writing and confirmation.
                arBasis = art.ARBasis

                art.GLTransactionID = mTokenID
                If (mPostingCode Is Nothing) Then
                    ' Uses the parameterless PostingCode, unlike PostAR, which passes the data
                    ' object.
                    mPostingCode = art.PostingCode
                End If

                If (art.Post(eMsg, localDT)) Then
                    ' Built after Post returns. It sets the original row (ARTransactionID =
                    ' art.ReversalID) to point at this transaction's ID, marks it reversed and
                    ' clears ACHApplied. The list is executed only after the token is confirmed.
                    arSQLS.Add("UPDATE ARTransactions SET ReversalID = " & xNullFunctions.iNull(art.ID, 1, True) & ", Reversed = 1, ACHApplied = 0 WHERE ARTransactionID = " & xNullFunctions.iNull(art.ReversalID, 1, True))
                    nTransTotal += art.Amount
                    mPostedTransactions.Add(art)

                    If Not bLoadedPos And art.PostingCode.Type = PostingCodeTypes.AR And art.Amount > 0 Then
                        bLoadedPos = True
                        If bLoadedNeg Then
                            S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                            localDT.ExecuteSQL(S, eMsg, Nothing)
                            eMsg = "There is a mismatch with this group of transactions there are both positive and negative charges within the batch."
                            Return False
                        End If
                    End If
                    If Not bLoadedNeg And art.PostingCode.Type = PostingCodeTypes.AR And art.Amount < 0 Then
                        bLoadedNeg = True
                        If bLoadedPos Then
                            S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                            localDT.ExecuteSQL(S, eMsg, Nothing)
                            eMsg = "There is a mismatch with this group of transactions there are both positive and negative charges within the batch."
                            Return False
                        End If
                    End If

                Else
                    ' The loop continues after a failure, so the GL total covers only the
                    ' transactions that posted.
                    mExceptions.Add(New PostingException(art, PostingException.PostingTransactionTypes.AR, eMsg))
                End If
            Next

            'If we post positive amounts we want negative to cash and positive to AR on the debit side
            'If we post negative amounts we want positive to cash and negative to AR on the credit side
            Dim arE As ArrayList = New ArrayList
            nTransTotal = Math.Abs(nTransTotal)
            ' For a non-reversal with positive AR amounts 60 and 40, the total is 100: the first
            ' entry goes on the debit account with Debit False, the second on the credit account
            ' with Debit True. Setting IsReversal swaps both accounts and both flags.
            If nTransTotal <> 0 And (arBasis = AccountingBasis.Accrual Or mPostingCode.Type = PostingCodeTypes.GL) Then
                Dim objGL As GeneralLedgerEntry
                objGL = New TelmeviaData.GeneralLedgerEntry
                With objGL
                    If bLoadedPos Or mPostingCode.Type = PostingCodeTypes.GL Then
                        ' Unlike in PostAR, IsReversal swaps sides here for every posting-code
                        ' type.
                        .AccountID = IIf(mIsReversal = True, mPostingCode.CreditGLAcctID, mPostingCode.DebitGLAcctID)
                        .Debit = IIf(mIsReversal = True, True, False)
                    Else
                        .AccountID = IIf(mIsReversal = True, mPostingCode.DebitGLAcctID, mPostingCode.CreditGLAcctID)
                        .Debit = IIf(mIsReversal = True, False, True)
                    End If
                    .Amount = nTransTotal
                    .CostCenterID = mCostCenterID
                    .PostingDate = mPostingDate
                    .Source = mSource
                    .Description = mDescription
                    .ClientID = mPostingCode.ClientID
                    .Reconciled = False
                    .TransactionID = mTokenID
                End With
                arE.Add(objGL)

                objGL = New TelmeviaData.GeneralLedgerEntry
                With objGL

                    If bLoadedPos Or mPostingCode.Type = PostingCodeTypes.GL Then
                        .AccountID = IIf(mIsReversal = True, mPostingCode.DebitGLAcctID, mPostingCode.CreditGLAcctID)
                        .Debit = IIf(mIsReversal = True, False, True)
                    Else
                        .AccountID = IIf(mIsReversal = True, mPostingCode.CreditGLAcctID, mPostingCode.DebitGLAcctID)
                        .Debit = IIf(mIsReversal = True, True, False)
                    End If

                    .Amount = nTransTotal
                    .CostCenterID = mCostCenterID
                    .PostingDate = mPostingDate
                    .Source = mSource
                    .Description = mDescription
                    .ClientID = mPostingCode.ClientID
                    .Reconciled = False
                    .TransactionID = mTokenID
                End With
                arE.Add(objGL)

                If Not PostGLEntries(localDT, arE) Then
                    S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                    localDT.ExecuteSQL(S, eMsg, Nothing)
                    Return False
                End If

            End If

            ' The reversed-flag UPDATEs run only after confirmation succeeds. If they fail, False
            ' is returned with the token already confirmed.
            If (Not localDT.ValidateAndConfirmToken(mTokenID, (arBasis = AccountingBasis.Cash), eMsg)) Then
                Return False
            End If

            If (arSQLS.Count > 0) Then
                If Not localDT.ExecuteMultiple(arSQLS, eMsg) Then
                    Return False
                End If
            End If

            Return True

        Else

            Return False

        End If
    End Function
    ''' <summary>
    ''' Parallel form of PostBatchReversalAR: up to cPostBatchReversalARParallelism transactions
    ''' post at once, each retried on deadlock messages, with all shared totals and lists updated
    ''' under one lock. A sign mix stops the loop and rolls back, while individual Post failures are
    ''' recorded and do not stop the rest. GL posting, confirmation and the reversed-flag UPDATEs
    ''' then follow the sequential version.
    ''' </summary>
    Public Function PostBatchReversalAREnhanced(ByRef localDT As TelmeviaData.Data, ByRef eMsg As String) As Boolean
        If IsValid(eMsg) Then

            Dim arSQLS As New ArrayList
            Dim S As String
            S = ""

            Dim nTransTotal As Decimal = 0
            Dim bTransactionAlreadyExists As Boolean
            bTransactionAlreadyExists = False
            Dim bLoadedPos As Boolean = False
            Dim bLoadedNeg As Boolean = False
            If mTokenID = 0 Then
                S = "EXEC GetTransactionConfirmationToken"
                localDT.SelectScalarInteger(S, mTokenID, eMsg)
            Else
                S = "EXEC GetTransactionConfirmationTokenFromID " & xNullFunctions.iNull(mTokenID, 1, True)
                localDT.SelectScalarInteger(S, bTransactionAlreadyExists, eMsg)
                If bTransactionAlreadyExists Then
                    eMsg = "This transaction has already been written to the database."
                    Return False
                End If
            End If

            ' The posting code is taken from the first list item before the loop, because the
            ' parallel body never sets it.
            If mPostingCode Is Nothing AndAlso mARTransactions.Count > 0 Then
                mPostingCode = CType(mARTransactions(0), ARTransaction).PostingCode
            End If

            ' -------- shared state for the parallel loop --------
            Dim syncRoot As New Object()
            ' Each successful transaction assigns this inside the lock, and the last writer's
            ' basis is the one used after the loop.
            Dim arBasis As AccountingBasis
            ' Written inside the lock and read only after Parallel.ForEach returns, which waits
            ' for every running iteration.
            Dim postingFailure As Boolean = False
            Dim postingFailureMsg As String = ""

            Dim dopOptions As New ParallelOptions With {
                .MaxDegreeOfParallelism = cPostBatchReversalARParallelism
            }

            ' A ByRef parameter cannot be used inside a lambda in Visual Basic, so the body uses
            ' this local copy of the reference.
            Dim dt = localDT
            ' A shared counter advanced with Interlocked.Increment, so each finished item gets a
            ' distinct progress number.
            Dim loopIndex As Integer = 0
            Dim totalLoops As Integer = mARTransactions.Count

            ' Stop() keeps iterations that have not begun from starting, but ones already running
            ' finish their Post. Their rows carry the same token as the rest.
            Parallel.ForEach(mARTransactions.Cast(Of ARTransaction)(), dopOptions,
                Sub(art, state)
                    ' If another iteration already marked a failure, bail out fast.
                    If state.IsStopped Then Return

                    ' Written per item, outside the lock.
                    art.GLTransactionID = mTokenID

                    ' Retry the posting call when SQL reports a deadlock victim.
                    Dim localEMsg As String = ""
                    Dim postSuccess As Boolean = False
                    Dim attempt As Integer = 0
                    ' Retries stop on success, on a message without "deadlock", or after
                    ' cMaxPostRetries attempts. Deadlock, deadlock, success takes 3 attempts; a
                    ' non-deadlock failure stops after 1.
                    Do
                        attempt += 1
                        localEMsg = ""
                        postSuccess = art.Post(localEMsg, dt)
                    Loop Until postSuccess OrElse Not IsDeadlockMessage(localEMsg) OrElse attempt >= cMaxPostRetries

                    ' Counted for failures as well as successes.
                    Dim currentIndex = Interlocked.Increment(loopIndex)

                    ' Integer division on a Long: item 2 of 3 reports 200 \ 3 = 66. The event is
                    ' raised from the worker thread.
                    RaiseEvent PostArStatusChanged("AR Transaction " & currentIndex & " of " & totalLoops, currentIndex * 100L \ totalLoops)
                    If postSuccess Then
                        ' All shared state (the total, both lists, the sign flags and the basis)
                        ' changes under syncRoot, because ArrayList is not thread-safe for
                        ' concurrent Add.
                        SyncLock syncRoot
                            arBasis = art.ARBasis
                            arSQLS.Add("UPDATE ARTransactions SET ReversalID = " & xNullFunctions.iNull(art.ID, 1, True) & ", Reversed = 1, ACHApplied = 0 WHERE ARTransactionID = " & xNullFunctions.iNull(art.ReversalID, 1, True))
                            nTransTotal += art.Amount
                            mPostedTransactions.Add(art)

                            ' The same sign rule as the sequential method, but here it records the
                            ' failure and stops the loop instead of rolling back inline.
                            If Not bLoadedPos And art.PostingCode.Type = PostingCodeTypes.AR And art.Amount > 0 Then
                                bLoadedPos = True
                                If bLoadedNeg Then
                                    postingFailure = True
                                    postingFailureMsg = "There is a mismatch with this group of transactions there are both positive and negative charges within the batch."
                                    state.Stop()
                                End If
                            End If
                            If Not bLoadedNeg And art.PostingCode.Type = PostingCodeTypes.AR And art.Amount < 0 Then
                                bLoadedNeg = True
                                If bLoadedPos Then
                                    postingFailure = True
                                    postingFailureMsg = "There is a mismatch with this group of transactions there are both positive and negative charges within the batch."
                                    state.Stop()
                                End If
                            End If
                        End SyncLock
                    Else
                        SyncLock syncRoot
                            ' Failed items are recorded under the same lock, and the loop
                            ' continues.
                            mExceptions.Add(New PostingException(art, PostingException.PostingTransactionTypes.AR, localEMsg))
                        End SyncLock
                    End If
                End Sub)

            ' Rollback happens once, after all running iterations have finished.
            If postingFailure Then
                S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                localDT.ExecuteSQL(S, eMsg, Nothing)
                eMsg = postingFailureMsg
                Return False
            End If

            ' If we post positive amounts we want negative to cash and positive to AR on the debit side
            ' If we post negative amounts we want positive to cash and negative to AR on the credit side
            Dim arE As ArrayList = New ArrayList
            nTransTotal = Math.Abs(nTransTotal)
            ' The GL pair logic matches PostBatchReversalAR. For negative AR amounts without
            ' reversal, such as -30 and -20, the total is 50: the first entry goes on the credit
            ' account with Debit True and the second on the debit account with Debit False.
            If nTransTotal <> 0 And (arBasis = AccountingBasis.Accrual Or mPostingCode.Type = PostingCodeTypes.GL) Then
                Dim objGL As GeneralLedgerEntry
                objGL = New TelmeviaData.GeneralLedgerEntry
                With objGL
                    If bLoadedPos Or mPostingCode.Type = PostingCodeTypes.GL Then
                        .AccountID = IIf(mIsReversal = True, mPostingCode.CreditGLAcctID, mPostingCode.DebitGLAcctID)
                        .Debit = IIf(mIsReversal = True, True, False)
                    Else
                        .AccountID = IIf(mIsReversal = True, mPostingCode.DebitGLAcctID, mPostingCode.CreditGLAcctID)
                        .Debit = IIf(mIsReversal = True, False, True)
                    End If
                    .Amount = nTransTotal
                    .CostCenterID = mCostCenterID
                    .PostingDate = mPostingDate
                    .Source = mSource
                    .Description = mDescription
                    .ClientID = mPostingCode.ClientID
                    .Reconciled = False
                    .TransactionID = mTokenID
                End With
                arE.Add(objGL)

                objGL = New TelmeviaData.GeneralLedgerEntry
                With objGL

                    If bLoadedPos Or mPostingCode.Type = PostingCodeTypes.GL Then
                        .AccountID = IIf(mIsReversal = True, mPostingCode.DebitGLAcctID, mPostingCode.CreditGLAcctID)
                        .Debit = IIf(mIsReversal = True, False, True)
                    Else
                        .AccountID = IIf(mIsReversal = True, mPostingCode.CreditGLAcctID, mPostingCode.DebitGLAcctID)
                        .Debit = IIf(mIsReversal = True, True, False)
                    End If
                    .Amount = nTransTotal
                    .CostCenterID = mCostCenterID
                    .PostingDate = mPostingDate
                    .Source = mSource
                    .Description = mDescription
                    .ClientID = mPostingCode.ClientID
                    .Reconciled = False
                    .TransactionID = mTokenID
                End With
                arE.Add(objGL)

                If Not PostGLEntries(localDT, arE) Then
                    S = "EXEC RollbackARTransactions " & xNullFunctions.iNull(mTokenID, 1, True)
                    localDT.ExecuteSQL(S, eMsg, Nothing)
                    Return False
                End If
            End If

            If (Not localDT.ValidateAndConfirmToken(mTokenID, (arBasis = AccountingBasis.Cash), eMsg)) Then
                Return False
            End If

            ' The reversed-flag UPDATEs run last, in the order the lock was taken.
            If (arSQLS.Count > 0) Then
                If Not localDT.ExecuteMultiple(arSQLS, eMsg) Then
                    Return False
                End If
            End If

            Return True

        Else

            Return False

        End If
    End Function

#End Region

#Region "Private"
    ''' <summary>
    ''' SQL Server reports concurrent-write conflicts as deadlock messages
    ''' ("Transaction (Process ID n) was deadlocked on ... resources with another process"),
    ''' typical in parallel posting where multiple workers touch the same GL/UnitAccounts/Client
    ''' rows within overlapping transactions. When two workers overlap on the same rows,
    ''' SQL Server kills one, the Post rolls back whatever it did so far and the calling code would treat the transaction as permanently failed,
    ''' while the winning worker's writes are intact, leaving the batch half-posted.
    ''' So to keep it from sabotaging the batch we check if the SQL error was a loser of a deadlock,
    ''' and if it was we retry the post.
    ''' </summary>
    Private Function IsDeadlockMessage(ByVal message As String) As Boolean
        ' A null or empty message counts as no deadlock, so a Post that fails without text is not
        ' retried.
        If Not String.IsNullOrEmpty(message) Then
            Return message.IndexOf("deadlock", StringComparison.OrdinalIgnoreCase) >= 0
        End If
        Return False
    End Function
    ''' <summary>
    ''' Posts the entry list through the data object and turns either a False result or a thrown
    ''' exception into one PostingException holding the whole list. The error text goes only into
    ''' that exception, not into the caller's message variable, so callers learn of the failure from
    ''' the return value alone.
    ''' </summary>
    Private Function PostGLEntries(ByRef DT As TelmeviaData.Data, ByRef arE As ArrayList) As Boolean

        Dim bError As Boolean = False
        Dim erMsg As String = ""
        Try
            If Not DT.PostGLEntries(arE, erMsg) Then
                bError = True
            End If
        Catch ex As Exception
            bError = True
            erMsg = ex.Message
        End Try

        If bError Then
            mExceptions.Add(New PostingException(arE, PostingException.PostingTransactionTypes.GL, erMsg))
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Clears the message and returns True in every state, so every public posting method proceeds
    ''' past its validity check.
    ''' </summary>
    Private Function IsValid(ByRef eMsg As String) As Boolean
        eMsg = ""
        Return True
    End Function

#End Region

End Class
