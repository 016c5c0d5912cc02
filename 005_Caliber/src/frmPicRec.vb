' Shows a picture in a dialog, scaled to fit the form, and lets the user confirm or cancel it. A
' picture can arrive through the write-only Image property or be picked from disk with the Browse
' button, and both routes go through LoadImage. Resize applies the same sizing rule again to the
' picture already shown. The source type given to the constructor selects the background gradient
' drawn on each Paint. A separate button opens the chosen file through explorer.exe, and Save or
' Cancel close the dialog by setting DialogResult.
Imports System.IO
Imports AlmeVo.LoggerManager
Imports ThemeTools

Public Class frmPicRec 
    Private mSourceType As AlmeVo.Enums.ObjectTypes

    Public WriteOnly Property Image() As Drawing.Bitmap
        Set(ByVal bmp As Drawing.Bitmap)
            LoadImage(bmp)
        End Set
    End Property

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFilePath.Text = ofd.FileName
            ' A picture is loaded only when the caption is exactly "Add Picture"; under any other
            ' caption only the path is recorded.
            If Me.Text = "Add Picture" Then
                'Load the image
                For i As Integer = 0 To 0
                    Dim fs As New FileStream(txtFilePath.Text, FileMode.Open, FileAccess.Read)
                    Try
                        Dim bmp As New Bitmap(fs)
                        ' The picture box keeps only an independent copy, because bmp and fs are
                        ' disposed right after this call.
                        LoadImage(New Bitmap(bmp))
                        bmp.Dispose()
                        bmp = Nothing
                    Catch ex As ArgumentException
                        MsgBox("The selected file could not be loaded as a picture.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Picture Error")
                    Finally
                        ' Runs whether loading succeeded or failed, so the file is never left
                        ' open.
                        fs.Close()
                        fs.Dispose()
                        fs = Nothing
                    End Try
                    GCwrap.Collect()
                Next
            End If
        End If
        ' Cleared after every use, chosen or cancelled, so the next browse starts without a preset
        ' name or folder.
        ofd.FileName = ""
        ofd.InitialDirectory = ""
    End Sub

    ''' <summary>
    ''' Keeps the passed bitmap itself and disposes the previous one first; a Nothing argument
    ''' leaves the current picture unchanged.
    ''' </summary>
    Private Sub LoadImage(ByVal bmp As Drawing.Bitmap)
        If Not bmp Is Nothing Then
            If Not pbMain.Image Is Nothing Then
                pbMain.Image.Dispose()
                pbMain.Image = Nothing
            End If

            ' Each limit is the smaller of the bitmap size and the room on the form, so pictures
            ' are never enlarged.
            Dim maxWidth As Integer = Math.Min(bmp.Width, btnCancel.Right - pbMain.Left)
            Dim maxHeight As Integer = Math.Min(bmp.Height, Me.Height - 129)

            ' Example: 800x400 with maxWidth 500 gives 500x250; 300x600 with maxHeight 400 gives
            ' 200x400. Square pictures take the height branch.
            If bmp.Width > bmp.Height Then
                pbMain.Width = maxWidth
                pbMain.Height = (bmp.Height / bmp.Width) * maxWidth
            Else
                pbMain.Height = maxHeight
                pbMain.Width = (bmp.Width / bmp.Height) * maxHeight
            End If

            pbMain.Image = bmp
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmPicRec_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Primary and Secondary get named gradients; every other type gets the default call.
        If mSourceType = AlmeVo.Enums.ObjectTypes.Primary Then
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.SuperiorBrown)
        ElseIf mSourceType = AlmeVo.Enums.ObjectTypes.Secondary Then
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.FarmBoyGreen)
        Else
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        End If
    End Sub

    Private Sub frmPicRec_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not pbMain.Image Is Nothing Then
            ' A clone supplies the sizes so the displayed image is not touched, and it is disposed
            ' after use.
            Dim bmp As Drawing.Bitmap = pbMain.Image.Clone

            ' Same rule as LoadImage, so the two must be changed together.
            Dim maxWidth As Integer = Math.Min(bmp.Width, btnCancel.Right - pbMain.Left)
            Dim maxHeight As Integer = Math.Min(bmp.Height, Me.Height - 129)

            If bmp.Width > bmp.Height Then
                pbMain.Width = maxWidth
                pbMain.Height = (bmp.Height / bmp.Width) * maxWidth
            Else
                pbMain.Height = maxHeight
                pbMain.Width = (bmp.Width / bmp.Height) * maxHeight
            End If
            bmp.Dispose()
        End If
    End Sub

    Private Sub btnPlayRecording_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlayRecording.Click
        ' An empty or missing path does nothing, without any message.
        If txtFilePath.Text <> "" Then
            If File.Exists(txtFilePath.Text) Then
                Try
                    ' Quoting keeps paths with spaces intact; failures to launch are reported
                    ' rather than thrown.
                    Shell("explorer.exe """ & txtFilePath.Text & """", AppWinStyle.NormalFocus)
                Catch ex As Exception
                    MsgBox("An error occurred while trying to play this .wav file.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Voice Recording Error")
                End Try
            End If
        End If
    End Sub

    Public Sub New(ByVal sourceType As AlmeVo.Enums.ObjectTypes)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Read by the Paint handler to choose the gradient.
        mSourceType = sourceType
    End Sub
End Class
