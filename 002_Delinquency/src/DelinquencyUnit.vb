' Holds one account's delinquency data for a processing run: identifiers, owner and unit details,
' the process and stage it sits in, mailing choices, AR transaction lists and postable fees,
' mostly as plain get/set properties. An optional PaintableCheckBox built by CreateCheckbox lets a
' user tick or untick the unit. Until that checkbox exists, ProcessCBValue and ItemChecked answer
' from stored state; afterwards they read the checkbox itself. Checkbox changes surface as
' CheckBoxChanged with the unit as sender, except during creation. CalculateSendLetter and
' OptionalCompareOrder combine the letter flags with display orders to decide whether a letter
' goes out.
Imports System.Drawing
Imports AlmeVo
<Serializable()> _
Public Class DelinquencyUnit

#Region " Events "
    ''' <summary>
    ''' The sender is the DelinquencyUnit itself, not the checkbox, so listeners learn which unit
    ''' changed without mapping the control back to its owner.
    ''' </summary>
    Public Event CheckBoxChanged(ByVal sender As Object)
#End Region

    Private mUnitAccountID As Integer = 0
    Private mARTransactions1 As ArrayList
    Private mARTransactionRows As List(Of AlmeVo.ObjectDataRow)
    Private mDelinquencyFees As ArrayList ' list of Postable Delinquency Fees
    Private mChargeTotal As Decimal = 0
    Private mDelinquencyID As Integer = 0
    Private mAccountNumber As String = ""
    Private mDelinquencyDate As Date
    Private mGroupID As Integer = 0
    Private mGroupName As String = ""
    Private mProcessName As String = ""
    Private mProcessID As Integer = 0
    Private mSendLetter As Boolean = False
    Private mOverrideMailMatrix As Boolean = False
    Private mSendLetterOptional As Boolean = False
    Private mSendStatement As Boolean = False
    Private mSendToAllUnitAddressess1 As Boolean = False
    ''' <summary>
    ''' OptionalField lets data serialized before this field existed still deserialize; the field is
    ''' then left at False, because field initializers do not run during deserialization.
    ''' </summary>
    <Runtime.Serialization.OptionalField()> Private mCollateStatementsAndLetters1 As Boolean = False

    Private mSendStatementOptional As Boolean = False
    Private mStatementNote As String = ""
    Private mIncludeCoupon As Boolean = False
    Private mStageCode As String = ""
    Private mSingleStepProcess As Boolean = False
    Private mStageID As Integer = 0
    Private mStageDisplayOrder As Integer = 0
    ''' <summary>
    ''' -1 means no process order has been set; OptionalCompareOrder then falls back to the stage
    ''' display order, so only values of 0 or more count as set.
    ''' </summary>
    Private mProcessDisplayOrder As Integer = -1

    Private mStageName As String = ""
    Private mHomeOwnerName As String = ""
    ''' <summary>
    ''' Defaults to the text "None" rather than an empty string, so an unset language is still a
    ''' readable value.
    ''' </summary>
    Private mPreferredLanguage As String = "None"
    Private mAddress As String = ""
    Private mLastName As String = ""

    Private mLotNumber As String = ""
    Private mIsCurrentOwner As Boolean = False
    Private mPostingDate As Date
    Private mUnitNumber As String = ""
    Private mUnitID As Integer = 0
    Private mTemplateName As String = ""
    Private mTemplateID As Integer = 0
    Private mTAcctID As Integer = 0
    Private mTAcctName As String = ""
    Private mPostingCodeID As Integer = 0
    Private mLastPaymentAmount As Decimal = 0
    Private mLastPaymentDate As Date
    Private mCurrentAccountBalance As Decimal = 0
    Private mManualStageOnly As Boolean = False
    ''' <summary>
    ''' Unlike the other flags, this one starts True, so a unit counts as coming from a grouped
    ''' process unless a caller clears it.
    ''' </summary>
    Private mFromGroupedProcess As Boolean = True
    'super advance:
    Private mMostAdvancedDelStatus As String = ""
    Private mMostAdvancedDelStatusDisplayOrder As Integer = 0
    Private mMostAdvancedDelStatusStageID As Integer = 0
    ''' <summary>
    ''' Declared WithEvents so the checkbox's CheckedChanged reaches mProcessCB_CheckedChanged;
    ''' assigning a new checkbox through ProcessCBObj moves that wiring to the new object.
    ''' </summary>
    Private WithEvents mProcessCB As PaintableCheckBox
    ''' <summary>
    ''' Set only while CreateCheckbox applies the initial state, so that setup does not raise
    ''' CheckBoxChanged as if a user had clicked.
    ''' </summary>
    Private bLoading As Boolean = False
    Private mMailngType As Enums.DelinquencyMailingTypes = Enums.DelinquencyMailingTypes.Standard
    ''' <summary>
    ''' Holds the checked state before a checkbox exists and seeds the checkbox when it is created,
    ''' so units start ticked unless a caller clears this first.
    ''' </summary>
    Private mProcessCBValue As Boolean = True

    Public ReadOnly Property CheckboxCreated() As Boolean
        Get
            Return Not mProcessCB Is Nothing
        End Get
    End Property

    ''' <summary>
    ''' Builds a 16x16 checkbox at loc from the two bitmaps, passing this unit as its owner, and
    ''' appends it to the caller's list. Call it once per unit; a second call replaces mProcessCB,
    ''' and the earlier checkbox stays in the caller's list.
    ''' </summary>
    Public Sub CreateCheckbox(ByVal loc As Point, ByVal bmpChecked As Bitmap, ByVal bmpUnchecked As Bitmap, ByRef arCheckBoxes As ArrayList)
        Try
            bLoading = True
            mProcessCB = New PaintableCheckBox(bmpChecked, bmpUnchecked, Me)
            mProcessCB.Location = loc
            mProcessCB.Size = New Size(16, 16)
            ' Copies any value stored through ProcessCBValue before creation into the new control
            ' while bLoading is still True.
            mProcessCB.Checked = mProcessCBValue
            bLoading = False
            ' The list is only added to; the caller keeps ownership of the list and of placing the
            ' checkboxes it holds.
            arCheckBoxes.Add(mProcessCB)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads and writes the pending value until a checkbox exists, then the checkbox directly.
    ''' After creation mProcessCBValue is no longer updated, so it keeps only the value the checkbox
    ''' was created with.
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
                ' Writing to the live checkbox happens with bLoading False, so a change made here
                ' goes through the same CheckedChanged path as a click.
                mProcessCB.Checked = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives direct access to the checkbox; setting Nothing makes ProcessCBValue and ItemChecked
    ''' fall back to their no-checkbox answers.
    ''' </summary>
    Public Property ProcessCBObj() As PaintableCheckBox
        Get
            Return mProcessCB
        End Get
        Set(ByVal Value As PaintableCheckBox)
            mProcessCB = Value
        End Set

    End Property
    ''' <summary>
    ''' Unlike ProcessCBValue, this ignores the pending value and reports True whenever there is no
    ''' checkbox. For example, with ProcessCBValue set to False and no checkbox created, ItemChecked
    ''' still returns True.
    ''' </summary>
    Public ReadOnly Property ItemChecked() As Boolean
        Get
            If mProcessCB Is Nothing Then
                Return True
            Else
                Return mProcessCB.Checked
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a label from the process name and stage code. For example, process "Collections" with
    ''' stage code "S2" gives "Initiate 'Collections' Stage: S2"; with an empty stage code, only the
    ''' prefix and the process name are used.
    ''' </summary>
    Public Function StageMoveString() As String
        Return "Initiate '" & mProcessName & IIf(mStageCode <> "", "' Stage: " & mStageCode, "")
    End Function

    Public Property DelinquencyID() As Integer
        Get
            Return mDelinquencyID
        End Get
        Set(ByVal Value As Integer)
            mDelinquencyID = Value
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

    Public Property DelinquencyDate() As Date
        Get
            Return mDelinquencyDate
        End Get
        Set(ByVal Value As Date)
            mDelinquencyDate = Value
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

    Public Property HomeOwnerName() As String
        Get
            Return mHomeOwnerName
        End Get
        Set(ByVal Value As String)
            mHomeOwnerName = Value
        End Set
    End Property

    Public Property PreferredLanguage() As String
        Get
            Return mPreferredLanguage
        End Get
        Set(ByVal Value As String)
            mPreferredLanguage = Value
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

    Public Property ManualStageOnly() As Boolean
        Get
            Return mManualStageOnly
        End Get
        Set(ByVal Value As Boolean)
            mManualStageOnly = Value
        End Set
    End Property

    Public Property FromGroupedProcess() As Boolean
        Get
            Return mFromGroupedProcess
        End Get
        Set(ByVal Value As Boolean)
            mFromGroupedProcess = Value
        End Set
    End Property

    Public Property LastPaymentAmount1() As Decimal
        Get
            Return mLastPaymentAmount
        End Get
        Set(ByVal Value As Decimal)
            mLastPaymentAmount = Value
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

    Public Property LastPaymentDate() As Date
        Get
            Return mLastPaymentDate
        End Get
        Set(ByVal Value As Date)
            mLastPaymentDate = Value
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

    Public Property ProcessID() As Integer
        Get
            Return mProcessID
        End Get
        Set(ByVal Value As Integer)
            mProcessID = Value
        End Set
    End Property
    Public Property ProcessName() As String
        Get
            Return mProcessName
        End Get
        Set(ByVal Value As String)
            mProcessName = Value
        End Set
    End Property

    'Send Letter Property
    Public Property SendLetterProperty() As Boolean
        Get
            Return mSendLetter
        End Get
        Set(ByVal Value As Boolean)
            mSendLetter = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns False whenever SendLetterProperty is False. When the letter is also optional, the
    ''' result depends on where the unit stands against MaxStageID. When the letter is not optional,
    ''' it is always True.
    ''' </summary>
    Public Function CalculateSendLetter(ByVal MaxStageID As Object) As Boolean
        If SendLetterOptional And SendLetterProperty Then 'Follow stage criteria:
            ' MaxStageID is an Object, so this comparison is resolved at run time against whatever
            ' is passed. With OptionalCompareOrder 3 and MaxStageID 5 the result is False (no
            ' letter); with order 6 it is True.
            If OptionalCompareOrder() <= MaxStageID Then 'can never send letters in this stage.
                Return False
            Else
                Return True
            End If
        ElseIf SendLetterProperty Then 'SendLetter is true
            Return True
        Else
            Return False
        End If
    End Function


    Public Property MailingType() As Enums.DelinquencyMailingTypes
        Get
            Return mMailngType
        End Get
        Set(ByVal Value As Enums.DelinquencyMailingTypes)
            mMailngType = Value
        End Set
    End Property
    Public Property SendToAllUnitAddressess1() As Boolean
        Get
            Return mSendToAllUnitAddressess1
        End Get
        Set(ByVal Value As Boolean)
            mSendToAllUnitAddressess1 = Value
        End Set
    End Property

    Public Property CollateStatementsAndLetters1() As Boolean
        Get
            Return mCollateStatementsAndLetters1
        End Get
        Set(ByVal Value As Boolean)
            mCollateStatementsAndLetters1 = Value
        End Set
    End Property


    Public Property OverrideMailMatrix() As Boolean
        Get
            Return mOverrideMailMatrix
        End Get
        Set(ByVal Value As Boolean)
            mOverrideMailMatrix = Value
        End Set
    End Property

    Public Property SendLetterOptional() As Boolean
        Get
            Return mSendLetterOptional
        End Get
        Set(ByVal Value As Boolean)
            mSendLetterOptional = Value
        End Set
    End Property
    Public Property SendStatement() As Boolean
        Get
            Return mSendStatement
        End Get
        Set(ByVal Value As Boolean)
            mSendStatement = Value
        End Set
    End Property
    Public Property SendStatementOptional() As Boolean
        Get
            Return mSendStatementOptional
        End Get
        Set(ByVal Value As Boolean)
            mSendStatementOptional = Value
        End Set
    End Property

    Public Property StatementNote() As String
        Get
            Return mStatementNote
        End Get
        Set(ByVal Value As String)
            mStatementNote = Value
        End Set
    End Property

    Public Property IncludeCoupon() As Boolean
        Get
            Return mIncludeCoupon
        End Get
        Set(ByVal Value As Boolean)
            mIncludeCoupon = Value
        End Set
    End Property

    Public Property StageCode() As String
        Get
            Return mStageCode
        End Get
        Set(ByVal Value As String)
            mStageCode = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is typed String over a Boolean field. The getter returns "True" or "False", and
    ''' the setter converts the text back to Boolean, so text that does not convert raises an
    ''' InvalidCastException.
    ''' </summary>
    Public Property SingleStepProcess() As String
        Get
            Return mSingleStepProcess
        End Get
        Set(ByVal Value As String)
            mSingleStepProcess = Value
        End Set
    End Property

    Public Property StageID() As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal Value As Integer)
            mStageID = Value
        End Set
    End Property

    Public Property StageDisplayOrder() As Integer
        Get
            Return mStageDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            mStageDisplayOrder = Value
        End Set
    End Property

    Public Property ProcessDisplayOrder() As Integer
        Get
            Return mProcessDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            mProcessDisplayOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives the order used when comparing optional letters. With mProcessDisplayOrder -1 and
    ''' mStageDisplayOrder 4 it returns 4; once the process order is 0 or more, that value wins,
    ''' even 0.
    ''' </summary>
    Public Function OptionalCompareOrder() As Integer
        If mProcessDisplayOrder >= 0 Then
            Return mProcessDisplayOrder
        Else
            Return mStageDisplayOrder
        End If
    End Function

    Public Property StageName() As String
        Get
            Return mStageName
        End Get
        Set(ByVal Value As String)
            mStageName = Value
        End Set
    End Property

    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal Value As Integer)
            mTemplateID = Value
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

    Public Property TemplateName() As String
        Get
            Return mTemplateName
        End Get
        Set(ByVal Value As String)
            mTemplateName = Value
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

    Public Property PostingCodeID() As Integer
        Get
            Return mPostingCodeID
        End Get
        Set(ByVal Value As Integer)
            mPostingCodeID = Value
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
    ''' <summary>
    ''' Created on first read, so the getter never returns Nothing, even after Nothing is assigned
    ''' through the setter; callers can add to the returned list in place.
    ''' </summary>
    Public Property ARTransactionList() As ArrayList
        Get
            If mARTransactions1 Is Nothing Then
                mARTransactions1 = New ArrayList
            End If
            Return mARTransactions1
        End Get
        Set(ByVal Value As ArrayList)
            mARTransactions1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Same lazy creation as ARTransactionList, kept as a separate typed list of ObjectDataRow; the
    ''' two lists are not kept in step with each other.
    ''' </summary>
    Public Property ArTransactionRows() As List(Of AlmeVo.ObjectDataRow)
        Get
            If mARTransactionRows Is Nothing Then
                mARTransactionRows = New List(Of ObjectDataRow)
            End If
            Return mARTransactionRows
        End Get
        Set(ByVal Value As List(Of ObjectDataRow))
            mARTransactionRows = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates the fee list on first add; duplicates are allowed, since ArrayList.Add does not
    ''' check for an existing entry.
    ''' </summary>
    Public Sub AddDelinquencyFee(ByVal pdf As PostableDelinquencyFee)
        If mDelinquencyFees Is Nothing Then
            mDelinquencyFees = New ArrayList
        End If
        mDelinquencyFees.Add(pdf)
    End Sub

    ''' <summary>
    ''' ArrayList.Remove drops only the first matching entry. If no fee has ever been added, the
    ''' list is still Nothing, and the resulting exception is caught so the call does nothing.
    ''' </summary>
    Public Sub RemoveDelinquencyFee(ByVal pdf As PostableDelinquencyFee)
        Try
            mDelinquencyFees.Remove(pdf)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns the live list rather than a copy, creating it if needed, so changes a caller makes
    ''' to it change this unit's fees.
    ''' </summary>
    Public ReadOnly Property GetDelinquencyFees() As ArrayList
        Get
            If mDelinquencyFees Is Nothing Then
                mDelinquencyFees = New ArrayList
            End If
            Return mDelinquencyFees
        End Get
    End Property

    Public Property ChargesTotal() As Decimal
        Get
            Return mChargeTotal
        End Get
        Set(ByVal value As Decimal)

            If value = 0 And mChargeTotal <> 0 Then
            End If
            ' Any value is stored, including zero and negatives; the total is not recomputed from
            ' the fee list.
            mChargeTotal = value

        End Set
    End Property

#Region "Process"

    ''' <summary>
    ''' Relays checkbox changes as CheckBoxChanged, except while CreateCheckbox sets the initial
    ''' state.
    ''' </summary>
    Private Sub mProcessCB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mProcessCB.CheckedChanged
        If Not bLoading Then
            RaiseEvent CheckBoxChanged(Me)
        End If
    End Sub

    ''' <summary>
    ''' Same relay as above, but it has no Handles clause, so it runs only if attached with
    ''' AddHandler.
    ''' </summary>
    Private Sub mSuperAdvance_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not bLoading Then
            RaiseEvent CheckBoxChanged(Me)
        End If
    End Sub

    Public Property MostAdvancedDelStatus() As String
        Get
            Return mMostAdvancedDelStatus
        End Get
        Set(ByVal Value As String)
            mMostAdvancedDelStatus = Value
        End Set
    End Property

    Public Property MostAdvancedDelStatusDisplayOrder() As Integer
        Get
            Return mMostAdvancedDelStatusDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            If mMostAdvancedDelStatusDisplayOrder = -1 And Value = 0 Then
            End If
            ' Stored as given, with no range check; a caller can set -1 or 0 freely.
            mMostAdvancedDelStatusDisplayOrder = Value
        End Set
    End Property

    Public Property MostAdvancedDelStageID() As Integer
        Get
            Return mMostAdvancedDelStatusStageID
        End Get
        Set(ByVal Value As Integer)
            mMostAdvancedDelStatusStageID = Value
        End Set

    End Property
#End Region

End Class
