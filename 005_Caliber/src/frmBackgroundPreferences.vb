' Lets the user edit five background settings (Home, Division, Client, Group, Account). Each
' setting is an image path, an ImageLayout chosen by combo index, and a color kept as the label's
' ForeColor. Load creates a BackgroundPreferences object, loads it, resets the controls and copies
' the stored values in. The browse buttons and label clicks change only the controls. Save writes
' the control values back into that same object and persists it, so Load must have run before
' Save.
Imports ControlsLib
Imports Caliber.Base

Public Class frmBackgroundPreferences
    ''' <summary>
    ''' Filled in Load and written by Save. The caller reads it through BGPrefs after the dialog
    ''' closes, and on Cancel it still holds what Load read.
    ''' </summary>
    Private bp As BackgroundPreferences = Nothing

    Public ReadOnly Property BGPrefs As BackgroundPreferences
        Get
            Return bp
        End Get
    End Property
    Private Sub frmBackgroundPreferences_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sError As String = ""
        bp = New BackgroundPreferences
        ' A failed Load only shows the message and the form carries on. Because bp was just
        ' assigned, the IsNot Nothing test below always passes and the controls take whatever
        ' values the new object holds.
        If bp.Load(sError) = False Then
            MsgBox(sError)
        End If
        ClearAll()
        If bp IsNot Nothing Then
            txtHome.Text = bp.Home
            txtDivision.Text = bp.Division
            txtClient.Text = bp.Client
            txtGroup.Text = bp.Group
            txtAccount.Text = bp.Account
            ' The stored layout integer is used directly as the combo index. Save casts the index
            ' back to ImageLayout, so the combo items must follow the enum order (None=0, Tile=1,
            ' Center=2, Stretch=3, Zoom=4).
            cboHome.SelectedIndex = bp.HomeLayout
            cboDivision.SelectedIndex = bp.DivisionLayout
            cboClient.SelectedIndex = bp.ClientLayout
            cboGroup.SelectedIndex = bp.GroupLayout
            cboAccount.SelectedIndex = bp.AccountLayout
            ' Colors are stored as ARGB integers, and Color.FromArgb(Integer) restores the alpha
            ' channel along with RGB.
            lblHome.ForeColor = Color.FromArgb(bp.HomeColor)
            lblDivision.ForeColor = Color.FromArgb(bp.DivisionColor)
            lblClient.ForeColor = Color.FromArgb(bp.ClientColor)
            lblGroup.ForeColor = Color.FromArgb(bp.GroupColor)
            lblAccount.ForeColor = Color.FromArgb(bp.AccountColor)
        End If
    End Sub
    ''' <summary>
    ''' Resets only the controls, not bp. The defaults are an empty path, index 1 (ImageLayout.Tile)
    ''' and black, which is exactly what Save stores for an empty path. Clear All followed by Save
    ''' therefore stores the defaults.
    ''' </summary>
    Private Sub ClearAll()
        txtHome.Text = ""
        txtDivision.Text = ""
        txtClient.Text = ""
        txtGroup.Text = ""
        txtAccount.Text = ""
        cboHome.SelectedIndex = 1
        cboDivision.SelectedIndex = 1
        cboClient.SelectedIndex = 1
        cboGroup.SelectedIndex = 1
        cboAccount.SelectedIndex = 1
        lblHome.ForeColor = Color.Black
        lblDivision.ForeColor = Color.Black
        lblClient.ForeColor = Color.Black
        lblGroup.ForeColor = Color.Black
        lblAccount.ForeColor = Color.Black
    End Sub
    Private Sub btnHome_Click(sender As Object, e As EventArgs) Handles btnHome.Click
        ' The one shared OpenFileDialog starts at the current path. Cancelling the dialog leaves
        ' the text box unchanged.
        ofd.FileName = txtHome.Text
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtHome.Text = ofd.FileName
        End If
    End Sub

    Private Sub btnDivision_Click(sender As Object, e As EventArgs) Handles btnDivision.Click
        ofd.FileName = txtDivision.Text
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtDivision.Text = ofd.FileName
        End If
    End Sub

    Private Sub btnClient_Click(sender As Object, e As EventArgs) Handles btnClient.Click
        ofd.FileName = txtClient.Text
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtClient.Text = ofd.FileName
        End If
    End Sub

    Private Sub btnGroup_Click(sender As Object, e As EventArgs) Handles btnGroup.Click
        ofd.FileName = txtGroup.Text
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtGroup.Text = ofd.FileName
        End If
    End Sub

    Private Sub btnAccount_Click(sender As Object, e As EventArgs) Handles btnAccount.Click
        ofd.FileName = txtAccount.Text
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtAccount.Text = ofd.FileName
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim sError As String = ""

        bp.Home = txtHome.Text
        ' An empty path discards the chosen layout and color. For example, a blank Home path with
        ' Zoom and red selected is saved as Tile and black. The same rule repeats for the other
        ' four settings.
        If bp.Home <> "" Then
            bp.HomeLayout = CType(cboHome.SelectedIndex, ImageLayout)
            bp.HomeColor = lblHome.ForeColor.ToArgb
        Else
            bp.HomeLayout = ImageLayout.Tile
            bp.HomeColor = Color.Black.ToArgb
        End If

        bp.Division = txtDivision.Text
        If bp.Division <> "" Then
            bp.DivisionLayout = CType(cboDivision.SelectedIndex, ImageLayout)
            bp.DivisionColor = lblDivision.ForeColor.ToArgb
        Else
            bp.DivisionLayout = ImageLayout.Tile
            bp.DivisionColor = Color.Black.ToArgb
        End If

        bp.Client = txtClient.Text
        If bp.Client <> "" Then
            bp.ClientLayout = CType(cboClient.SelectedIndex, ImageLayout)
            bp.ClientColor = lblClient.ForeColor.ToArgb
        Else
            bp.ClientLayout = ImageLayout.Tile
            bp.ClientColor = Color.Black.ToArgb
        End If

        bp.Group = txtGroup.Text
        If bp.Group <> "" Then
            bp.GroupLayout = CType(cboGroup.SelectedIndex, ImageLayout)
            bp.GroupColor = lblGroup.ForeColor.ToArgb
        Else
            bp.GroupLayout = ImageLayout.Tile
            bp.GroupColor = Color.Black.ToArgb
        End If

        bp.Account = txtAccount.Text
        If bp.Account <> "" Then
            bp.AccountLayout = CType(cboAccount.SelectedIndex, ImageLayout)
            bp.AccountColor = lblAccount.ForeColor.ToArgb
        Else
            bp.AccountLayout = ImageLayout.Tile
            bp.AccountColor = Color.Black.ToArgb
        End If

        ' Setting DialogResult to OK closes the modal form. If Save fails, the form stays open
        ' with the user's edits intact so they can retry or cancel.
        If bp.Save(sError) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MsgBox(sError)
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes the form without writing the controls back. bp keeps the values Load read.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnClearAll_Click(sender As Object, e As EventArgs) Handles btnClearAll.Click
        ClearAll()
    End Sub

    Private Sub lblHome_Click(sender As Object, e As EventArgs) Handles lblHome.Click
        ' The shared ColorDialog opens on the label's current color. The label's ForeColor is the
        ' only place the chosen color lives until Save reads it.
        cd.Color = lblHome.ForeColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblHome.ForeColor = cd.Color
        End If
    End Sub
    Private Sub lblDivision_Click(sender As Object, e As EventArgs) Handles lblDivision.Click
        cd.Color = lblDivision.ForeColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblDivision.ForeColor = cd.Color
        End If
    End Sub
    Private Sub lblClient_Click(sender As Object, e As EventArgs) Handles lblClient.Click
        cd.Color = lblClient.ForeColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblClient.ForeColor = cd.Color
        End If
    End Sub

    Private Sub lblGroup_Click(sender As Object, e As EventArgs) Handles lblGroup.Click
        cd.Color = lblGroup.ForeColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblGroup.ForeColor = cd.Color
        End If
    End Sub

    Private Sub lblAccount_Click(sender As Object, e As EventArgs) Handles lblAccount.Click
        cd.Color = lblAccount.ForeColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblAccount.ForeColor = cd.Color
        End If
    End Sub
    
    Private Sub frmBackgroundPreferences_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Redraws the gradient over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
