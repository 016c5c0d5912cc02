' Posts interest charges read from the "Interest" table of a DataSet as accounts-receivable
' transactions in one new batch, then links each source interest amount to the AR transaction that
' carries it. PostInterestCharges first obtains a batch ID. It then makes a first pass over the
' rows sorted by unit, gathering positive amounts into AppliedInterests groups and looking up each
' group's posting code from the client's posting-code list. A second pass folds the groups into
' TransactionProcess objects, one per run of client, T-account, posting code and cost center, and
' posts each process before starting the next. Each AppliedInterest in a posted transaction is
' then written with the new AR ID; the first failure is recorded on the result object and ends the
' run with False, and processes already posted stay posted.
Imports System.Collections.Concurrent
Imports APVBCheckPrinting
Imports Caliber.Common_Objects.Clients
Imports CaliberData
Imports CommonClasses
Imports CommonObjects
Imports DevExpress.RichEdit.Model.History
Imports DevExpress.Utils
Imports DevExpress.Utils.CommonDialogs.Internal
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraSpellChecker.Parser
Imports EO.Pdf.Contents
Imports Hydra.Mcb.PlaidIntegrationNamespace.Responses
Imports AlmeVo
Imports AlmeVo.Enums
Imports iTextSharp.xmp.impl.search
Imports LoggingService
Imports SharedObjects

Partial Public Class DelinquencyProcessing

    ''' <summary>
    ''' Holder for one statement to be sent for a unit: client, contact, unit account number, PDF
    ''' path and the resolved contact and address; the strings start empty rather than Nothing, and
    ''' Consumed starts False.
    ''' </summary>
    Private Class DelinquencyStatementSubmission
        Public ClientID As Integer
        Public ContactID As Integer
        Public UnitAccountNumber As String = ""
        Public PdfPath As String = ""
        Public Contact As CommonClasses.Contact
        Public Address As CommonClasses.Address
        Public Consumed As Boolean = False
    End Class

    ''' <summary>
    ''' Property bag of per-unit totals for one posting code and accounting basis; every string
    ''' field except mClient starts empty, while mClient stays Nothing until it is set.
    ''' </summary>
    Private Class UnitTotals
        Private mAccountingBasis As Integer = 0
        Private mPostingCodeID As Integer = 0
        Private mAmount As Decimal = 0
        Private mFeeAmount As Decimal = 0
        Private mAccountNumber As String = ""
        Private mSourceARTransactionIDs As ArrayList
        Private mPostingDate As Date
        Private mClientID As Integer = 0
        Private mClient As String
        Private mTAcctID As Integer = 0
        Private mUnitAccountID As Integer = 0
        Private mUnit As String = ""
        Private mGroup As String = ""
        Private mHomeowner As String = ""

        Public Property AccountingBasis() As Integer
            Get
                Return mAccountingBasis
            End Get
            Set(ByVal Value As Integer)
                mAccountingBasis = Value
            End Set
        End Property

        Public Property PostingCodeID() As Integer
            Get
                Return mPostingCodeID
            End Get
            Set(ByVal Value As Integer)
                mPostingCodeID = Value
            End Set
        End Property

        Public Property TotalAmount() As Decimal
            Get
                Return mAmount
            End Get
            Set(ByVal Value As Decimal)
                mAmount = Value
            End Set
        End Property

        Public Property FeeAmount() As Decimal
            Get
                Return mFeeAmount
            End Get
            Set(ByVal Value As Decimal)
                mFeeAmount = Value
            End Set
        End Property

        Public Property AccountNumber() As String
            Get
                Return mAccountNumber
            End Get
            Set(ByVal Value As String)
                mAccountNumber = Value
            End Set
        End Property

        Public Property SourceARTransIDs() As ArrayList
            Get
                ' The list is created on first read, so callers can Add to it without a null
                ' check; if Nothing is assigned through the setter, the next read replaces it with
                ' a new empty list.
                If mSourceARTransactionIDs Is Nothing Then
                    mSourceARTransactionIDs = New ArrayList
                End If
                Return mSourceARTransactionIDs
            End Get
            Set(ByVal Value As ArrayList)
                mSourceARTransactionIDs = Value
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

        Public Property ClientID() As Integer
            Get
                Return mClientID
            End Get
            Set(ByVal Value As Integer)
                mClientID = Value
            End Set
        End Property

        Public Property Client() As String
            Get
                Return mClient
            End Get
            Set(ByVal Value As String)
                mClient = Value
            End Set
        End Property

        Public Property TAcctID() As Integer
            Get
                Return mTAcctID
            End Get
            Set(ByVal Value As Integer)
                mTAcctID = Value
            End Set
        End Property

        Public Property UnitAccountID() As Integer
            Get
                Return mUnitAccountID
            End Get
            Set(ByVal Value As Integer)
                mUnitAccountID = Value
            End Set
        End Property

        Public Property Unit() As String
            Get
                Return mUnit
            End Get
            Set(ByVal Value As String)
                mUnit = Value
            End Set
        End Property

        Public Property Group() As String
            Get
                Return mGroup
            End Get
            Set(ByVal Value As String)
                mGroup = Value
            End Set
        End Property

        Public Property Homeowner() As String
            Get
                Return mHomeowner
            End Get
            Set(ByVal Value As String)
                mHomeowner = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One group of AppliedInterest rows that share unit account, T-account, cost center and
    ''' posting code; the first pass of PostInterestCharges fills these, and the second pass turns
    ''' them into AR transactions.
    ''' </summary>
    Private Class AppliedInterests
        Private mClientID As Integer = 0
        Private mUnitAccountID As Integer = 0
        Private mTransAcctID As Integer = 0
        ''' <summary>
        ''' Created eagerly so that bbd.Add works on a fresh instance; the same list object is later
        ''' handed to ARTransaction.AppliedInterests, so the InterestTransactionID values set after
        ''' posting land on these same objects.
        ''' </summary>
        Private mARAppliedInterests As New ArrayList
        Private mPC As CaliberData.PostingCode
        Private mAccountingBasis As AccountingBasis
        Private mCostCenterID As Integer = 0

        Public Property PostingCode() As CaliberData.PostingCode
            Get
                Return mPC
            End Get
            Set(ByVal Value As CaliberData.PostingCode)
                mPC = Value
            End Set
        End Property

        Public Property AccountingBasis() As AccountingBasis
            Get
                Return mAccountingBasis
            End Get
            Set(ByVal Value As AccountingBasis)
                mAccountingBasis = Value
            End Set
        End Property

        Public Property CostCenterID() As Integer
            Get
                Return mCostCenterID
            End Get
            Set(ByVal Value As Integer)
                mCostCenterID = Value
            End Set
        End Property

        Public Property UnitAccountID() As Integer
            Get
                Return mUnitAccountID
            End Get
            Set(ByVal Value As Integer)
                mUnitAccountID = Value
            End Set
        End Property

        Public Property TransAcctID() As Integer
            Get
                Return mTransAcctID
            End Get
            Set(ByVal Value As Integer)
                mTransAcctID = Value
            End Set
        End Property

        Public Property bbd() As ArrayList
            Get
                Return mARAppliedInterests
            End Get
            Set(ByVal Value As ArrayList)
                mARAppliedInterests = Value
            End Set
        End Property

        Public Property ClientID() As Integer
            Get
                Return mClientID
            End Get
            Set(ByVal Value As Integer)
                mClientID = Value
            End Set
        End Property

        ''' <summary>
        ''' Sums the raw amounts first and rounds only once, to 2 places with Math.Round's default
        ''' to-even rule: 0.333 + 0.333 gives 0.666 and then 0.67, whereas rounding each amount
        ''' first would give 0.66. Every item in the list must be an AppliedInterest, or the loop's
        ''' cast throws.
        ''' </summary>
        Public Function TotalAmount() As Decimal
            Dim Amt As Decimal = 0

            For Each ai As AppliedInterest In mARAppliedInterests
                Amt += ai.Amount
            Next
            Return Math.Round(Amt, 2)
        End Function

    End Class

    ''' <summary>
    ''' One source AR transaction's share of interest; InterestTransactionID stays at its default
    ''' until the AR transaction it was posted in has an ID.
    ''' </summary>
    Private Class AppliedInterest
        Private mARTransactionID As Integer
        Private mARInterestTransactionID As Integer
        Private mAmount As Decimal = 0
        Private mProcessingDate As Date

        Public Property InterestTransactionID() As Integer
            Get
                Return mARInterestTransactionID
            End Get
            Set(ByVal Value As Integer)
                mARInterestTransactionID = Value
            End Set
        End Property

        Public Property ARTransactionID() As Integer
            Get
                Return mARTransactionID
            End Get
            Set(ByVal Value As Integer)
                mARTransactionID = Value
            End Set
        End Property

        Public Property Amount() As Decimal
            Get
                Return mAmount
            End Get
            Set(ByVal Value As Decimal)
                mAmount = Value
            End Set
        End Property

        Public Property ProcessingDate() As Date
            Get
                Return mProcessingDate
            End Get
            Set(ByVal Value As Date)
                mProcessingDate = Value
            End Set
        End Property

        ''' <summary>
        ''' Writes the link row through the stored procedure PostAppliedInterestEntry, using the
        ''' current user's RefID and the amount rounded to 2 places. Call it only after
        ''' InterestTransactionID has been set. It returns False with ermsg filled either by
        ''' ExecuteSP or by the message of any exception thrown.
        ''' </summary>
        Public Function PostAppliedInterest(UnitAccountID As Integer, ClientID As Integer, ByRef ermsg As String) As Boolean
            Try
                ' Converting the ArrayList with ToArray(GetType(...)) gives the typed
                ' OleDbParameter array that ExecuteSP takes; each value is paired with its
                ' procedure parameter by name.
                Dim prms As OleDb.OleDbParameter() = (New ArrayList From {BuildParam(OleDb.OleDbType.Integer, mARTransactionID, "@ArTransactionID"), BuildParam(OleDb.OleDbType.Integer, mARInterestTransactionID, "@InterestARTransactionID"), BuildParam(OleDb.OleDbType.Date, mProcessingDate, "@ProcessingDate"), BuildParam(OleDb.OleDbType.Integer, UnitAccountID, "@UnitAccountID"), BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID"), BuildParam(OleDb.OleDbType.Decimal, Math.Round(Amount, 2), "@Amount"), BuildParam(OleDb.OleDbType.Integer, DT.GetUsr().RefID, "@UserID")}).ToArray(GetType(OleDb.OleDbParameter))
                If Not DT.ExecuteSP("PostAppliedInterestEntry", prms, ermsg) Then
                    Return False
                End If
            Catch ex As Exception
                ermsg = ex.Message
                Return False
            End Try

            Return True
        End Function

    End Class

    ''' <summary>
    ''' Returns True only when every group has been posted and linked. The result argument is passed
    ''' ByVal, so when Nothing is passed, errors go to a local instance that the caller never sees,
    ''' and the caller learns of a failure only from the return value and from erMsg where it is
    ''' set.
    ''' </summary>
    Public Function PostInterestCharges(ds As DataSet, InterestPostingDate As Date, supportingtext As String, result As Common_Objects.ClientInterestProcessErrorResults, ByRef erMsg As String) As Boolean
        ' Logs entry together with the arguments; the matching timing entry is written in the
        ' outer Finally, so it runs on every exit path, including each early Return False.
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Accounting.Interest.Post", New Object() {ds, InterestPostingDate, supportingtext, result, erMsg}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner Catch turns any exception into False plus a SystemException entry, so the
            ' outer Catch only sees exceptions raised while handling that one, which it logs as a
            ' fault and rethrows.
            Try
                If result Is Nothing Then
                    result = New Common_Objects.ClientInterestProcessErrorResults
                End If

                Dim dr As DataRow
                Dim bid As Integer = 0
                Dim strSQL As String = ""
                Dim prms As System.Data.OleDb.OleDbParameter()

                Dim params As New ArrayList
                params.Add(BuildParam(OleDb.OleDbType.Integer, 6, "@BatchTypeID"))
                ' The description joins the year, the two-digit month and the two-digit day with
                ' hyphens, so month 3 appears as 03.
                params.Add(BuildParam(OleDb.OleDbType.VarChar, "Interest Fee Process - " & Date.Today.Year & "-" & xNullFunctions.Ensure2Digits(Date.Today.Month) & "-" & xNullFunctions.Ensure2Digits(Date.Today.Day), "@Desc"))
                params.Add(BuildParam(OleDb.OleDbType.Date, Date.Now, "@BatchDate"))
                params.Add(BuildParam(OleDb.OleDbType.VarChar, supportingtext, "@SupText"))
                params.Add(BuildParam(OleDb.OleDbType.Integer, DT.GetUsr().RefID, "@UserID"))
                prms = params.ToArray(GetType(OleDb.OleDbParameter))

                ' Every AR transaction created below is stamped with this batch ID; if none can be
                ' obtained, the method stops before anything is posted.
                If Not DT.ExecuteSPScalarInteger("GetNextBatchID", prms, bid, erMsg) Then
                    result.AddError(InterestProcessErrorTypes.DataError, 0, erMsg, "Acquire new Batch ID")
                    Return False
                End If

                Application.DoEvents()

                ' PrevClientID tracks the client whose posting codes are in ods; PrevID tracks the
                ' posting code that PC was looked up for; cAP is the group being filled, and ais
                ' collects the groups that have been closed.
                Dim PrevClientID As Integer = 0
                Dim PrevID As Integer = 0
                Dim PC As CaliberData.PostingCode = Nothing
                Dim ods As DataSet = Nothing
                Dim ais As New ArrayList
                Dim cAP As AppliedInterests = Nothing

                Dim rAIs As New ArrayList

                ' The empty filter returns all rows, sorted. Grouping below only compares each row
                ' with the one before it, so this sort is what keeps rows with the same key next
                ' to each other; without it, one key could split into several groups.
                Dim drs As DataRow() = ds.Tables("Interest").Select("", "UnitAccountID,ClientID,TacctID,PostingCodeID, CostCenterID")
                For Each dr In drs
                    Application.DoEvents()
                    Dim ai As New AppliedInterest
                    With ai
                        .Amount = xNullFunctions.decNull(dr("Amount"))
                    End With
                    ' Rows whose amount is zero or negative are skipped entirely, so they neither
                    ' open a group nor change PrevClientID or PrevID.
                    If ai.Amount > 0 Then
                        ai.ARTransactionID = xNullFunctions.iNull(dr("SourceArTransactionID"))
                        ai.ProcessingDate = xNullFunctions.dNull(dr("LastInterestPostDate"))
                        ' The first positive row opens the first group; later rows either join it
                        ' or close it.
                        If cAP Is Nothing Then
                            cAP = New AppliedInterests
                            cAP.TransAcctID = xNullFunctions.iNull(dr("TAcctID"))
                            cAP.UnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"))
                            cAP.CostCenterID = xNullFunctions.iNull(dr("CostCenterID"))
                            cAP.bbd.Add(ai)
                        Else
                            ' A new group starts when the unit account, T-account, cost center or
                            ' posting code changes. Client is not part of this key.
                            If cAP.UnitAccountID <> xNullFunctions.iNull(dr("UnitAccountID")) Or cAP.TransAcctID <> xNullFunctions.iNull(dr("TAcctID")) Or cAP.CostCenterID <> xNullFunctions.iNull(dr("CostCenterID")) Or PrevID <> xNullFunctions.iNull(dr("PostingCodeID")) Then
                                ' At this point PrevID still holds the previous row's posting
                                ' code, because it is updated further down. A closed group is kept
                                ' only if a posting code was found for it, so interest in a group
                                ' whose posting code is missing is never posted.
                                If cAP.PostingCode IsNot Nothing Then ais.Add(cAP)
                                cAP = New AppliedInterests
                                cAP.TransAcctID = xNullFunctions.iNull(dr("TAcctID"))
                                cAP.UnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"))
                                cAP.CostCenterID = xNullFunctions.iNull(dr("CostCenterID"))
                            End If
                            cAP.bbd.Add(ai)
                        End If

                        ' Posting codes are reloaded whenever the client differs from the previous
                        ' positive row; because the sort is by unit first, the same client's codes
                        ' can be loaded more than once.
                        If xNullFunctions.iNull(dr("ClientID")) <> PrevClientID Then
                            ' A fresh DataSet is used so that table "PCS" holds only the current
                            ' client's codes, not rows left from an earlier client.
                            ods = New DataSet
                            PrevClientID = xNullFunctions.iNull(dr("ClientID"))
                            strSQL = "EXEC LoadPostingCodes " & xNullFunctions.iNull(PrevClientID, 1)
                            If Not DT.SelectFill(strSQL, "PCS", ods, erMsg) Then
                                result.AddError(InterestProcessErrorTypes.DataError, PrevClientID, erMsg, "Loading Posting Codes")
                                Return False
                            End If
                        End If

                        ' PC is looked up only when the posting code ID changes, and only the
                        ' first matching row is used; if there is no match, PC stays Nothing.
                        If xNullFunctions.iNull(dr("PostingCodeID")) <> PrevID Then
                            PrevID = xNullFunctions.iNull(dr("PostingCodeID"))
                            PC = Nothing
                            Dim t() As DataRow = ods.Tables("PCS").Select("PostingCodeID = " & xNullFunctions.iNull(PrevID, 1))
                            For Each dra As DataRow In t
                                PC = New CaliberData.PostingCode(dra)
                                Exit For
                            Next
                        End If

                        ' A missing posting code is recorded against the client, but processing
                        ' goes on, and the group is then dropped when it closes.
                        If PC Is Nothing Then
                            result.MarkMissingPostingCode(PrevClientID)
                        End If
                        ' These three values are written again for every row in the group, so the
                        ' last row of a group decides its client, posting code and accounting
                        ' basis.
                        cAP.ClientID = PrevClientID
                        cAP.PostingCode = PC
                        cAP.AccountingBasis = xNullFunctions.iNull(dr("AccountingBasis"))
                    End If

                Next
                ' The last group is never closed by a change of key, so it is added here under the
                ' same posting-code condition.
                If cAP IsNot Nothing Then
                    If Not ais.Contains(cAP) AndAlso cAP.PostingCode IsNot Nothing Then ais.Add(cAP)
                End If

                ' Second pass: the Prev* variables mark the key of the open TransactionProcess,
                ' and Unit and ar mark the AR transaction currently being added to.
                Dim PrevTAcctID As Integer = 0
                Dim PrevPCID As Integer = 0
                Dim prevCCID As Integer = 0
                PrevClientID = 0
                Dim tp As Common_Objects.TransactionProcess = Nothing
                Dim ar As Common_Objects.ARTransaction = Nothing
                Dim Unit As Integer = 0


                For Each aip As AppliedInterests In ais

                    ' Reading aip.PostingCode.ID here cannot hit Nothing, because groups without a
                    ' posting code were never added to ais. A change of client, T-account, posting
                    ' code or cost center closes the open process and posts it.
                    If PrevClientID <> aip.ClientID Or PrevTAcctID <> aip.TransAcctID Or PrevPCID <> aip.PostingCode.ID Or prevCCID <> aip.CostCenterID Then
                        If tp IsNot Nothing AndAlso tp.ARTransactions.Count > 0 Then

                            ' Posting assigns each ARTransaction its ID, which the loop that
                            ' follows needs in order to link the interest rows to it.
                            If Not tp.PostAR(DT, 0, erMsg, False) Then
                                result.AddError(InterestProcessErrorTypes.ARPostingError, PrevClientID, erMsg, "Post AR Transaction")
                                Return False
                            End If

                            For Each a As Common_Objects.ARTransaction In tp.ARTransactions
                                For Each intp As AppliedInterest In a.AppliedInterests
                                    ' The new AR ID is stamped on each interest row before its
                                    ' link entry is written; if one link fails, the method stops,
                                    ' and the AR transactions already posted remain.
                                    intp.InterestTransactionID = a.ID
                                    If Not intp.PostAppliedInterest(a.UnitAccountID, a.ClientID, erMsg) Then
                                        result.AddError(InterestProcessErrorTypes.ARTransactionInterestError, a.ClientID, erMsg, "Post Applied Interest Entry")
                                        Return False
                                    End If
                                Next
                            Next
                            ' Cleared so that the next group opens a new ARTransaction inside the
                            ' new process instead of adding to one that has already been posted.
                            ar = Nothing
                        End If

                        PrevClientID = aip.ClientID
                        PrevTAcctID = aip.TransAcctID
                        prevCCID = aip.CostCenterID
                        PrevPCID = aip.PostingCode.ID
                        ' Each process is bound to its cost center and marked as a system-sourced
                        ' interest entry.
                        tp = New Common_Objects.TransactionProcess(prevCCID)
                        tp.Description = "Interest"
                        tp.Source = GeneralLedgerEntry.GLSources.System
                    End If


                    ' A change of unit account forces a new ARTransaction; otherwise the next
                    ' branch adds this group's total to the open one.
                    If Unit <> xNullFunctions.iNull(aip.UnitAccountID) Then
                        Unit = aip.UnitAccountID
                        ar = Nothing
                    End If

                    If ar Is Nothing Then
                        ar = New Common_Objects.ARTransaction
                        ar.ARBasis = aip.AccountingBasis
                        ar.Amount = aip.TotalAmount
                        ar.BatchID = bid
                        ar.ClientID = aip.ClientID
                        ar.PostingCode = aip.PostingCode
                        ar.PostingCodeID = aip.PostingCode.ID
                        ' IIf evaluates both of its branches, and the line-item description is
                        ' used unless it is empty, in which case the posting code text is used.
                        ar.Description = IIf(aip.PostingCode.LineItemDescription = "", aip.PostingCode.PostingCode, aip.PostingCode.LineItemDescription)
                        ' The AR posting date is given as a short-date string, while the process's
                        ' PostingDate gets the Date value itself.
                        ar.PostingDate = InterestPostingDate.ToShortDateString
                        ar.Source = TransactionSources.Interest
                        ar.SplitLinkID = 0
                        ar.TAcctID = aip.TransAcctID
                        ar.UnitAccountID = aip.UnitAccountID
                        ar.PaymentType = -1
                        ' This assigns the group's own list, not a copy, so the objects updated
                        ' after posting are the same ones created in the first pass.
                        ar.AppliedInterests = aip.bbd
                        ar.CostCenterID = aip.CostCenterID
                        Dim costcenterID As Integer = ar.CostCenterID
                        tp.ARTransactions.Add(ar)
                        tp.PostingDate = InterestPostingDate
                    Else
                        ar.Amount += aip.TotalAmount
                    End If

                    Application.DoEvents()
                Next
                ' The final process is only posted when a key changes, which never happens after
                ' the last group, so it is posted here with the same linking steps.
                If tp IsNot Nothing AndAlso tp.ARTransactions.Count > 0 Then

                    If Not tp.PostAR(DT, 0, erMsg, False) Then
                        result.AddError(InterestProcessErrorTypes.ARPostingError, PrevClientID, erMsg, "Post AR Transaction")
                        Return False
                    End If

                    For Each a As Common_Objects.ARTransaction In tp.ARTransactions
                        For Each intp As AppliedInterest In a.AppliedInterests
                            intp.InterestTransactionID = a.ID
                            If Not intp.PostAppliedInterest(a.UnitAccountID, a.ClientID, erMsg) Then
                                result.AddError(InterestProcessErrorTypes.ARTransactionInterestError, a.ClientID, erMsg, "Post Applied Interest Entry")
                                Return False
                            End If
                        Next
                    Next
                End If
            Catch ex As Exception
                ' erMsg gets only the message, while the result gets the full exception text with
                ' no client attached.
                erMsg = ex.Message
                result.AddError(InterestProcessErrorTypes.SystemException, 0, ex.ToString, "")
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Interest.Post")
        End Try

    End Function

End Class
