''' <summary>
''' Holds the options for printing address labels and lets them be saved and restored through .NET
''' serialization. The settings are owner and occupant selection, client contact filtering, the
''' label text template, country and text-case handling, font size and sort index. GetObjectData
''' writes each field under its own field name, and the serialization constructor reads those same
''' keys back. DataLine and GetFormatHeader scan the template for bracketed placeholders, so a
''' caller can learn which data fields the label needs and in what order.
''' </summary>
<Serializable()> Public Class LabelSetting : Implements System.Runtime.Serialization.ISerializable
    Private mOwners As Boolean = True
    Private mOwnerOption As OwnerOptions = OwnerOptions.MailingAddress
    Private mOccupants As Boolean = False
    Private mOccupantOption As OwnerOptions = OwnerOptions.MailingAddress
    Private mShowResident As Boolean = False
    Private mClientContacts As Boolean = False
    Private mClientContactOption As ClientContactOptions = ClientContactOptions.All
    Private mClientContactGroupID As Integer
    ''' <summary>
    ''' Label template: each bracketed token names a data field to insert, and the text outside the
    ''' brackets is kept as literal layout. This default yields eight distinct tokens across five
    ''' lines.
    ''' </summary>
    Private mFormat As String = "[DisplayName]" & vbCrLf &
        "[Address1], [UnitAddress]" & vbCrLf &
        "[Address2]" & vbCrLf &
        "[City], [State]  [ZipCode]" & vbCrLf &
        "[Country]"
    Private mCountryOption As CountryOptions = CountryOptions.NotUSA
    Private mCase As TextCases = TextCases.Proper
    Private mFontSize As Integer = 10
    Private mSortByIndex As Integer = 0
    Private mOmitEmail As Boolean = True
    Private mThirdParty As Boolean = False


    ''' <summary>
    ''' Leaves every field at its declared initializer, so a new instance prints owners at their
    ''' mailing address in proper case at size 10.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Field initializers run before this body, so any value that cannot be read keeps its default
    ''' rather than becoming zero or Nothing.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        If (info Is Nothing) Then Throw New System.ArgumentNullException("info")

        ' Each key is read in its own Try so that a key missing from an older or smaller stream
        ' fails alone and does not stop the reads after it.
        Try
            mOwners = info.GetBoolean("mOwners")
        Catch ex As Exception

        End Try
        Try
            ' Enum fields are read back as their integer value, so enum names that share a number
            ' come back as the same value.
            mOwnerOption = info.GetInt32("mOwnerOption")
        Catch ex As Exception

        End Try
        Try
            mOccupants = info.GetBoolean("mOccupants")
        Catch ex As Exception

        End Try
        Try
            mShowResident = info.GetBoolean("mShowResident")
        Catch ex As Exception

        End Try
        Try
            mClientContacts = info.GetBoolean("mClientContacts")
        Catch ex As Exception

        End Try
        Try
            mClientContactOption = info.GetInt32("mClientContactOption")
        Catch ex As Exception

        End Try
        Try
            mClientContactGroupID = info.GetInt32("mClientContactGroupID")
        Catch ex As Exception

        End Try
        Try
            mFormat = info.GetString("mFormat")
        Catch ex As Exception

        End Try
        Try
            mCountryOption = info.GetInt32("mCountryOption")
        Catch ex As Exception

        End Try

        Try
            mCase = info.GetInt32("mCase")
        Catch ex As Exception

        End Try
        Try
            mFontSize = info.GetInt32("mFontSize")
        Catch ex As Exception

        End Try
        Try
            mSortByIndex = info.GetInt32("mSortByIndex")
        Catch ex As Exception

        End Try

        Try
            mOmitEmail = info.GetBoolean("mOmitEmail")
        Catch ex As Exception

        End Try

        Try
            mOccupantOption = info.GetInt32("mOccupantOption")
        Catch ex As Exception

        End Try

        Try
            mThirdParty = info.GetBoolean("mThirdParty")
        Catch ex As Exception

        End Try

        ' This key is read last here but written before mThirdParty in GetObjectData; the order
        ' does not matter because lookup is by name.
        Try
            mIncludeExpriredContacts = info.GetBoolean("mIncludeExpriredContacts")
        Catch ex As Exception

        End Try
    End Sub


    Public Property Owners As Boolean
        Get
            Return mOwners
        End Get
        Set(value As Boolean)
            mOwners = value
        End Set
    End Property

    Public Property OwnerOption As OwnerOptions
        Get
            Return mOwnerOption
        End Get
        Set(value As OwnerOptions)
            mOwnerOption = value
        End Set
    End Property

    Public Property Occupants As Boolean
        Get
            Return mOccupants
        End Get
        Set(value As Boolean)
            mOccupants = value
        End Set
    End Property

    Public Property ShowResident As Boolean
        Get
            Return mShowResident
        End Get
        Set(value As Boolean)
            mShowResident = value
        End Set
    End Property

    Public Property ClientContacts As Boolean
        Get
            Return mClientContacts
        End Get
        Set(value As Boolean)
            mClientContacts = value
        End Set
    End Property

    Public Property ClientContactOption As ClientContactOptions
        Get
            Return mClientContactOption
        End Get
        Set(value As ClientContactOptions)
            mClientContactOption = value
        End Set
    End Property

    Public Property ClientContactGroupID As Integer
        Get
            Return mClientContactGroupID
        End Get
        Set(value As Integer)
            mClientContactGroupID = value
        End Set
    End Property

    Public Property Format As String
        Get
            Return mFormat
        End Get
        Set(value As String)
            mFormat = value
        End Set
    End Property

    Public Property CountryOption As CountryOptions
        Get
            Return mCountryOption
        End Get
        Set(value As CountryOptions)
            mCountryOption = value
        End Set
    End Property

    Public Property TextCase As TextCases
        Get
            Return mCase
        End Get
        Set(value As TextCases)
            mCase = value
        End Set
    End Property

    Public Property FontSize As Integer
        Get
            Return mFontSize
        End Get
        Set(value As Integer)
            mFontSize = value
        End Set
    End Property
    Public Property OmitEmail As Boolean
        Get
            Return mOmitEmail
        End Get
        Set(value As Boolean)
            mOmitEmail = value
        End Set
    End Property

    Public Property OccupantOption As OwnerOptions
        Get
            Return mOccupantOption
        End Get
        Set(value As OwnerOptions)
            mOccupantOption = value
        End Set
    End Property

    Public Property ThirdParty As Boolean
        Get
            Return mThirdParty
        End Get
        Set(value As Boolean)
            mThirdParty = value
        End Set
    End Property

    Public Property IncludeExpriredContacts As Boolean
        Get
            Return mIncludeExpriredContacts
        End Get
        Set(value As Boolean)
            mIncludeExpriredContacts = value
        End Set
    End Property
#Region "  Class Variables  "
    ''' <summary>
    ''' ListHomeAddress is an alias for MailingAddress with the value 0, so the two cannot be told
    ''' apart after assignment or deserialization.
    ''' </summary>
    Enum OwnerOptions
        MailingAddress = 0
        UnitAddress
        ' Names the program (005) uses: the owner's home (mailing) address.
        ListHomeAddress = MailingAddress
    End Enum

    Enum CountryOptions
        None = 0
        NotUSA
        Always
    End Enum

    Enum TextCases
        Proper = 0
        Upper
        Lower
        NoFormatting
    End Enum

    ''' <summary>
    ''' The aliases keep the numbers: AllClientContacts is 0 and SpecificContactTypes is 1, while
    ''' ListGroupContacts adds a third value, 2.
    ''' </summary>
    Enum ClientContactOptions
        All = 0
        Selected
    ' Names the 005 (Caliber) files use.
    AllClientContacts = All
    SpecificContactTypes = Selected
        ' Names the program (005) uses.
        ListGroupContacts = 2
    End Enum

    ''' <summary>
    ''' It has no initializer, so it is False unless set or restored from the
    ''' "mIncludeExpriredContacts" key.
    ''' </summary>
    Private mIncludeExpriredContacts As Boolean
#End Region
    ''' <summary>
    ''' The key strings must match the ones the serialization constructor reads, or that field
    ''' silently falls back to its default on restore.
    ''' </summary>
    Public Sub GetObjectData(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("mOwners", mOwners)
        info.AddValue("mOwnerOption", mOwnerOption)
        info.AddValue("mOccupants", mOccupants)
        info.AddValue("mShowResident", mShowResident)
        info.AddValue("mClientContacts", mClientContacts)
        info.AddValue("mClientContactOption", mClientContactOption)
        info.AddValue("mClientContactGroupID", mClientContactGroupID)
        info.AddValue("mFormat", mFormat)
        info.AddValue("mCountryOption", mCountryOption)
        info.AddValue("mCase", mCase)
        info.AddValue("mFontSize", mFontSize)
        info.AddValue("mSortByIndex", mSortByIndex)
        info.AddValue("mOmitEmail", mOmitEmail)
        info.AddValue("mOccupantOption", mOccupantOption)
        info.AddValue("mIncludeExpriredContacts", mIncludeExpriredContacts)
        info.AddValue("mThirdParty", mThirdParty)
    End Sub

    ''' <summary>
    ''' Returns the template's bracketed tokens, brackets included and joined by "|", in order of
    ''' first appearance. With the default template the result is
    ''' "[DisplayName]|[Address1]|[UnitAddress]|[Address2]|[City]|[State]|[ZipCode]|[Country]".
    ''' </summary>
    Public Function DataLine() As String
        Dim Result As String = ""
        Dim Format As String = mFormat
        ' The loop runs only while some "[" has a "]" after it, so an unmatched "[" or a "]" with
        ' no "[" before it ends the scan. An empty template returns "".
        While Format.IndexOf("[") >= 0 AndAlso Format.IndexOf("]", Format.IndexOf("[")) >= 0
            Dim element As String
            ' Takes the text from the first "[" through the next "]" after it.
            element = Format.Substring(Format.IndexOf("["), Format.IndexOf("]", Format.IndexOf("[")) - Format.IndexOf("[") + 1)
            ' Replace removes every copy of the token, so a placeholder used twice is listed once,
            ' and the loop always shrinks the string and ends. For "[a[b]" the element is "[a[b]",
            ' since the first "]" after the first "[" closes it.
            Format = Format.Replace(element, "")
            If Result = "" Then
                Result = element
            Else
                Result = Result & "|" & element
            End If
        End While
        Return Result
    End Function

    Public Property SortByIndex As Integer
        Get
            Return mSortByIndex
        End Get
        Set(value As Integer)
            mSortByIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same token scan as DataLine but returns bare field names, such as
    ''' "DisplayName|Address1|UnitAddress|…", for use as a header row.
    ''' </summary>
    Public Function GetFormatHeader() As String
        Dim DataLine As String = ""
        Dim Format As String = mFormat
        While Format.IndexOf("[") >= 0 AndAlso Format.IndexOf("]", Format.IndexOf("[")) >= 0
            Dim element As String
            element = Format.Substring(Format.IndexOf("["), Format.IndexOf("]", Format.IndexOf("[")) - Format.IndexOf("[") + 1)
            Format = Format.Replace(element, "")
            If DataLine = "" Then
                DataLine = element
            Else
                DataLine = DataLine & "|" & element
            End If
        End While
        ' Stripping runs over the whole joined string, so any "[" inside a token, as in "[a[b]",
        ' is dropped as well, giving "ab".
        DataLine = DataLine.Replace("[", "").Replace("]", "")
        Return DataLine
    End Function
End Class
