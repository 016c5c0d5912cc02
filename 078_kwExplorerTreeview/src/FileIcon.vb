''' <summary>
''' Groups an extension string, an integer index, a pointer-sized handle and a Bitmap, with no
''' logic: each property returns exactly what was last assigned, or its default (Nothing, 0,
''' IntPtr.Zero) if never set.
''' </summary>
Public Class FileIcon
    Private mExtension As String
    Private mImageListIndex As Integer
    Private mHandle As IntPtr
    Private mImage As Bitmap

    Public Property Extension() As String
        Get
            Return mExtension
        End Get
        Set(ByVal Value As String)
            mExtension = Value
        End Set
    End Property

    Public Property ImageListIndex() As Integer
        Get
            Return mImageListIndex
        End Get
        Set(ByVal Value As Integer)
            ' No range check, so negative indexes are stored as given.
            mImageListIndex = Value
        End Set
    End Property
    Public Property Handle() As IntPtr
        Get
            Return mHandle
        End Get
        Set(ByVal Value As IntPtr)
            mHandle = Value
        End Set
    End Property

    Public Property Image() As Bitmap
        Get
            Return mImage
        End Get
        Set(ByVal Value As Bitmap)
            ' Stores the reference, not a copy of the Bitmap.
            mImage = Value
        End Set
    End Property
End Class
