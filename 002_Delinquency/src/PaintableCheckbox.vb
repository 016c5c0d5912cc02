''' <summary>
''' Draws a check box from one of two caller-supplied bitmaps and hit-tests points against the same
''' rectangle, which Size and Location edit in place. PaintCheckbox picks the checked or unchecked
''' bitmap from the stored state. Checked raises CheckedChanged only when the value really changes,
''' while SetCheckValueNoEvent changes the state without raising any event, so no handlers run.
''' </summary>
<Serializable()> _
Public Class PaintableCheckBox
    Public Event CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Starts as a 1x1 box at (1,1), so drawing and Contains use that area until Size and Location
    ''' are set.
    ''' </summary>
    Private mCheckboxRect As Rectangle = New Rectangle(1, 1, 1, 1)
    Private mValue As Boolean = False
    Private mChecked As Bitmap
    Private mUnChecked As Bitmap

    Private mParent As Object
    Public Sub New(ByVal bChecked As Bitmap, ByVal bUnChecked As Bitmap, ByRef oParent As Object)
        mChecked = bChecked
        mUnChecked = bUnChecked
        mParent = oParent
    End Sub

    Public ReadOnly Property Parent() As Object
        Get
            Return mParent
        End Get
    End Property

    Public Sub PaintCheckbox(ByRef g As Graphics)
        If mValue = True Then
            g.DrawImage(mChecked, mCheckboxRect)
        Else
            g.DrawImage(mUnChecked, mCheckboxRect)
        End If
    End Sub

    Public Function Contains(ByVal x As Integer, ByVal y As Integer) As Boolean
        Return mCheckboxRect.Contains(x, y)
    End Function


    Public Property Size() As Size
        Get
            Return mCheckboxRect.Size
        End Get
        Set(ByVal Value As Size)
            ' Works on the field directly, so the change sticks even though Rectangle is a
            ' structure.
            mCheckboxRect.Size = Value
        End Set
    End Property

    Public Property Location() As Point
        Get
            Return mCheckboxRect.Location
        End Get
        Set(ByVal Value As Point)
            mCheckboxRect.Location = Value
        End Set
    End Property

    Public WriteOnly Property SetCheckValueNoEvent() As Boolean
        Set(ByVal value As Boolean)
            mValue = value
        End Set
    End Property
    Public Property Checked() As Boolean
        Get
            Return mValue
        End Get
        Set(ByVal value As Boolean)
            If mValue <> value Then
                mValue = value
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
End Class
