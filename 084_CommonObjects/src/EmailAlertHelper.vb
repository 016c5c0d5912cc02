''' <summary>
''' Carries one alert recipient's display name, address text, and client and manager labels, along
''' with Attempted, Successful and ErrorMessage fields for recording how sending went. Email may
''' hold several addresses joined by semicolons, which Emails splits into a list on each read.
''' </summary>
Public Class EmailAlertHelper
    Private mName As String = ""
    ''' <summary>
    ''' Email starts as Nothing; Emails treats that like an empty string and returns an empty list.
    ''' </summary>
    Private mEmail As String = Nothing
    Private mSuccessful As Boolean = False
    Private mErrorMessage As String = ""
    Private mAttempted As Boolean = False
    Private mClientName As String = ""
    Private mContactID As Integer = 0
    ''' <summary>
    ''' Manager stays Nothing with the parameterless constructor but defaults to an empty string in
    ''' the other one.
    ''' </summary>
    Private mManager As String
    Private mRecipient As EmailAlertRecipientXXX

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property

    Public Property Manager As String
        Get
            Return mManager
        End Get
        Set(value As String)
            mManager = value
        End Set
    End Property
    Public Property Email As String
        Get
            Return mEmail
        End Get
        Set(value As String)
            mEmail = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a new list on every read, trimming each semicolon-separated piece; empty pieces are
    ''' kept, so "a@x; ;b@y" gives three items with an empty middle one.
    ''' </summary>
    Public ReadOnly Property Emails As ArrayList
        Get
            Dim r As New ArrayList
            If Not Email = "" Then
                If Email.Contains(";") Then
                    Dim stemails = Email.Split(";")
                    For i = 0 To stemails.Length - 1
                        r.Add(stemails(i).Trim)
                    Next
                Else
                    r.Add(Email.Trim)

                End If
            End If

            Return r
        End Get
    End Property

    Public Property Successful As Boolean
        Get
            Return mSuccessful
        End Get
        Set(value As Boolean)
            mSuccessful = value
        End Set
    End Property

    Public Property ErrorMessage As String
        Get
            Return mErrorMessage
        End Get
        Set(value As String)
            mErrorMessage = value
        End Set
    End Property

    Public Property Attempted As Boolean
        Get
            Return mAttempted
        End Get
        Set(value As Boolean)
            mAttempted = value
        End Set
    End Property

    Public Property ClientName As String
        Get
            Return mClientName
        End Get
        Set(value As String)
            mClientName = value
        End Set
    End Property
    ''' <summary>
    ''' An empty or Nothing client name becomes the non-breaking space entity so HTML output has a
    ''' placeholder; any other name is returned unchanged.
    ''' </summary>
    Public ReadOnly Property ClientNameHTMLSafe As String
        Get
            If Not ClientName = "" Then
                Return ClientName
            Else
                Return "&nbsp;"
            End If
        End Get
    End Property

    Public Property ContactID As Integer
        Get
            Return mContactID
        End Get
        Set(value As Integer)
            mContactID = value
        End Set
    End Property

    Public Property Recipient As EmailAlertRecipientXXX
        Get
            Return mRecipient
        End Get
        Set(value As EmailAlertRecipientXXX)
            mRecipient = value
        End Set
    End Property

#Region "Constructors and Destructors"

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Only the name and address are required; the other values default to Nothing or empty
    ''' strings, and Recipient is set through its property.
    ''' </summary>
    Public Sub New(ByVal sName As String, ByVal sEmail As String, Optional ByVal _recipient As EmailAlertRecipientXXX = Nothing, Optional ByVal _clientname As String = "", Optional ByVal _manager As String = "")
        mName = sName
        mClientName = _clientname
        mManager = _manager
        mEmail = sEmail
        Recipient = _recipient
    End Sub


#End Region

End Class
