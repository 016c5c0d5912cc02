' Defines the choices for locking a control's edge: which side (left, right, top or bottom) and
' whether the binding is to the inner or outer edge of another control. LockingSide is a plain
' settings holder that pairs a bound control, or its name, with a locked side, a second side
' setting and the inner/outer choice. It performs no layout itself; whatever reads these values
' decides how they are applied. The bound name starts as an empty string, while the bound control
' reference starts as Nothing until it is assigned.
Option Compare Binary
Option Explicit On
Option Strict On

Imports Caliber.Globals

Public Class LockingContext

    ''' <summary>
    ''' Edge of a control being locked or matched; the same set is used for both the locked side and
    ''' the FF side.
    ''' </summary>
    Public Enum LockingSides
        Left
        Right
        Top
        Bottom
    End Enum

    ''' <summary>
    ''' Tells whether the lock measures against the inside or the outside edge of the bound control.
    ''' </summary>
    Public Enum InnerOuter
        Inner
        Outer
    End Enum

End Class

Public Class LockingSide

    ''' <summary>
    ''' Reference to the control this side is locked against; kept separately from BoundControlName,
    ''' and the two are not synchronised.
    ''' </summary>
    Private mControl As System.Windows.Forms.Control
    Private mLockSide As LockingContext.LockingSides
    Private mFFSide As LockingContext.LockingSides
    Private mBoundControlInnerOuter As LockingContext.InnerOuter
    Private mBoundControlName As String = ""

    Public Property BoundControl() As System.Windows.Forms.Control
        Get
            Return Me.mControl
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            Me.mControl = Value
        End Set
    End Property

    Public Property BoundControlName() As String
        Get
            Return Me.mBoundControlName
        End Get
        Set(ByVal Value As String)
            Me.mBoundControlName = Value
        End Set
    End Property

    Public Property BoundControlInnerOuter() As LockingContext.InnerOuter
        Get
            Return Me.mBoundControlInnerOuter
        End Get
        Set(ByVal Value As LockingContext.InnerOuter)
            Me.mBoundControlInnerOuter = Value
        End Set
    End Property

    Public Property FFLockingSide() As LockingContext.LockingSides
        Get
            Return Me.mFFSide
        End Get
        Set(ByVal Value As LockingContext.LockingSides)
            Me.mFFSide = Value
        End Set
    End Property

    Public Property LockedSide() As LockingContext.LockingSides
        Get
            Return Me.mLockSide
        End Get
        Set(ByVal Value As LockingContext.LockingSides)
            Me.mLockSide = Value
        End Set
    End Property

End Class
