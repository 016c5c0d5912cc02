' Holds one account's QR details: an account identifier, a QR link, a result string and a campaign
' code that Message turns into a small JSON object of the form { type: ... }. AccountNumber,
' ClientAccountNumber, Account and AccNumber all read and write the same account identifier field,
' so setting any one of them changes what all of them return.
Imports Caliber.Base
Imports AlmeVo.Enums
Imports Newtonsoft.Json

Public Class QRAccounts
    Private strAccountId As String = String.Empty
    Private strQrUrl As String = String.Empty
    Private strResult As String = String.Empty
    ''' <summary>
    ''' Starts at 1000, so an object built with the parameterless constructor still has a campaign
    ''' code for Message.
    ''' </summary>
    Private sMessageType As AlmeVo.Enums.QrCampaigns = 1000


    Public Sub New()
    End Sub

    Public Sub New(pAccountID As String, Optional qrCampaign As AlmeVo.Enums.QrCampaigns = 1000)
        strAccountId = pAccountID
        sMessageType = qrCampaign

    End Sub

    Public Property AccountId As String
        Get
            Return strAccountId
        End Get
        Set(Value As String)
            strAccountId = Value
        End Set
    End Property

    Public Property QrUrl As String
        Get
            Return strQrUrl
        End Get
        Set(Value As String)
            strQrUrl = Value
        End Set
    End Property

    Public Property result As String
        Get
            Return strResult
        End Get
        Set(Value As String)
            strResult = Value
        End Set
    End Property

    Public ReadOnly Property Message As Object
        Get
            ' The campaign code is written as a number inside quotes, so with the default of 1000
            ' the parsed object's type is the string "1000". An untyped DeserializeObject call
            ' gives back a Newtonsoft JObject rather than a typed class.
            Return JsonConvert.DeserializeObject("{ 'type': '" & Integer.Parse(sMessageType) & "' }")
        End Get
    End Property


    ' Names the program's (005) statement files read the account by.
    Public Property AccountNumber As String
        Get
            Return AccountId
        End Get
        Set(value As String)
            AccountId = value
        End Set
    End Property
    Public Property ClientAccountNumber As String
        Get
            Return AccountId
        End Get
        Set(value As String)
            AccountId = value
        End Set
    End Property
    Public Property Account As String
        Get
            Return AccountId
        End Get
        Set(value As String)
            AccountId = value
        End Set
    End Property
    Public Property AccNumber As String
        Get
            Return AccountId
        End Get
        Set(value As String)
            AccountId = value
        End Set
    End Property
    Public Property TacctID As Integer
    Public Property UnitAccntId As Integer
    Public Property Amount As Decimal
End Class
