' Shows a modal dialog that edits one alternate address, optionally in read-only mode. The
' constructor stores the address, creating an empty one if none is passed, along with the unit
' whose address can be copied in. Load fills the controls and decodes each "month|day" string into
' combo box indexes. bIsLoading keeps the change handlers from enabling Save or asking for
' confirmation while those values are set. Save writes the controls back into mAltAddress, marks
' it Insert or Update, and closes the dialog with OK.
Imports AlmeVo.Enums
Imports CommonClasses
Public Class frmAlternateAddress
    Private mAltAddress As AlternateAddress
    ''' <summary>
    ''' Stays True until Load has filled every control, so change events raised by that filling
    ''' neither enable Save nor show the default prompt.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private mReadOnly As Boolean = False

    Private mUnit As Common_Objects.Unit

    ''' <summary>
    ''' Returns the edited object only while AddressID is still 0, meaning it has no ID yet; for an
    ''' existing address the caller gets Nothing.
    ''' </summary>
    Public ReadOnly Property NewAltAddress() As AlternateAddress
        Get
            If mAltAddress.AddressID = 0 Then Return mAltAddress
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' When aa is Nothing, the new object is assigned only to mAltAddress and not to aa, so the
    ''' caller can reach it only through NewAltAddress.
    ''' </summary>
    Public Sub New(ByRef aa As AlternateAddress, u As Common_Objects.Unit, Optional ByVal bReadOnly As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        txtUnitNumber.ReadOnly = bReadOnly
        txtAddress1.ReadOnly = bReadOnly
        txtAddress2.ReadOnly = bReadOnly
        txtCity.ReadOnly = bReadOnly
        txtState.ReadOnly = bReadOnly
        txtZip.ReadOnly = bReadOnly
        txtCountry.ReadOnly = bReadOnly
        chkSameAsUnit.ReadOnly = bReadOnly
        chkUseMonthDayRange.ReadOnly = bReadOnly
        chkCurrent.ReadOnly = bReadOnly
        chkDefault.ReadOnly = bReadOnly
        cboStartDay.ReadOnly = bReadOnly
        cboEndDay.ReadOnly = bReadOnly
        cboStartMonth.ReadOnly = bReadOnly
        cboEndMonth.ReadOnly = bReadOnly

        mAltAddress = aa
        mUnit = u
        mReadOnly = bReadOnly
        If mAltAddress Is Nothing Then mAltAddress = New AlternateAddress
    End Sub

    Private Sub frmAlternateAddress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With mAltAddress
            txtUnitNumber.Text = .UnitNumber
            txtAddress1.Text = .Address1
            txtAddress2.Text = .Address2
            txtCity.Text = .City
            txtState.Text = .State
            txtZip.Text = .Zip
            txtCountry.Text = .Country
            chkSameAsUnit.Checked = .SameAsUnit
            chkDefault.Checked = .IsDefault
            If .MonthDayStart = "" Then
                cboStartMonth.SelectedIndex = -1
                cboStartDay.SelectedIndex = -1
            Else
                ' A stored value such as "3|14" gives month index 3 and day index 14; any other
                ' number of parts clears both selections.
                Dim vals() As String = .MonthDayStart.Split("|")
                If vals.Length = 2 Then
                    ' The month must be set before the day, because setting the month raises
                    ' cboStartMonth_SelectedIndexChanged, which rebuilds the day list and resets
                    ' it to index 0.
                    cboStartMonth.SelectedIndex = vals(0)
                    cboStartDay.SelectedIndex = vals(1)
                Else
                    cboStartMonth.SelectedIndex = -1
                    cboStartDay.SelectedIndex = -1
                End If
            End If
            If .MonthDayEnd = "" Then
                cboEndMonth.SelectedIndex = -1
                cboEndDay.SelectedIndex = -1
            Else
                Dim vals() As String = .MonthDayEnd.Split("|")
                If vals.Length = 2 Then
                    ' The same month-then-day order applies here, because
                    ' cboEndMonth_SelectedIndexChanged rebuilds the end day list.
                    cboEndMonth.SelectedIndex = vals(0)
                    cboEndDay.SelectedIndex = vals(1)
                Else
                    cboEndMonth.SelectedIndex = -1
                    cboEndDay.SelectedIndex = -1
                End If
            End If
            ' The range counts as in use when either month is selected, unless both ends hold the
            ' "0|0" that Save stores for no range.
            chkUseMonthDayRange.Checked = (cboStartMonth.SelectedIndex >= 0 Or cboEndMonth.SelectedIndex >= 0) And Not (.MonthDayStart = "0|0" And .MonthDayEnd = "0|0")
        End With
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' This one handler covers every editable control, so any change made after loading enables
    ''' Save, unless the form is read-only.
    ''' </summary>
    Private Sub txtUnitNumber_TextChanged(sender As Object, e As EventArgs) Handles txtUnitNumber.TextChanged, txtAddress1.TextChanged, txtAddress2.TextChanged, txtState.TextChanged, txtCity.TextChanged, txtZip.TextChanged, txtCountry.TextChanged, chkSameAsUnit.CheckedChanged, chkDefault.CheckedChanged, chkUseMonthDayRange.CheckedChanged, cboStartDay.SelectedIndexChanged, cboStartDay.SelectedIndexChanged, cboEndDay.SelectedIndexChanged, cboEndDay.SelectedIndexChanged, chkCurrent.CheckedChanged, cboStartMonth.SelectedIndexChanged, cboEndMonth.SelectedIndexChanged
        If Not bIsLoading And Not mReadOnly Then btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Unchecking sets both months to index 0, and through the month handlers both days also go to
    ''' index 0.
    ''' </summary>
    Private Sub chkUseMonthDayRange_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseMonthDayRange.CheckedChanged
        Panel1.Enabled = chkUseMonthDayRange.Checked
        If Not chkUseMonthDayRange.Checked Then
            cboStartMonth.SelectedIndex = 0
            cboEndMonth.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        With mAltAddress
            .UnitNumber = txtUnitNumber.Text
            .Address1 = txtAddress1.Text
            .Address2 = txtAddress2.Text
            .City = txtCity.Text
            .State = txtState.Text
            .Zip = txtZip.Text
            .Country = txtCountry.Text
            .SameAsUnit = chkSameAsUnit.Checked
            .IsDefault = chkDefault.Checked
            If chkUseMonthDayRange.Checked Then
                ' Indexes are stored, not month or day numbers, so month index 2 with day index 9
                ' is saved as "2|9".
                .MonthDayStart = cboStartMonth.SelectedIndex & "|" & cboStartDay.SelectedIndex
                .MonthDayEnd = cboEndMonth.SelectedIndex & "|" & cboEndDay.SelectedIndex
            Else
                ' "0|0" is the marker that Load treats as no range when both ends hold it.
                .MonthDayStart = "0|0"
                .MonthDayEnd = "0|0"
            End If
        End With
        ' An AddressID of 0 means the address has no ID yet, so it is marked Insert; any other ID
        ' is marked Update.
        If mAltAddress.AddressID = 0 Then
            mAltAddress.ObjectState = ObjectStates.Insert
        Else
            mAltAddress.ObjectState = ObjectStates.Update
        End If
        ' Setting DialogResult closes the modal form and reports OK to the code that showed it.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cboStartMonth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStartMonth.SelectedIndexChanged
        Dim nDays As Integer = 0
        ' The day count is chosen by month name, and February gets 29 days so a leap day can be
        ' picked. Any other item leaves nDays at 0 and the day list empty.
        Select Case cboStartMonth.SelectedItem.ToString
            Case "January", "March", "May", "July", "August", "October", "December"
                nDays = 31
            Case "April", "June", "September", "November"
                nDays = 30
            Case "February"
                nDays = 29
        End Select
        ' Rebuilding the list drops the previous day, so every month change resets the day to 1,
        ' which is index 0.
        cboStartDay.Items.Clear()
        For i = 1 To nDays
            cboStartDay.Items.Add(i)
        Next
        ' Setting index 0 here also raises the shared change handler, which enables Save once
        ' loading is done.
        cboStartDay.SelectedIndex = 0
    End Sub

    Private Sub cboEndMonth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboEndMonth.SelectedIndexChanged
        Dim nDays As Integer = 0
        Select Case cboEndMonth.SelectedItem.ToString
            Case "January", "March", "May", "July", "August", "October", "December"
                nDays = 31
            Case "April", "June", "September", "November"
                nDays = 30
            Case "February"
                nDays = 29
        End Select
        cboEndDay.Items.Clear()
        For i = 1 To nDays
            cboEndDay.Items.Add(i)
        Next
        ' The end-day list follows the same rule as the start-day list, so the stored day index
        ' always refers to this rebuilt list.
        cboEndDay.SelectedIndex = 0
    End Sub

    Private Sub chkSameAsUnit_CheckedChanged(sender As Object, e As EventArgs) Handles chkSameAsUnit.CheckedChanged
        ' The unit's fields are copied only when the box becomes checked and a unit was given.
        ' Unchecking leaves the copied text in place.
        If chkSameAsUnit.Checked And Not mUnit Is Nothing Then
            With mUnit
                txtUnitNumber.Text = .UnitNumber
                txtAddress1.Text = .Address1
                txtAddress2.Text = .Address2
                txtCity.Text = .City
                txtState.Text = .State
                txtZip.Text = .Zip
                txtCountry.Text = .Country
            End With
        End If
    End Sub

    Private Sub chkDefault_CheckedChanged(sender As Object, e As EventArgs) Handles chkDefault.CheckedChanged
        ' The prompt appears only when the user checks the box after loading. Answering No
        ' unchecks it, which re-enters this handler with Checked False, so the prompt does not
        ' show a second time.
        If Not bIsLoading AndAlso chkDefault.Checked AndAlso
            MsgBox("There can only be one address marked as 'Default'.  If you proceed, this action will uncheck the default flag on another address (if set)." & vbCrLf & vbCrLf & "Do you want to proceed and set this address as 'Default'?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Default Change") = MsgBoxResult.No Then
            chkDefault.Checked = False
        End If
    End Sub
End Class
