' Posts one deposit in a fixed order: a single general ledger entry first, then, when a deposit
' slip applies, an open deposit ID found or picked by the user, then each AR transaction, then
' each GL deposit. For every AR transaction or GL deposit it adds a deposit item once a deposit ID
' was obtained. TokenID is the shared link: it becomes the GL entry's TransactionID and the
' GLTransactionID of every AR transaction and deposit item. Failures come back as message strings
' in the caller's error list, not as exceptions. ClientBucket groups a client's deposit buckets
' and payment IDs, and caches that client's last AR closing date.
Imports AlmeVo

Public Class DepositBucket
    ''' <summary>
    ''' Starts as Cash, but the constructor always replaces it, and it is exposed read-only.
    ''' </summary>
    Private mAccountingARBasis As AlmeVo.Enums.AccountingBasis = AlmeVo.Enums.AccountingBasis.Cash
    Public ReadOnly Property ARBasis() As AlmeVo.Enums.AccountingBasis
        Get
            Return mAccountingARBasis
        End Get
    End Property

    ''' <summary>
    ''' Besides choosing the GL side, this flag matters to the deposit slip: Post adds deposit items
    ''' only for buckets where Debit is False.
    ''' </summary>
    Private mDebit As Boolean
    Property Debit() As Boolean
        Get
            Return mDebit
        End Get
        Set(ByVal value As Boolean)
            mDebit = value
        End Set
    End Property

    Private mAccountID As Integer
    Property AccountID() As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal value As Integer)
            mAccountID = value
        End Set
    End Property
    ''' <summary>
    ''' Not copied to the GL entry; Post uses it only to look up or choose the open deposit
    ''' register.
    ''' </summary>
    Private mBankAccountID As Integer
    Property BankAccountID() As Integer
        Get
            Return mBankAccountID
        End Get
        Set(ByVal value As Integer)
            mBankAccountID = value
        End Set
    End Property
    Private mClientID As Integer
    Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property
    Private mCostCenterID As Integer
    Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal value As Integer)
            mCostCenterID = value
        End Set
    End Property
    Private mPostingDate As Date
    Property PostingDate() As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal value As Date)
            mPostingDate = value
        End Set
    End Property
    Private mAmount As Decimal
    Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal value As Decimal)
            mAmount = value
        End Set
    End Property
    ''' <summary>
    ''' Post stamps each transaction in this list with TokenID, may replace its AppliedPayments, and
    ''' posts it.
    ''' </summary>
    Private mARTransactions As New List(Of Common_Objects.ARTransaction)
    Property ARTransactions() As List(Of Common_Objects.ARTransaction)
        Get
            Return mARTransactions
        End Get
        Set(ByVal value As List(Of Common_Objects.ARTransaction))
            mARTransactions = value
        End Set
    End Property
    Private mGLDeposits As New List(Of Common_Objects.GLDeposit)
    Property GLDeposits() As List(Of Common_Objects.GLDeposit)
        Get
            Return mGLDeposits
        End Get
        Set(ByVal value As List(Of Common_Objects.GLDeposit))
            mGLDeposits = value
        End Set
    End Property
    Private mAddToDepositSlip As Boolean
    Property AddToDepositSlip() As Boolean
        Get
            Return mAddToDepositSlip
        End Get
        Set(ByVal value As Boolean)
            mAddToDepositSlip = value
        End Set
    End Property
    ''' <summary>
    ''' Copied to the GL entry's Source, with the batch ID as its SourceID.
    ''' </summary>
    Private mSource As CaliberData.GeneralLedgerEntry.GLSources = CaliberData.GeneralLedgerEntry.GLSources.ARPayment
    Property Source() As CaliberData.GeneralLedgerEntry.GLSources
        Get
            Return mSource
        End Get
        Set(ByVal value As CaliberData.GeneralLedgerEntry.GLSources)
            mSource = value
        End Set
    End Property
    Private mEntryType As AlmeVo.Enums.DepositTypes
    Property EntryType() As AlmeVo.Enums.DepositTypes
        Get
            Return mEntryType
        End Get
        Set(ByVal value As AlmeVo.Enums.DepositTypes)
            mEntryType = value
        End Set
    End Property

    ''' <summary>
    ''' Written to gl.TransactionID and to the GLTransactionID of every AR transaction and deposit
    ''' item, and also passed to GetOpenDepositID2, so it must be set before Post.
    ''' </summary>
    Private mTokenID As Integer
    Public Property TokenID() As Integer
        Get
            Return mTokenID
        End Get
        Set(ByVal value As Integer)
            mTokenID = value
        End Set
    End Property

    Public Sub New(ByVal arb As AlmeVo.Enums.AccountingBasis)
        mAccountingARBasis = arb
    End Sub

    ''' <summary>
    ''' Returns True only if every step succeeded. A failed GL entry or AR transaction post stops at
    ''' once, and records already posted are not undone here. A failed deposit lookup, deposit item
    ''' save or GL deposit save is recorded and the loop goes on, ending in False. Both ByRef lists
    ''' must be created by the caller, because the Catch block adds to arErrors too.
    ''' </summary>
    Public Function Post(ByVal BatchID As Integer, ByVal BatchDescription As String, ByRef arPaymentIDsForAutoApplication As ArrayList, ByRef arErrors As ArrayList) As Boolean
        Try
            Dim s As String = ""
            Dim errs As New ArrayList
            Dim gl As New CaliberData.GeneralLedgerEntry
            Dim error_occurred As Boolean = False
            Dim depositQuery As String = ""

            gl.AccountID = mAccountID
            gl.Amount = mAmount
            gl.ClientID = mClientID
            gl.CostCenterID = mCostCenterID
            gl.Debit = mDebit
            gl.Description = BatchDescription
            gl.PostingDate = mPostingDate
            gl.Source = mSource
            gl.SourceID = BatchID
            gl.TransactionID = mTokenID

            ' PostGLEntries takes a list, so the one entry is wrapped in errs; s carries back the
            ' error text.
            errs.Add(gl)
            ' If the GL entry fails, nothing else is written for this bucket.
            If Not Globals.DT.PostGLEntries(errs, s) Then
                arErrors.Add(s)
                Return False
            End If
            If Not error_occurred Then

                'add deposit item (if needed)...
                Dim newDepositID As Integer = 0
                ' All three must hold: a credit, the bucket flag, and slips enabled globally. For
                ' example, a debit bucket with AddToDepositSlip True gets no deposit items.
                If Not (mDebit) And mAddToDepositSlip And Globals.gDepositSettings.UseDepositSlips Then
                    ' Passes client, bank account, current user RefID, the AllowMultiple setting
                    ' and the token, each formatted through the xNullFunctions helpers, into
                    ' concatenated SQL text.
                    depositQuery = "EXEC GetOpenDepositID2 " & xNullFunctions.iNull(gl.ClientID) & ", " & xNullFunctions.iNull(mBankAccountID) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID) & ", " & xNullFunctions.bNull(Globals.gDepositSettings.AllowMultiple) & ", " & xNullFunctions.iNull(gl.TransactionID)
                    If Globals.DT.SelectScalarInteger(depositQuery, newDepositID, s) Then
                        ' Zero means no open deposit was returned, so the user picks one. If they
                        ' cancel, newDepositID stays 0, no deposit items are created, and posting
                        ' still continues.
                        If newDepositID = 0 Then

                            Using freg As New frmSelectOpenDepositRegister(gl.ClientID, mBankAccountID, 0)
                                If freg.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    newDepositID = freg.DepositID
                                End If
                            End Using

                        End If
                    Else
                        ' The lookup failure is recorded, but AR transactions and GL deposits are
                        ' still posted, just without deposit items.
                        arErrors.Add(s)
                        error_occurred = True
                    End If
                End If


                For Each art As Common_Objects.ARTransaction In mARTransactions
                    art.GLTransactionID = mTokenID

                    'Manually applying payments based on charges selected in the deposit entry page.
                    If art.AppliedPayments.Count > 0 Then
                        ' Only the first application's mode is checked, and it decides for the
                        ' whole list. When it is Manual, the list is rebuilt as plain Manual
                        ' AppliedPayment objects, dropping zero amounts. For example, 50, 0 and 25
                        ' become two payments of 50 and 25. If all are zero, the list ends up
                        ' empty and the transaction is queued for auto application below.
                        If CType(art.AppliedPayments(0), PendingDepositsCollection.PendingDeposit.PaymentApplication).DEApplicationType = PendingDepositsCollection.PendingDeposit.PaymentApplication.DEApplicationTypes.Manual Then
                            Dim appliedPayments As New ArrayList
                            For Each pa As PendingDepositsCollection.PendingDeposit.PaymentApplication In art.AppliedPayments
                                If pa.Amount <> 0 Then
                                    Dim ap As New Common_Objects.AppliedPayment(Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Manual)
                                    ap.Amount = pa.Amount
                                    ap.ARTransChargeID = pa.ARTransChargeID
                                    ap.GLTransactionID = pa.GLTransactionID
                                    ap.PostingDate = pa.PostingDate

                                    appliedPayments.Add(ap)
                                End If
                            Next
                            art.AppliedPayments = appliedPayments
                        End If
                    End If


                    ' Returning here skips the remaining transactions and all GL deposits.
                    If Not art.Post(s, Globals.DT) Then
                        arErrors.Add(s)
                        error_occurred = True
                        Return False
                    Else
                        ' A transaction posted with no applied payments is handed back to the
                        ' caller for automatic application.
                        If art.AppliedPayments.Count = 0 Then
                            arPaymentIDsForAutoApplication.Add(art.ID)
                        End If
                        If newDepositID > 0 Then
                            Dim d As New Common_Objects.DepositItem
                            ' Math.Abs keeps deposit amounts positive, so a transaction amount of
                            ' -120 is recorded as 120.
                            d.Amount = xNullFunctions.decNull(Math.Abs(art.Amount))
                            d.CheckNumber = art.RefNumber
                            d.DepositID = newDepositID
                            d.GLTransactionID = mTokenID
                            d.Payer = art.PrimaryOwnerDisplayName
                            If Not d.Save(s) Then
                                arErrors.Add(s)
                                error_occurred = True
                            End If

                        End If
                    End If
                Next

                For Each gld As Common_Objects.GLDeposit In mGLDeposits
                    ' The deposit item below is still created even when this GL deposit failed to
                    ' save.
                    If Not gld.Save(s) Then
                        arErrors.Add(s)
                        error_occurred = True
                    End If

                    If newDepositID > 0 Then

                        Dim d As New Common_Objects.DepositItem

                        d.Amount = xNullFunctions.decNull(Math.Abs(gld.Amount))
                        d.CheckNumber = gld.RefNumber
                        d.DepositID = newDepositID
                        d.GLTransactionID = mTokenID
                        d.Payer = gld.Description
                        If Not d.Save(s) Then
                            arErrors.Add(s)
                            error_occurred = True
                        End If

                    End If
                Next
            End If

            Return Not (error_occurred)
        Catch ex As Exception
            arErrors.Add(ex.Message)
            Return False
        End Try

    End Function
End Class


''' <summary>
''' Holds the deposit buckets and payment IDs for one client.
''' </summary>
Public Class ClientBucket
    Private mClientID As Integer
    Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
            ' Each assignment re-reads the AR closing date. Until ClientID is set,
            ' ClientLastClosingDate holds the default Date.
            mClientLastClosingDate = SharedObjects.Globals.CCSettings.GetLastClosingDate(mClientID, Enums.ClosingTypes.AR)
        End Set
    End Property

    Private mClientLastClosingDate As Date
    ReadOnly Property ClientLastClosingDate() As Date
        Get
            Return mClientLastClosingDate
        End Get
    End Property

    Private mPaymentIDs As New ArrayList
    Property PaymentIDs() As ArrayList
        Get
            Return mPaymentIDs
        End Get
        Set(ByVal value As ArrayList)
            mPaymentIDs = value
        End Set
    End Property
    Private mDepositBuckets As New List(Of DepositBucket)
    Property DepositBuckets() As List(Of DepositBucket)
        Get
            Return mDepositBuckets
        End Get
        Set(ByVal value As List(Of DepositBucket))
            mDepositBuckets = value
        End Set
    End Property
    Private mAccountingARBasis As AlmeVo.Enums.AccountingBasis = AlmeVo.Enums.AccountingBasis.Cash
    Public Sub New(ByVal arb As AlmeVo.Enums.AccountingBasis)
        mAccountingARBasis = arb
    End Sub
End Class
