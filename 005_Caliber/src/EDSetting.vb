''' <summary>
''' Holds one set of output options as a serializable property bag: print, email, attach, ledger and
''' view/edit flags, one recipient string, a list of extra attachment paths and an integer lookback
''' that starts at 3. Each property reads and writes its backing field directly, with no validation
''' or derived values. Binary serialization stores the private fields, so renaming them changes the
''' stored shape. Only the attachment list getter does extra work: it rebuilds the list when the
''' field is Nothing, so callers can add to it without a null check.
''' </summary>
<Serializable>
Public Class EDSetting
    Private mPrint As Boolean = True
    Private mEmail As Boolean = False
    ''' <summary>
    ''' Recipients are kept as one raw string and are not split or checked here.
    ''' </summary>
    Private mEmailRecipients As String = ""
    Private bAttach As Boolean = True
    ''' <summary>
    ''' Created with the object, but it can still end up Nothing through the setter or through
    ''' deserialization, which is why the getter guards it.
    ''' </summary>
    Private mOtherAttachments As List(Of String) = New List(Of String)
    Private mLedger As Boolean = False
    ''' <summary>
    ''' Has no range check, so zero or negative values are stored as given.
    ''' </summary>
    Private mLookback As Integer = 3
    ''' <summary>
    ''' Has no initializer, so it starts as False.
    ''' </summary>
    Private mViewEdit As Boolean

    Public Property Print() As Boolean
        Get
            Return mPrint
        End Get
        Set(ByVal value As Boolean)
            mPrint = value
        End Set
    End Property

    Public Property Email() As Boolean
        Get
            Return mEmail
        End Get
        Set(ByVal value As Boolean)
            mEmail = value
        End Set
    End Property
    Public Property EmailRecipients() As String
        Get
            Return mEmailRecipients
        End Get
        Set(ByVal value As String)
            mEmailRecipients = value
        End Set
    End Property

    Public Property Attach() As Boolean
        Get
            Return bAttach
        End Get
        Set(ByVal value As Boolean)
            bAttach = value
        End Set
    End Property

    Public Property OtherAttachments As List(Of String)
        Get
            ' Recreates an empty list instead of returning Nothing.
            If mOtherAttachments Is Nothing Then
                mOtherAttachments = New List(Of String)
            End If
            Return mOtherAttachments
        End Get
        Set(value As List(Of String))
            ' Stores the caller's list reference, so later changes the caller makes to that list
            ' show up here.
            mOtherAttachments = value
        End Set
    End Property

    Public Property Ledger() As Boolean
        Get
            Return mLedger
        End Get
        Set(ByVal value As Boolean)
            mLedger = value
        End Set
    End Property

    Public Property Lookback() As Integer
        Get
            Return mLookback
        End Get
        Set(ByVal value As Integer)
            mLookback = value
        End Set
    End Property

    Public Property ViewEdit() As Boolean
        Get
            Return mViewEdit
        End Get
        Set(value As Boolean)
            mViewEdit = value
        End Set
    End Property

End Class
