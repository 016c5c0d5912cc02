''' <summary>
''' Holds one row of figures keyed by a posting code's ID and text (an overall sum plus the current,
''' 30, 60 and 90 amounts), where each property reads and writes its own backing field with no
''' checks, the numbers start at zero and the code text starts empty, and TotalSum is stored
''' separately rather than computed, so nothing here keeps it equal to the four other amounts unless
''' the caller sets it that way.
''' </summary>
Public Class PostingCodeTotals

#Region " Variables "

    Private mPostingCodeID As Integer = 0
    Private mPostingCode As String = ""
    Private mTotal As Decimal = 0
    Private m30 As Decimal = 0
    Private m60 As Decimal = 0
    Private m90 As Decimal = 0
    Private mCurrent As Decimal = 0

#End Region

#Region " Properties "

    Public Property PostingCodeID() As Integer
        Get
            Return mPostingCodeID
        End Get
        Set(ByVal Value As Integer)
            mPostingCodeID = Value
        End Set
    End Property

    Public Property PostingCode() As String
        Get
            Return mPostingCode
        End Get
        Set(ByVal Value As String)
            mPostingCode = Value
        End Set
    End Property

    Public Property TotalSum() As Decimal
        Get
            Return mTotal
        End Get
        Set(ByVal Value As Decimal)
            mTotal = Value
        End Set
    End Property

    Public Property TotalCurrent() As Decimal
        Get
            Return mCurrent
        End Get
        Set(ByVal Value As Decimal)
            mCurrent = Value
        End Set
    End Property

    Public Property Total30() As Decimal
        Get
            Return m30
        End Get
        Set(ByVal Value As Decimal)
            m30 = Value
        End Set
    End Property

    Public Property Total60() As Decimal
        Get
            Return m60
        End Get
        Set(ByVal Value As Decimal)
            m60 = Value
        End Set
    End Property

    Public Property Total90() As Decimal
        Get
            Return m90
        End Get
        Set(ByVal Value As Decimal)
            m90 = Value
        End Set
    End Property

#End Region

End Class
