''' <summary>
''' Bundles an old and a new text value with a match flag, a reason text, and text identifiers and a
''' name for a property, and has no logic of its own. Every property simply stores what callers
''' assign, so nothing in this class compares OldValue with NewValue or sets IsMatch. MatchType
''' chooses between two kinds. The first member is bracketed because Property is a Visual Basic
''' keyword, and as value 0 it is also the default. Text fields start as Nothing and IsMatch as
''' False.
''' </summary>
Public Class OwnerMatch
    Private mMatchType As MatchTypes
    Public Enum MatchTypes
        [Property]
        Resident
    End Enum

    Public Property MatchType() As MatchTypes
        Get
            Return mMatchType
        End Get
        Set(ByVal value As MatchTypes)
            mMatchType = value
        End Set
    End Property


    Private mOldValue As String
    Public Property OldValue() As String
        Get
            Return mOldValue
        End Get
        Set(ByVal value As String)
            mOldValue = value
        End Set
    End Property


    Private mNewValue As String
    Public Property NewValue() As String
        Get
            Return mNewValue
        End Get
        Set(ByVal value As String)
            mNewValue = value
        End Set
    End Property


    Private mIsMatch As Boolean
    Public Property IsMatch() As Boolean
        Get
            Return mIsMatch
        End Get
        Set(ByVal value As Boolean)
            mIsMatch = value
        End Set
    End Property


    Private mMatchReason As String
    Public Property MatchReason() As String
        Get
            Return mMatchReason
        End Get
        Set(ByVal value As String)
            mMatchReason = value
        End Set
    End Property

    Private mPMID As String
    Public Property PMID() As String
        Get
            Return mPMID
        End Get
        Set(ByVal value As String)
            mPMID = value
        End Set
    End Property

    Private mPropertyID As String
    Public Property PropertyID() As String
        Get
            Return mPropertyID
        End Get
        Set(ByVal value As String)
            mPropertyID = value
        End Set
    End Property


    Private mPropertyName As String
    Public Property PropertyName() As String
        Get
            Return mPropertyName
        End Get
        Set(ByVal value As String)
            mPropertyName = value
        End Set
    End Property
End Class
