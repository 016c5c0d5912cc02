''' <summary>
''' Dashboard label, can contain rectangle and name.
''' </summary>
Public Class DashboardLabel

    ''' <summary>
    ''' Create a new instance of the DashboardLabel class.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Starts as Nothing, not an empty string.
    ''' </summary>
    Private mName As String
    ''' <summary>
    ''' Gets or sets the label name.
    ''' </summary>
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    ''' <summary>
    ''' Rectangle is a structure, so the getter returns a copy. To change the stored value,
    ''' assign a whole Rectangle. The default is at 0,0 with zero size.
    ''' </summary>
    Private mRect As Rectangle
    ''' <summary>
    ''' Gets or sets the label rectangle.
    ''' </summary>
    Public Property Rect() As Rectangle
        Get
            Return mRect
        End Get
        Set(ByVal value As Rectangle)
            mRect = value
        End Set
    End Property
End Class
