' Lets the user edit a label layout (a format string with bracketed placeholders, a country
' option, a text case and a font size) and keeps it as a binary-serialized LabelSetting in
' lblsettings.bin under gUserSettingsPath. On Load, LoadSettings reads that file, if it exists,
' into the public LabelSet field and the controls. btnNext rebuilds LabelSet from the controls,
' overwrites the file and returns OK, so a caller can read LabelSet after the dialog closes. The
' context menu splices placeholders into txtFormat at the selection and disables most of those
' already present.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Common_Objects

Public Class frmSimpleLabelOptions
    ''' <summary>
    ''' Replaced as a whole, never edited in place: LoadSettings and btnNext each assign a new
    ''' instance, so after an OK result it holds exactly the control values at the click.
    ''' </summary>
    Public LabelSet As LabelSetting
    Public Sub New()
        InitializeComponent()
        ' Assigned after InitializeComponent, so this shared icon takes precedence over any icon
        ' set by the designer code.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub
    Private Sub frmSelectAddressLabelOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadSettings()
    End Sub
    ''' <summary>
    ''' Starts LabelSet as a fresh default so it is never Nothing after Load; when the file is
    ''' missing, the controls keep their designer values.
    ''' </summary>
    Private Sub LoadSettings()
        Dim sf As New BinaryFormatter
        Dim ls As FileStream
        LabelSet = New LabelSetting

        If File.Exists(gUserSettingsPath & "\lblsettings.bin") Then
            ls = New FileStream(gUserSettingsPath & "\lblsettings.bin", FileMode.Open)
            Try
                ' DirectCast throws if the file holds some other type, and that case lands in the
                ' Catch just like a corrupt or truncated file does.
                LabelSet = DirectCast(sf.Deserialize(ls), LabelSetting)
                ls.Flush()
            Catch ex As Exception
                ' A failed read resets to defaults and returns before the With block, so the
                ' controls stay unchanged; the Finally block still closes the stream.
                LabelSet = New LabelSetting
                Exit Sub
            Finally
                ls.Close()
            End Try
            With LabelSet
                txtFormat.Text = .Format
                ' The combo items must be in the same order as the enum's numeric values, because
                ' the enum value is used directly as SelectedIndex.
                cboCountryOptions.SelectedIndex = CInt(.CountryOption)
                cboCases.SelectedIndex = CInt(.TextCase)
                nudFontSize.Value = CDec(.FontSize)
            End With

        End If
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Builds a new object rather than changing the loaded one, so nothing from the file
        ' survives unless the controls show it.
        LabelSet = New LabelSetting
        With LabelSet
            .Format = txtFormat.Text
            ' A combo with no selection gives index -1, which is cast to the enum unchanged.
            .CountryOption = CType(cboCountryOptions.SelectedIndex, LabelSetting.CountryOptions)
            .TextCase = CType(cboCases.SelectedIndex, LabelSetting.TextCases)
            ' CInt rounds ties to even, so a size of 10.5 is stored as 10 and 11.5 as 12.
            .FontSize = CInt(nudFontSize.Value)
        End With

        ' FileMode.Create truncates an existing file, so each save fully replaces the previous
        ' settings.
        Dim fs As New FileStream(gUserSettingsPath & "\lblsettings.bin", FileMode.Create)
        Dim sf As New BinaryFormatter
        sf.Serialize(fs, LabelSet)
        fs.Flush()
        fs.Close()

        ' Setting DialogResult closes the form when it is shown with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' ToLower makes the check case-insensitive: a format containing [CITY] or [city] disables the
    ''' City item. Each placeholder checked here can therefore be inserted only once through the
    ''' menu.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        AccountNumberToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[accountnumber]")
        Address1ToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[address1]")
        Address2ToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[address2]")
        CityToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[city]")
        CountryToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[country]")
        DisplayNameToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[displayname]")
        LotNumberToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[lotnumber]")
        ParcelNumberToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[parcelnumber]")
        StateToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[state]")
        UnitNumberToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[unitnumber]")
        ZipCodeToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[zipcode]")
    End Sub

    Private Sub AccountNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountNumberToolStripMenuItem.Click
        ' Replaces the current selection with the placeholder, or inserts it at the caret when
        ' nothing is selected. For example, "Hi there" with SelectionStart 3 and SelectionLength 5
        ' gives "Hi " & "[AccountNumber]" & "", which is "Hi [AccountNumber]". The handlers below
        ' use the same splice.
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[AccountNumber]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub
    Private Sub Address1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Address1ToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[Address1]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub
    Private Sub Address2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Address2ToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[Address2]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub
    Private Sub CityToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CityToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[City]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub
    Private Sub CountryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CountryToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[Country]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub
    Private Sub DisplayNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisplayNameToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[DisplayName]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub
    Private Sub LotNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LotNumberToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[LotNumber]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub
    Private Sub ParcelNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParcelNumberToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[ParcelNumber]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub
    Private Sub StateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StateToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[State]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub
    Private Sub UnitNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnitNumberToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[UnitNumber]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub
    Private Sub ZipCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZipCodeToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[ZipCode]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub ClientCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientCodeToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[ClientCode]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)

    End Sub

    ''' <summary>
    ''' Repaints the gradient over the whole client area on every Paint event.
    ''' </summary>
    Private Sub frmSimpleLabelOptions_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
