' Holds one image attached to a payment. The DataRow constructor sets only the IDs, type, page and
' void flag. The picture is fetched separately from the ImageBLOB column of PaymentImages, keyed
' by PaymentImageID, so that ID must be set before loading. LoadImage decodes the bytes into Image
' at a given resolution and draws a labelled placeholder whenever the download fails, returns no
' data or cannot be decoded. LoadImageArray hands back the raw bytes with no fallback.
Imports System.Drawing.Imaging
Imports System.IO
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports AlmeVo.GUI
Imports AlmeVo.xNullFunctions
Imports Caliber.BankingIntegration
Imports System.Data.OleDb
Imports System.Reflection
Imports ThemeTools

Public Class PaymentImage

#Region "Properites"
    Private mPaymentImageID As Integer
    Public Property PaymentImageID() As Integer
        Get
            Return Me.mPaymentImageID
        End Get
        Set(ByVal Value As Integer)
            Me.mPaymentImageID = Value
        End Set
    End Property

    Private mPaymentID As Integer
    Public Property PaymentID() As Integer
        Get
            Return Me.mPaymentID
        End Get
        Set(ByVal Value As Integer)
            Me.mPaymentID = Value
        End Set
    End Property

    Private mImageType As AlmeVo.Enums.PaymentImageTypes
    Public Property ImageType() As AlmeVo.Enums.PaymentImageTypes
        Get
            Return Me.mImageType
        End Get
        Set(ByVal Value As AlmeVo.Enums.PaymentImageTypes)
            Me.mImageType = Value
        End Set
    End Property

    Private mImage As Bitmap
    Public Property Image() As Bitmap
        Get
            Return Me.mImage
        End Get
        Set(ByVal Value As Bitmap)
            Me.mImage = Value
        End Set
    End Property

    Private mPageNumber As Integer
    Public Property PageNumber() As Integer
        Get
            Return Me.mPageNumber
        End Get
        Set(ByVal Value As Integer)
            Me.mPageNumber = Value
        End Set
    End Property

    Private mVoided As Boolean
    Public Property Voided() As Boolean
        Get
            Return Me.mVoided
        End Get
        Set(ByVal Value As Boolean)
            Me.mVoided = Value
        End Set
    End Property
#End Region

#Region "Initializers"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Voided is read only when the column exists, so rows from queries without it leave the flag
    ''' False. A missing ImageType falls back to Check.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mPaymentImageID = iNull(dr("PaymentImageID"), 0, True)
        mPaymentID = iNull(dr("PaymentID"), 0, True)
        mImageType = iNull(dr("ImageType"), PaymentImageTypes.Check, True)
        mPageNumber = iNull(dr("PageNumber"), 0, True)
        If dr.Table.Columns.Contains("Voided") Then mVoided = bNull(dr("Voided"), 0, True)
    End Sub
#End Region

#Region "Save/Delete Methods"

    Public Sub LoadImage(ByVal res As Integer)
        Dim bArr() As Byte = Nothing
        Dim sMsg As String = ""
        Dim m As MemoryStream

        ' OrElse checks for a null array only after a reported success. A failed download and an
        ' empty result both lead to the placeholder.
        If Not DT.DownloadObject(bArr, "PaymentImages", "PaymentImageID", "ImageBLOB", mPaymentImageID, sMsg) OrElse bArr Is Nothing Then


            CreateMissingCheckImage(res)



        Else
            m = New MemoryStream(bArr.Length)
            m.Write(bArr, 0, bArr.Length)
            m.Position = 0
            Try
                ' The copy made from src no longer depends on the stream. A Bitmap built directly
                ' on a stream needs that stream kept open, and this one is closed below.
                Using src As New Bitmap(m)
                    mImage = New Bitmap(src)
                End Using
                ' Changes only the DPI metadata, not the pixel size.
                mImage.SetResolution(res, res)
            Catch ex As Exception
                CreateMissingCheckImage(res)
            End Try

            m.Close()
            m.Dispose()
            m = Nothing


        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the download fails. On success it returns whatever array came back,
    ''' which may also be Nothing, so callers must check.
    ''' </summary>
    Public Function LoadImageArray() As Byte()
        Dim bArr() As Byte = Nothing
        Dim sMsg As String = ""

        If Not DT.DownloadObject(bArr, "PaymentImages", "PaymentImageID", "ImageBLOB", mPaymentImageID, sMsg) Then
            Return Nothing
        Else
            Return bArr
        End If


    End Function


#End Region
#Region "Helpers"
    Private Sub CreateMissingCheckImage(ByVal res As Integer)

        Dim bmp As Bitmap = New Bitmap(2550, 1100)
        bmp.SetResolution(res, res)

        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim f As New Font("Arial", 24, FontStyle.Regular)
        ' Any image type other than Check is labelled Check Stub.
        Dim s As String = " " & IIf(mImageType = PaymentImageTypes.Check, "Check", "Check Stub") & " Image Missing"
        Dim sz As SizeF = g.MeasureString(s, f, 0)
        ' Centers the text. For example, text measuring 350 by 40 lands at ((2550-350)/2,
        ' (1100-40)/2) = (1100, 530).
        Dim pt As Point = New Point(CInt((bmp.Width - g.MeasureString(s, f, 0).Width) / 2), CInt((bmp.Height - g.MeasureString(s, f, 0).Height) / 2))
        Dim r As Rectangle = New Rectangle(pt.X, pt.Y, CInt(sz.Width), CInt(sz.Height))

        Using p As New Pen(Color.Firebrick, 6)
            g.DrawLine(p, 0, 0, bmp.Width, bmp.Height)
            g.DrawLine(p, bmp.Width, 0, 0, bmp.Height)
        End Using
        ' The mostly opaque white box keeps the label readable over the red diagonals drawn just
        ' before it.
        Using br As New SolidBrush(Color.FromArgb(230, 255, 255, 255))
            g.FillRectangle(br, r)
        End Using
        Using pb As New Pen(Color.Black, 2)
            g.DrawRectangle(pb, r)
        End Using
        g.DrawString(s, f, Brushes.Black, pt)
        f.Dispose()
        g.Dispose()

        mImage = bmp

    End Sub
#End Region

End Class
