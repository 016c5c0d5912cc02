' Dialog that shows check images one at a time, front side first, and lets the user flip to the
' back and step through several checks. The constructor copies the images into a list and shows
' the first one. index tracks the current check and is shared by the flip and arrow handlers. The
' arrows and the position label only appear when there is more than one check, and each move
' resets the view to the front.
Imports Integrations.Banking

Public Class frmCheck

    Private listCheckImages As List(Of CheckImage)
    Private index As Integer = 0

    Public Sub New(ParamArray checkImages() As CheckImage)
        ' A null or empty argument only shows a notice; the form is still built, with no image and
        ' hidden navigation.
        If checkImages Is Nothing Then
            DevExpress.XtraEditors.XtraMessageBox.Show("No check images to display.", "Checks Missing", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf checkImages.Count = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("No check images to display.", "Checks Missing", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        InitializeComponent()

        listCheckImages = New List(Of CheckImage)
        If checkImages IsNot Nothing Then listCheckImages.AddRange(checkImages)

        btnLeft.Visible = False
        btnRight.Visible = False
        Me.Label1.Visible = False

        If listCheckImages.Count = 0 Then Return

        pbMain.Image = listCheckImages(0).FrontOfCheck
        btnBack.Enabled = (listCheckImages(0).BackOfCheck IsNot Nothing)
        If listCheckImages.Count > 1 Then
            btnLeft.Visible = True
            btnRight.Visible = True
            ' The view starts at index 0, so only the right arrow begins enabled.
            btnLeft.Enabled = False
            Me.Label1.Visible = True

        Else
            btnLeft.Visible = False
            btnRight.Visible = False
            Me.Label1.Visible = False
        End If

        label1.Text = $"{index + 1} of {listCheckImages.Count}"
    End Sub

    Private Sub pbMain_SizeChanged(sender As Object, e As EventArgs) Handles pbMain.SizeChanged
        ' Fits the client area to the picture by adding the border and title size, taken as outer
        ' size minus client size. For example, a 600-pixel picture with 16 pixels of chrome gives
        ' a 616-pixel form; the height also reserves room for the bottom panel.
        Me.Width = pbMain.Width + (Me.Width - Me.ClientRectangle.Width)
        Me.Height = pbMain.Height + Panel1.Height + (Me.Height - Me.ClientRectangle.Height)
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        If listCheckImages.Count > 0 Then
            ' The caption records which side is showing: " Back" means the front is displayed, so
            ' a click swaps to the back and relabels the button.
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

        ' Re-docking puts the panel back at the bottom after the new image may have resized the
        ' picture and the form.
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmCheck_Load(sender As Object, e As EventArgs) Handles Me.Load


    End Sub

    Private Sub frmCheck_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click
        index -= 1
        ' Guards the lookup; an index outside the list clears the picture and disables flipping
        ' instead of indexing.
        If listCheckImages.Count > index And index >= 0 Then
            pbMain.Image = listCheckImages(index).FrontOfCheck
            btnBack.Enabled = (listCheckImages(index).BackOfCheck IsNot Nothing)
        Else
            pbMain.Image = Nothing
            btnBack.Enabled = False
        End If

        ' Arrow states follow the new position. For example, with 3 checks, index 1 enables both
        ' arrows and index 2 disables the right one.
        btnLeft.Enabled = (index > 0)
        btnRight.Enabled = (index < (listCheckImages.Count - 1))

        label1.Text = index + 1 & " of " & listCheckImages.Count
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom

        ' Each move shows the front, so the caption returns to " Back".
        btnBack.Text = " Back"

    End Sub

    Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click
        index += 1
        If listCheckImages.Count > index And index >= 0 Then
            pbMain.Image = listCheckImages(index).FrontOfCheck
            btnBack.Enabled = (listCheckImages(index).BackOfCheck IsNot Nothing)
        Else
            pbMain.Image = Nothing
            btnBack.Enabled = False
        End If

        btnLeft.Enabled = (index > 0)
        btnRight.Enabled = (index < (listCheckImages.Count - 1))

        label1.Text = index + 1 & " of " & listCheckImages.Count
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom

        btnBack.Text = " Back"
    End Sub

    Private Sub Label1_TextChanged(sender As Object, e As EventArgs) Handles Label1.TextChanged
        ' Places the right arrow relative to the label's width, so longer text such as "10 of 12"
        ' pushes it further right.
        btnRight.Left = Label1.Width + 60

    End Sub
End Class
