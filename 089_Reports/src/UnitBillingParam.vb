''' <summary>
''' Pairs an integer parameter ID with a name, which are either set together by the two-argument
''' constructor or left at their defaults and changed through the properties.
''' </summary>
Public Class UnitBillingParam

    ''' <summary>
    ''' An instance made with the parameterless constructor keeps 0 and an empty string.
    ''' </summary>
    Private mParameterID As Integer = 0
    Private mParameterName As String = ""

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores both arguments as given, without checks.
    ''' </summary>
    Public Sub New(iParamID As Integer, sParamName As String)

        mParameterID = iParamID
        mParameterName = sParamName

    End Sub

    Public Property ParameterID As Integer
        Set(value As Integer)
            mParameterID = value
        End Set
        Get
            Return mParameterID
        End Get
    End Property

    Public Property ParameterName As String
        Set(value As String)
            mParameterName = value
        End Set
        Get
            Return mParameterName
        End Get
    End Property

End Class
