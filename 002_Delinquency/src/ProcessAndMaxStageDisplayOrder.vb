''' <summary>
''' Pairs a delinquency process ID with a maximum stage display order; both start at zero.
''' </summary>
<Serializable()> _
Public Class ProcessAndMaxStageDisplayOrder
    Private mProcID As Integer
    Private mMaxStageDisplayOrder As Integer

    Public Sub New()
    End Sub


    Public Property ProcessID() As Integer
        Get
            Return mProcID
        End Get
        Set(ByVal value As Integer)
            mProcID = value
        End Set
    End Property

    Public Property MaxDisplayOrder() As Integer
        Get
            Return mMaxStageDisplayOrder
        End Get
        Set(ByVal value As Integer)
            'Hopefuly, this should never happen
            If value = 0 And mMaxStageDisplayOrder = -1 Then

            End If
            ' Every value, zero and negatives included, is stored exactly as given.
            mMaxStageDisplayOrder = value
        End Set
    End Property
End Class
