' Holds the layout choices for a sign-in sheet: which columns appear, the position number of each
' column, sorting and grouping switches, and page metrics such as rows, gap and font size. Callers
' set the public properties, each a plain read and write of one private field with no checks. The
' object stores and restores itself through ISerializable: GetObjectData writes every field under
' a string key, and the matching constructor reads each key back inside its own Try block. A key
' that is missing or of the wrong type leaves that field at its declared initial value, so the
' initializers below double as fallbacks for incomplete streams.
Imports AlmeVo.Enums

''' <summary>
''' The attribute marks the type for runtime serialization; because ISerializable is also
''' implemented, the runtime calls GetObjectData to write and the two-argument constructor to read,
''' rather than copying the fields itself.
''' </summary>
<Serializable()> _
Public Class SignInSheetSettings
    Implements System.Runtime.Serialization.ISerializable

#Region "Properties"
    ''' <summary>
    ''' Initial values here are what a new object starts with. Field initializers run before the
    ''' body of either constructor, so these are also the values that remain whenever the
    ''' deserializing constructor cannot read a key.
    ''' </summary>
    Private mShowClientName As Boolean = True
    Private mShowTitle As Boolean = True
    ''' <summary>
    ''' Default heading text; the setter stores whatever string it is given without any check.
    ''' </summary>
    Private mTitle As String = "Annual Meeting"
    Private mShowDate As Boolean = True
    ''' <summary>
    ''' Stored in the stream as its Int32 value and cast back to DateTypes on load.
    ''' </summary>
    Private mDateType As DateTypes = DateTypes.Today
    Private mLineNumber As Boolean = False
    Private mOwnerName As Boolean = True
    Private mUnitAddress As Boolean = True
    Private mMailingAddress As Boolean = False
    Private mLotNumber As Boolean = False
    Private mSignatureLine As Boolean = True
    Private mProxyVotesBox As Boolean = False
    Private mPercentOwnerBox As Boolean = False
    Private mBlockBox As Boolean = False
    ''' <summary>
    ''' The Order fields hold column positions. Their defaults run from 0 to 12 with each number
    ''' used once, and MailingAddressOrder gets 12. Nothing in this class keeps them unique or in
    ''' range.
    ''' </summary>
    Private mLineNumberOrder As Integer = 0
    Private mOwnerNameOrder As Integer = 1
    Private mUnitAddressOrder As Integer = 2
    Private mLotNumberOrder As Integer = 3
    Private mSignatureLineOrder As Integer = 4
    Private mProxyVotesBoxOrder As Integer = 5
    Private mPercentOwnerOrder As Integer = 6
    Private mBlockOrder As Integer = 7
    Private mEmailOrder As Integer = 8
    Private mPhoneOrder As Integer = 9
    Private mBalanceOrder As Integer = 10
    Private mStartDateOrder As Integer = 11
    Private mMailingAddressOrder As Integer = 12
    ''' <summary>
    ''' Enum setting, persisted as Int32 in the same way as mDateType.
    ''' </summary>
    Private mSortBy As SortByTypes = SortByTypes.UnitNumber
    Private mGroupNames As Boolean = False
    Private mShowLastNameFirst As Boolean = False
    ''' <summary>
    ''' Page metrics are plain integers. No range is enforced, so zero or negative values are stored
    ''' exactly as given.
    ''' </summary>
    Private mRows As Integer = 10
    Private mGap As Integer = 3
    Private mFontSize As Integer = 9
    Private mPrefix As Boolean = False
    ''' <summary>
    ''' This is an Integer, unlike the Boolean switches around it, so it is written as Int32 and
    ''' read back with GetInt32.
    ''' </summary>
    Private mSplitByGroup As Integer = 0
    Private mSortByName As Boolean = False
    Private mShowEmail As Boolean = False
    Private mShowPhone As Boolean = False
    Private mShowBalance As Boolean = False
    ''' <summary>
    ''' This is one of the few switches that starts True, so a stream lacking the HideCreditBalances
    ''' key loads with it on.
    ''' </summary>
    Private mHideCreditBalances As Boolean = True
    Private mPageBreakByName As Boolean = False
    Private mShowStartDate As Boolean = False
    Private mActualDelinqPrefix As Boolean = False

    ''' <summary>
    ''' Each property below reads and writes its backing field directly. There is no validation,
    ''' change notification or link between properties; for example, turning off OwnerName leaves
    ''' OwnerNameOrder untouched.
    ''' </summary>
    Property ShowClientName As Boolean
        Get
            Return mShowClientName
        End Get
        Set(value As Boolean)
            mShowClientName = value
        End Set
    End Property
    Property ShowTitle As Boolean
        Get
            Return mShowTitle
        End Get
        Set(value As Boolean)
            mShowTitle = value
        End Set
    End Property
    Property Title As String
        Get
            Return mTitle
        End Get
        Set(value As String)
            mTitle = value
        End Set
    End Property
    Public Property ShowDate() As Boolean
        Get
            Return mShowDate
        End Get
        Set(ByVal Value As Boolean)
            mShowDate = Value
        End Set
    End Property
    Public Property DateType() As DateTypes
        Get
            Return mDateType
        End Get
        Set(ByVal Value As DateTypes)
            mDateType = Value
        End Set
    End Property
    Public Property LineNumber() As Boolean
        Get
            Return mLineNumber
        End Get
        Set(ByVal Value As Boolean)
            mLineNumber = Value
        End Set
    End Property
    Public Property OwnerName() As Boolean
        Get
            Return mOwnerName
        End Get
        Set(ByVal Value As Boolean)
            mOwnerName = Value
        End Set
    End Property
    Public Property UnitAddress() As Boolean
        Get
            Return mUnitAddress
        End Get
        Set(ByVal Value As Boolean)
            mUnitAddress = Value
        End Set
    End Property
    Public Property MailingAddress() As Boolean
        Get
            Return mMailingAddress
        End Get
        Set(ByVal Value As Boolean)
            mMailingAddress = Value
        End Set
    End Property
    Public Property LotNumber() As Boolean
        Get
            Return mLotNumber
        End Get
        Set(ByVal Value As Boolean)
            mLotNumber = Value
        End Set
    End Property
    Public Property SignatureLine() As Boolean
        Get
            Return mSignatureLine
        End Get
        Set(ByVal Value As Boolean)
            mSignatureLine = Value
        End Set
    End Property
    Public Property ProxyVotesBox() As Boolean
        Get
            Return mProxyVotesBox
        End Get
        Set(ByVal Value As Boolean)
            mProxyVotesBox = Value
        End Set
    End Property
    Public Property PercentOwnerBox() As Boolean
        Get
            Return mPercentOwnerBox
        End Get
        Set(ByVal Value As Boolean)
            mPercentOwnerBox = Value
        End Set
    End Property
    Public Property BlockBox() As Boolean
        Get
            Return mBlockBox
        End Get
        Set(ByVal Value As Boolean)
            mBlockBox = Value
        End Set
    End Property
    ''' <summary>
    ''' Order properties accept any Integer, including negatives and numbers already used by another
    ''' column.
    ''' </summary>
    Public Property LineNumberOrder() As Integer
        Get
            Return mLineNumberOrder
        End Get
        Set(ByVal Value As Integer)
            mLineNumberOrder = Value
        End Set
    End Property
    Public Property OwnerNameOrder() As Integer
        Get
            Return mOwnerNameOrder
        End Get
        Set(ByVal Value As Integer)
            mOwnerNameOrder = Value
        End Set
    End Property
    Public Property UnitAddressOrder() As Integer
        Get
            Return mUnitAddressOrder
        End Get
        Set(ByVal Value As Integer)
            mUnitAddressOrder = Value
        End Set
    End Property
    Public Property MailingAddressOrder() As Integer
        Get
            Return mMailingAddressOrder
        End Get
        Set(ByVal Value As Integer)
            mMailingAddressOrder = Value
        End Set
    End Property
    Public Property LotNumberOrder() As Integer
        Get
            Return mLotNumberOrder
        End Get
        Set(ByVal Value As Integer)
            mLotNumberOrder = Value
        End Set
    End Property
    Public Property SignatureLineOrder() As Integer
        Get
            Return mSignatureLineOrder
        End Get
        Set(ByVal Value As Integer)
            mSignatureLineOrder = Value
        End Set
    End Property
    Public Property ProxyVotesBoxOrder() As Integer
        Get
            Return mProxyVotesBoxOrder
        End Get
        Set(ByVal Value As Integer)
            mProxyVotesBoxOrder = Value
        End Set
    End Property
    Public Property PercentOwnerOrder() As Integer
        Get
            Return mPercentOwnerOrder
        End Get
        Set(ByVal Value As Integer)
            mPercentOwnerOrder = Value
        End Set
    End Property
    Public Property BlockOrder() As Integer
        Get
            Return mBlockOrder
        End Get
        Set(ByVal Value As Integer)
            mBlockOrder = Value
        End Set
    End Property
    Public Property EmailOrder() As Integer
        Get
            Return mEmailOrder
        End Get
        Set(ByVal Value As Integer)
            mEmailOrder = Value
        End Set
    End Property
    Public Property PhoneOrder() As Integer
        Get
            Return mPhoneOrder
        End Get
        Set(ByVal Value As Integer)
            mPhoneOrder = Value
        End Set
    End Property
    Public Property BalanceOrder() As Integer
        Get
            Return mBalanceOrder
        End Get
        Set(ByVal Value As Integer)
            mBalanceOrder = Value
        End Set
    End Property
    Public Property StartDateOrder() As Integer
        Get
            Return mStartDateOrder
        End Get
        Set(ByVal Value As Integer)
            mStartDateOrder = Value
        End Set
    End Property
    Public Property SortBy() As SortByTypes
        Get
            Return mSortBy
        End Get
        Set(ByVal Value As SortByTypes)
            mSortBy = Value
        End Set
    End Property
    Property GroupNames() As Boolean
        Get
            Return mGroupNames
        End Get
        Set(ByVal Value As Boolean)
            mGroupNames = Value
        End Set
    End Property
    Property ShowLastNameFirst() As Boolean
        Get
            Return mShowLastNameFirst
        End Get
        Set(ByVal Value As Boolean)
            mShowLastNameFirst = Value
        End Set
    End Property
    Public Property Rows() As Integer
        Get
            Return mRows
        End Get
        Set(ByVal Value As Integer)
            mRows = Value
        End Set
    End Property
    Public Property Gap() As Integer
        Get
            Return mGap
        End Get
        Set(ByVal Value As Integer)
            mGap = Value
        End Set
    End Property
    Public Property FontSize() As Integer
        Get
            Return mFontSize
        End Get
        Set(ByVal Value As Integer)
            mFontSize = Value
        End Set
    End Property
    Public Property Prefix() As Boolean
        Get
            Return mPrefix
        End Get
        Set(ByVal value As Boolean)
            mPrefix = value
        End Set
    End Property
    Public Property SplitByGroup() As Integer
        Get
            Return mSplitByGroup
        End Get
        Set(ByVal Value As Integer)
            mSplitByGroup = Value
        End Set
    End Property
    Public Property SortByName() As Boolean
        Get
            Return mSortByName
        End Get
        Set(ByVal Value As Boolean)
            mSortByName = Value
        End Set
    End Property
    Public Property ShowEmail As Boolean
        Get
            Return mShowEmail
        End Get
        Set(value As Boolean)
            mShowEmail = value
        End Set
    End Property
    Public Property ShowPhone As Boolean
        Get
            Return mShowPhone
        End Get
        Set(value As Boolean)
            mShowPhone = value
        End Set
    End Property
    Public Property ShowBalance As Boolean
        Get
            Return mShowBalance
        End Get
        Set(value As Boolean)
            mShowBalance = value
        End Set
    End Property
    Public Property HideCreditBalances As Boolean
        Get
            Return mHideCreditBalances
        End Get
        Set(value As Boolean)
            mHideCreditBalances = value
        End Set
    End Property
    Public Property PageBreakByName As Boolean
        Get
            Return mPageBreakByName
        End Get
        Set(value As Boolean)
            mPageBreakByName = value
        End Set
    End Property
    Public Property ShowStartDate As Boolean
        Get
            Return mShowStartDate
        End Get
        Set(value As Boolean)
            mShowStartDate = value
        End Set
    End Property
    Public Property ActualDelinqPrefix As Boolean
        Get
            Return mActualDelinqPrefix
        End Get
        Set(value As Boolean)
            mActualDelinqPrefix = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Leaves every field at its initializer value.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' Deserialization constructor paired with GetObjectData. Each key is read in its own Try, so
    ''' one absent or mistyped entry costs only that field, not the whole object. The Catch blocks
    ''' are empty, so no error is reported and the initializer value stays.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' A missing info object is rejected before any read, with an ArgumentException that
        ' carries the parameter name as its message.
        If info Is Nothing Then
            Throw New ArgumentException("info")
        End If
        ' This pattern holds for every block below. If GetBoolean fails, whether because the key
        ' is absent or because the value is not convertible, the exception is swallowed and
        ' ShowClientName keeps its initial True.
        Try
            mShowClientName = info.GetBoolean("ShowClientName")
        Catch ex As Exception
        End Try
        Try
            mShowTitle = info.GetBoolean("ShowTitle")
        Catch ex As Exception
        End Try
        Try
            ' Key names here must match the strings in GetObjectData exactly. A mismatch does not
            ' throw; it quietly leaves the default, so Title would stay Annual Meeting.
            mTitle = info.GetString("Title")
        Catch ex As Exception
        End Try
        Try
            mShowDate = info.GetBoolean("ShowDate")
        Catch ex As Exception
        End Try
        Try
            ' The stored Int32 is cast back to DateTypes. CType does not check that the number is
            ' a defined member, so an unknown number is kept as it is rather than falling back to
            ' Today.
            mDateType = CType(info.GetInt32("DateType"), DateTypes)
        Catch ex As Exception
        End Try
        Try
            mLineNumber = info.GetBoolean("LineNumber")
        Catch ex As Exception
        End Try
        Try
            mOwnerName = info.GetBoolean("OwnerName")
        Catch ex As Exception
        End Try
        Try
            mUnitAddress = info.GetBoolean("UnitAddress")
        Catch ex As Exception
        End Try
        Try
            mLotNumber = info.GetBoolean("LotNumber")
        Catch ex As Exception
        End Try
        Try
            mSignatureLine = info.GetBoolean("SignatureLine")
        Catch ex As Exception
        End Try
        Try
            mProxyVotesBox = info.GetBoolean("ProxyVotesBox")
        Catch ex As Exception
        End Try
        Try
            mPercentOwnerBox = info.GetBoolean("PercentOwnerBox")
        Catch ex As Exception
        End Try
        Try
            ' Unlike the other switches, BlockBox is read as text and converted with CBool, while
            ' GetObjectData writes it as a Boolean. GetString asks the formatter converter for
            ' text and CBool parses that text back; if either step throws, the field keeps False.
            mBlockBox = CBool(info.GetString("BlockBox"))
        Catch ex As Exception
        End Try
        Try
            ' Order keys are read one by one, so a stream holding only some of them mixes stored
            ' and default positions. For example, a stored OwnerNameOrder of 3 with LotNumberOrder
            ' absent leaves both columns at 3.
            mLineNumberOrder = info.GetInt32("LineNumberOrder")
        Catch ex As Exception
        End Try
        Try
            mOwnerNameOrder = info.GetInt32("OwnerNameOrder")
        Catch ex As Exception
        End Try
        Try
            mUnitAddressOrder = info.GetInt32("UnitAddressOrder")
        Catch ex As Exception
        End Try
        Try
            mMailingAddressOrder = info.GetInt32("MailingAddressOrder")
        Catch ex As Exception
        End Try
        Try
            mLotNumberOrder = info.GetInt32("LotNumberOrder")
        Catch ex As Exception
        End Try
        Try
            mSignatureLineOrder = info.GetInt32("SignatureLineOrder")
        Catch ex As Exception
        End Try
        Try
            mProxyVotesBoxOrder = info.GetInt32("ProxyVotesBoxOrder")
        Catch ex As Exception
        End Try
        Try
            mPercentOwnerOrder = info.GetInt32("PercentOwnerOrder")
        Catch ex As Exception
        End Try
        Try
            mBlockOrder = info.GetInt32("BlockOrder")
        Catch ex As Exception
        End Try
        Try
            mEmailOrder = info.GetInt32("EmailOrder")
        Catch ex As Exception
        End Try
        Try
            mPhoneOrder = info.GetInt32("PhoneOrder")
        Catch ex As Exception
        End Try
        Try
            mBalanceOrder = info.GetInt32("BalanceOrder")
        Catch ex As Exception
        End Try
        Try
            mStartDateOrder = info.GetInt32("StartDateOrder")
        Catch ex As Exception
        End Try
        Try
            ' The same cast rule as DateType applies here: an undefined number survives as an
            ' out-of-range SortByTypes value instead of reverting to UnitNumber.
            mSortBy = CType(info.GetInt32("SortBy"), SortByTypes)
        Catch ex As Exception
        End Try
        Try
            mGroupNames = info.GetBoolean("GroupNames")
        Catch ex As Exception
        End Try
        Try
            mShowLastNameFirst = info.GetBoolean("ShowLastNameFirst")
        Catch ex As Exception
        End Try
        Try
            ' If their keys are absent, Rows, Gap and FontSize fall back to 10, 3 and 9.
            mRows = info.GetInt32("Rows")
        Catch ex As Exception
        End Try
        Try
            mGap = info.GetInt32("Gap")
        Catch ex As Exception
        End Try
        Try
            mFontSize = info.GetInt32("FontSize")
        Catch ex As Exception
        End Try
        Try
            mPrefix = info.GetBoolean("Prefix")
        Catch ex As Exception
        End Try
        Try
            mSplitByGroup = info.GetInt32("SplitByGroup")
        Catch ex As Exception
        End Try
        Try
            mSortByName = info.GetBoolean("SortByName")
        Catch ex As Exception
        End Try
        ' The keys from here down follow the same fallback. A stream written without them loads
        ' with ShowEmail, ShowPhone, ShowBalance, PageBreakByName, ShowStartDate and
        ' ActualDelinqPrefix off, and with HideCreditBalances on.
        Try
            mShowEmail = info.GetBoolean("ShowEmail")
        Catch ex As Exception

        End Try
        Try
            mShowPhone = info.GetBoolean("ShowPhone")
        Catch ex As Exception

        End Try
        Try
            mShowBalance = info.GetBoolean("ShowBalance")
        Catch ex As Exception

        End Try
        Try
            mHideCreditBalances = info.GetBoolean("HideCreditBalances")
        Catch ex As Exception

        End Try
        Try
            mPageBreakByName = info.GetBoolean("PageBreakByName")
        Catch ex As Exception

        End Try
        Try
            mShowStartDate = info.GetBoolean("ShowStartDate")
        Catch ex As Exception

        End Try
        Try
            mActualDelinqPrefix = info.GetBoolean("ActualDelinqPrefix")
        Catch ex As Exception

        End Try
        Try
            ' MailingAddress is read last and written last, but position does not matter, because
            ' SerializationInfo looks entries up by name.
            mMailingAddress = info.GetBoolean("MailingAddress")
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Writes every field under its own key and is called by the formatter during serialization.
    ''' The set of key strings must stay in step with the constructor above, and adding the same key
    ''' twice makes AddValue throw a SerializationException.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("ShowClientName", mShowClientName)
        info.AddValue("ShowTitle", mShowTitle)
        info.AddValue("Title", mTitle)
        info.AddValue("ShowDate", mShowDate)
        ' Enums are written as Int32 so that the constructor can read them back with GetInt32 and
        ' cast them.
        info.AddValue("DateType", CInt(mDateType))
        info.AddValue("LineNumber", mLineNumber)
        info.AddValue("OwnerName", mOwnerName)
        info.AddValue("UnitAddress", mUnitAddress)
        info.AddValue("LotNumber", mLotNumber)
        info.AddValue("SignatureLine", mSignatureLine)
        info.AddValue("ProxyVotesBox", mProxyVotesBox)
        info.AddValue("PercentOwnerBox", mPercentOwnerBox)
        ' Written as a Boolean, although the constructor reads this key through GetString and
        ' CBool.
        info.AddValue("BlockBox", mBlockBox)
        info.AddValue("LineNumberOrder", mLineNumberOrder)
        info.AddValue("OwnerNameOrder", mOwnerNameOrder)
        info.AddValue("UnitAddressOrder", mUnitAddressOrder)
        info.AddValue("MailingAddressOrder", mMailingAddressOrder)
        info.AddValue("LotNumberOrder", mLotNumberOrder)
        info.AddValue("SignatureLineOrder", mSignatureLineOrder)
        info.AddValue("ProxyVotesBoxOrder", mProxyVotesBoxOrder)
        info.AddValue("PercentOwnerOrder", mPercentOwnerOrder)
        info.AddValue("BlockOrder", mBlockOrder)
        info.AddValue("EmailOrder", mEmailOrder)
        info.AddValue("PhoneOrder", mPhoneOrder)
        info.AddValue("BalanceOrder", mBalanceOrder)
        info.AddValue("StartDateOrder", mStartDateOrder)
        info.AddValue("SortBy", CInt(mSortBy))
        info.AddValue("GroupNames", mGroupNames)
        info.AddValue("ShowLastNameFirst", mShowLastNameFirst)
        ' Integer settings go out unchanged; no clamping happens on either side of the round trip.
        info.AddValue("Rows", mRows)
        info.AddValue("Gap", mGap)
        info.AddValue("FontSize", mFontSize)
        info.AddValue("Prefix", mPrefix)
        info.AddValue("SplitByGroup", mSplitByGroup)
        info.AddValue("SortByName", mSortByName)
        info.AddValue("ShowEmail", mShowEmail)
        info.AddValue("ShowPhone", mShowPhone)
        info.AddValue("ShowBalance", mShowBalance)
        info.AddValue("HideCreditBalances", mHideCreditBalances)
        info.AddValue("PageBreakByName", mPageBreakByName)
        info.AddValue("ShowStartDate", mShowStartDate)
        info.AddValue("ActualDelinqPrefix", mActualDelinqPrefix)
        info.AddValue("MailingAddress", mMailingAddress)
    End Sub

End Class
