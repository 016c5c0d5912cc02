' Shows check images in a dialog. The first constructor takes one front and back pair, and the
' second takes a list that the left and right buttons page through. Whether listCheckImages holds
' items decides which source btnBack_Click reads, and index picks the current list entry. The Back
' button's caption doubles as the front/back toggle state and is reset on each page turn.
Imports ControlsLib
Imports SharedObjects
Imports ThemeTools

Public Class frmCheck

    ''' <summary>
    ''' Used only in single-pair mode, which btnBack_Click detects by listCheckImages being empty.
    ''' </summary>
    Dim frontImage As Bitmap
    Dim backImage As Bitmap
    ''' <summary>
    ''' Only the first constructor can set this False; the list constructor forces True, so paging
    ''' mode never warns.
    ''' </summary>
    Dim amountsMatch As Boolean
    Dim origAmount As Decimal
    Dim listCheckImages As New List(Of CheckImage)
    Dim index As Integer = 0

    ''' <summary>
    ''' Paging controls stay hidden, and Back is disabled when no back image is given. bAmountsMatch
    ''' defaults to True, so the warning appears only when a caller passes False.
    ''' </summary>
    Public Sub New(ByVal fbmp As Bitmap, ByVal bbmp As Bitmap, Optional bAmountsMatch As Boolean = True, Optional decOrigAmount As Decimal = 0D, Optional _title As String = "Check")
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon
        frontImage = fbmp
        backImage = bbmp
        amountsMatch = bAmountsMatch
        origAmount = decOrigAmount
        btnLeft.Visible = False
        btnRight.Visible = False
        Label1.Visible = False
        pbMain.Image = fbmp
        btnBack.Enabled = backImage IsNot Nothing
        Me.Text = _title
    End Sub

    Public Sub New(ByVal lCheck As List(Of CheckImage))
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon
        listCheckImages = lCheck
        amountsMatch = True
        ' Paging appears only for two or more images; Left starts disabled because index begins at
        ' 0. For three images the label reads "1 of 3".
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
        If listCheckImages.Count > 0 Then
            pbMain.Image = listCheckImages(0).Front
            btnBack.Enabled = listCheckImages(0).Back IsNot Nothing
            Label1.Text = "1 of " & listCheckImages.Count
        End If
    End Sub

    Private Sub pbMain_SizeChanged(sender As Object, e As EventArgs) Handles pbMain.SizeChanged
        ' Changes the form size by the gap between picture and client size. For example, a
        ' 600-wide picture with a 500-wide client area turns a 516-wide form into a 616-wide one.
        ' Height also keeps room for Panel1.
        Me.Width = pbMain.Width - Me.ClientRectangle.Width + Me.Width
        Me.Height = pbMain.Height + Panel1.Height - Me.ClientRectangle.Height + Me.Height
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        If listCheckImages.Count > 0 Then
            ' The caption, with its leading space, is the toggle state: " Back" means the front is
            ' showing.
            If btnBack.Text = " Back" Then
                pbMain.Image = listCheckImages(index).Back
                btnBack.Text = " Front"
            Else
                pbMain.Image = listCheckImages(index).Front
                btnBack.Text = " Back"
            End If
        Else
            If btnBack.Text = " Back" Then
                pbMain.Image = backImage
                btnBack.Text = " Front"
            Else
                pbMain.Image = frontImage
                btnBack.Text = " Back"
            End If
        End If
        'this will resize the form
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmCheck_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Showing and raising the form first keeps the warning box from appearing before the
        ' dialog itself is visible.
        If Not amountsMatch Then
            Me.Show()
            Me.BringToFront()
            MsgBox("The amount recorded for this check doesn't match the original amount (" & FormatCurrency(origAmount) & ").", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Discrepancy with Amount")
        End If
    End Sub

    Private Sub frmCheck_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click
        index -= 1
        ' An index outside the list blanks the picture and disables Back instead of throwing.
        If listCheckImages.Count > index And index >= 0 Then
            pbMain.Image = listCheckImages(index).Front
            btnBack.Enabled = listCheckImages(index).Back IsNot Nothing
        Else
            pbMain.Image = Nothing
            btnBack.Enabled = False
        End If
        ' With three images, stepping from index 1 to 0 disables Left, enables Right and shows "1
        ' of 3".
        btnLeft.Enabled = index > 0
        btnRight.Enabled = index < listCheckImages.Count - 1
        Label1.Text = (index + 1) & " of " & listCheckImages.Count
        'this will resize the form
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
        ' The new check is shown front first, so the toggle caption restarts at " Back".
        btnBack.Text = " Back"
    End Sub

    Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click
        index += 1
        If listCheckImages.Count > index And index >= 0 Then
            pbMain.Image = listCheckImages(index).Front
            btnBack.Enabled = listCheckImages(index).Back IsNot Nothing
        Else
            pbMain.Image = Nothing
            btnBack.Enabled = False
        End If
        btnLeft.Enabled = index > 0
        btnRight.Enabled = index < listCheckImages.Count - 1
        Label1.Text = (index + 1) & " of " & listCheckImages.Count
        'this will resize the form
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
        btnBack.Text = " Back"
    End Sub

    Private Sub Label1_TextChanged(sender As Object, e As EventArgs) Handles Label1.TextChanged
        ' Runs on every counter change, including the first one set by the list constructor.
        btnRight.Left = Label1.Width + 60 'this updates the location of the next button after the label 
    End Sub
End Class
