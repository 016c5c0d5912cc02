' Edits one email address record in a modal dialog. The constructor stores the passed record, or a
' blank one, with the person list and locks the editors when read-only. Load fills both combos and
' copies the record into the controls. Save validates, writes the controls back into that same
' record object, marks it new or edited, and closes with OK. A record passed in as Nothing is only
' reachable afterwards through NewEmail.
Imports System.ComponentModel
Imports EmailValidation
Imports AlmeVo
Imports AlmeVo.Enums
Imports Common_Objects
Imports SharedObjects
Imports System.Windows.Forms

Public Class frmEmail

    Private mEmail As CommonClasses.EmailAddress
    ''' <summary>
    ''' Stays True until Load has filled every control, so change events raised while filling are
    ''' not treated as user edits.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private mReadOnly As Boolean = False
    ''' <summary>
    ''' Returns the record only while EmailID is 0, meaning it has no stored ID yet; an existing
    ''' record gives Nothing.
    ''' </summary>
    Public ReadOnly Property NewEmail As CommonClasses.EmailAddress
        Get
            If mEmail.EmailID = 0 Then
                Return mEmail
            Else
                Return Nothing
            End If
        End Get
    End Property
    Private People As New List(Of ListItem)
    ''' <summary>
    ''' Order matters: Save casts SelectedIndex straight to Enums.EmailTypes, so "Personal" maps to
    ''' 0 and "Work" to 1.
    ''' </summary>
    Private EmailTypes() As String = {"Personal", "Work"}

    Public Sub New(ByRef ea As CommonClasses.EmailAddress, PersonList As List(Of ListItem), Optional bReadOnly As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon

        txtEmail.ReadOnly = bReadOnly
        cboType.ReadOnly = bReadOnly
        cboPerson.ReadOnly = bReadOnly
        chkPrimary.ReadOnly = bReadOnly
        chkSecondary.ReadOnly = bReadOnly
        chkUseInMailMatrix.ReadOnly = bReadOnly
        btnSave.Enabled = Not (bReadOnly)

        mEmail = ea
        mReadOnly = bReadOnly
        People = PersonList
        ' The ByRef argument is not reassigned here, so the caller's variable stays Nothing and
        ' must use NewEmail.
        If mEmail Is Nothing Then mEmail = New CommonClasses.EmailAddress
    End Sub

    Private Sub frmEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadTypes()
        LoadPeople()

        txtEmail.Text = mEmail.Email

        ' Matches by type name; if none matches, the index 0 set by LoadTypes ("Personal") remains
        ' selected.
        For Each et As String In cboType.Properties.Items
            If mEmail.EmailTypeName = et Then
                cboType.SelectedItem = et
                Exit For
            End If
        Next

        For Each p As ListItem In cboPerson.Properties.Items
            ' Compares numerically, so CInt throws if an item's Value is not numeric text.
            If CInt(mEmail.NameOption) = CInt(p.Value) Then
                cboPerson.SelectedItem = p
                Exit For
            End If
        Next

        chkPrimary.Checked = mEmail.IsPrimary
        chkSecondary.Checked = mEmail.IsSecondary
        chkUseInMailMatrix.Checked = mEmail.UseInMailMatrix

        bIsLoading = False
    End Sub

    Private Sub LoadTypes()
        cboType.Properties.Items.Clear()
        For Each et In EmailTypes
            cboType.Properties.Items.Add(et)
        Next
        If cboType.Properties.Items.Count > 0 Then cboType.SelectedIndex = 0
    End Sub

    Private Sub LoadPeople()
        cboPerson.Properties.Items.Clear()
        For Each p As ListItem In People
            cboPerson.Properties.Items.Add(p)
        Next
        If cboPerson.Properties.Items.Count > 0 Then cboPerson.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' One handler for all six editors re-enables Save on any change after loading, unless
    ''' read-only.
    ''' </summary>
    Private Sub txtEmail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.TextChanged, cboPerson.SelectedIndexChanged, cboType.SelectedIndexChanged, chkPrimary.CheckedChanged, chkSecondary.CheckedChanged, chkUseInMailMatrix.CheckedChanged
        If (Not bIsLoading) And (mReadOnly = False) Then btnSave.Enabled = True
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If IsValidated() = False Then Exit Sub

        mEmail.Email = txtEmail.Text
        ' Relies on the combo order matching the enum, as set up in EmailTypes.
        mEmail.EmailType = CType(cboType.SelectedIndex, Enums.EmailTypes)

        ' With an empty person list nothing is selected, the cast yields Nothing and reading Value
        ' throws; the catch then stores NameOption 0 and an empty name.
        Try
            mEmail.NameOption = CType(CInt(CType(cboPerson.SelectedItem, ListItem).Value), NameOptions)
            mEmail.NameOptionName = CType(cboPerson.SelectedItem, ListItem).Text
        Catch ex As Exception
            mEmail.NameOption = CType(0, NameOptions)
            mEmail.NameOptionName = ""
        End Try

        mEmail.IsPrimary = chkPrimary.Checked
        mEmail.IsSecondary = chkSecondary.Checked
        mEmail.UseInMailMatrix = chkUseInMailMatrix.Checked
        
        ' An EmailID of 0 means the record has not been stored yet.
        If mEmail.EmailID = 0 Then
            mEmail.State = ObjectStates.NewState
        Else
            mEmail.State = ObjectStates.Edited
        End If

        ' Setting DialogResult closes the modal dialog and returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Function IsValidated() As Boolean
        If txtEmail.Text = "" Then
            MsgBox("You must enter an email address before you can save this record. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtEmail.Focus()
            Return False
        End If

        If EmailValidator.Validate(txtEmail.Text, False, False) = False Then
            MsgBox("You must enter a valid email address before you can save this record. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtEmail.Focus()
            Return False
        End If

        If cboType.SelectedItem Is Nothing Then
            MsgBox("You must select an email type before you can save this record. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboType.Focus()
            Return False
        End If

        If cboPerson.SelectedItem Is Nothing Then
            ' A person is only required when there are people to choose from; otherwise Save falls
            ' back to NameOption 0.
            If People.Count > 0 Then
                MsgBox("You must select a person associated with this email before you can save this record. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                cboPerson.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
