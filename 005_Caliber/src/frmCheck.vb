' Shows a set of check images one at a time in a picture box, letting the user flip between the
' front and back of each check and step left or right through the list. The constructor copies the
' images into a list and shows the first front. The shared index field tracks the current image:
' the arrow handlers move it and the flip handler reads it. Each step resets the flip button to
' the front, and the form resizes itself to fit the picture box plus the bottom panel.
Imports DevExpress.XtraEditors
Imports Integrations.Banking
Imports ThemeTools

Public Class frmCheck

    ''' <summary>
    ''' Holds the images in the order they were passed. The index field points into this list and
    ''' starts at the first image.
    ''' </summary>
    Private listCheckImages As List(Of CheckImage)
    Private index As Integer = 0

    ''' <summary>
    ''' Passing Nothing or an empty array shows the same notice, but the form is still built with an
    ''' empty list, no image, and the arrows and counter hidden.
    ''' </summary>
    Public Sub New(ParamArray checkImages() As CheckImage)

        If checkImages Is Nothing Then
            XtraMessageBox.Show("No check images to display.", "Checks Missing", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

        If checkImages IsNot Nothing AndAlso checkImages.Count = 0 Then
            XtraMessageBox.Show("No check images to display.", "Checks Missing", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        listCheckImages = New List(Of CheckImage)
        If checkImages IsNot Nothing Then
            listCheckImages.AddRange(checkImages)
        End If
        btnLeft.Visible = False
        btnRight.Visible = False
        Label1.Visible = False

        If listCheckImages.Count > 0 Then
            pbMain.Image = listCheckImages(0).FrontOfCheck
            btnBack.Enabled = (listCheckImages(0).BackOfCheck IsNot Nothing)
        End If

        ' The arrows and counter appear only for two or more images. Left starts disabled because
        ' index is 0. For example, three images give "1 of 3" with right enabled.
        If listCheckImages.Count > 1 Then
            btnLeft.Visible = True
            btnRight.Visible = True
            btnLeft.Enabled = False
            Label1.Visible = True

        Else
            btnLeft.Visible = False
            btnRight.Visible = False
            Label1.Visible = False
        End If
        Label1.Text = String.Format("{0} of {1}", index + 1, listCheckImages.Count)
    End Sub

    Private Sub pbMain_SizeChanged(sender As Object, e As EventArgs) Handles pbMain.SizeChanged
        ' The outer size minus the client size gives the border and title bar, so the client area
        ' matches the picture box. The height also adds the bottom panel.
        Me.Width = pbMain.Width + (Me.Width - Me.ClientRectangle.Width)
        Me.Height = pbMain.Height + Panel1.Height + (Me.Height - Me.ClientRectangle.Height)
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        If listCheckImages.Count > 0 Then
            ' The button text doubles as the flip state: " Back" means the front is showing. The
            ' leading space must match the text the arrow handlers set.
            If btnBack.Text = " Back" Then
                pbMain.Image = listCheckImages(index).BackOfCheck
                btnBack.Text = " Front"
            Else
                pbMain.Image = listCheckImages(index).FrontOfCheck
                btnBack.Text = " Back"
            End If
        Else
            If btnBack.Text = " Back" Then
                pbMain.Image = listCheckImages(0).BackOfCheck
                btnBack.Text = " Front"
            Else
                pbMain.Image = listCheckImages(0).FrontOfCheck
                btnBack.Text = " Back"
            End If
        End If
        ' Undocking and redocking the panel makes it lay out again at the bottom after the image
        ' changes.
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmCheck_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub frmCheck_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click
        index -= 1
        ' The bounds check guards the list access. An out-of-range index shows no image and
        ' disables flipping. With three images, stepping left from index 1 gives 0, which disables
        ' left and enables right.
        If listCheckImages.Count > index And index >= 0 Then
            pbMain.Image = listCheckImages(index).FrontOfCheck
            btnBack.Enabled = (listCheckImages(index).BackOfCheck IsNot Nothing)
        Else
            pbMain.Image = Nothing
            btnBack.Enabled = False
        End If

        btnLeft.Enabled = (index > 0)
        btnRight.Enabled = (index < listCheckImages.Count - 1)
        Label1.Text = index + 1 & " of " & listCheckImages.Count
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
        ' Every newly shown image starts on its front, so the flip state resets here.
        btnBack.Text = " Back"
    End Sub

    Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click
        index += 1

        ' With three images, stepping right from index 1 gives 2, which disables right and enables
        ' left.
        If listCheckImages.Count > index And index >= 0 Then
            pbMain.Image = listCheckImages(index).FrontOfCheck
            btnBack.Enabled = (listCheckImages(index).BackOfCheck IsNot Nothing)
        Else
            pbMain.Image = Nothing
            btnBack.Enabled = False
        End If

        btnLeft.Enabled = (index > 0)
        btnRight.Enabled = (index < listCheckImages.Count - 1)
        Label1.Text = index + 1 & " of " & listCheckImages.Count
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
        btnBack.Text = " Back"
    End Sub

    Private Sub Label1_TextChanged(sender As Object, e As EventArgs) Handles Label1.TextChanged
        ' Positions the right arrow 60 pixels beyond the counter label's current width each time
        ' the counter text changes.
        btnRight.Left = Label1.Width + 60
    End Sub
End Class
