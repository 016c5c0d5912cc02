' CheckImage holds a front and back bitmap pair. CheckPage holds a check image and a stub image as
' PaymentImage objects, plus a page number. Its sized constructor allocates blank bitmaps at the
' requested resolution, with d choosing the check's height. For any page after the first it
' replaces the check bitmap with the voided image from VoidedCheckImage, which reads the current
' check bitmap's size and so needs mCheck.Image set before it runs.
Imports System.Drawing
Imports AlmeVo

Public Class CheckImage

    Private mFront As Bitmap
    Private mBack As Bitmap

    Public Property Front() As Bitmap
        Get
            Return mFront
        End Get
        Set(ByVal Value As Bitmap)
            mFront = Value
        End Set
    End Property
    Public Property Back() As Bitmap
        Get
            Return mBack
        End Get
        Set(ByVal Value As Bitmap)
            mBack = Value
        End Set
    End Property

    Public Sub New()

    End Sub
    Public Sub New(ByVal f As Bitmap, ByVal b As Bitmap)
        mFront = f
        mBack = b
    End Sub

End Class

Public Class CheckPage
    Private mCheck As PaymentImage
    Private mStub As PaymentImage
    Private mPageNumber As Integer

    Public Property Check As PaymentImage
        Get
            Return mCheck
        End Get
        Set(ByVal Value As PaymentImage)
            mCheck = Value
        End Set
    End Property
    Public Property Stub As PaymentImage
        Get
            Return mStub
        End Get
        Set(ByVal Value As PaymentImage)
            mStub = Value
        End Set
    End Property
    Public Property PageNumber() As Integer
        Get
            Return mPageNumber
        End Get
        Set(ByVal Value As Integer)
            mPageNumber = Value
        End Set
    End Property

    Public Sub New()
        mCheck = New PaymentImage
        mStub = New PaymentImage
    End Sub
    ''' <summary>
    ''' d = 0 gives a 2550x1050 check and d = 1 a 2550x1100 one; any other d leaves the check's
    ''' Image as the new PaymentImage left it. The stub is always 2550x1050.
    ''' </summary>
    Public Sub New(ByVal d As Integer, ByVal res As Integer, ByVal pn As Integer)
        mCheck = New PaymentImage
        mStub = New PaymentImage
        If d = 0 Then
            mCheck.Image = New Bitmap(2550, 1050)
            mCheck.Image.SetResolution(res, res)
        ElseIf d = 1 Then
            mCheck.Image = New Bitmap(2550, 1100)
            mCheck.Image.SetResolution(res, res)

        End If
        mStub.Image = New Bitmap(2550, 1050)
        mStub.Image.SetResolution(res, res)
        mPageNumber = pn
        mCheck.ImageType = Enums.PaymentImageTypes.Check
        mStub.ImageType = Enums.PaymentImageTypes.Stub
        ' The blank bitmap is kept until VoidedCheckImage has read its size and is then disposed;
        ' if voiding fails, the check's Image becomes Nothing.
        If pn > 1 Then
            Dim blankCheck As Bitmap = mCheck.Image
            mCheck.Image = VoidedCheckImage(res)
            If blankCheck IsNot Nothing Then blankCheck.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Returns a bitmap the size of the check with void.gif centered on it. On any error it returns
    ''' Nothing.
    ''' </summary>
    Public Function VoidedCheckImage(res As Integer) As Bitmap
        Dim bmp As Bitmap = Nothing
        Try
            Dim iWidth As Integer = mCheck.Image.Width
            Dim iHeight As Integer = mCheck.Image.Height
            GCwrap.Collect()
            System.Windows.Forms.Application.DoEvents()
            ' The new bitmap has the same size as the current check bitmap, so the replacement
            ' keeps the page layout.
            bmp = New Bitmap(iWidth, iHeight)
            Using g As Graphics = System.Drawing.Graphics.FromImage(bmp)
                bmp.SetResolution(res, res)
                ' The manifest resource name is namespace plus file name. If the name does not match,
                ' the stream is null and the constructor throws; the catch then returns Nothing.
                Using stream As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Common_Objects.void.gif"), vbmpvoid As New Bitmap(stream)
                    ' The void image is centred, and CInt rounds to even: for a 2550-wide check
                    ' and a 1001-wide image, (2550 - 1001) / 2 = 774.5, which becomes 774.
                    g.DrawImage(vbmpvoid, CInt((mCheck.Image.Width - vbmpvoid.Width) / 2), CInt((mCheck.Image.Height - vbmpvoid.Height) / 2))
                End Using
            End Using

        Catch ex As Exception
            ' The partly built bitmap is disposed before Nothing is returned, so a failure does
            ' not leave its handle open.
            If bmp IsNot Nothing Then bmp.Dispose()
            bmp = Nothing
        End Try
        Return bmp

    End Function

End Class
