' Gathers one unit account's delinquency work (new stage moves as DelinquencyUnit, existing
' delinquencies as ExistingDelinquencyUnitItem, and an optional interest item) and derives from it
' the highest stage per process, the fees to post, and whether a statement and letters go out.
' RunProcessMaxStageProcess fills the parallel ProcessIDs and ProcessAndStages lists and
' PrimaryProcStage. TotalFeeAmount looks each item up in those lists, and CalculateSendStatement
' reads PrimaryProcStage, so RunProcessMaxStageProcess must run first. Fee, statement and letter
' results are cached; ChildCheckboxChanged clears the fee cache and rebuilds letter templates when
' a checkbox changes, unless the matching ManuallySet flag is on. DrawRectangle paints the block
' on screen, creates and wires its checkboxes and raises UpdateList for repaints, while
' DrawPrintRectangle and DrawPrintRectangleImage render the same text for printing or as BMP
' bytes.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports AlmeVo

''' <summary>
''' Serializable so a whole account block can be saved and reloaded. IComparable orders blocks by
''' unit account number (see CompareTo).
''' </summary>
<Serializable()>
Public Class DelinquencyUnitItems
    Implements IComparable

#Region "enums"
    ''' <summary>
    ''' Backs the lazily computed SendStatement and SendLetter values: NotSet means "not computed
    ''' yet", so the first read calculates and caches, and later reads reuse the cached True or
    ''' False until the setter overrides it.
    ''' </summary>
    Public Enum ThreeStateBoolean
        NotSet
        [True]
        [False]
    End Enum
#End Region


#Region "Class vars"
    ''' <summary>
    ''' Raised with the screen area that needs repainting: the whole block after a child checkbox
    ''' change, or just the super-advance checkbox after that box is toggled.
    ''' </summary>
    Event UpdateList(ByVal rect As Rectangle)
    ''' <summary>
    ''' Created on first read of StatementNotes, so callers never see Nothing from the property.
    ''' </summary>
    Private mARStatementNotes As ArrayList
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Only the client ID is fixed here; ClientID is read-only, so this is the one place it can be
    ''' set. Every other value comes in through the properties after construction.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer)
        mClientID = iClientID
    End Sub
#End Region

#Region "Class properties"
    ''' <summary>
    ''' Kept index-aligned with mARProcessIDS: the entry at position i in ProcessAndStages belongs
    ''' to the process ID at position i in ProcessIDs. Lookups elsewhere rely on ProcessIDs.IndexOf
    ''' to find the matching entry, so both lists must always be appended together.
    ''' </summary>
    Private mARProcessAndStages As ArrayList

    ''' <summary>
    ''' Holds the single highest StageDisplayOrder across all new and existing items, whatever their
    ''' process. It stays Nothing until RunProcessMaxStageProcess runs, and CalculateSendStatement
    ''' reads it without a null check.
    ''' </summary>
    Private mPrimaryProcStage As ProcessAndMaxStageDisplayOrder
    ''' <summary>
    ''' For each process ID met among the new and then the existing items, finds or creates its
    ''' ProcessAndMaxStageDisplayOrder entry and raises its MaxDisplayOrder to the highest item
    ''' stage, but never below the account's current most-advanced stage order. Example:
    ''' mostAdvanced = 3, process 5 items at stages 2 and 4 give an entry of 4, while a process 7
    ''' item at stage 1 gives 3. PrimaryProcStage is then rebuilt from scratch as the overall
    ''' maximum without that floor. A second call reuses the existing entries.
    ''' </summary>
    Public Sub RunProcessMaxStageProcess()
        Dim oPMSD As ProcessAndMaxStageDisplayOrder = Nothing
        'Get the max stage display order for every process ID that we have.
        For Each duNewDelinq As DelinquencyUnit In NewDelinquencyItems
            ' Contains, then IndexOf on ProcessIDs finds the position of the matching entry in
            ' ProcessAndStages; this works only while the two lists stay parallel.
            If ProcessIDs.Contains(duNewDelinq.ProcessID) Then
                oPMSD = ProcessAndStages(ProcessIDs.IndexOf(duNewDelinq.ProcessID))
            Else
                oPMSD = New ProcessAndMaxStageDisplayOrder
                oPMSD.ProcessID = duNewDelinq.ProcessID
                ' Both lists get the new entry together, which keeps index alignment for later
                ' lookups.
                ProcessAndStages.Add(oPMSD)
                ProcessIDs.Add(oPMSD.ProcessID)
            End If
            If oPMSD.MaxDisplayOrder < duNewDelinq.StageDisplayOrder Then _
                oPMSD.MaxDisplayOrder = duNewDelinq.StageDisplayOrder

            ' The floor makes every touched process count as at least as advanced as the account's
            ' current delinquency stage, even when all of its items sit at lower stages.
            If oPMSD.MaxDisplayOrder < mMostAdvancedDelStageDisplayOrder Then _
                oPMSD.MaxDisplayOrder = mMostAdvancedDelStageDisplayOrder
        Next ' duNewDelinq
        For Each edlExistingDel As ExistingDelinquencyUnitItem In ExistingDelinquencyItems
            If ProcessIDs.Contains(edlExistingDel.ProcessID) Then
                oPMSD = ProcessAndStages(ProcessIDs.IndexOf(edlExistingDel.ProcessID))
            Else
                oPMSD = New ProcessAndMaxStageDisplayOrder
                oPMSD.ProcessID = edlExistingDel.ProcessID
                ProcessAndStages.Add(oPMSD)
                ProcessIDs.Add(oPMSD.ProcessID)
            End If
            If oPMSD.MaxDisplayOrder < edlExistingDel.StageDisplayOrder Then _
                oPMSD.MaxDisplayOrder = edlExistingDel.StageDisplayOrder

            If oPMSD.MaxDisplayOrder < mMostAdvancedDelStageDisplayOrder Then _
                oPMSD.MaxDisplayOrder = mMostAdvancedDelStageDisplayOrder
        Next ' edlExistingDel
        ' A fresh object on each call, so a stale maximum from an earlier run cannot survive. Its
        ' starting MaxDisplayOrder is whatever a new ProcessAndMaxStageDisplayOrder holds, and
        ' only higher item stages replace it.
        PrimaryProcStage = New ProcessAndMaxStageDisplayOrder
        For Each duNewDelinq As DelinquencyUnit In NewDelinquencyItems
            If PrimaryProcStage.MaxDisplayOrder < duNewDelinq.StageDisplayOrder Then _
                PrimaryProcStage.MaxDisplayOrder = duNewDelinq.StageDisplayOrder
        Next
        For Each edlExistingDel As ExistingDelinquencyUnitItem In ExistingDelinquencyItems
            If PrimaryProcStage.MaxDisplayOrder < edlExistingDel.StageDisplayOrder Then _
                PrimaryProcStage.MaxDisplayOrder = edlExistingDel.StageDisplayOrder
        Next

    End Sub

    ''' <summary>
    ''' Lazily created list of statement notes; the setter may replace it, including with Nothing,
    ''' which the next read turns back into an empty list.
    ''' </summary>
    Public Property StatementNotes() As ArrayList
        Get
            If mARStatementNotes Is Nothing Then mARStatementNotes = New ArrayList
            Return mARStatementNotes
        End Get
        Set(ByVal Value As ArrayList)
            mARStatementNotes = Value
        End Set
    End Property

    ''' <summary>
    ''' Registers a process entry supplied from outside. It goes into ExternalProcAndStages and also
    ''' into both parallel lookup lists, keeping ProcessIDs and ProcessAndStages aligned. Duplicates
    ''' are not checked, so adding an ID already present leaves IndexOf finding the first copy.
    ''' </summary>
    Public Sub AddMaxStageProcess(ByVal input As ProcessAndMaxStageDisplayOrder)
        ExternalProcAndStages.Add(input)
        ProcessAndStages.Add(input)
        ProcessIDs.Add(input.ProcessID)

    End Sub

    ''' <summary>
    ''' When True, ChildCheckboxChanged keeps the cached fee list (mArFeesToPost) instead of
    ''' clearing it, so fees edited by hand survive checkbox changes.
    ''' </summary>
    Public Property ManuallySetFees() As Boolean
        Get
            Return mManuallySetFees
        End Get
        Set(ByVal Value As Boolean)
            mManuallySetFees = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, ChildCheckboxChanged skips recalculating the statement decision.
    ''' </summary>
    Public Property ManuallySetStatement() As Boolean
        Get
            Return mManuallySetStatement
        End Get
        Set(ByVal Value As Boolean)
            mManuallySetStatement = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, ChildCheckboxChanged skips rebuilding the letter template list, so a hand-set
    ''' TemplateIDS list survives checkbox changes.
    ''' </summary>
    Public Property ManuallySetLetter() As Boolean
        Get
            Return mManuallySetLetter
        End Get
        Set(ByVal Value As Boolean)
            mManuallySetLetter = Value
        End Set
    End Property

    Public Property MostAdvancedDelStage() As String
        Get
            Return mMostAdvancedDelStage
        End Get
        Set(ByVal Value As String)
            mMostAdvancedDelStage = Value
        End Set
    End Property

    Public Property MostAdvancedDelStageID() As Integer
        Get
            Return mMostAdvancedDelStageID
        End Get
        Set(ByVal Value As Integer)
            mMostAdvancedDelStageID = Value
        End Set
    End Property

    ''' <summary>
    ''' Master display order of the account's current delinquency stage. It floors process maxima in
    ''' RunProcessMaxStageProcess, drives the statement rules, and is the fallback reference in
    ''' OptionalSkipReferenceOrder.
    ''' </summary>
    Public Property MostAdvancedDelStageDisplayOrder() As Integer
        Get
            Return mMostAdvancedDelStageDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            mMostAdvancedDelStageDisplayOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' Process-level display order of the current stage. The backing field starts at -1, which
    ''' OptionalSkipReferenceOrder reads as "not supplied".
    ''' </summary>
    Public Property MostAdvancedDelStageProcessDisplayOrder() As Integer
        Get
            Return mMostAdvancedDelStageProcessDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            ' Only raises the stored value: setting 3 then 2 leaves 3. Once set, it can never
            ' return to -1 or go lower on this instance.
            If Value > mMostAdvancedDelStageProcessDisplayOrder Then
                mMostAdvancedDelStageProcessDisplayOrder = Value
            End If
        End Set
    End Property

#Region "ProcessAndStages property with overloaded subs and funcs"
    ''' <summary>
    ''' Process entries added through AddMaxStageProcess, kept apart from those built by
    ''' RunProcessMaxStageProcess; it is created on first read.
    ''' </summary>
    Public Property ExternalProcAndStages() As ArrayList
        Get
            If mExternalProcAndStages Is Nothing Then mExternalProcAndStages = New ArrayList
            Return mExternalProcAndStages
        End Get
        Set(ByVal Value As ArrayList)
            mExternalProcAndStages = Value
        End Set
    End Property
    Private mExternalProcAndStages As ArrayList

    ''' <summary>
    ''' Lazily created list of ProcessAndMaxStageDisplayOrder entries. Replacing it through the
    ''' setter without replacing ProcessIDs in step breaks the index pairing that TotalFeeAmount
    ''' relies on.
    ''' </summary>
    Public Property ProcessAndStages() As ArrayList
        Get
            If mARProcessAndStages Is Nothing Then mARProcessAndStages = New ArrayList
            Return mARProcessAndStages
        End Get
        Set(ByVal Value As ArrayList)
            mARProcessAndStages = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Nothing until RunProcessMaxStageProcess runs. MaxOptionalCompareOrder handles Nothing by
    ''' returning 0, but CalculateSendStatement does not.
    ''' </summary>
    Public Property PrimaryProcStage() As ProcessAndMaxStageDisplayOrder
        Get
            Return mPrimaryProcStage
        End Get
        Set(ByVal Value As ProcessAndMaxStageDisplayOrder)
            mPrimaryProcStage = Value
        End Set
    End Property


    Private mARProcessIDS As ArrayList
    ''' <summary>
    ''' Process IDs parallel to ProcessAndStages, created empty on first read. IndexOf on this list
    ''' is the only way the code locates a process entry.
    ''' </summary>
    Public Property ProcessIDs() As ArrayList
        Get
            If mARProcessIDS Is Nothing Then
                mARProcessIDS = New ArrayList

            End If
            Return mARProcessIDS
        End Get
        Set(ByVal Value As ArrayList)
            mARProcessIDS = Value
        End Set
    End Property

#Region "class vars"
    Private mUnitAccountID As Integer = 0
    Private mUnitAccountNumber As String = ""
    Private mHomeOwnerName1 As String = ""
    Private mLastName As String = ""
    Private mLotNumber As String = ""
    Private mAddress As String = ""
    Private mUnitNumber As String = ""
    Private mGroupID As Integer = 0
    Private mGroupName As String = ""
    Private mUnitID As Integer = 0
    Private mLastPaymentAmount As Decimal = 0D
    ''' <summary>
    ''' No initializer, so it starts at Date's default value, which is before #1/1/2000#; the draw
    ''' methods treat any date on or before #1/1/2000# as "no payment" and leave it off.
    ''' </summary>
    Private mLastPaymentDate As Date
    Private mCurrentAccountBalance As Decimal = 0D
    Private mClientName As String = ""
    Private mClientID As Integer = 0
    Private mClientCode As String = ""
    Private mCombineFees As Boolean = False
    Private mIsCurrentOwner As Boolean = False
    Private mTAcctID As Integer = 0
    Private mTAcctName As String = ""
    ''' <summary>
    ''' Lazily created through PostedDelinquencyIDs.
    ''' </summary>
    Private mPostedDelinquencyIDs As ArrayList


    ''' <summary>
    ''' preserve the ObjectIDs for arrays of new and existing delinquencies 
    ''' before posting the delinquency fees.
    ''' </summary>
    ''' <remarks></remarks>
    Private mPostedDelinquencies As ArrayList

    ''' <summary>
    ''' Unlike most lists here, these two are created at construction, so the properties never
    ''' return Nothing unless a caller assigns Nothing.
    ''' </summary>
    Private mARNewDelinquencyItems As New ArrayList
    Private mARExistingDelinquencyItems As New ArrayList
    Private mInterestDelinquencyItem As DelinquencyInterestItem
    ''' <summary>
    ''' Cache of the fees to post. Nothing means "not computed", and TotalFeeAmount rebuilds it on
    ''' its next call, including the optional-skip removal. Clearing it is how ChildCheckboxChanged
    ''' forces a recalculation.
    ''' </summary>
    Private mArFeesToPost As ArrayList
    ''' <summary>
    ''' Every fee seen by TotalFeeAmount before optional-skipped fees are removed, rebuilt each time
    ''' the fee cache is rebuilt.
    ''' </summary>
    Private mAROriginalFees As ArrayList
    ''' <summary>
    ''' True only inside SetCheckbox; while it is set, ChildCheckboxChanged does nothing.
    ''' </summary>
    Private bLoading As Boolean = False

    Private mMostAdvancedDelStage As String = ""
    Private mMostAdvancedDelStageID As Integer = 0
    Private mMostAdvancedDelStageDisplayOrder As Integer = 0
    ''' <summary>
    ''' -1 means no process-level order was supplied (see OptionalSkipReferenceOrder).
    ''' </summary>
    Private mMostAdvancedDelStageProcessDisplayOrder As Integer = -1

    ''' <summary>
    ''' Ensures the master-order fallback is logged at most once per instance. Because it is not
    ''' serialized, a deserialized copy starts at False and can log once more.
    ''' </summary>
    <NonSerialized()>
    Private mLoggedSkipReferenceFallback As Boolean = False

    ''' <summary>
    ''' When True, DrawRectangle creates the "Super Advance All" checkbox on its next draw.
    ''' </summary>
    Private mSuperAdvanceOption As Boolean = False

    ''' <summary>
    ''' Both start NotSet, so the first read of SendStatement or SendLetter calculates the value.
    ''' </summary>
    Private mSendStatement As ThreeStateBoolean = ThreeStateBoolean.NotSet
    Private mSendLetter As ThreeStateBoolean = ThreeStateBoolean.NotSet

    ''' <summary>
    ''' Letter template IDs picked by CalculateSendLetter. Nothing means "not yet calculated";
    ''' TemplateIDS computes it on first read.
    ''' </summary>
    Private mTemplateIDs As ArrayList

    Private mManuallySetFees As Boolean = False
    Private mManuallySetLetter As Boolean = False
    Private mManuallySetStatement As Boolean = False

    ''' <summary>
    ''' Shown as-is in the on-screen block only; the print and image renderings leave it out.
    ''' </summary>
    Private mPreferredLanguage As String = "None"

#End Region

#Region "Class Properties"
    Public Property PreferredLanguage() As String
        Get
            Return mPreferredLanguage
        End Get
        Set(ByVal Value As String)
            mPreferredLanguage = Value
        End Set
    End Property

    ''' <summary>
    ''' Picks the stage order against which optional items are judged: fees at or below it are
    ''' skipped, and letters are decided against it. The process-level order is used whenever one
    ''' has been supplied (&gt;= 0, so 0 counts). Otherwise it falls back to the master order; for
    ''' example, process order -1 with master order 4 returns 4 and logs once.
    ''' </summary>
    Public Function OptionalSkipReferenceOrder() As Integer
        Dim liReturn As Integer
        If mMostAdvancedDelStageProcessDisplayOrder >= 0 Then
            liReturn = mMostAdvancedDelStageProcessDisplayOrder
        Else
            ' (SCR 89292) Should never rely on global master DisplayOrder 
            ' except in rare legacy cases.
            If (mMostAdvancedDelStageDisplayOrder > 0) AndAlso Not mLoggedSkipReferenceFallback Then
                ' The flag is set before logging, so even a failing log call is not retried on
                ' later calls. A master order of 0 or less returns without logging.
                mLoggedSkipReferenceFallback = True
                LoggingService.DelinquencyOptionalSkipAudit.LogMasterDisplayOrderFallback(Me.GetType,
                                                                                          mUnitAccountID,
                                                                                          mMostAdvancedDelStageDisplayOrder)
            End If
            liReturn = mMostAdvancedDelStageDisplayOrder
        End If

        Return liReturn
    End Function


    ''' <summary>
    ''' Highest OptionalCompareOrder among all new and existing items, checked or not, passed to
    ''' existing items' letter calculation. Values below 0 are ignored, and if none is 0 or more
    ''' (including when there are no items), it falls back to PrimaryProcStage's maximum, or 0
    ''' before RunProcessMaxStageProcess has run.
    ''' </summary>
    Private Function MaxOptionalCompareOrder() As Integer
        Dim maxOrder As Integer = -1
        For Each del As DelinquencyUnit In NewDelinquencyItems
            Dim tryOrder As Integer = del.OptionalCompareOrder
            If tryOrder > maxOrder Then maxOrder = tryOrder
        Next
        For Each del As ExistingDelinquencyUnitItem In ExistingDelinquencyItems
            Dim tryOrder As Integer = del.OptionalCompareOrder
            If tryOrder > maxOrder Then maxOrder = tryOrder
        Next
        If (maxOrder < 0) Then
            If PrimaryProcStage Is Nothing Then
                Return 0
            Else
                Return PrimaryProcStage.MaxDisplayOrder()
            End If
        Else
            Return maxOrder
        End If
    End Function

    Public Property TAcctID() As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal Value As Integer)
            mTAcctID = Value
        End Set
    End Property
    Public Property TAcctName() As String
        Get
            Return mTAcctName
        End Get
        Set(ByVal Value As String)
            mTAcctName = Value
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
    Public Property UnitAccountNumber() As String
        Get
            Return mUnitAccountNumber
        End Get
        Set(ByVal Value As String)
            mUnitAccountNumber = Value
        End Set
    End Property
    Public Property HomeownerName() As String
        Get
            Return mHomeOwnerName1
        End Get
        Set(ByVal Value As String)
            mHomeOwnerName1 = Value
        End Set
    End Property
    Public Property LastName() As String
        Get
            Return mLastName
        End Get
        Set(ByVal Value As String)
            mLastName = Value
        End Set
    End Property
    Public Property Address() As String
        Get
            Return mAddress
        End Get
        Set(ByVal Value As String)
            mAddress = Value
        End Set
    End Property
    Public Property LotNumber() As String
        Get
            Return mLotNumber
        End Get
        Set(ByVal Value As String)
            mLotNumber = Value
        End Set
    End Property
    Public Property IsCurrentOwner() As Boolean
        Get
            Return mIsCurrentOwner
        End Get
        Set(ByVal Value As Boolean)
            mIsCurrentOwner = Value
        End Set
    End Property
    Public Property ClientName() As String
        Get
            Return mClientName
        End Get
        Set(ByVal Value As String)
            mClientName = Value
        End Set
    End Property
    Public Property ClientCode() As String
        Get
            Return mClientCode
        End Get
        Set(ByVal Value As String)
            mClientCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only; set only by the constructor.
    ''' </summary>
    Public ReadOnly Property ClientID() As Integer
        Get
            Return mClientID
        End Get
    End Property

    ''' <summary>
    ''' Handler for every child's CheckBoxChanged event (wired in DrawRectangle), keeping the
    ''' account checkbox and derived values in step with the children. It does nothing while
    ''' bLoading is set. Otherwise it enforces the parent rule, unchecks the parent when no child
    ''' remains checked, refreshes letter templates and the statement decision unless set manually,
    ''' drops the fee cache unless fees are manual, and asks the host to repaint the block.
    ''' </summary>
    Public Sub ChildCheckboxChanged(ByVal sender As Object)
        If Not bLoading Then
            If TypeOf sender Is DelinquencyUnit Then
                Dim du As DelinquencyUnit = CType(sender, DelinquencyUnit)
                ' A child cannot be checked while the account box is unchecked: the sender is
                ' forced back off. This reads mProcessCB, which DrawRectangle creates before it
                ' attaches this handler, so the handler must not run before the first draw.
                If du.ProcessCBValue AndAlso Not mProcessCB.Checked Then du.ProcessCBValue = False
            ElseIf TypeOf sender Is ExistingDelinquencyUnitItem Then
                Dim du As ExistingDelinquencyUnitItem = CType(sender, ExistingDelinquencyUnitItem)
                If du.ProcessCBValue AndAlso Not mProcessCB.Checked Then du.ProcessCBValue = False
            ElseIf TypeOf sender Is DelinquencyInterestItem Then
                Dim del As DelinquencyInterestItem = CType(sender, DelinquencyInterestItem)
                If del.ProcessCBValue AndAlso Not mProcessCB.Checked Then del.ProcessCBValue = False
            End If
            ' Counts checked children among all three kinds, new, existing and interest,
            ' regardless of which one sent the event.
            Dim HasCheckedItems As Boolean = False
            For Each del As DelinquencyUnit In NewDelinquencyItems
                If del.ProcessCBValue Then HasCheckedItems = True
            Next
            For Each del As ExistingDelinquencyUnitItem In ExistingDelinquencyItems
                If del.ProcessCBValue Then HasCheckedItems = True
            Next
            If Not InterestDelinquencyItem Is Nothing AndAlso _
               InterestDelinquencyItem.ProcessCBValue Then
                HasCheckedItems = True
            End If
            ' The account box is read from the checkbox itself, and is unchecked here when
            ' no child is left checked.
            If Not HasCheckedItems AndAlso _
               (Not mProcessCB Is Nothing AndAlso mProcessCB.Checked) Then _
                mProcessCB.Checked = False
            ' Rebuilding the letter templates updates mTemplateIDs, which drives the "Send Letter"
            ' YES/NO shown on the next draw.
            If Not mManuallySetLetter Then
                CalculateSendLetter()
            End If
            If Not mManuallySetStatement Then
                CalculateSendStatement()
            End If

            ' Dropping the cache makes the next TotalFeeAmount call (made during the repaint)
            ' rebuild the posting list from the items now checked.
            If Not mManuallySetFees Then mArFeesToPost = Nothing

            If Not bLoading Then
                ' Passes the whole block's rectangle so the host repaints all rows, since the
                ' parent checkbox and summary values may have changed.
                RaiseEvent UpdateList(mFullRectangle)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Holds the account-level checked state until the on-screen checkbox exists; DrawRectangle
    ''' seeds the checkbox from it. After that the checkbox is the only source of truth and this
    ''' field is no longer read or updated.
    ''' </summary>
    Private mProcessCBValue As Boolean = True
    ''' <summary>
    ''' Reads and writes the stored value before the first draw and the checkbox afterwards, so
    ''' callers get the same meaning either way.
    ''' </summary>
    Public Property ProcessCBValue() As Boolean
        Get
            If mProcessCB Is Nothing Then
                Return mProcessCBValue
            Else
                Return mProcessCB.Checked
            End If
        End Get
        Set(ByVal Value As Boolean)
            If mProcessCB Is Nothing Then
                mProcessCBValue = Value
            Else
                mProcessCB.Checked = Value
            End If
        End Set
    End Property

    Public Property CombineFees() As Boolean
        Get
            Return mCombineFees
        End Get
        Set(ByVal Value As Boolean)
            mCombineFees = Value
        End Set
    End Property
    Public Property UnitNumber() As String
        Get
            Return mUnitNumber
        End Get
        Set(ByVal Value As String)
            mUnitNumber = Value
        End Set
    End Property

    Public Property GroupID() As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal Value As Integer)
            mGroupID = Value
        End Set
    End Property
    Public Property GroupName() As String
        Get
            Return mGroupName
        End Get
        Set(ByVal Value As String)
            mGroupName = Value
        End Set
    End Property

    Public Property UnitID() As Integer
        Get
            Return mUnitID
        End Get
        Set(ByVal Value As Integer)
            mUnitID = Value
        End Set
    End Property
    Public Property LastPaymentAmount() As Decimal
        Get
            Return mLastPaymentAmount
        End Get
        Set(ByVal Value As Decimal)
            mLastPaymentAmount = Value
        End Set
    End Property
    Public Property LastPaymentDate() As Date
        Get
            Return mLastPaymentDate
        End Get
        Set(ByVal Value As Date)
            mLastPaymentDate = Value
        End Set
    End Property
    Public Property CurrentAccountBalance() As Decimal
        Get
            Return mCurrentAccountBalance
        End Get
        Set(ByVal Value As Decimal)
            mCurrentAccountBalance = Value
        End Set
    End Property

    Public Property NewDelinquencyItems() As ArrayList
        Get
            Return mARNewDelinquencyItems
        End Get
        Set(ByVal Value As ArrayList)
            mARNewDelinquencyItems = Value
        End Set
    End Property

    Public Property ExistingDelinquencyItems() As ArrayList
        Get
            Return mARExistingDelinquencyItems
        End Get
        Set(ByVal Value As ArrayList)
            mARExistingDelinquencyItems = Value
        End Set
    End Property

    Public Property InterestDelinquencyItem() As DelinquencyInterestItem
        Get
            Return mInterestDelinquencyItem
        End Get
        Set(ByVal Value As DelinquencyInterestItem)
            mInterestDelinquencyItem = Value
        End Set
    End Property

    ''' <summary>
    ''' True as soon as any new item has fees or any existing item has postable fees, whether or not
    ''' the item is checked. Any exception while reading the fee lists gives False.
    ''' </summary>
    Public Function HasFees() As Boolean
        Try
            For Each du As DelinquencyUnit In mARNewDelinquencyItems
                If du.GetDelinquencyFees.Count > 0 Then Return True
            Next
            For Each du As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
                If du.PostableDelinquencyFees.Count > 0 Then Return True
            Next

        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds, once per cache reset, the list of fees to post, then returns the sum of FeeAmount
    ''' over the fees in it whose Selected flag is set. Each item's ProcessID must already be in
    ''' ProcessIDs (see RunProcessMaxStageProcess): if it is not, the lookup throws, the exception
    ''' is swallowed, and 0 is returned with the cache still Nothing. The same happens with any
    ''' other failure before the list is built.
    ''' </summary>
    Public Function TotalFeeAmount() As Decimal
        Dim tFeeAmount As Decimal = 0D
        Try

            Dim arFeeTypeIDS As New ArrayList
            ' The whole build, including removing optional-skipped fees from the items, runs only
            ' while the cache is empty, so one build serves every draw until ChildCheckboxChanged
            ' clears the cache.
            If mArFeesToPost Is Nothing Then
                mAROriginalFees = New ArrayList

                ' This next step, and the obverse of it at 'Run progress', are done
                ' in order to avoid adding optional-skipped fees to the posting -as 
                ' well as for displaying the amount in the grid (discount optional
                ' non step progressed portion of the total fee amount.
                ' The removal occurs in Draw each time it is run, the recording occurs
                ' once and only once when posting to the Accounting module.
                For Each du As DelinquencyUnit In mARNewDelinquencyItems
                    ' The ProcessIDs/ProcessAndStages lookup throws if the item's process was
                    ' never registered, which ends the build early.
                    Dim tProcessAndMDSO As ProcessAndMaxStageDisplayOrder _
                        = CType(ProcessAndStages.Item(ProcessIDs.IndexOf(du.ProcessID)), ProcessAndMaxStageDisplayOrder)
                    Dim alRemoveThese As New ArrayList
                    For Each one As PostableDelinquencyFee In du.GetDelinquencyFees
                        mAROriginalFees.Add(one)
                        ' An optional fee is skipped when its stage is at or below the reference
                        ' order. For example, with a reference of 3, an optional fee at stage 2 is
                        ' removed, an optional fee at stage 4 stays, and a non-optional fee at
                        ' stage 2 stays. Non-short-circuit And means OptionalSkipReferenceOrder is
                        ' evaluated for every fee, which can trigger its one-time log.
                        If one.OptionalItem And _
                        one.DelStageDisplayOrder <= OptionalSkipReferenceOrder Then
                            alRemoveThese.Add(one)
                        End If
                    Next
                    ' Removal is done in a second pass because removing from a list while a For
                    ' Each walks it throws.
                    For Each one As PostableDelinquencyFee In alRemoveThese
                        du.RemoveDelinquencyFee(one)
                    Next
                Next

                ' The same removal of optional-skipped fees for the existing delinquencies.
                For Each ed As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
                    Dim ProcAndMDSO As ProcessAndMaxStageDisplayOrder = CType(ProcessAndStages.Item(ProcessIDs.IndexOf(ed.ProcessID)), ProcessAndMaxStageDisplayOrder)
                    Dim alRemoveThese As New ArrayList
                    For Each one As PostableDelinquencyFee In ed.PostableDelinquencyFees
                        mAROriginalFees.Add(one)
                        ' Existing repeating items use a strict comparison, so an optional fee at
                        ' exactly the reference stage is kept. With a reference of 3, an optional
                        ' fee at stage 3 stays on a repeating item but is removed from a
                        ' non-repeating one.
                        If one.OptionalItem And _
                           (((one.DelStageDisplayOrder <= OptionalSkipReferenceOrder) And _
                                Not ed.IsRepeating) Or _
                               ((one.DelStageDisplayOrder < OptionalSkipReferenceOrder) And _
                                ed.IsRepeating)) Then
                            alRemoveThese.Add(one)
                        End If
                    Next
                    For Each one As PostableDelinquencyFee In alRemoveThese
                        ed.PostableDelinquencyFees.Remove(one)
                    Next
                Next


                ' From here on only checked items contribute, whether the fees are combined or
                ' not.
                mArFeesToPost = New ArrayList
                If mCombineFees Then
                    ' Build an array of the combined fee structures, using the
                    ' max of all postings for a given feetypeid.
                    Dim NewPostingFees As New ArrayList
                    Dim ExistingPostingFees As New ArrayList
                    ' Fees from grouped-process items go to NewPostingFees and all others to
                    ' ExistingPostingFees, whatever list they came from. arFeeTypeIDS gathers each
                    ' distinct fee type once, in first-seen order.
                    For Each du As DelinquencyUnit In mARNewDelinquencyItems
                        If du.ItemChecked AndAlso Not du.GetDelinquencyFees Is Nothing Then
                            ' Create list of the unique fee types.
                            For Each fee As PostableDelinquencyFee In du.GetDelinquencyFees
                                If Not arFeeTypeIDS.Contains(fee.FeeTypeID) Then arFeeTypeIDS.Add(fee.FeeTypeID)
                                If du.FromGroupedProcess Then
                                    NewPostingFees.Add(fee)
                                Else
                                    ExistingPostingFees.Add(fee)
                                End If
                            Next
                        End If
                    Next
                    For Each ed As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
                        If ed.ItemChecked AndAlso Not ed.PostableDelinquencyFees Is Nothing Then
                            For Each fee As PostableDelinquencyFee In ed.PostableDelinquencyFees
                                If Not arFeeTypeIDS.Contains(fee.FeeTypeID) Then arFeeTypeIDS.Add(fee.FeeTypeID)
                                If ed.FromGroupedProcess Then
                                    NewPostingFees.Add(fee)
                                Else
                                    ExistingPostingFees.Add(fee)
                                End If
                            Next
                        End If
                    Next

                    ' Combining posts at most one fee per fee type: the larger of the highest
                    ' grouped-process fee and the highest computed candidate among the non-grouped
                    ' groups.
                    For Each feeTypeID As Integer In arFeeTypeIDS
                        Dim MaxFeeAmount As Decimal = 0D
                        Dim maxFee As PostableDelinquencyFee = Nothing
                        ' Grouped-process fees compete on their own amount. Because the comparison
                        ' starts at 0 and is strict, a type whose fees are all 0 or negative
                        ' yields no grouped candidate. The winner is cloned so later amount
                        ' changes do not touch the item's fee.
                        For Each fee As PostableDelinquencyFee In NewPostingFees
                            If fee.FeeTypeID = feeTypeID AndAlso fee.FeeAmount > MaxFeeAmount Then
                                MaxFeeAmount = fee.FeeAmount
                                maxFee = fee.Clone
                            End If
                        Next

                        ' Non-grouped fees of this type are grouped by
                        ' "DelProcessID|DefinitionFeeID", for example "3|8", so fees from the same
                        ' definition are priced together.
                        Dim arExPostingFees As New ArrayList
                        For Each fee As PostableDelinquencyFee In ExistingPostingFees
                            If fee.FeeTypeID = feeTypeID Then
                                Dim sKey As String = fee.DelProcessID & "|" & fee.DefinitionFeeID
                                If Not arExPostingFees.Contains(sKey) Then arExPostingFees.Add(sKey)
                            End If
                        Next
                        ' In each group, the highest-amount fee is the template and the base
                        ' amounts are summed. If every fee in the group and the template itself
                        ' have a fee definition, the candidate is that fee's ComputeAmountForBase
                        ' on the summed base, rounded to 2 places; otherwise it is the template's
                        ' own amount. Example: bases 100 and 200 are priced once on 300.
                        For Each duf As String In arExPostingFees
                            Dim maxExistingFee As PostableDelinquencyFee = Nothing
                            Dim sumBaseAmount As Decimal = 0
                            Dim hasDefinitions As Boolean = True
                            For Each fee As PostableDelinquencyFee In ExistingPostingFees
                                If fee.FeeTypeID = feeTypeID AndAlso (fee.DelProcessID & "|" & fee.DefinitionFeeID = duf) Then
                                    If maxExistingFee Is Nothing OrElse fee.FeeAmount > maxExistingFee.FeeAmount Then
                                        maxExistingFee = fee
                                    End If
                                    If fee.HasFeeDefinition Then
                                        sumBaseAmount += fee.FeeBaseAmount
                                    Else
                                        hasDefinitions = False
                                    End If
                                End If
                            Next
                            If Not maxExistingFee Is Nothing Then
                                Dim maxFeeCandidate As Decimal = maxExistingFee.FeeAmount
                                If hasDefinitions AndAlso maxExistingFee.HasFeeDefinition Then
                                    maxFeeCandidate = Math.Round(maxExistingFee.ComputeAmountForBase(sumBaseAmount), 2)
                                End If
                                ' A group's candidate replaces the current winner only if strictly
                                ' larger, so on a tie the grouped-process fee, or the earlier
                                ' group, wins. The winner is a clone carrying the candidate
                                ' amount.
                                If maxFeeCandidate > MaxFeeAmount Then
                                    MaxFeeAmount = maxFeeCandidate
                                    maxFee = maxExistingFee.Clone
                                    maxFee.FeeAmount = maxFeeCandidate
                                End If
                            End If
                        Next
                        ' No fee is posted for a type when every candidate was 0 or less.
                        If Not maxFee Is Nothing Then
                            mArFeesToPost.Add(maxFee)
                        End If
                    Next

                Else

                    ' Collect the fees that need basecomputation/min/max treatment.
                    Dim ToCompute As New ArrayList()
                    ' Without combining, grouped-process fees and fees without a definition are
                    ' posted one for one as fresh copies, while non-grouped fees with a definition
                    ' are set aside for pricing on a summed base.
                    For Each du As DelinquencyUnit In mARNewDelinquencyItems
                        If du.ItemChecked AndAlso Not du.GetDelinquencyFees Is Nothing Then
                            For Each fee As PostableDelinquencyFee In du.GetDelinquencyFees
                                If Not du.FromGroupedProcess AndAlso fee.HasFeeDefinition Then
                                    ToCompute.Add(fee)
                                Else
                                    ' The copy is built through the constructor with the listed
                                    ' fields, so any field not passed keeps the constructor's
                                    ' default in the posted fee.
                                    mArFeesToPost.Add(New PostableDelinquencyFee(fee.PostingCodeID, fee.FeeAmount, fee.Description, fee.FeeTypeID, fee.FeeTypeName, fee.PostingDate, fee.TAcctID, fee.DelProcessID, fee.DelStageDisplayOrder, fee.OptionalItem, fee.CostCenterID))
                                End If
                            Next
                        End If
                    Next
                    For Each du As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
                        If du.ItemChecked AndAlso Not du.PostableDelinquencyFees Is Nothing Then
                            For Each fee As PostableDelinquencyFee In du.PostableDelinquencyFees
                                If Not du.FromGroupedProcess AndAlso fee.HasFeeDefinition Then
                                    ToCompute.Add(fee)
                                Else
                                    mArFeesToPost.Add(New PostableDelinquencyFee(fee.PostingCodeID, fee.FeeAmount, fee.Description, fee.FeeTypeID, fee.FeeTypeName, fee.PostingDate, fee.TAcctID, fee.DelProcessID, fee.DelStageDisplayOrder, fee.OptionalItem, fee.CostCenterID))
                                End If
                            Next
                        End If
                    Next

                    ' Distinct "DelProcessID|DefinitionFeeID" keys, in first-seen order; each
                    ' yields exactly one posted fee.
                    Dim uniqueFees As New ArrayList()
                    For Each computedFee As PostableDelinquencyFee In ToCompute
                        Dim dfID As String = CStr(computedFee.DelProcessID) + "|" + CStr(computedFee.DefinitionFeeID)
                        If Not uniqueFees.Contains(dfID) Then uniqueFees.Add(dfID)
                    Next

                    ' For each key, the highest-amount fee is cloned and its amount replaced by
                    ' ComputeAmountForBase on the summed base, rounded to 2 places. Example: two
                    ' fees for key "3|8" with bases 100 and 50 post once, priced on 150.
                    For Each dfID As String In uniqueFees
                        Dim maxFee As PostableDelinquencyFee = Nothing
                        Dim sumBaseAmount As Decimal = 0
                        For Each fee As PostableDelinquencyFee In ToCompute
                            If CStr(fee.DelProcessID) + "|" + CStr(fee.DefinitionFeeID) = dfID Then
                                If maxFee Is Nothing OrElse fee.FeeAmount > maxFee.FeeAmount Then
                                    maxFee = fee
                                End If
                                sumBaseAmount += fee.FeeBaseAmount
                            End If
                        Next
                        If Not maxFee Is Nothing Then
                            Dim feeToPost As PostableDelinquencyFee = maxFee.Clone
                            feeToPost.FeeAmount = Math.Round(maxFee.ComputeAmountForBase(sumBaseAmount), 2)
                            mArFeesToPost.Add(feeToPost)
                        End If
                    Next
                End If
            End If

            ' The total is re-summed on every call, even from a cached list, so a fee's Selected
            ' flag can change and show up without a rebuild.
            tFeeAmount = 0D
            If Not mArFeesToPost Is Nothing Then
                For Each DelFee As PostableDelinquencyFee In mArFeesToPost
                    If DelFee.Selected Then tFeeAmount += DelFee.FeeAmount
                Next
            End If
        Catch ex As Exception

        End Try

        Return tFeeAmount
    End Function

    ''' <summary>
    ''' Reading it forces a build if none is cached. It can still return Nothing when that build
    ''' failed early.
    ''' </summary>
    Public ReadOnly Property PostableDelinquencyFees() As ArrayList
        Get
            If mArFeesToPost Is Nothing Then
                Dim d As Object = TotalFeeAmount()
            End If
            Return mArFeesToPost
        End Get
    End Property

    ''' <summary>
    ''' Date of the first fee to post, or #1/1/2000# when there are none, which the draw methods
    ''' treat as "no date". It needs the fee list to exist; the draw methods call TotalFeeAmount
    ''' just before using it.
    ''' </summary>
    Public Function PostingDate() As Date
        If mArFeesToPost.Count > 0 Then
            Return CType(mArFeesToPost(0), PostableDelinquencyFee).PostingDate
        Else
            Return #1/1/2000#
        End If
    End Function

#Region "Process Checkbox"
    ''' <summary>
    ''' Screen bounds of the whole block. Rectangle.Empty means "not measured yet", which makes the
    ''' next draw or image call size it through SetFullRect.
    ''' </summary>
    Private mFullRectangle As Rectangle = Rectangle.Empty
    Public Property FullRectangle() As Rectangle
        Get
            Return mFullRectangle
        End Get
        Set(ByVal Value As Rectangle)
            mFullRectangle = Value
        End Set
    End Property

    ''' <summary>
    ''' Cached text line height; 0 means not measured yet (see StringHT).
    ''' </summary>
    Private mStrHeight As Integer = 0
    ''' <summary>
    ''' Fixed column widths reserved for the last-payment date and amount, advanced even when
    ''' nothing is drawn there, so later columns line up across accounts.
    ''' </summary>
    Private mDateWid As Integer = 70
    Private mAmountWid As Integer = 60
    ''' <summary>
    ''' Account-level checkbox, created on the first DrawRectangle call. Creating it switches
    ''' ProcessCBValue from the stored field to the checkbox.
    ''' </summary>
    Private mProcessCB As PaintableCheckBox
    Private mFeeRect As FeeRect
    ''' <summary>
    ''' Paints the account block at yStart on a screen Graphics and lays out its rows: the header,
    ''' one row per new, existing and interest item, the fee summary, the transaction account, the
    ''' send flags, and the optional super-advance line. On first use it creates the checkboxes,
    ''' adds them to ARCheckBoxes and wires their events. fullWid comes back raised to the widest
    ''' row needed, so the caller can pass the largest width to later blocks. Any exception is
    ''' swallowed, leaving a partly drawn block.
    ''' </summary>
    Public Sub DrawRectangle( _
            ByRef g As Graphics, ByVal delFont As Font, ByVal boldFont As Font, _
            ByVal delBR As Brush, ByRef fullWid As Integer, ByVal yStart As Integer, _
            ByVal MaxAccountNumWid As Integer, ByVal MaxHomeownerNameWid As Integer, _
            ByVal MaxGroupNameWid As Integer, ByVal MaxStageLineWid As Integer, _
            ByRef ParentPanel As Panel, ByVal BackCol As Color, _
            ByVal bmpChecked As Bitmap, ByVal bmpUnChecked As Bitmap, _
            ByRef ARCheckBoxes As ArrayList, _
            ByRef mARFeeBoxes As ArrayList, _
            ByVal OpenDelIcon As Image _
            )
        Try
            ' The account-number column is made at least as wide as "Prior Owner", since that
            ' label is drawn under the account number in the same column.
            MaxAccountNumWid = Math.Max(MaxAccountNumWid, g.MeasureString("Prior Owner", boldFont).Width)
            Dim indent As Integer = 6
            Dim MaxNeeded As Integer = 0
            Dim TotHeight As Integer = 0
            Dim WidUsed As Integer
            ' Height is fixed by SetFullRect on the first draw only; later draws keep that height
            ' and update just the width at the end.
            If mFullRectangle = Rectangle.Empty Then SetFullRect(fullWid, StringHT(g, delFont), yStart)
            ' Creating the checkbox and attaching the handlers is done once only. Repeated draws
            ' therefore never attach duplicate handlers, but children added after the first draw
            ' get no CheckBoxChanged handler.
            If mProcessCB Is Nothing Then
                mProcessCB = New PaintableCheckBox(bmpChecked, bmpUnChecked, Me)
                mProcessCB.Location = New Point(4, yStart + 4)
                mProcessCB.Size = New Size(16, 16)
                mProcessCB.Checked = mProcessCBValue
                ARCheckBoxes.Add(mProcessCB)
                AddHandler mProcessCB.CheckedChanged, AddressOf ProcessCBCheckedChanged
                For Each du As DelinquencyUnit In mARNewDelinquencyItems
                    AddHandler du.CheckBoxChanged, _
                    New DelinquencyUnit.CheckBoxChangedEventHandler(AddressOf ChildCheckboxChanged)
                Next
                For Each ed As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
                    AddHandler ed.CheckBoxChanged, _
                    New ExistingDelinquencyUnitItem.CheckBoxChangedEventHandler(AddressOf ChildCheckboxChanged)
                Next
                If Not InterestDelinquencyItem Is Nothing Then AddHandler InterestDelinquencyItem.CheckBoxChanged, _
                    New DelinquencyInterestItem.CheckBoxChangedEventHandler(AddressOf ChildCheckboxChanged)
            End If
            ' The fill and border stop short of the full width, at width minus 19 and 20, leaving
            ' a right margin.
            Using bgBrush As New SolidBrush(BackCol), borderPen As New Pen(Brushes.Gray, 2)
                g.FillRectangle(bgBrush, New Rectangle(1, yStart, mFullRectangle.Width - 19, mFullRectangle.Height))
                g.DrawRectangle(borderPen, New Rectangle(1, yStart, mFullRectangle.Width - 20, mFullRectangle.Height))
            End Using
            mProcessCB.PaintCheckbox(g)
            WidUsed = 22
            Dim HtUsed As Integer = yStart + 4
            TotHeight = 4
            g.DrawString(mUnitAccountNumber, boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (MaxAccountNumWid + indent)
            g.DrawString(mHomeOwnerName1, boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (MaxHomeownerNameWid + indent)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            ' A stored payment date with no positive amount is cleared for good by setting the
            ' field to #1/1/1900#, so the date stays hidden in this and later renderings.
            If (mLastPaymentAmount <= 0D) AndAlso (mLastPaymentDate > #1/1/2000#) Then
                mLastPaymentDate = #1/1/1900#
            End If
            If (mLastPaymentDate > #1/1/2000#) Then
                g.DrawString("Last Payment: ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += (g.MeasureString("Last Payment: ", boldFont).Width + indent)
                g.DrawString(mLastPaymentDate.ToShortDateString(), delFont, delBR, WidUsed, HtUsed)
            End If
            ' The date and amount columns always advance by their reserved widths, drawn or not,
            ' so "Bal:" stays in one column.
            WidUsed += (mDateWid + indent)
            If (mLastPaymentAmount > 0D) Then
                g.DrawString("Amount: ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += (g.MeasureString("Amount: ", boldFont).Width + indent)
                g.DrawString(FormatCurrency(mLastPaymentAmount, 2), delFont, delBR, WidUsed, HtUsed)
            End If
            WidUsed += (mAmountWid + indent)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            g.DrawString("Bal: ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (g.MeasureString("Bal: ", boldFont).Width + indent / 2)
            g.DrawString(FormatCurrency(mCurrentAccountBalance, 2), delFont, delBR, WidUsed, HtUsed)
            HtUsed += (StringHT(g, delFont) + 2)
            TotHeight += (StringHT(g, delFont) + 2)
            ' "Prior Owner" takes the second line's first column without moving HtUsed, so the
            ' first item row shares that line to its right.
            If Not mIsCurrentOwner Then
                WidUsed = 22
                g.DrawString("Prior Owner", boldFont, Brushes.Firebrick, WidUsed, HtUsed)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            End If

            WidUsed = 22 + MaxAccountNumWid + indent
            For Each du As DelinquencyUnit In mARNewDelinquencyItems
                ' Each item row starts past the account-number column. The extra 20 pixels leave
                ' room for the 16-pixel item checkbox.
                WidUsed = 22 + MaxAccountNumWid + indent
                ' Item checkboxes are created once and registered in ARCheckBoxes. On every draw
                ' they are moved to the row's current position, so hit areas follow the layout
                ' when rows shift.
                If Not du.CheckboxCreated Then _
                   du.CreateCheckbox( _
                       New Point(WidUsed, HtUsed), _
                       bmpChecked, _
                       bmpUnChecked, _
                       ARCheckBoxes)
                ' The checkbox is moved to the current row even when it already exists, because
                ' HtUsed depends on yStart and on the rows above.
                du.ProcessCBObj.Location = New Point(WidUsed, HtUsed)
                du.ProcessCBObj.PaintCheckbox(g)
                WidUsed += 20
                g.DrawString(du.StageMoveString, delFont, delBR, WidUsed, HtUsed)
                WidUsed += (MaxStageLineWid + indent)
                g.DrawString("Delinquent Amount:  ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString("Delinquent Amount: ", boldFont).Width
                g.DrawString(FormatCurrency(du.ChargesTotal, 2), delFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString(FormatCurrency(du.ChargesTotal, 2), delFont).Width
                If Not mIsCurrentOwner Then
                    WidUsed += indent
                    g.DrawString("MANUAL", boldFont, Brushes.Firebrick, WidUsed, HtUsed)
                    WidUsed += (indent + g.MeasureString("MANUAL", boldFont).Width)
                    MaxNeeded = Math.Max(MaxNeeded, WidUsed)
                End If
                HtUsed += (StringHT(g, delFont) + 2)
                TotHeight += (StringHT(g, delFont) + 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            Next

            WidUsed = 22 + MaxAccountNumWid + indent
            For Each du As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
                WidUsed = 22 + MaxAccountNumWid + indent
                If Not du.CheckboxCreated Then _
                    du.CreateCheckbox( _
                        New Point(WidUsed, HtUsed), _
                        bmpChecked, _
                        bmpUnChecked, _
                        ARCheckBoxes)
                du.ProcessCBObj.Location = New Point(WidUsed, HtUsed)
                du.ProcessCBObj.PaintCheckbox(g)
                WidUsed += 20
                g.DrawString(du.StageMoveString, delFont, delBR, WidUsed, HtUsed)
                WidUsed += (MaxStageLineWid + indent)
                g.DrawString("Delinquent Amount:  ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString("Delinquent Amount: ", boldFont).Width
                g.DrawString(FormatCurrency(du.DelinquentAmount, 2), delFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString(FormatCurrency(du.DelinquentAmount, 2), delFont).Width
                If Not mIsCurrentOwner Then
                    WidUsed += indent
                    g.DrawString("MANUAL", boldFont, Brushes.Firebrick, WidUsed, HtUsed)
                    WidUsed += (indent + g.MeasureString("MANUAL", boldFont).Width)
                    MaxNeeded = Math.Max(MaxNeeded, WidUsed)
                End If
                HtUsed += (StringHT(g, delFont) + 2)
                TotHeight += (StringHT(g, delFont) + 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            Next
            ' The interest row shows only its display text, with no amount or "MANUAL" marker.
            If Not InterestDelinquencyItem Is Nothing Then
                WidUsed = 22 + MaxAccountNumWid + indent
                If Not mInterestDelinquencyItem.CheckboxCreated Then _
                   mInterestDelinquencyItem.CreateCheckbox( _
                       New Point(WidUsed, HtUsed), _
                       bmpChecked, _
                       bmpUnChecked, _
                       ARCheckBoxes)
                mInterestDelinquencyItem.ProcessCBObj.Location = New Point(WidUsed, HtUsed)
                mInterestDelinquencyItem.ProcessCBObj.PaintCheckbox(g)
                WidUsed += 20
                g.DrawString(mInterestDelinquencyItem.DisplayString, delFont, delBR, WidUsed, HtUsed)
                WidUsed += (MaxStageLineWid + indent)
                HtUsed += (StringHT(g, delFont) + 2)
                TotHeight += (StringHT(g, delFont) + 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            End If

            Dim FeeX As Integer = 0
            WidUsed = 14
            g.DrawString("Summary:", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (g.MeasureString("Summary:", boldFont).Width + indent)
            WidUsed = 22 + MaxAccountNumWid + indent
            ' Calling TotalFeeAmount here builds the fee cache if needed, which PostingDate just
            ' below relies on.
            Dim dFeeAmount As Decimal = TotalFeeAmount
            g.DrawString("Fees:  ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString("Fees: ", boldFont).Width
            g.DrawString(FormatCurrency(dFeeAmount, 2), delFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString(FormatCurrency(dFeeAmount, 2), delFont).Width + (indent * 2)
            ' A new FeeRect covering the summary line is made and added to mARFeeBoxes on every
            ' draw, which records where the fee total sits on screen.
            mFeeRect = New FeeRect(FeeX, HtUsed, WidUsed - FeeX, StringHT(g, delFont) + 2, Me)
            mARFeeBoxes.Add(mFeeRect)
            ' Only a real posting date is shown; the #1/1/2000# sentinel from PostingDate fails
            ' this test.
            If dNull(PostingDate, 0, True) > #1/1/2000# Then
                Try
                    g.DrawString("Posting Date:  ", boldFont, delBR, WidUsed, HtUsed)
                    WidUsed += g.MeasureString("Posting Date:  ", boldFont).Width
                    g.DrawString(PostingDate.ToShortDateString, delFont, delBR, WidUsed, HtUsed)
                Catch ex As Exception

                End Try
            End If
            ' Space for the date is reserved even when none was drawn, so the status column keeps
            ' its position.
            WidUsed += (g.MeasureString(PostingDate.ToShortDateString, delFont).Width + (indent * 2))
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            WidUsed += 8
            If mMostAdvancedDelStage <> "" Then
                g.DrawString("Current Delinquency Status:  ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString("Current Delinquency Status:  ", boldFont).Width + 2
                g.DrawString(MostAdvancedDelStage, delFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString(MostAdvancedDelStage, delFont).Width + (indent * 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            End If
            HtUsed += (StringHT(g, delFont) + 2)
            TotHeight += (StringHT(g, delFont) + 2)
            WidUsed = 14
            g.DrawString("Transaction Account: ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString("Transaction Account: ", boldFont).Width + (indent * 2)
            g.DrawString(Ensure2Digits(mTAcctID).ToString + "-" + mTAcctName, delFont, delBR, WidUsed, HtUsed)
            HtUsed += (StringHT(g, delFont) + 2)
            TotHeight += (StringHT(g, delFont) + 2)
            WidUsed = 14
            Dim sb As Boolean = SendStatement
            Dim sl As Boolean = TemplateIDS.Count > 0
            g.DrawString("Send Statement:  ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString("Send Statement:  ", boldFont).Width + 2
            g.DrawString(IIf(sb, "YES", "NO"), delFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString(IIf(sb, "YES", "NO"), delFont).Width + (indent * 2)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            g.DrawString("Send Letter:  ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString("Send Letter:  ", boldFont).Width + 2
            g.DrawString(IIf(sl, "YES", "NO"), delFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString(IIf(sl, "YES", "NO"), delFont).Width + (indent * 2)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)

            g.DrawString("Preferred Language:  ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString("Preferred Language:  ", boldFont).Width + 2
            g.DrawString(mPreferredLanguage, delFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString(mPreferredLanguage, delFont).Width + (indent * 2)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)

            HtUsed += (StringHT(g, delFont) + 2)
            TotHeight += (StringHT(g, delFont) + 2)

            ' The block never gets narrower than the width passed in, so blocks drawn with a
            ' shared fullWid stay equal.
            fullWid = Math.Max(MaxNeeded, fullWid)

            ' Draw the super-adv checkbox and text.
            Dim OptionString As String = "Super Advance All"
            Dim sz As SizeF = g.MeasureString(OptionString, boldFont)
            Dim OptionStringWidth As Integer = CInt(sz.Width + 8)
            ' Created only once and only while SuperAdvanceOption is True; it starts checked.
            ' Turning the option off later does not remove an existing box, which keeps being
            ' drawn.
            If (mSuperAdvanceCB Is Nothing And mSuperAdvanceOption) Then
                mSuperAdvanceCB = New PaintableCheckBox(bmpChecked, bmpUnChecked, Me)
                mSuperAdvanceCB.Checked = True
                ARCheckBoxes.Add(mSuperAdvanceCB)
                AddHandler mSuperAdvanceCB.CheckedChanged, AddressOf SuperAdvanceCBCheckedChanged
            End If

            If Not mSuperAdvanceCB Is Nothing Then
                ' Right-aligned against fullWid: the 16-pixel box sits 18 pixels left of the text.
                ' Example: text 100 wide gives OptionStringWidth 108, so with fullWid 600 the box
                ' is at x 444 and the text at x 462.
                mSuperAdvanceCB.Location = New Point(fullWid - OptionStringWidth - 48, HtUsed)
                mSuperAdvanceCB.Size = New Size(16, 16)
                mSuperAdvanceCB.PaintCheckbox(g)
                g.DrawString(OptionString, boldFont, delBR, fullWid - OptionStringWidth - 30, HtUsed)
            End If

            HtUsed += (StringHT(g, delFont) + 2)
            TotHeight += (StringHT(g, delFont) + 2)
            ' Only the width is updated; the height from SetFullRect is kept.
            mFullRectangle = New Rectangle(mFullRectangle.X, mFullRectangle.Y, fullWid, mFullRectangle.Height)

            If ExistingDelinquencyItems.Count > 0 Then
                ' A small box near the lower-right corner, 46 in from the right and 28 up from the
                ' bottom, holds the open-delinquency icon. The border is redrawn because the width
                ' may just have grown. If there are no existing items, mExDelBox keeps its last
                ' value.
                mExDelBox = New Rectangle(mFullRectangle.Right - mExDelLeftOffset, mFullRectangle.Bottom - mExDelBottomOffset, mExDelRecWid, mExDelRecHt)
                Using borderPen As New Pen(Brushes.Gray, 2), boxBrush As New SolidBrush(mExDelBackCol), boxPen As New Pen(mExDelForeCol, 1)
                    g.DrawRectangle(borderPen, New Rectangle(1, yStart, mFullRectangle.Width - 20, mFullRectangle.Height))
                    g.FillRectangle(boxBrush, mExDelBox)
                    g.DrawImage(OpenDelIcon, New Point(mExDelBox.X + 1, mExDelBox.Y + 1))
                    g.DrawRectangle(boxPen, mExDelBox)
                End Using
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private mExDelBox As Rectangle
    Private mExDelLeftOffset As Integer = 46
    Private mExDelBottomOffset As Integer = 28
    Private mExDelRecWid As Integer = 18
    Private mExDelRecHt As Integer = 18
    Private mExDelRadius As Integer = 2
    Private mExDelBackCol As Color = Color.WhiteSmoke
    Private mExDelForeCol As Color = Color.DarkRed
    ''' <summary>
    ''' The icon box computed by the last DrawRectangle call, in the same coordinates as the block,
    ''' for hit-testing by the host.
    ''' </summary>
    Public ReadOnly Property OpenDelBox() As Rectangle
        Get
            Return mExDelBox
        End Get
    End Property

#Region "Print Rectangle"
    ''' <summary>
    ''' Renders the same text as DrawRectangle for printing: no checkboxes, no super-advance line,
    ''' no preferred language and no open-delinquency box, but the same 20-pixel item indent so
    ''' columns match. Pages are treated as 1000 units tall. It uses the height measured earlier by
    ''' DrawRectangle or DrawPrintRectangleImage, so one of those must run first. yStart and curPage
    ''' change only on a page break; the caller advances yStart itself.
    ''' </summary>
    Public Sub DrawPrintRectangle( _
           ByRef g As Graphics, _
           ByVal delFont As Font, _
           ByVal boldFont As Font, _
           ByVal delBR As Brush, _
           ByRef fullWid As Integer, _
           ByRef yStart As Integer, _
           ByRef curPage As Integer, _
           ByVal MaxAccountNumWid As Integer, _
           ByVal MaxHomeownerNameWid As Integer, _
           ByVal MaxGroupNameWid As Integer, _
           ByVal MaxStageLineWid As Integer)
        Try
            MaxAccountNumWid = Math.Max(MaxAccountNumWid, g.MeasureString("Prior Owner", boldFont).Width)
            Dim indent As Integer = 6
            Dim MaxNeeded As Integer = 0
            Dim TotHeight As Integer = 0
            Dim printRectangle As Rectangle = _
                New Rectangle( _
                    mFullRectangle.X, _
                    yStart, _
                    fullWid, _
                    mFullRectangle.Height _
                )
            Dim WidUsed As Integer
            ' If the block would cross the current page's bottom edge, it moves to the top of the
            ' next page. Example: curPage 1, yStart 950, height 109 gives bottom 1059 > 1000, so
            ' curPage becomes 2 and yStart 1000.
            If printRectangle.Bottom > 1000 * curPage Then
                curPage += 1
                yStart = 1000 * (curPage - 1)
                printRectangle = _
                    New Rectangle( _
                        mFullRectangle.X, _
                        yStart, _
                        fullWid, _
                        mFullRectangle.Height _
                    )
            End If
            g.FillRectangle(New SolidBrush(Color.White), printRectangle)
            g.DrawRectangle(New Pen(Color.Black), _
                            New Rectangle( _
                                printRectangle.X, _
                                printRectangle.Y, _
                                printRectangle.Width - 2, _
                                printRectangle.Height))
            WidUsed = 22
            Dim HtUsed As Integer = yStart + 4
            TotHeight = 4
            g.DrawString(mUnitAccountNumber, boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (MaxAccountNumWid + indent)
            g.DrawString(mHomeOwnerName1, boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (MaxHomeownerNameWid + indent)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            If (mLastPaymentAmount <= 0D) AndAlso (mLastPaymentDate > #1/1/2000#) Then
                mLastPaymentDate = #1/1/1900#
            End If
            If mLastPaymentDate > #1/1/2000# Then
                g.DrawString("Last Payment: ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += (g.MeasureString("Last Payment: ", boldFont).Width + indent)
                g.DrawString(mLastPaymentDate.ToShortDateString(), delFont, delBR, WidUsed, HtUsed)
            End If
            WidUsed += (mDateWid + indent)
            If mLastPaymentAmount > 0D Then
                g.DrawString("Amount: ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += (g.MeasureString("Amount: ", boldFont).Width + indent)
                g.DrawString(FormatCurrency(mLastPaymentAmount, 2), delFont, delBR, WidUsed, HtUsed)
            End If
            WidUsed += (mAmountWid + indent)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            g.DrawString("Bal: ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (g.MeasureString("Bal: ", boldFont).Width + indent / 2)
            g.DrawString(FormatCurrency(mCurrentAccountBalance, 2), delFont, delBR, WidUsed, HtUsed)
            HtUsed += (StringHT(g, delFont) + 2)
            TotHeight += (StringHT(g, delFont) + 2)
            If Not mIsCurrentOwner Then
                WidUsed = 22
                g.DrawString("Prior Owner", boldFont, Brushes.Firebrick, WidUsed, HtUsed)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            End If

            ' 20 pixels are skipped where the on-screen checkbox would be, keeping printed columns
            ' aligned with the screen layout.
            WidUsed = 22 + MaxAccountNumWid + indent
            For Each du As DelinquencyUnit In mARNewDelinquencyItems
                WidUsed = 22 + MaxAccountNumWid + indent
                WidUsed += 20
                g.DrawString(du.StageMoveString, delFont, delBR, WidUsed, HtUsed)
                WidUsed += (MaxStageLineWid + indent)
                g.DrawString("Delinquent Amount:  ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString("Delinquent Amount: ", boldFont).Width
                g.DrawString(FormatCurrency(du.ChargesTotal, 2), delFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString(FormatCurrency(du.ChargesTotal, 2), delFont).Width
                If Not mIsCurrentOwner Then
                    WidUsed += indent
                    g.DrawString("MANUAL", boldFont, Brushes.Firebrick, WidUsed, HtUsed)
                    WidUsed += (indent + g.MeasureString("MANUAL", boldFont).Width)
                    MaxNeeded = Math.Max(MaxNeeded, WidUsed)
                End If
                HtUsed += (StringHT(g, delFont) + 2)
                TotHeight += (StringHT(g, delFont) + 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            Next

            WidUsed = 22 + MaxAccountNumWid + indent
            For Each du As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
                WidUsed = 22 + MaxAccountNumWid + indent
                WidUsed += 20
                g.DrawString(du.StageMoveString, delFont, delBR, WidUsed, HtUsed)
                WidUsed += (MaxStageLineWid + indent)
                g.DrawString("Delinquent Amount:  ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString("Delinquent Amount: ", boldFont).Width
                g.DrawString(FormatCurrency(du.DelinquentAmount, 2), delFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString(FormatCurrency(du.DelinquentAmount, 2), delFont).Width
                If Not mIsCurrentOwner Then
                    WidUsed += indent
                    g.DrawString("MANUAL", boldFont, Brushes.Firebrick, WidUsed, HtUsed)
                    WidUsed += (indent + g.MeasureString("MANUAL", boldFont).Width)
                    MaxNeeded = Math.Max(MaxNeeded, WidUsed)
                End If
                HtUsed += (StringHT(g, delFont) + 2)
                TotHeight += (StringHT(g, delFont) + 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            Next
            If Not mInterestDelinquencyItem Is Nothing Then
                WidUsed = 22 + MaxAccountNumWid + indent

                WidUsed += 20
                g.DrawString(mInterestDelinquencyItem.DisplayString, delFont, delBR, WidUsed, HtUsed)
                WidUsed += (MaxStageLineWid + indent)
                HtUsed += (StringHT(g, delFont) + 2)
                TotHeight += (StringHT(g, delFont) + 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            End If

            Dim FeeX As Integer = 0
            WidUsed = 14
            g.DrawString("Summary:", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (g.MeasureString("Summary:", boldFont).Width + indent)
            WidUsed = 22 + MaxAccountNumWid + indent
            Dim dFeeAmount As Decimal = TotalFeeAmount
            g.DrawString("Fees:  ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString("Fees: ", boldFont).Width
            g.DrawString(FormatCurrency(dFeeAmount, 2), delFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString(FormatCurrency(dFeeAmount, 2), delFont).Width + (indent * 2)
            ' The FeeRect is rebuilt here but, unlike on screen, not added to any list.
            mFeeRect = New FeeRect(FeeX, HtUsed, WidUsed - FeeX, StringHT(g, delFont) + 2, Me)
            If dNull(PostingDate, 0, True) > #1/1/2000# Then
                Try
                    g.DrawString("Posting Date:  ", boldFont, delBR, WidUsed, HtUsed)
                    WidUsed += g.MeasureString("Posting Date:  ", boldFont).Width
                    g.DrawString(PostingDate.ToShortDateString, delFont, delBR, WidUsed, HtUsed)
                Catch ex As Exception

                End Try
            End If
            WidUsed += (g.MeasureString(PostingDate.ToShortDateString, delFont).Width + (indent * 2))
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            WidUsed += 8
            If mMostAdvancedDelStage <> "" Then
                g.DrawString("Current Delinquency Status:  ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString("Current Delinquency Status:  ", boldFont).Width + 2
                g.DrawString(MostAdvancedDelStage, delFont, delBR, WidUsed, HtUsed)
                WidUsed += g.MeasureString(MostAdvancedDelStage, delFont).Width + (indent * 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            End If
            HtUsed += (StringHT(g, delFont) + 2)
            TotHeight += (StringHT(g, delFont) + 2)
            WidUsed = 14
            g.DrawString("Transaction Account: ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString("Transaction Account: ", boldFont).Width + (indent * 2)
            g.DrawString(Ensure2Digits(mTAcctID).ToString + "-" + mTAcctName, delFont, delBR, WidUsed, HtUsed)
            HtUsed += (StringHT(g, delFont) + 2)
            TotHeight += (StringHT(g, delFont) + 2)
            WidUsed = 14
            Dim sb As Boolean = SendStatement
            Dim sl As Boolean = TemplateIDS.Count > 0
            g.DrawString("Send Statement:  ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString("Send Statement:  ", boldFont).Width + 2
            g.DrawString(IIf(sb, "YES", "NO"), delFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString(IIf(sb, "YES", "NO"), delFont).Width + (indent * 2)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            g.DrawString("Send Letter:  ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString("Send Letter:  ", boldFont).Width + 2
            g.DrawString(IIf(sl, "YES", "NO"), delFont, delBR, WidUsed, HtUsed)
            WidUsed += g.MeasureString(IIf(sl, "YES", "NO"), delFont).Width + (indent * 2)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            HtUsed += (StringHT(g, delFont) + 2)
            TotHeight += (StringHT(g, delFont) + 2)

            ' As on screen, fullWid is returned raised to the widest row, so the caller can size
            ' later blocks.
            fullWid = Math.Max(MaxNeeded, fullWid)
            HtUsed += (StringHT(g, delFont) + 2)
            TotHeight += (StringHT(g, delFont) + 2)

        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "To Image Rectangle"
    ''' <summary>
    ''' Renders the printable text into a bitmap of the block's size and returns it as BMP-encoded
    ''' bytes, reporting the block height through ThisOnesHeight. Layout matches DrawPrintRectangle,
    ''' starting at y = 0. Errors while drawing or encoding are shown in a message box; encoding
    ''' errors return Nothing.
    ''' </summary>
    Public Function DrawPrintRectangleImage( _
           ByVal delFont As Font, _
           ByVal boldFont As Font, _
           ByVal delBR As Brush, _
           ByRef fullWid As Integer, _
           ByVal MaxAccountNumWid As Integer, _
           ByVal MaxHomeownerNameWid As Integer, _
           ByVal MaxGroupNameWid As Integer, _
           ByVal MaxStageLineWid As Integer, _
           ByRef ThisOnesHeight As Integer _
           ) As Byte()
        Dim delBmp As Bitmap
        Dim delG As Graphics
        ' With no size measured yet, a throwaway NoPaintPanel supplies a Graphics just to measure
        ' line height, and both are disposed before drawing starts.
        If mFullRectangle = Rectangle.Empty Then
            Dim np As New SharedObjects.NoPaintPanel
            delG = np.CreateGraphics
            Try
                SetFullRect(fullWid, StringHT(delG, delFont), 0)
            Finally
                delG.Dispose()
                np.Dispose()
            End Try
        End If
        ' Created outside any Try, so a zero-size rectangle (for example fullWid 0 on first use)
        ' makes Bitmap throw straight to the caller.
        delBmp = New Bitmap(FullRectangle.Width, FullRectangle.Height)
        Dim tG As Graphics = Nothing
        Try
            tG = Graphics.FromImage(delBmp)
            ThisOnesHeight = FullRectangle.Height
            Dim indent As Integer = 6
            Dim MaxNeeded As Integer = 0
            Dim TotHeight As Integer = 0

            Dim thisRect As Rectangle = _
                New Rectangle( _
                    mFullRectangle.X, _
                    0, _
                    FullRectangle.Width, _
                    mFullRectangle.Height _
                )
            Dim WidUsed As Integer
            tG.FillRectangle(New SolidBrush(Color.White), thisRect)
            tG.DrawRectangle(New Pen(Color.Black), _
                             New Rectangle( _
                                 thisRect.X, _
                                 thisRect.Y, _
                                 thisRect.Width - 2, _
                                 thisRect.Height _
                                 ) _
                             )
            WidUsed = 22
            Dim HtUsed As Integer = 4
            TotHeight = 4
            tG.DrawString(mUnitAccountNumber, boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (MaxAccountNumWid + indent)
            tG.DrawString(mHomeOwnerName1, boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (MaxHomeownerNameWid + indent)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            ' Unlike the other two renderings, this one does not clear a payment date that has no
            ' positive amount.
            If mLastPaymentDate > #1/1/2000# Then
                tG.DrawString("Last Payment: ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += (tG.MeasureString("Last Payment: ", boldFont).Width + indent)
                tG.DrawString(mLastPaymentDate.ToShortDateString(), delFont, delBR, WidUsed, HtUsed)
            End If
            WidUsed += (mDateWid + indent)
            If mLastPaymentAmount > 0D Then
                tG.DrawString("Amount: ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += (tG.MeasureString("Amount: ", boldFont).Width + indent)
                tG.DrawString(FormatCurrency(mLastPaymentAmount, 2), delFont, delBR, WidUsed, HtUsed)
            End If
            WidUsed += (mAmountWid + indent)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            tG.DrawString("Bal: ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (tG.MeasureString("Bal: ", boldFont).Width + indent / 2)
            tG.DrawString(FormatCurrency(mCurrentAccountBalance, 2), delFont, delBR, WidUsed, HtUsed)
            HtUsed += (StringHT(tG, delFont) + 2)
            TotHeight += (StringHT(tG, delFont) + 2)
            If Not mIsCurrentOwner Then
                WidUsed = 22
                tG.DrawString("Prior Owner", boldFont, Brushes.Firebrick, WidUsed, HtUsed)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            End If

            WidUsed = 22 + MaxAccountNumWid + indent
            For Each du As DelinquencyUnit In mARNewDelinquencyItems
                WidUsed = 22 + MaxAccountNumWid + indent
                WidUsed += 20
                tG.DrawString(du.StageMoveString, delFont, delBR, WidUsed, HtUsed)
                WidUsed += (MaxStageLineWid + indent)
                tG.DrawString("Delinquent Amount:  ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += tG.MeasureString("Delinquent Amount: ", boldFont).Width
                tG.DrawString(FormatCurrency(du.ChargesTotal, 2), delFont, delBR, WidUsed, HtUsed)
                WidUsed += tG.MeasureString(FormatCurrency(du.ChargesTotal, 2), delFont).Width
                If Not mIsCurrentOwner Then
                    WidUsed += indent
                    tG.DrawString("MANUAL", boldFont, Brushes.Firebrick, WidUsed, HtUsed)
                    WidUsed += (indent + tG.MeasureString("MANUAL", boldFont).Width)
                    MaxNeeded = Math.Max(MaxNeeded, WidUsed)
                End If
                HtUsed += (StringHT(tG, delFont) + 2)
                TotHeight += (StringHT(tG, delFont) + 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            Next

            WidUsed = 22 + MaxAccountNumWid + indent
            For Each du As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
                WidUsed = 22 + MaxAccountNumWid + indent
                WidUsed += 20
                tG.DrawString(du.StageMoveString, delFont, delBR, WidUsed, HtUsed)
                WidUsed += (MaxStageLineWid + indent)
                tG.DrawString("Delinquent Amount:  ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += tG.MeasureString("Delinquent Amount: ", boldFont).Width
                tG.DrawString(FormatCurrency(du.DelinquentAmount, 2), delFont, delBR, WidUsed, HtUsed)
                WidUsed += tG.MeasureString(FormatCurrency(du.DelinquentAmount, 2), delFont).Width
                If Not mIsCurrentOwner Then
                    WidUsed += indent
                    tG.DrawString("MANUAL", boldFont, Brushes.Firebrick, WidUsed, HtUsed)
                    WidUsed += (indent + tG.MeasureString("MANUAL", boldFont).Width)
                    MaxNeeded = Math.Max(MaxNeeded, WidUsed)
                End If
                HtUsed += (StringHT(tG, delFont) + 2)
                TotHeight += (StringHT(tG, delFont) + 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            Next
            If Not mInterestDelinquencyItem Is Nothing Then
                WidUsed = 22 + MaxAccountNumWid + indent

                WidUsed += 20
                tG.DrawString(mInterestDelinquencyItem.DisplayString, delFont, delBR, WidUsed, HtUsed)
                WidUsed += (MaxStageLineWid + indent)
                HtUsed += (StringHT(tG, delFont) + 2)
                TotHeight += (StringHT(tG, delFont) + 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            End If

            Dim FeeX As Integer = 0
            WidUsed = 14
            tG.DrawString("Summary:", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += (tG.MeasureString("Summary:", boldFont).Width + indent)
            WidUsed = 22 + MaxAccountNumWid + indent
            Dim dFeeAmount As Decimal = TotalFeeAmount
            tG.DrawString("Fees:  ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += tG.MeasureString("Fees: ", boldFont).Width
            tG.DrawString(FormatCurrency(dFeeAmount, 2), delFont, delBR, WidUsed, HtUsed)
            WidUsed += tG.MeasureString(FormatCurrency(dFeeAmount, 2), delFont).Width + (indent * 2)
            mFeeRect = New FeeRect(FeeX, HtUsed, WidUsed - FeeX, StringHT(tG, delFont) + 2, Me)
            If dNull(PostingDate, 0, True) > #1/1/2000# Then
                Try
                    tG.DrawString("Posting Date:  ", boldFont, delBR, WidUsed, HtUsed)
                    WidUsed += tG.MeasureString("Posting Date:  ", boldFont).Width
                    tG.DrawString(PostingDate.ToShortDateString, delFont, delBR, WidUsed, HtUsed)
                Catch ex As Exception

                End Try
            End If
            WidUsed += (tG.MeasureString(PostingDate.ToShortDateString, delFont).Width + (indent * 2))
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            WidUsed += 8
            If mMostAdvancedDelStage <> "" Then
                tG.DrawString("Current Delinquency Status:  ", boldFont, delBR, WidUsed, HtUsed)
                WidUsed += tG.MeasureString("Current Delinquency Status:  ", boldFont).Width + 2
                tG.DrawString(MostAdvancedDelStage, delFont, delBR, WidUsed, HtUsed)
                WidUsed += tG.MeasureString(MostAdvancedDelStage, delFont).Width + (indent * 2)
                MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            End If
            HtUsed += (StringHT(tG, delFont) + 2)
            TotHeight += (StringHT(tG, delFont) + 2)
            WidUsed = 14
            tG.DrawString("Transaction Account: ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += tG.MeasureString("Transaction Account: ", boldFont).Width + (indent * 2)
            tG.DrawString(Ensure2Digits(mTAcctID).ToString + "-" + mTAcctName, delFont, delBR, WidUsed, HtUsed)
            HtUsed += (StringHT(tG, delFont) + 2)
            TotHeight += (StringHT(tG, delFont) + 2)
            WidUsed = 14
            Dim sb As Boolean = SendStatement
            Dim sl As Boolean = TemplateIDS.Count > 0
            tG.DrawString("Send Statement:  ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += tG.MeasureString("Send Statement:  ", boldFont).Width + 2
            tG.DrawString(IIf(sb, "YES", "NO"), delFont, delBR, WidUsed, HtUsed)
            WidUsed += tG.MeasureString(IIf(sb, "YES", "NO"), delFont).Width + (indent * 2)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            tG.DrawString("Send Letter:  ", boldFont, delBR, WidUsed, HtUsed)
            WidUsed += tG.MeasureString("Send Letter:  ", boldFont).Width + 2
            tG.DrawString(IIf(sl, "YES", "NO"), delFont, delBR, WidUsed, HtUsed)
            WidUsed += tG.MeasureString(IIf(sl, "YES", "NO"), delFont).Width + (indent * 2)
            MaxNeeded = Math.Max(MaxNeeded, WidUsed)
            HtUsed += (StringHT(tG, delFont) + 2)
            TotHeight += (StringHT(tG, delFont) + 2)

            fullWid = Math.Max(MaxNeeded, fullWid)
            HtUsed += (StringHT(tG, delFont) + 2)
            TotHeight += (StringHT(tG, delFont) + 2)
        Catch ex As Exception
            ' Drawing errors are reported but do not stop encoding, so a partly drawn image can
            ' still be returned.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        Finally
            If Not tG Is Nothing Then tG.Dispose()
        End Try
        Dim ImageByteArray As Byte() = Nothing

        ' The bitmap is disposed whatever happens, so the returned bytes are the only remaining
        ' copy of the image.
        Try
            Dim ImageStream As New MemoryStream
            delBmp.Save(ImageStream, System.Drawing.Imaging.ImageFormat.Bmp)
            ImageByteArray = ImageStream.ToArray()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        Finally
            delBmp.Dispose()
            delBmp = Nothing
        End Try
        Return ImageByteArray
    End Function
#End Region

    ''' <summary>
    ''' Lazily created list; the setter may replace it or reset it to Nothing, which the next read
    ''' turns into an empty list.
    ''' </summary>
    Public Property PostedDelinquencyIDs() As ArrayList
        Get
            If mPostedDelinquencyIDs Is Nothing Then mPostedDelinquencyIDs = New ArrayList
            Return mPostedDelinquencyIDs
        End Get
        Set(ByVal Value As ArrayList)
            mPostedDelinquencyIDs = Value
        End Set
    End Property

    Public Property PostedDelinquencies() As ArrayList
        Get
            If mPostedDelinquencies Is Nothing Then mPostedDelinquencies = New ArrayList
            Return mPostedDelinquencies
        End Get
        Set(ByVal Value As ArrayList)
            mPostedDelinquencies = Value
        End Set
    End Property

#Region "Checkbox for the whole of the object"
    ''' <summary>
    ''' Pushes the account checkbox state to every child whose checkbox already exists. Children
    ''' without one keep their own value until they are drawn.
    ''' </summary>
    Private Sub ProcessCBCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each du As DelinquencyUnit In mARNewDelinquencyItems
            If du.CheckboxCreated Then du.ProcessCBValue = mProcessCB.Checked
        Next
        For Each du As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
            If du.CheckboxCreated Then du.ProcessCBValue = mProcessCB.Checked
        Next
        If Not mInterestDelinquencyItem Is Nothing AndAlso _
            (mInterestDelinquencyItem.CheckboxCreated) Then _
            mInterestDelinquencyItem.ProcessCBValue = mProcessCB.Checked

    End Sub

    Private mSuperAdvanceCB As PaintableCheckBox
    ''' <summary>
    ''' Repaints only the super-advance checkbox's own bounds.
    ''' </summary>
    Private Sub SuperAdvanceCBCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent UpdateList(New Rectangle(mSuperAdvanceCB.Location.X, mSuperAdvanceCB.Location.Y, mSuperAdvanceCB.Size.Width, mSuperAdvanceCB.Size.Height))

    End Sub

    ''' <summary>
    ''' Exposed so the host can reach the account checkbox; assigning Nothing sends ProcessCBValue
    ''' back to the stored field.
    ''' </summary>
    Public Property ProcessCheckbox() As PaintableCheckBox
        Get
            Return mProcessCB
        End Get
        Set(ByVal Value As PaintableCheckBox)
            mProcessCB = Value
        End Set
    End Property

    Public Property SuperAdvanceCheckbox() As PaintableCheckBox
        Get
            Return mSuperAdvanceCB
        End Get
        Set(ByVal Value As PaintableCheckBox)
            mSuperAdvanceCB = Value
        End Set
    End Property

#End Region
#Region "FromFile Set Checkbox Value"
    ''' <summary>
    ''' Sets the account state with bLoading on, so any ChildCheckboxChanged call made during the
    ''' assignment returns at once without changing children, caches or triggering repaints.
    ''' </summary>
    Public Sub SetCheckbox(ByVal check As Boolean)
        bLoading = True
        ProcessCBValue = check
        bLoading = False
    End Sub
#End Region

    ''' <summary>
    ''' Block height is 4 pixels plus one line (line height + 2) for the header, one per new,
    ''' existing and interest item, and three more for the summary, transaction account and
    ''' send-flag lines. Example: line height 13 with 2 new and 1 existing items gives 4 + 15 x 7 =
    ''' 109. The block starts at x = 1.
    ''' </summary>
    Private Sub SetFullRect(ByVal fullWid As Integer, ByVal strHT As Integer, ByVal yStart As Integer)
        Dim TotHt As Integer = 4
        TotHt += (strHT + 2) 'First line with name, admit date, etc.
        For Each du As DelinquencyUnit In mARNewDelinquencyItems
            TotHt += (strHT + 2)
        Next
        For Each du As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
            TotHt += (strHT + 2)
        Next
        If Not mInterestDelinquencyItem Is Nothing Then
            TotHt += (strHT + 2)
        End If
        TotHt += (strHT + 2)
        TotHt += (strHT + 2)
        TotHt += (strHT + 2)
        mFullRectangle = New Rectangle(1, yStart, fullWid, TotHt)
    End Sub

#Region "Statement and Letter Properties"
    ''' <summary>
    ''' The height is measured once, from "XOXO" in whichever Graphics and font reach it first, and
    ''' reused for every later call even when a different font or Graphics is passed.
    ''' </summary>
    Private Function StringHT(ByVal g As Graphics, ByVal fnt As Font) As Integer
        If mStrHeight = 0 Then mStrHeight = CInt(g.MeasureString("XOXO", fnt).Height)
        Return mStrHeight
    End Function

    ''' <summary>
    ''' First read calculates and caches the decision; later reads return the cache until the setter
    ''' overrides it. Recalculating through CalculateSendStatement alone does not change the cached
    ''' value.
    ''' </summary>
    Public Property SendStatement() As Boolean
        Get
            If mSendStatement = ThreeStateBoolean.NotSet Then
                If CalculateSendStatement() Then
                    mSendStatement = ThreeStateBoolean.True
                Else
                    mSendStatement = ThreeStateBoolean.False
                End If
            End If
            Return IIf(mSendStatement = ThreeStateBoolean.True, True, False)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                mSendStatement = ThreeStateBoolean.True
            Else
                mSendStatement = ThreeStateBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Walks new items, then existing items, updating one running flag, so the result can depend on
    ''' item order. PrimaryProcStage must be set when there are any items (see
    ''' RunProcessMaxStageProcess), since its MaxDisplayOrder is read without a null check.
    ''' </summary>
    Public Function CalculateSendStatement() As Boolean
        Dim bSend As Boolean = False
        Dim tempPMSD As ProcessAndMaxStageDisplayOrder = PrimaryProcStage
        For Each newDU As DelinquencyUnit In mARNewDelinquencyItems
            ' An item at the overall top stage and above the current stage can turn sending on but
            ' never turns it off.
            If (newDU.StageDisplayOrder = tempPMSD.MaxDisplayOrder) And _
                (newDU.StageDisplayOrder > MostAdvancedDelStageDisplayOrder) Then
                If Not bSend Then bSend = newDU.SendStatement
            ElseIf (newDU.StageDisplayOrder <= MostAdvancedDelStageDisplayOrder) And _
                MostAdvancedDelStageDisplayOrder <= 0 And _
                MostAdvancedDelStage = "" Then
                ' With no current stage at all (order <= 0 and empty name), the item's own flag is
                ' assigned directly, so a later item here can turn sending back off.
                bSend = newDU.SendStatement
            ElseIf newDU.StageDisplayOrder <= MostAdvancedDelStageDisplayOrder Then
                ' At or below the current stage, an optional item that would send forces False,
                ' overriding earlier items. A non-optional item can only turn sending on.
                If newDU.SendStatementOptional And newDU.SendStatement Then
                    bSend = False
                ElseIf (Not newDU.SendStatementOptional) AndAlso (Not bSend) Then
                    bSend = newDU.SendStatement
                End If
            Else
                ' Above the current stage but not the top stage, only a non-optional item that
                ' sends has an effect, and it sets True.
                If (Not newDU.SendStatementOptional) And newDU.SendStatement Then bSend = True
            End If
        Next

        For Each existDU As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
            ' An existing item at the top stage counts when it exceeds the current stage, or
            ' matches it while repeating. Its flag is assigned outright, so it can override
            ' everything decided before it.
            If (existDU.StageDisplayOrder = tempPMSD.MaxDisplayOrder) And _
                ((existDU.StageDisplayOrder > MostAdvancedDelStageDisplayOrder) Or _
                        (existDU.StageDisplayOrder = MostAdvancedDelStageDisplayOrder And _
                                    existDU.IsRepeating)) Then
                bSend = existDU.SendStatement
            ElseIf (Not existDU.SendStatementOptional) And existDU.SendStatement Then
                bSend = True
            ElseIf (Not existDU.SendStatementOptional) AndAlso (Not bSend) Then
                bSend = existDU.SendStatement
            End If
        Next existDU
        Return bSend
    End Function

    ''' <summary>
    ''' Filters posted delinquency IDs to those that earn a statement, keeping posted order. Each
    ''' item is judged on its own against the highest stage among items on the same transaction
    ''' account, not in the order-dependent way CalculateSendStatement uses. Nothing or an empty
    ''' list gives an empty result.
    ''' </summary>
    Public Function StatementDelinquencyIDs(ByVal posted As ArrayList) As ArrayList
        Dim sendStatementIDs As New ArrayList()
        If posted Is Nothing OrElse posted.Count() = 0 Then Return sendStatementIDs
        ' group the delinquencies in this unit according to the same grouping
        ' and maximum delinquency stage as in Delinquency marshaling for posting.
        Dim maxDisplayOrder As Hashtable = MaxStageDisplayOrderByTAcct()
        Dim notSendItemIDs As New ArrayList()
        ' most existing delinquencies have pre-assigned Delinquency Document Set IDs.
        ' For all of these items that are do not earn a Document Set - send nothing
        ' else set - send the pre-assigned Delinquency Document Set ID.
        Dim existingItemIDs As New ArrayList()
        ' Existing items are matched to posted IDs by their own ExistingDelinquencyID; an ID of 0
        ' or less never matches.
        For Each existItem As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
            Dim delID As Integer = existItem.ExistingDelinquencyID
            If delID > 0 AndAlso posted.Contains(delID) Then
                existingItemIDs.Add(delID)
                If Not ExistingItemEarnsStatement(existItem, MaxStageFor(maxDisplayOrder, existItem.TAcctID)) Then _
                    notSendItemIDs.Add(delID)
            End If
        Next

        ' For DraftDelinquency items that are NOT INCLUDED (not checked) do not add
        ' the pre-assigned DelinquencyDocumentSet to the send at all. (So that no
        ' document set is added to the statement, letters, etc...)
        ' Others are still sent or not - depending on stage sequence.
        Dim newItemIDs As ArrayList = New ArrayList()
        ' Posted IDs that are not existing-item IDs are taken to belong to new items, in order.
        For Each newItemID As Integer In posted
            If Not existingItemIDs.Contains(newItemID) Then _
                newItemIDs.Add(newItemID)
        Next

        Dim nIDx As Integer = 0
        ' Pairs the nth leftover ID with the nth checked new item. Example: posted [12, 40, 41]
        ' with existing ID 12 and checked new items A and B gives A 40 and B 41. Pairing stops
        ' when IDs run out, and any unpaired ID is kept in the result.
        For Each newItem As DelinquencyUnit In mARNewDelinquencyItems
            If newItem.ProcessCBValue Then
                If nIDx >= newItemIDs.Count Then
                    Exit For
                End If
                Dim delID As Integer = CInt(newItemIDs(nIDx))
                If Not NewItemEarnsStatement(newItem, MaxStageFor(maxDisplayOrder, newItem.TAcctID)) Then _
                    notSendItemIDs.Add(delID)
                nIDx += 1
            End If
        Next

        ' eliminate delIDs in notSendItemIDs from those in the result ArrayList.
        For Each delID As Integer In posted
            ' Every posted ID not marked as "don't send" is returned, including IDs of items that
            ' were never evaluated.
            If Not notSendItemIDs.Contains(delID) Then sendStatementIDs.Add(delID)
        Next delID

        Return sendStatementIDs
    End Function

    ''' <summary>
    ''' Maps each TAcctID to the highest StageDisplayOrder among all new and existing items on it,
    ''' checked or not.
    ''' </summary>
    Private Function MaxStageDisplayOrderByTAcct() As Hashtable
        Dim Maxima As New Hashtable()
        For Each du As DelinquencyUnit In mARNewDelinquencyItems
            RecordMaxStage(Maxima, du.TAcctID, du.StageDisplayOrder)
        Next du
        For Each du As ExistingDelinquencyUnitItem In mARExistingDelinquencyItems
            RecordMaxStage(Maxima, du.TAcctID, du.StageDisplayOrder)
        Next du
        Return Maxima
    End Function

    ''' <summary>
    ''' Keeps the larger order per key, so the result does not depend on item order.
    ''' </summary>
    Private Shared Sub RecordMaxStage(ByVal maxima As Hashtable, ByVal TAcctID As Integer, ByVal DisplayOrder As Integer)
        ' Not found, or lower than the new display order for this TAcct
        If Not maxima.Contains(TAcctID) OrElse CInt(maxima(TAcctID)) < DisplayOrder Then _
            maxima(TAcctID) = DisplayOrder
    End Sub

    ''' <summary>
    ''' Wraps the table value in a fresh ProcessAndMaxStageDisplayOrder. A TAcctID missing from the
    ''' table leaves MaxDisplayOrder at the type's initial value.
    ''' </summary>
    Private Shared Function MaxStageFor(ByVal maxima As Hashtable, ByVal TAcctID As Integer) As ProcessAndMaxStageDisplayOrder
        Dim pmsdo As New ProcessAndMaxStageDisplayOrder()
        If maxima.Contains(TAcctID) Then _
            pmsdo.MaxDisplayOrder = CInt(maxima(TAcctID))
        Return pmsdo
    End Function


    ''' <summary>
    ''' Per-item version of the new-item rules in CalculateSendStatement, with the item's own send
    ''' flag as the result. Example: with the current stage at order 3, an optional item at order 2
    ''' never sends, while a non-optional item at order 2 follows its SendStatement flag.
    ''' </summary>
    Private Function NewItemEarnsStatement(ByVal du As DelinquencyUnit, ByVal MaxProcStage As ProcessAndMaxStageDisplayOrder) As Boolean
        If (du.StageDisplayOrder = MaxProcStage.MaxDisplayOrder) AndAlso _
           (du.StageDisplayOrder > MostAdvancedDelStageDisplayOrder) Then
            ' The new stage exceeds the current delinquent stage. No exception.
            Return du.SendStatement
        ElseIf (du.StageDisplayOrder <= MostAdvancedDelStageDisplayOrder) AndAlso _
           MostAdvancedDelStageDisplayOrder <= 0 AndAlso _
           MostAdvancedDelStage = "" Then
            ' No delinquent stage, and the new stage does not exceed it - no exception
            Return du.SendStatement
        ElseIf du.StageDisplayOrder <= MostAdvancedDelStageDisplayOrder Then
            ' New stage does not exceed the current delinquent stage:
            ' optional stages never send.
            If du.SendStatementOptional Then
                Return False
            Else
                Return du.SendStatement
            End If
        Else
            ' Never send statements for optional stages even if it is
            ' the one that sets the delinquent stage
            Return (Not du.SendStatementOptional) AndAlso du.SendStatement
        End If
    End Function

    ''' <summary>
    ''' An existing item at the top stage for its account sends by its own flag when it exceeds the
    ''' current stage, or matches it while repeating. Otherwise optional items never send and others
    ''' follow their flag.
    ''' </summary>
    Private Function ExistingItemEarnsStatement(ByVal edi As ExistingDelinquencyUnitItem, ByVal MaxProcStage As ProcessAndMaxStageDisplayOrder) As Boolean
        If (edi.StageDisplayOrder = MaxProcStage.MaxDisplayOrder) AndAlso
           ((edi.StageDisplayOrder > MostAdvancedDelStageDisplayOrder) OrElse
            (edi.StageDisplayOrder = MostAdvancedDelStageDisplayOrder AndAlso edi.IsRepeating)) Then
            ' The new stage exceeds the current delinquent stage. No exception.
            Return edi.SendStatement
        Else
            If edi.SendStatementOptional Then
                Return False
            Else
                Return edi.SendStatement
            End If
        End If
    End Function


    ''' <summary>
    ''' Lazily cached like SendStatement. The screen rendering's "Send Letter" text comes from
    ''' TemplateIDS instead, not from this property.
    ''' </summary>
    Public Property SendLetter() As Boolean
        Get
            If mSendLetter = ThreeStateBoolean.NotSet Then
                If CalculateSendLetter() Then
                    mSendLetter = ThreeStateBoolean.True
                Else
                    mSendLetter = ThreeStateBoolean.False
                End If
            End If
            Return IIf(mSendLetter = ThreeStateBoolean.True, True, False)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                mSendLetter = ThreeStateBoolean.True
            Else
                mSendLetter = ThreeStateBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the template list from scratch from checked items that want a letter and whose own
    ''' calculation agrees; each template ID is kept once. Existing items also receive
    ''' MaxOptionalCompareOrder. The result is whether any template was picked. It does not update
    ''' mSendLetter itself; the TemplateIDS getter does that on first use.
    ''' </summary>
    Public Function CalculateSendLetter() As Boolean
        mTemplateIDs = New ArrayList
        For Each edItem As ExistingDelinquencyUnitItem In ExistingDelinquencyItems
            If edItem.ProcessCBValue AndAlso edItem.SendLetterProperty Then
                If edItem.CalculateSendLetter(OptionalSkipReferenceOrder(), _
                                              MaxOptionalCompareOrder()) Then
                    If Not mTemplateIDs.Contains(edItem.TemplateID) Then
                        mTemplateIDs.Add(edItem.TemplateID)
                    End If
                End If
            End If
        Next
        For Each dItem As DelinquencyUnit In NewDelinquencyItems
            If dItem.ProcessCBValue AndAlso dItem.SendLetterProperty Then
                If dItem.CalculateSendLetter(OptionalSkipReferenceOrder) Then
                    If Not mTemplateIDs.Contains(dItem.TemplateID) Then
                        mTemplateIDs.Add(dItem.TemplateID)
                    End If
                End If
            End If
        Next
        Return mTemplateIDs.Count > 0
    End Function

    ''' <summary>
    ''' First read calculates the templates and sets the SendLetter cache to match. A list assigned
    ''' here is returned as-is until ChildCheckboxChanged or CalculateSendLetter rebuilds it.
    ''' </summary>
    Public Property TemplateIDS() As ArrayList
        Get
            If mTemplateIDs Is Nothing Then
                If CalculateSendLetter() Then
                    mSendLetter = ThreeStateBoolean.True
                Else
                    mSendLetter = ThreeStateBoolean.False
                End If
            End If
            Return mTemplateIDs
        End Get
        Set(ByVal Value As ArrayList)
            mTemplateIDs = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the note of the checked item at the highest stage, scanning new items first; with
    ''' strict greater-than, an earlier item wins a tie. Empty when nothing is checked.
    ''' </summary>
    Public Function StatementNote() As String
        Dim sReturn As String = ""
        Dim BestDisplayOrder As Integer = -1
        ' This is a new Delinquency. We'll respect the comment if the 
        ' max stage found is greater than the current stage
        For Each delItem As DelinquencyUnit In NewDelinquencyItems
            If delItem.ItemChecked Then
                If delItem.StageDisplayOrder > BestDisplayOrder Then
                    sReturn = delItem.StatementNote
                    BestDisplayOrder = delItem.StageDisplayOrder
                End If
            End If
        Next
        ' The comment in the existing delinquency will only be used
        ' if it is at an advanced stage.
        For Each delItem As ExistingDelinquencyUnitItem In ExistingDelinquencyItems
            If delItem.ItemChecked Then
                If delItem.StageDisplayOrder > BestDisplayOrder Then
                    ' An optional existing item at the current stage still raises BestDisplayOrder
                    ' but does not supply its note. Example: new item note at order 2, optional
                    ' existing item at order 4 matching the current stage ID: the new item's note
                    ' is kept, and lower-stage items after it cannot replace it.
                    If Not (delItem.SendStatementOptional And (delItem.StageID1 = mMostAdvancedDelStageID)) Then _
                            sReturn = delItem.StatementNote
                    BestDisplayOrder = delItem.StageDisplayOrder
                End If
            End If
        Next
        Return sReturn
    End Function
    Public Property SuperAdvanceOption() As Boolean
        Get
            Return mSuperAdvanceOption
        End Get
        Set(ByVal Value As Boolean)
            mSuperAdvanceOption = Value
        End Set
    End Property

    ''' <summary>
    ''' Orders blocks by unit account number using String.CompareTo. Any other argument, including
    ''' Nothing, throws ArgumentException.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If TypeOf obj Is DelinquencyUnitItems Then
            Dim AR As DelinquencyUnitItems = CType(obj, DelinquencyUnitItems)
            Return mUnitAccountNumber.CompareTo(AR.UnitAccountNumber)
        End If
        Throw New ArgumentException("CompareTo: argument not a DelinquencyUnitItems object.")
    End Function
#End Region

#End Region

#End Region

#End Region

End Class
