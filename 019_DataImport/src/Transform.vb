' Turns one source string into the text for a destination column using one chosen rule:
' pass-through, delimiter split, fixed-position substring, regex with an output template, or date
' reassembly. An optional division then shifts the decimal point. ProcessThroughTransform does all
' the work. The regex rule caches the expression's group names on first use, and Reset clears that
' cache. Any failure the method does not catch itself makes it return an empty string.
Imports CaliberData.Objects
Imports System.Text.RegularExpressions

Public Class Transform
#Region "Private Members"
    Private mDestCol As Column
    Private mSourceCol As Column
    Private mTransFormType As Globals.TransformTypes
    Private mOutputTagStringName As String = ""
    Private mDelimiter As String = ""
    Private mSectionCount As Integer = 0
    ''' <summary>
    ''' A 1-based section number: 1 picks the first piece of the split.
    ''' </summary>
    Private mUseSectionNumber As Integer
    ''' <summary>
    ''' A 1-based start position for SplitByPosition; 1 means the first character.
    ''' </summary>
    Private mStartIndex As Integer = 0
    Private mCharacterCount As Integer = 0
    Private mRegExExpression As String = ""
    ''' <summary>
    ''' A template in which each "(GroupName)" is replaced by that regex group's captured text.
    ''' </summary>
    Private mOutputFormat As String = ""

    'Date Split options
    Private mMonthIndex As Integer = 0
    Private mDayIndex As Integer = 0
    Private mYearIndex As Integer = 0
    Private mFourDigitYear As Boolean = false
    
    'Insert Decimal options
    Private mInsertDecimals As Boolean = False
    Private mDecimalPlaces As Integer = 0

    'Create GroupNames ArrayList
    Private mArGroupNames As ArrayList

    Private mSourceColName As String = ""
    Private mDestColName As String = ""
#End Region
#Region "Constructors"
    Public Sub New()

    End Sub
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Builds a new Transform with the same column references and rule settings. The copy starts
    ''' with no cached group names, so its Regex rule rebuilds them from its own expression on first
    ''' use.
    ''' </summary>
    Public Function Copy() As Transform
        Dim retTrans As New Transform

        With retTrans
            .DestCol = mDestCol
            .SourceCol = mSourceCol
            .TransformType = mTransFormType
            .Delimiter = mDelimiter
            .SectionCount = mSectionCount
            .UseSectionNumber= mUseSectionNumber
            .StartIndex = mStartIndex
            .CharacterCount = mCharacterCount
            .RegExExpression = mRegExExpression
            .OutputFormat = mOutputFormat
            .InsertDecimals = mInsertDecimals
            .DecimalPlaces = mDecimalPlaces
            .MonthIndex = mMonthIndex
            .DayIndex = mDayIndex
            .YearIndex = mYearIndex
            .FourDigitYear = mFourDigitYear
        End With

        Return retTrans
    End Function
#End Region
#Region "Properties"
    Public Property DestCol() As Column
        Get
            Return mDestCol
        End Get
        Set(ByVal Value As Column)
            mDestCol = Value
        End Set
    End Property
    Public Property SourceCol() As Column
        Get
            Return mSourceCol
        End Get
        Set(ByVal Value As Column)
            mSourceCol = Value
        End Set
    End Property

    Public Property DestColName() As String
        Get
            Return mDestColName
        End Get
        Set(ByVal value As String)
            mDestColName = value
        End Set
    End Property
    Public Property SourceColName() As String
        Get
            Return mSourceColName
        End Get
        Set(ByVal value As String)
            mSourceColName = value
        End Set
    End Property
    
    Public Property TransformType() As Globals.TransformTypes
        Get
            Return mTransFormType
        End Get
        Set(ByVal Value As Globals.TransformTypes)
            mTransFormType = Value
        End Set
    End Property

    Public Property OutputTagStringName() As String
        Get
            Return mOutputTagStringName
        End Get
        Set(ByVal Value As String)
            mOutputTagStringName = Value
        End Set
    End Property
    
    Public Property Delimiter() As String
        Get
            Return mDelimiter
        End Get
        Set(ByVal Value As String)
            mDelimiter = Value
        End Set
    End Property
    
    Public Property SectionCount() As Integer
        Get
            Return mSectionCount
        End Get
        Set(ByVal Value As Integer)
            mSectionCount = Value
        End Set
    End Property
    Public Property UseSectionNumber() As Integer
        Get
            Return mUseSectionNumber
        End Get
        Set(ByVal Value As Integer)
            mUseSectionNumber = Value
        End Set
    End Property
    
    Public Property StartIndex() As Integer
        Get
            Return mStartIndex
        End Get
        Set(ByVal Value As Integer)
            mStartIndex = Value
        End Set
    End Property
    
    Public Property CharacterCount() As Integer
        Get
            Return mCharacterCount
        End Get
        Set(ByVal Value As Integer)
            mCharacterCount = Value
        End Set
    End Property
    
    Public Property RegExExpression() As String
        Get
            Return mRegExExpression
        End Get
        Set(ByVal Value As String)
            mRegExExpression = Value
        End Set
    End Property
    
    Public Property OutputFormat() As String
        Get
            Return mOutputFormat
        End Get
        Set(ByVal Value As String)
            mOutputFormat = Value
        End Set
    End Property
    
    Public Property MonthIndex() As Integer
        Get
            Return mMonthIndex
        End Get
        Set(ByVal Value As Integer)
            mMonthIndex = Value
        End Set
    End Property

    Public Property DayIndex() As Integer
        Get
            Return mDayIndex
        End Get
        Set(ByVal Value As Integer)
            mDayIndex = Value
        End Set
    End Property
    
    Public Property YearIndex() As Integer
        Get
            Return mYearIndex
        End Get
        Set(ByVal Value As Integer)
            mYearIndex = Value
        End Set
    End Property
    
    Public Property FourDigitYear() As Boolean
        Get
            Return mFourDigitYear
        End Get
        Set(ByVal Value As Boolean)
            mFourDigitYear = Value
        End Set
    End Property
    
    Public Property InsertDecimals() As Boolean
        Get
            Return mInsertDecimals
        End Get
        Set(ByVal Value As Boolean)
            mInsertDecimals = Value
        End Set
    End Property
    
    Public Property DecimalPlaces() As Integer
        Get
            Return mDecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            mDecimalPlaces = Value
        End Set
    End Property
#End Region
#Region "Functions"
    ''' <summary>
    ''' Applies the selected rule and then the optional decimal shift, and returns the trimmed
    ''' result.
    ''' </summary>
    Public Function ProcessThroughTransform(ByVal input As String) As String
        Dim sReturn As String = input

        Try
            Select Case mTransFormType
                Case Globals.TransformTypes.NoTransform
                    sReturn = input
                Case Globals.TransformTypes.SplitByDelimiter ' Extract Via Delimiter
                    Dim arStrings() As String = input.Split(mDelimiter)
                    ' With delimiter "|", SectionCount 3 and UseSectionNumber 2, "a|b|c" gives
                    ' "b". If the count differs from SectionCount and is not greater than
                    ' UseSectionNumber, the input is returned unchanged.
                    If arStrings.Count = mSectionCount Then
                        'exactmatch
                        sReturn = arStrings(mUseSectionNumber - 1)
                    ElseIf arStrings.Count > mUseSectionNumber Then
                        'but has more than enough sections
                        sReturn = arStrings(mUseSectionNumber - 1)
                    End If
                Case Globals.TransformTypes.SplitByPosition 'Extract Via SubString
                    ' Positions are 1-based, so StartIndex 3 with CharacterCount 4 on "AB1234XY"
                    ' gives "1234". A range past the end throws, and the outer handler then
                    ' returns "".
                    sReturn = input.Substring(mStartIndex - 1, mCharacterCount)
                Case Globals.TransformTypes.Regex ' Extract Via Regex
                    'Verify Groupnames properly instantiated.
                    If mArGroupNames Is Nothing Then GetGroupNames()
                    'Parse Input Through Regex Expression
                    Dim m As Match
                    Dim sOutput As String = ""
                    ' If the input does not match, every group value is empty, so each placeholder
                    ' becomes an empty string.
                    m = Regex.Match(input, mRegExExpression)
                    sOutput = mOutputFormat
                    For Each sGrp As String In mArGroupNames
                        Dim sGroupNameFormatted As String = "(" & sGrp & ")"
                        ' With expression "(?<A>\d+)-(?<B>\d+)", template "(B)/(A)" and input
                        ' "12-34", the output is "34/12". A group name the expression lacks is
                        ' never in the cache, so its placeholder is left as written.
                        sOutput = sOutput.Replace(sGroupNameFormatted,
                                                  m.Groups(sGrp).Value.Trim)
                    Next

                    'Format Output For Column
                    sReturn = sOutput
                Case Globals.TransformTypes.SplitAsDate
                    Try
                        ' Month and day are always two characters at 1-based positions. For
                        ' "031524" with indices 1, 3 and 5, month is "03", day is "15" and year is
                        ' "24".
                        Dim sMonth As String = input.Substring(mMonthIndex - 1, 2)
                        Dim sDay As String = input.Substring(mDayIndex - 1, 2)
                        Dim sYear As String = input.Substring(mYearIndex - 1, IIf(mFourDigitYear = True, 4, 2))
                        ' A two-digit year always gets the prefix "20", so "24" becomes 2024 and
                        ' "99" becomes 2099.
                        If mFourDigitYear = False Then sYear = "20" & sYear
                        ' The date text follows the current culture's short date pattern.
                        sReturn = New DateTime(CInt(sYear), CInt(sMonth), CInt(sDay)).ToShortDateString
                    Catch ex As Exception
                        'Return Default Date
                        sReturn = New DateTime(2000, 1, 1).ToShortDateString
                    End Try
                Case Else
                    sReturn = input
            End Select

            'Check if decimals need to be inserted
            If mInsertDecimals Then
                Try
                    ' Builds a string divisor of "1" followed by DecimalPlaces zeros. For example,
                    ' 2 gives "100" and 0 gives "1".
                    Dim sDivider As String = "1"
                    For i As Integer = 0 To mDecimalPlaces - 1
                        sDivider &= "0"
                    Next
                    ' The late-bound division converts both strings to numbers, so "12345" with 2
                    ' places becomes "123.45". Non-numeric text throws, and the empty handler
                    ' keeps the value as it was.
                    sReturn = sReturn / sDivider
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            ' Any uncaught error, such as a bad index or a bad pattern, yields an empty string
            ' instead of the input.
            Return ""
        End Try

        Return sReturn.Trim
    End Function
    ''' <summary>
    ''' Clears the cached group names. Call it after changing RegExExpression, or the Regex rule
    ''' keeps filling placeholders from the old expression's names.
    ''' </summary>
    Public Sub Reset()
        mArGroupNames = Nothing
    End Sub
    ''' <summary>
    ''' Scans the expression text for named-group openings written as "(?&lt;name&gt;". It keeps
    ''' each name once, in order of first appearance, and stores the list for
    ''' ProcessThroughTransform.
    ''' </summary>
    Private Sub GetGroupNames()
        Dim arGroupNames As New ArrayList
        ' The lazy ".+?" stops at the first ">", so "(?<Acct>\d+)" yields "Acct". Groups written
        ' with quotes or left unnamed are not found.
        For Each m As Match In Regex.Matches(mRegExExpression, "\(\?\<(?<GroupName>.+?)\>")

            Dim sGroupName As String = m.Groups("GroupName").Value

            'Check if groupname already stored in arraylist
            If Not arGroupNames.Contains(sGroupName) Then arGroupNames.Add(sGroupName)
        Next

        ' The list replaces the cache only after it is fully built, so an empty expression leaves
        ' an empty list, not Nothing.
        mArGroupNames = arGroupNames
    End Sub

#End Region
End Class
