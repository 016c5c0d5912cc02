' Edits the CustomField object passed to the constructor in a modal dialog. Handlers write the
' data type and display flag into that shared object as the user changes controls. The caller
' reads the object back through CustomField after an OK result. The Save button checks the name,
' data type and character limit first, and the display-options button hands the object to a second
' dialog.
Imports ThemeTools

Public Class frmCustomFields
    Dim mCF As Common_Objects.CustomField = Nothing

    Sub LoadForm(ByVal UnitsName As String)
        ' Replaces the first entry with the caller's units name and selects it; the list must
        ' already hold an item or RemoveAt throws.
        Me.cboUseFor.Items.RemoveAt(0)
        Me.cboUseFor.Items.Insert(0, UnitsName)
        Me.cboUseFor.SelectedIndex = 0

        ' Checking the box raises its CheckedChanged handler, which also enables
        ' btnDisplayOptions.
        If mCF.Display = True Then
            chkDisplayOnPlat.Checked = True
        End If
    End Sub

    Private Sub cboDataTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDataTypes.SelectedIndexChanged
        Me.pnlText.Visible = False
        Me.pnlNumeric.Visible = False

        If cboDataTypes.SelectedItem IsNot Nothing Then
            If cboDataTypes.SelectedItem.ToString = "Text" Then
                Me.pnlText.Visible = True
            ElseIf cboDataTypes.SelectedItem.ToString = "Numeric" Then
                Me.pnlNumeric.Visible = True
            End If
        End If

        ' Stores the combo position, not the text, so DataType follows item order; with nothing
        ' selected it becomes -1.
        mCF.DataType = cboDataTypes.SelectedIndex

        'Disables the display option unless the user selects a data type 
        If cboDataTypes.SelectedItem Is Nothing Then
            chkDisplayOnPlat.Checked = False
            chkDisplayOnPlat.Enabled = False
        Else
            chkDisplayOnPlat.Enabled = True
        End If
    End Sub

    Private Sub rLimited_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles rLimited.CheckedChanged, rUnlimited.CheckedChanged
        txtNumCharacters.Enabled = rLimited.Checked
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtName.Text <> "" Then
            If cboDataTypes.SelectedIndex >= 0 Then
                ' Only Text with Limited checked needs a numeric count, so "abc" blocks saving
                ' while "50" passes. And evaluates every operand.
                If cboDataTypes.SelectedItem.ToString = "Text" And rLimited.Checked = True And IsNumeric(txtNumCharacters.Text) = False Then
                    MsgBox("You must enter a numeric value in the 'Limited to...' textbox. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                    txtNumCharacters.Focus()
                    Exit Sub
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            Else
                MsgBox("You must select a data type. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                cboDataTypes.Focus()
                Exit Sub
            End If
        Else
            MsgBox("You must enter a name for the custom field. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtName.Focus()
            Exit Sub
        End If

        ' Reached only after every check passes; setting DialogResult closes the modal form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Sub New(ByVal cf As Common_Objects.CustomField)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mCF = cf
    End Sub

    Public ReadOnly Property CustomField() As Common_Objects.CustomField
        Get
            ' Syncs Display from the checkbox on every read, so the returned object reflects the
            ' final box state.
            If chkDisplayOnPlat.Checked = True Then
                mCF.Display = True
            Else
                mCF.Display = False
            End If

            Return mCF
        End Get
    End Property

    Private Sub chkDisplayOnPlat_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDisplayOnPlat.CheckedChanged
        If chkDisplayOnPlat.Checked = True Then
            btnDisplayOptions.Enabled = True
        Else
            btnDisplayOptions.Enabled = False
        End If

        ' Keeps Display current while the user toggles, so frmCFDisplay receives the latest value.
        mCF.Display = chkDisplayOnPlat.Checked
    End Sub

    Private Sub btnDisplayOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayOptions.Click
        ' Copies the typed name first so the display dialog shows it; on OK that dialog's object
        ' replaces mCF.
        mCF.Name = txtName.Text
        Dim display As New frmCFDisplay(mCF)
        If display.ShowDialog = DialogResult.OK Then
            mCF = display.CustomField
        End If
        display.Dispose()
    End Sub

    Private Sub frmCustomFields_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Draws the themed gradient over the whole client area on each repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
