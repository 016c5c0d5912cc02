' Pairs an interest process ID with a client ID, either set through the properties after the empty
' constructor or read from a DataRow's ProcessID and ClientID columns.
Imports AlmeVo
Public Class ClientInterestProcess
    Private mProcessID As Integer
    Public Property ProcessID As Integer
        Get
            Return mProcessID
        End Get
        Set(value As Integer)
            mProcessID = value
        End Set
    End Property
    Private mClientID As Integer
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The row must contain both columns, or the lookup by name throws.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mProcessID = xNullFunctions.iNull(dr.Item("ProcessID"), 0, True)
        mClientID = xNullFunctions.iNull(dr.Item("ClientID"), 0, True)
    End Sub
End Class
