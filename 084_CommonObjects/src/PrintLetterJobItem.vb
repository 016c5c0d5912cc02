' Carries everything needed to print one letter item as a plain mutable data holder: the kind of
' item, its template and content, the client, group, account and recipient it targets, a date
' range and as-of date, job and batch identifiers, mailing options, and a place to record failure.
' Every property is a direct get/set over its private field, so values can be assigned in any
' order and nothing is checked or derived. AddressItems is the one exception, because its getter
' creates an empty list on first read. Failed and FailureMessage start as false and empty and
' change only when a caller sets them.
Imports AlmeVo.Enums

Public Class PrintLetterJobItem
    Private mJobItemType As ObjectTypes
    ''' <summary>
    ''' Numeric identifiers start at 0 and most text fields start as an empty string, so an item
    ''' that is never filled in reads as zero IDs and blank names rather than Nothing.
    ''' </summary>
    Private mID As Integer = 0
    Private mActionID As Integer = 0
    Private mStageID As Integer = 0
    Private mTemplateID As Integer = 0
    Private mTemplateName As String = ""
    Private mTemplateContent As String = ""
    Private mClientID As Integer = 0
    Private mGroupID As Integer = 0
    Private mAccountNumber As String = ""
    ''' <summary>
    ''' There is no initializer here because the AddressItems getter fills this field on first read.
    ''' The field itself may be Nothing, but the property never returns Nothing, even after Nothing
    ''' is assigned, because the next read replaces it with an empty list.
    ''' </summary>
    Private mAddressItems As ArrayList
    Private mRecipient As String = ""
    ''' <summary>
    ''' StartDate, EndDate and AsOfDate have no initializer, so until they are set they hold
    ''' Date.MinValue, the language default for Date.
    ''' </summary>
    Private mStartDate As Date
    Private mEndDate As Date
    Private mJobID As Integer = 0
    Private mAsOfDate As Date
    Private mTAcctID As Integer = 0
    Private mSendToAllAddressess As Boolean = False
    Private mCollateStatementsAndLetters As Boolean = False
    ''' <summary>
    ''' Unlike AddressItems, this stays Nothing until assigned, so code reading
    ''' StatementPDFsByContactID must handle Nothing. Keys are integer contact IDs and values are
    ''' strings.
    ''' </summary>
    Private mStatementPDFsByContactID As Dictionary(Of Integer, String) = Nothing
    Private mOverrideMailMatrix As Boolean = False
    ''' <summary>
    ''' This is an untyped slot that a caller can attach any object to; nothing in this class reads
    ''' it.
    ''' </summary>
    Private mTag As Object = Nothing
    Private mFailed As Boolean = False
    Private mFailureMessage As String = ""
    Private mBatchID As Integer = 0
    Private mIsTestPrint As Boolean = False
    ''' <summary>
    ''' Unlike the other string fields, this has no initializer, so TemplateNameForTest returns
    ''' Nothing until it is set.
    ''' </summary>
    Private mTemplateNameForTest As String
    ''' <summary>
    ''' There is no initializer, so MailingType, like JobItemType, starts at whichever member of its
    ''' enum has the value 0.
    ''' </summary>
    Private mMailingType As DelinquencyMailingTypes

    Public Property BatchID As Integer
        Get
            Return mBatchID
        End Get
        Set(value As Integer)
            mBatchID = value
        End Set
    End Property
    Public Property JobItemType As ObjectTypes
        Get
            Return mJobItemType
        End Get
        Set(value As ObjectTypes)
            mJobItemType = value
        End Set
    End Property
    Public Property ID As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property
    Public Property ActionID As Integer
        Get
            Return mActionID
        End Get
        Set(ByVal value As Integer)
            mActionID = value
        End Set
    End Property
    Public Property StageID As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal value As Integer)
            mStageID = value
        End Set
    End Property
    Public Property TemplateID As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal value As Integer)
            mTemplateID = value
        End Set
    End Property
    Public Property TemplateName As String
        Get
            Return mTemplateName
        End Get
        Set(ByVal value As String)
            mTemplateName = value
        End Set
    End Property
    Public Property TemplateContent As String
        Get
            Return mTemplateContent
        End Get
        Set(ByVal value As String)
            mTemplateContent = value
        End Set
    End Property
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property GroupID As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal value As Integer)
            mGroupID = value
        End Set
    End Property
    Public Property AccountNumber As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal value As String)
            mAccountNumber = value
        End Set
    End Property
    Public Property IsTestPrint As Boolean
        Get
            Return mIsTestPrint
        End Get
        Set(value As Boolean)
            mIsTestPrint = value
        End Set
    End Property
    Public Property TemplateNameForTest As String
        Get
            Return mTemplateNameForTest
        End Get
        Set(value As String)
            mTemplateNameForTest = value
        End Set
    End Property
    Public Property AddressItems As ArrayList
        Get
            ' Because the list is created lazily and then kept, two reads with no set in between
            ' return the same list, so items added through the getter stay on this object.
            If mAddressItems Is Nothing Then
                mAddressItems = New ArrayList
            End If
            Return mAddressItems
        End Get
        Set(ByVal value As ArrayList)
            mAddressItems = value
        End Set
    End Property
    Public Property Recipient As String
        Get
            Return mRecipient
        End Get
        Set(ByVal value As String)
            mRecipient = value
        End Set
    End Property
    Public Property StartDate As Date
        Get
            Return mStartDate
        End Get
        Set(ByVal value As Date)
            mStartDate = value
        End Set
    End Property
    Public Property EndDate As Date
        Get
            Return mEndDate
        End Get
        Set(ByVal value As Date)
            mEndDate = value
        End Set
    End Property
    Public Property JobID As Integer
        Get
            Return mJobID
        End Get
        Set(ByVal value As Integer)
            mJobID = value
        End Set
    End Property
    Public Property MailingType As DelinquencyMailingTypes
        Get
            Return mMailingType
        End Get
        Set(ByVal value As DelinquencyMailingTypes)
            mMailingType = value
        End Set
    End Property

    Public Property AsOfDate As Date
        Get
            Return mAsOfDate
        End Get
        Set(ByVal value As Date)
            mAsOfDate = value
        End Set
    End Property
    Public Property TAcctID As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal value As Integer)
            mTAcctID = value
        End Set
    End Property
    Public Property SendToAllAddressess As Boolean
        Get
            Return mSendToAllAddressess
        End Get
        Set(ByVal value As Boolean)
            mSendToAllAddressess = value
        End Set
    End Property
    Public Property CollateStatementsAndLetters As Boolean
        Get
            Return mCollateStatementsAndLetters
        End Get
        Set(ByVal value As Boolean)
            mCollateStatementsAndLetters = value
        End Set
    End Property
    Public Property StatementPDFsByContactID As Dictionary(Of Integer, String)
        Get
            Return mStatementPDFsByContactID
        End Get
        Set(ByVal value As Dictionary(Of Integer, String))
            mStatementPDFsByContactID = value
        End Set
    End Property
    Public Property OverrideMailMatrix As Boolean
        Get
            Return mOverrideMailMatrix
        End Get
        Set(ByVal value As Boolean)
            mOverrideMailMatrix = value
        End Set
    End Property
    Public Property Tag As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property
    ''' <summary>
    ''' Failed and FailureMessage are independent fields: setting one does not change the other, so
    ''' a caller recording a failure has to set both.
    ''' </summary>
    Public Property Failed As Boolean
        Get
            Return mFailed
        End Get
        Set(ByVal value As Boolean)
            mFailed = value
        End Set
    End Property
    Public Property FailureMessage As String
        Get
            Return mFailureMessage
        End Get
        Set(ByVal value As String)
            mFailureMessage = value
        End Set
    End Property
End Class
