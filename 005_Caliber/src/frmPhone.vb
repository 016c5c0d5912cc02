''' <summary>
''' Dialog that edits one phone record in place. The constructor takes the record (or creates a
''' blank one when given Nothing), the list of people and a read-only flag. Load fills the type and
''' person combos, then copies the record's values into the controls. Change events enable Save only
''' after loading has finished and only when the form is editable. Save validates, writes the
''' control values back into the same Phone object, marks it new or dirty according to its ID, and
''' closes with OK, while Cancel closes without writing. Callers read NewPhone to get the record
''' back, which returns it only when it has no ID yet.
''' </summary>
Public Class frmPhone
    Private mPhone As CommonClasses.Phone
    ''' <summary>
    ''' Stays True until Load has filled every control, so the change handler ignores the events
    ''' raised while filling.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private mReadOnly As Boolean = False
    Private People As New List(Of Common_Objects.ListItem)
    Private PhoneTypes As String() = Globals.gPhoneTypes

    Public ReadOnly Property NewPhone As CommonClasses.Phone
        Get
            ' A PhoneID of zero marks a record not yet stored, so only such records are handed
            ' back; for an existing record this returns Nothing, since that record is edited in
            ' place.
            Return If(mPhone.PhoneID = 0, mPhone, Nothing)
        End Get
    End Property

    Sub New(ByRef p As CommonClasses.Phone, ByVal PersonList As List(Of Common_Objects.ListItem), Optional ByVal bReadOnly As Boolean = False)

        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon

        txtAreaCode.ReadOnly = bReadOnly
        txtNumber.ReadOnly = bReadOnly
        txtExtension.ReadOnly = bReadOnly
        cboType.ReadOnly = bReadOnly
        cboPerson.ReadOnly = bReadOnly
        chkPrimary.ReadOnly = bReadOnly
        chkSecondary.ReadOnly = bReadOnly

        mPhone = p
        mReadOnly = bReadOnly
        People = PersonList

        ' The null check comes after the assignment, so Load and Save always have an object to
        ' read and write.
        If mPhone Is Nothing Then mPhone = New CommonClasses.Phone()
    End Sub

    Private Sub frmPhone_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.LoadTypes()
        Me.LoadPeople()

        Me.txtAreaCode.Text = mPhone.AreaCode
        Me.txtNumber.Text = mPhone.Number
        Me.txtExtension.Text = mPhone.Extension

        ' Selects the type whose name matches the record's; with no match, the first item selected
        ' by LoadTypes stays selected.
        For Each Type As String In Me.cboType.Properties.Items
            If mPhone.PhoneTypeName = Type Then
                Me.cboType.SelectedItem = Type
                Exit For
            End If
        Next

        For Each Person As Common_Objects.ListItem In Me.cboPerson.Properties.Items
            ' Matches the person by comparing the record's NameOption, taken as an integer, with
            ' each item's Value; with no match, the first person stays selected.
            If CType(mPhone.NameOption, Int32) = CInt(Person.Value) Then
                Me.cboPerson.SelectedItem = Person
                Exit For
            End If
        Next

        Me.chkPrimary.Checked = mPhone.IsPrimary
        Me.chkSecondary.Checked = mPhone.IsSecondary

        bIsLoading = False
    End Sub

    Private Sub LoadTypes()
        Me.cboType.Properties.Items.Clear()
        For Each Type As String In PhoneTypes
            Me.cboType.Properties.Items.Add(Type)
        Next
        If Me.cboType.Properties.Items.Count > 0 Then Me.cboType.SelectedIndex = 0
    End Sub

    Private Sub LoadPeople()
        Me.cboPerson.Properties.Items.Clear()
        For Each Person As Common_Objects.ListItem In People
            Me.cboPerson.Properties.Items.Add(Person)
        Next
        If Me.cboPerson.Properties.Items.Count > 0 Then Me.cboPerson.SelectedIndex = 0
    End Sub

    Private Sub txtAreaCode_TextChanged(sender As Object, e As EventArgs) Handles txtAreaCode.TextChanged, _
    txtNumber.TextChanged, txtExtension.TextChanged, chkPrimary.CheckedChanged, chkSecondary.CheckedChanged, _
    cboType.SelectedIndexChanged, cboPerson.SelectedIndexChanged
        ' Ignores events raised while Load fills the controls, and keeps Save disabled in
        ' read-only mode.
        If Not bIsLoading And Not mReadOnly Then
            btnSave.Enabled = True
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If IsValidated() Then
            mPhone.AreaCode = txtAreaCode.Text
            mPhone.Number = txtNumber.Text
            mPhone.Extension = txtExtension.Text
            ' The stored type is the one-based position in the combo, so the order of PhoneTypes
            ' decides the number saved; for example, the third entry (index 2) is saved as 3.
            mPhone.PhoneType = cboType.SelectedIndex + 1
            mPhone.PhoneTypeName = CStr(cboType.SelectedItem)
            mPhone.NameOption = CType(CInt(CType(Me.cboPerson.SelectedItem, Common_Objects.ListItem).Value), AlmeVo.Enums.NameOptions)
            mPhone.NameOptionName = CType(Me.cboPerson.SelectedItem, Common_Objects.ListItem).Text
            mPhone.IsPrimary = chkPrimary.Checked
            mPhone.IsSecondary = chkSecondary.Checked

            ' An ID of zero means the record is new; any other ID marks an existing record as
            ' changed.
            If mPhone.PhoneID = 0 Then
                mPhone.State = AlmeVo.Enums.ObjectStates.cNew
            Else
                mPhone.State = AlmeVo.Enums.ObjectStates.cDirty
            End If

            ' Setting DialogResult closes the modal dialog; when validation fails, the form stays
            ' open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Function IsValidated() As Boolean
        ' Checks run in order and stop at the first failure, focusing the control at fault; the
        ' area code and extension may be left empty.
        If txtNumber.Text = "" Then
            MsgBox("You must enter a number before you can save this record. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtNumber.Focus()
            Return False
        ElseIf cboType.SelectedItem Is Nothing Then
            MsgBox("You must select a phone type before you can save this record. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboType.Focus()
            Return False
        ElseIf Me.cboPerson.SelectedItem Is Nothing Then
            MsgBox("You must select a person associated with this phone number before you can save this record. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboPerson.Focus()
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
