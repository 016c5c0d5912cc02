''' <summary>
''' Loads the stored demo image bytes for one FieldCodes record into a picture box, lets the user
''' replace the picture from a file, and closes with OK or Cancel. Sizing runs in two directions:
''' after a new image is set, AdjustFormToPicture scales the box to fit the panel and resizes the
''' form. When the user resizes the form, AdjustPictureToForm rescales only the box. The
''' bDoNotResize flag keeps the second path from running while the first one changes the form size.
''' </summary>
Public Class frmEditDemoImage
    Sub New(ByVal fcID As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        FieldCodeID = fcID
    End Sub

    ''' <summary>
    ''' ID of the FieldCodes row whose DemoImage column is fetched on load; it is set only by the
    ''' constructor.
    ''' </summary>
    Private FieldCodeID As Integer
    Public bin As Byte()

    Private Sub frmEditDemoImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim msg As String = ""
        ' The bytes in bin are decoded only when the download reports success; otherwise the
        ' picture box stays empty.
        If Globals.DT.DownloadObject(bin, "FieldCodes", "ID", "DemoImage", FieldCodeID, msg) Then
            If bin IsNot Nothing AndAlso bin.Length > 0 Then
                Dim ms As New IO.MemoryStream
                ms.Write(bin, 0, bin.Length)
                ms.Position = 0
                ' Bytes that do not decode as an image are ignored, leaving the picture box empty.
                Try
                    Dim img As Drawing.Image = Drawing.Image.FromStream(ms)
                    ' Sizing uses bmp, so if the decoded image is not a Bitmap, bmp stays Nothing
                    ' and no fitting happens.
                    bmp = TryCast(img, Bitmap)
                    pb.Image = img
                    AdjustFormToPicture()
                Catch ex As Exception
                End Try
                ms.Close()
            End If
        End If
    End Sub

    Dim bmp As Bitmap
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The previous bitmap is disposed only after the picture box shows the new one.
            Dim oldBmp As Bitmap = bmp
            bmp = New Bitmap(ofd.FileName)
            pb.Image = bmp
            If oldBmp IsNot Nothing Then oldBmp.Dispose()
            AdjustFormToPicture()
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Set to True while AdjustFormToPicture changes Me.Width or Me.Height, so the Resize handler
    ''' does not rescale the picture partway through.
    ''' </summary>
    Private bDoNotResize As Boolean = False
    Private Sub AdjustFormToPicture()
        bDoNotResize = True
        If bmp IsNot Nothing Then
            If bmp.Height > pnl.Height Or bmp.Width > pnl.Width Then 'picture larger than form
                ' Aspect ratios use floating division; e.g. a 400x200 image (0.5) in a 300x300
                ' panel (1.0) takes the Else branch, giving a 300x150 box and a form height of
                ' 208.
                If bmp.Height / bmp.Width > pnl.Height / pnl.Width Then    'picture narrower than form
                    'adjust picture to be as tall as container
                    pb.Height = pnl.Height
                    pb.Width = CInt((pb.Height * bmp.Width) / bmp.Height)
                    Me.Width = pb.Width + 8
                Else
                    'adjust picture to be as wide as container
                    pb.Width = pnl.Width
                    pb.Height = CInt((pb.Width * bmp.Height) / bmp.Width)
                    Me.Height = pb.Height + 58
                End If
            Else
                pb.Width = bmp.Width
                pb.Height = bmp.Height
            End If
        End If
        bDoNotResize = False
    End Sub

    ''' <summary>
    ''' Same fitting as AdjustFormToPicture, but it never changes the form size, so Resize can call
    ''' it without triggering itself again.
    ''' </summary>
    Private Sub AdjustPictureToForm()
        If bmp IsNot Nothing Then
            If bmp.Height > pnl.Height Or bmp.Width > pnl.Width Then 'picture larger than form
                If bmp.Height / bmp.Width > pnl.Height / pnl.Width Then    'picture narrower than form
                    'adjust picture to be as tall as container
                    pb.Height = pnl.Height
                    pb.Width = CInt((pb.Height * bmp.Width) / bmp.Height)
                Else
                    'adjust picture to be as wide as container
                    pb.Width = pnl.Width
                    pb.Height = CInt((pb.Width * bmp.Height) / bmp.Width)
                End If
            Else
                pb.Width = bmp.Width
                pb.Height = bmp.Height
            End If
        End If
    End Sub

    Private Sub frmEditDemoImage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub frmEditDemoImage_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If bDoNotResize = False Then AdjustPictureToForm()
        pnlB.Width = pb.Width
    End Sub
End Class
