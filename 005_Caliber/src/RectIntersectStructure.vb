''' <summary>
''' Tracks a form or control's screen rectangles so a floating form can snap to its edges. Setting
''' FullRect derives an enlarged bounding box and four thin strips straddling the outer edges;
''' setting ClientRect moves the client area to screen coordinates and derives four inset strips
''' along its inner edges. The CheckForIntersect methods compare these strips with another
''' instance's outer strips to compute a snapped X or Y, and the X and Y variants also describe the
''' binding in a LockingSide. Both rectangle properties must be set before checking, since the
''' strips are only rebuilt by their setters.
''' </summary>
Public Class RectIntersectStructure
    'The intersect structure is used with floating forms and is best used when
    'Each edge of a structure is kept track of as a separate rectangle
    'If you just use the whole rectangle of the form there will be problems
    'When two forms overlap each other at any point instead of just at the edges
    Private mForm As Object

    ''' <summary>
    ''' Held as Object so a Form, UserControl or other Control fits; ClientRect calls PointToScreen
    ''' on it through late binding, so the object must expose that method.
    ''' </summary>
    Sub New(ByVal frm As Object)
        mForm = frm
    End Sub

    ''' <summary>
    ''' Enlarged box built by FullRect; the checks use it as a quick overlap test before comparing
    ''' edge strips.
    ''' </summary>
    Private mExploadedRect As Rectangle
    Private mFullRect As Rectangle
    Private mClientRect As Rectangle

    ''' <summary>
    ''' Outer edge strips, each 2 × gRectOffset thick and centred on one edge of FullRect.
    ''' </summary>
    Private mRight As Rectangle
    Private mLeft As Rectangle
    Private mBottom As Rectangle
    Private mTop As Rectangle

    'Client Edges
    'Client area rectangles may not work right if the cursor is hovering over it
    Private mCLRight As Rectangle
    ''' <summary>
    ''' Inner strips along the client area's edges, inset by gRectOffset at each end so they stay
    ''' clear of the corners.
    ''' </summary>
    Private mCLLeft As Rectangle
    Private mCLBottom As Rectangle
    Private mCLTop As Rectangle

    Public Property Form As Object
        Get
            Return mForm
        End Get
        Set(value As Object)
            mForm = value
        End Set
    End Property

    ''' <summary>
    ''' Form and UserControl are both Controls, so the last branch alone gives the same answer; any
    ''' other object, or Nothing, falls through and returns False.
    ''' </summary>
    Public ReadOnly Property FormVisible As Boolean
        Get
            If TypeOf mForm Is Windows.Forms.Form Then
                Return DirectCast(mForm, Windows.Forms.Form).Visible
            ElseIf TypeOf mForm Is Windows.Forms.UserControl Then
                Return DirectCast(mForm, Windows.Forms.UserControl).Visible
            ElseIf TypeOf mForm Is Windows.Forms.Control Then
                Return DirectCast(mForm, Windows.Forms.Control).Visible
            End If
        End Get
    End Property

    ''' <summary>
    ''' Setting this directly replaces the box FullRect built; the next FullRect set rebuilds it.
    ''' </summary>
    Public Property ExplodedRect As Rectangle
        Get
            Return mExploadedRect
        End Get
        Set(value As Rectangle)
            mExploadedRect = value
        End Set
    End Property

    Public Property FullRect As Rectangle
        Get
            Return mFullRect
        End Get
        Set(value As Rectangle)
            mFullRect = value
            ' Grows FullRect by gRectOffset on every side; with gRectOffset = 5 and FullRect (100,
            ' 100, 200, 100) this is (95, 95, 210, 110).
            mExploadedRect = New Rectangle(mFullRect.Left - gRectOffset, mFullRect.Y - gRectOffset, mFullRect.Width + gRectOffset * 2, mFullRect.Height + gRectOffset * 2)

            ' Left and Top span the full exploded length and so cover the corners; in the same
            ' example Left is (95, 95, 10, 110).
            mLeft = New Rectangle(mFullRect.X - gRectOffset, mFullRect.Y - gRectOffset, gRectOffset * 2, mFullRect.Height + gRectOffset * 2)
            ' Right and Bottom start half an offset before the corner and are one offset longer
            ' than the edge. gRectOffset / 2 is floating division and CInt rounds halves to even,
            ' so in the example Right is (295, 98, 10, 105) and Bottom is (98, 195, 205, 10).
            mRight = New Rectangle(mFullRect.Right - gRectOffset, CInt(mFullRect.Y - gRectOffset / 2), gRectOffset * 2, mFullRect.Height + gRectOffset)
            mTop = New Rectangle(mFullRect.X - gRectOffset, mFullRect.Y - gRectOffset, mFullRect.Width + gRectOffset * 2, gRectOffset * 2)
            mBottom = New Rectangle(CInt(mFullRect.X - gRectOffset / 2), mFullRect.Bottom - gRectOffset, mFullRect.Width + gRectOffset, gRectOffset * 2)
        End Set
    End Property

    Public Property ClientRect As Rectangle
        Get
            Return mClientRect
        End Get
        Set(value As Rectangle)
            ' The value is taken as client-relative; when a form is set it is moved to screen
            ' coordinates to line up with FullRect, otherwise it is kept as given.
            mClientRect = value
            If mForm IsNot Nothing Then
                mClientRect = New Rectangle(mForm.PointToScreen(New Point(mClientRect.X, mClientRect.Y)), New Size(mClientRect.Width, mClientRect.Height))
            End If

            ' The left strip is moved down and shortened by 2 more pixels than the others. With
            ' gRectOffset = 5 and a screen client area (104, 130, 192, 66), mCLLeft is (99, 137,
            ' 10, 54) and mCLTop is (109, 125, 182, 10).
            mCLLeft = New Rectangle(mClientRect.X - gRectOffset, mClientRect.Y + gRectOffset + 2, gRectOffset * 2, mClientRect.Height - gRectOffset * 2 - 2)
            mCLRight = New Rectangle(mClientRect.Right - gRectOffset, mClientRect.Y + gRectOffset, gRectOffset * 2, mClientRect.Height - gRectOffset * 2)
            mCLTop = New Rectangle(mClientRect.X + gRectOffset, mClientRect.Y - gRectOffset, mClientRect.Width - gRectOffset * 2, gRectOffset * 2)
            mCLBottom = New Rectangle(mClientRect.X + gRectOffset, mClientRect.Bottom - gRectOffset, mClientRect.Width - gRectOffset * 2, gRectOffset * 2)
        End Set
    End Property

    ''' <summary>
    ''' Strip setters replace only that strip; the next FullRect set overwrites it.
    ''' </summary>
    Public Property Right As Rectangle
        Get
            Return mRight
        End Get
        Set(rec As Rectangle)
            mRight = rec
        End Set
    End Property

    Public Property Left As Rectangle
        Get
            Return mLeft
        End Get
        Set(rec As Rectangle)
            mLeft = rec
        End Set
    End Property

    Public Property Top As Rectangle
        Get
            Return mTop
        End Get
        Set(rec As Rectangle)
            mTop = rec
        End Set
    End Property

    Public Property Bottom As Rectangle
        Get
            Return mBottom
        End Get
        Set(rec As Rectangle)
            mBottom = rec
        End Set
    End Property

    ''' <summary>
    ''' Treats this instance as stationary and tests FloatingForm's outer strips against it.
    ''' Horizontal and vertical are tested independently, each taking the first matching case:
    ''' opposite outer edges (floating form placed outside), then same-side outer edges, then client
    ''' edges. NewX and NewY are written only when their axis locks, so the caller's values stand
    ''' otherwise; the result is True if either axis locked.
    ''' </summary>
    Public Function CheckForIntersect(ByVal FloatingForm As RectIntersectStructure, ByRef NewX As Integer, ByRef NewY As Integer) As Boolean

        Dim Locked = False

        If mExploadedRect.IntersectsWith(FloatingForm.ExplodedRect) Then
            'Horizontal Locking
            If (mLeft.Contains(FloatingForm.Right) Or mLeft.IntersectsWith(FloatingForm.Right)) Then
                ' With this FullRect.Left = 100 and a floating form 50 wide, NewX = 50 puts it
                ' flush against the outside of the left edge.
                NewX = mFullRect.Left - FloatingForm.FullRect.Width()
                Locked = True
            ElseIf mRight.Contains(FloatingForm.Left) Or mRight.IntersectsWith(FloatingForm.Left) Then
                NewX = mFullRect.Right
                Locked = True
            ElseIf (mLeft.Contains(FloatingForm.Left) Or mLeft.IntersectsWith(FloatingForm.Left) And (FloatingForm.FullRect.Top > mFullRect.Bottom Or FloatingForm.FullRect.Bottom < mFullRect.Top)) Then
                NewX = mFullRect.Left
                Locked = True
            ElseIf (mRight.Contains(FloatingForm.Right) Or mRight.IntersectsWith(FloatingForm.Right) And (FloatingForm.FullRect.Top > mFullRect.Bottom Or FloatingForm.FullRect.Bottom < mFullRect.Top)) Then
                NewX = mFullRect.Right - FloatingForm.FullRect.Width()
                Locked = True
            ElseIf mCLLeft.Contains(FloatingForm.Left) Or mCLLeft.IntersectsWith(FloatingForm.Left) Then
                ' Client matches place the floating form inside the client area, flush with its
                ' left or right side.
                NewX = mClientRect.Left
                Locked = True
            ElseIf mCLRight.Contains(FloatingForm.Right) Or mCLRight.IntersectsWith(FloatingForm.Right) Then
                NewX = mClientRect.Right - FloatingForm.FullRect.Width()
                Locked = True
            End If

            'Vertical Locking
            If mTop.Contains(FloatingForm.Bottom) Or mTop.IntersectsWith(FloatingForm.Bottom) Then
                ' Vertical cases mirror the horizontal ones; with this FullRect.Top = 100 and a
                ' floating form 40 high, NewY = 60 sits it just above.
                NewY = mFullRect.Top - FloatingForm.FullRect.Height()
                Locked = True
            ElseIf (mBottom.Contains(FloatingForm.Top) Or mBottom.IntersectsWith(FloatingForm.Top)) Then
                NewY = mFullRect.Bottom
                Locked = True
            ElseIf (mTop.Contains(FloatingForm.Top) Or mTop.IntersectsWith(FloatingForm.Top) And (FloatingForm.FullRect.Right < mFullRect.Left Or FloatingForm.FullRect.Left > mFullRect.Right)) Then
                NewY = mFullRect.Top
                Locked = True
            ElseIf (mBottom.Contains(FloatingForm.Bottom) Or mBottom.IntersectsWith(FloatingForm.Bottom) And (FloatingForm.FullRect.Right < mFullRect.Left Or FloatingForm.FullRect.Left > mFullRect.Right)) Then
                NewY = mFullRect.Bottom - FloatingForm.FullRect.Height()
                Locked = True
            ElseIf mCLTop.Contains(FloatingForm.Top) Or mCLTop.IntersectsWith(FloatingForm.Top) Then
                NewY = mClientRect.Top
                Locked = True
            ElseIf mCLBottom.Contains(FloatingForm.Bottom) Or mCLBottom.IntersectsWith(FloatingForm.Bottom) Then
                NewY = mClientRect.Bottom - FloatingForm.FullRect.Height()
                Locked = True
            End If
        End If
        Return Locked
    End Function

    ''' <summary>
    ''' Same horizontal cases as CheckForIntersect, but the separation test uses &gt;= and &lt;= so
    ''' forms exactly touching count as clear. A match also fills LS: BoundControl is this
    ''' instance's form, Outer marks full-rect edges and Inner client edges, FFLockingSide is the
    ''' floating form's side and LockedSide is this side. NewX and LS change only on a lock.
    ''' </summary>
    Public Function CheckForIntersectX(ByVal FloatingForm As RectIntersectStructure, ByRef NewX As Integer, ByRef LS As LockingSide) As Boolean

        Dim Locked = False

        If mExploadedRect.IntersectsWith(FloatingForm.ExplodedRect) Then
            'Horizontal Locking
            If (mLeft.Contains(FloatingForm.Right) Or mLeft.IntersectsWith(FloatingForm.Right)) Then
                NewX = mFullRect.Left - FloatingForm.FullRect.Width()
                ' A new LockingSide is made per lock, so any object the caller passed in is left
                ' unchanged.
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Outer
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Right
                LS.LockedSide = LockingContext.LockingSides.Left
                Locked = True
            ElseIf mRight.Contains(FloatingForm.Left) Or mRight.IntersectsWith(FloatingForm.Left) Then
                NewX = mFullRect.Right
                Locked = True
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Outer
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Left
                LS.LockedSide = LockingContext.LockingSides.Right
            ElseIf (mLeft.Contains(FloatingForm.Left) Or mLeft.IntersectsWith(FloatingForm.Left) And (FloatingForm.FullRect.Top >= mFullRect.Bottom Or FloatingForm.FullRect.Bottom <= mFullRect.Top)) Then
                NewX = mFullRect.Left
                Locked = True
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Outer
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Left
                LS.LockedSide = LockingContext.LockingSides.Left
            ElseIf (mRight.Contains(FloatingForm.Right) Or mRight.IntersectsWith(FloatingForm.Right) And (FloatingForm.FullRect.Top >= mFullRect.Bottom Or FloatingForm.FullRect.Bottom <= mFullRect.Top)) Then
                NewX = mFullRect.Right - FloatingForm.FullRect.Width()
                Locked = True
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Outer
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Right
                LS.LockedSide = LockingContext.LockingSides.Right
            ElseIf mCLLeft.Contains(FloatingForm.Left) Or mCLLeft.IntersectsWith(FloatingForm.Left) Then
                NewX = mClientRect.Left
                Locked = True
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Inner
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Left
                LS.LockedSide = LockingContext.LockingSides.Left
            ElseIf mCLRight.Contains(FloatingForm.Right) Or mCLRight.IntersectsWith(FloatingForm.Right) Then
                NewX = mClientRect.Right - FloatingForm.FullRect.Width()
                Locked = True
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Inner
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Right
                LS.LockedSide = LockingContext.LockingSides.Right
            End If
        End If
        Return Locked
    End Function

    ''' <summary>
    ''' Vertical counterpart of CheckForIntersectX, using Top and Bottom and the same inclusive
    ''' separation test against horizontal extents.
    ''' </summary>
    Public Function CheckForIntersectY(ByVal FloatingForm As RectIntersectStructure, ByRef NewY As Integer, ByRef LS As LockingSide) As Boolean

        Dim Locked = False

        If mExploadedRect.IntersectsWith(FloatingForm.ExplodedRect) Then
            'Vertical Locking
            If mTop.Contains(FloatingForm.Bottom) Or mTop.IntersectsWith(FloatingForm.Bottom) Then
                NewY = mFullRect.Top - FloatingForm.FullRect.Height()
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Outer
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Bottom
                LS.LockedSide = LockingContext.LockingSides.Top
                Locked = True
            ElseIf (mBottom.Contains(FloatingForm.Top) Or mBottom.IntersectsWith(FloatingForm.Top)) Then
                NewY = mFullRect.Bottom
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Outer
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Top
                LS.LockedSide = LockingContext.LockingSides.Bottom
                Locked = True
            ElseIf (mTop.Contains(FloatingForm.Top) Or mTop.IntersectsWith(FloatingForm.Top) And (FloatingForm.FullRect.Right <= mFullRect.Left Or FloatingForm.FullRect.Left >= mFullRect.Right)) Then
                NewY = mFullRect.Top
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Outer
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Top
                LS.LockedSide = LockingContext.LockingSides.Top
                Locked = True
            ElseIf (mBottom.Contains(FloatingForm.Bottom) Or mBottom.IntersectsWith(FloatingForm.Bottom) And (FloatingForm.FullRect.Right <= mFullRect.Left Or FloatingForm.FullRect.Left >= mFullRect.Right)) Then
                NewY = mFullRect.Bottom - FloatingForm.FullRect.Height()
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Outer
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Bottom
                LS.LockedSide = LockingContext.LockingSides.Bottom
                Locked = True
            ElseIf mCLTop.Contains(FloatingForm.Top) Or mCLTop.IntersectsWith(FloatingForm.Top) Then
                ' The floating form's top or bottom strip lies on a client edge, so it is held
                ' inside the client area.
                NewY = mClientRect.Top
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Inner
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Top
                LS.LockedSide = LockingContext.LockingSides.Top
                Locked = True
            ElseIf mCLBottom.Contains(FloatingForm.Bottom) Or mCLBottom.IntersectsWith(FloatingForm.Bottom) Then
                NewY = mClientRect.Bottom - FloatingForm.FullRect.Height()
                LS = New LockingSide
                LS.BoundControlInnerOuter = LockingContext.InnerOuter.Inner
                LS.BoundControl = Form
                LS.FFLockingSide = LockingContext.LockingSides.Bottom
                LS.LockedSide = LockingContext.LockingSides.Bottom
                Locked = True
            End If
        End If
        Return Locked
    End Function

    ''' <summary>
    ''' Tests exact equality rather than overlap, telling whether a floating form already sits flush
    ''' on a snapped X: against an outer edge from outside, or aligned with a client side from
    ''' inside. For example, this FullRect.Left = 100 and ff.FullRect.Right = 100 returns True; 101
    ''' returns False.
    ''' </summary>
    Public Function CheckForExistingIntersectX(ByVal ff As RectIntersectStructure) As Boolean

        If mFullRect.Left = ff.FullRect.Right Then
            Return True
        ElseIf mFullRect.Right = ff.FullRect.Left Then
            Return True
        ElseIf mClientRect.Left = ff.FullRect.Left Then
            Return True
        ElseIf mClientRect.Right = ff.FullRect.Right Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Vertical counterpart, comparing tops and bottoms by the same exact equality.
    ''' </summary>
    Public Function CheckForExistingIntersectY(ByVal ff As RectIntersectStructure) As Boolean

        If mFullRect.Top = ff.FullRect.Bottom Then
            Return True
        ElseIf mFullRect.Bottom = ff.FullRect.Top Then
            Return True
        ElseIf mClientRect.Top = ff.FullRect.Top Then
            Return True
        ElseIf mClientRect.Bottom = ff.FullRect.Bottom Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
