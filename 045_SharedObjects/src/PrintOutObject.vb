' Holds a bitmap, an X/Y location and a destination rectangle for a later drawing step. The bitmap
' and location are fixed by the constructor; only the rectangle can be changed afterwards.
Imports System
Imports System.ComponentModel

Public Class PrintOutObject
    Private mBMP As System.Drawing.Bitmap
    Private mLocX As Single
    Private mLocY As Single
    Private mDestRect As RectangleF

    ''' <summary>
    ''' Stores its arguments without checks, so a Nothing bitmap is accepted here.
    ''' </summary>
    Public Sub New(bBMP As System.Drawing.Bitmap, iLocX As Single, iLocY As Single, rfDestRect As RectangleF)
        mBMP = bBMP
        mLocX = iLocX
        mLocY = iLocY
        mDestRect = rfDestRect

    End Sub
    Public ReadOnly Property BMP() As Bitmap
        Get
            Return mBMP
        End Get
    End Property
    Public ReadOnly Property LocX() As Single
        Get
            Return mLocX
        End Get
    End Property
    Public ReadOnly Property LocY() As Single
        Get
            Return mLocY
        End Get
    End Property
    Public Property DestRect() As RectangleF
        Get
            Return mDestRect
        End Get
        Set(ByVal value As RectangleF)
            mDestRect = value
        End Set
    End Property
End Class
