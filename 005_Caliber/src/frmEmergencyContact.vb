' A dialog for editing an emergency contact. The constructor stores the contact it is given, and
' Load copies that contact's fields into the text boxes. Save writes the boxes back into the same
' object and sets DialogResult to OK, and the caller then reads the result through EC. The first
' edit made after loading enables Save.
Imports System.Windows.Forms
Imports AlmeVo
Imports Common_Objects

Public Class frmEmergencyContact
#Region "Variables"
    Dim mCurEC As EmergencyContact
    Dim mState As Enums.FormStates = 0
    ''' <summary>
    ''' Stays True until Load has filled the boxes, so the Text assignments made there do not count
    ''' as user edits.
    ''' </summary>
    Dim bIsLoading As Boolean = True
#End Region
#Region "Properties"
    Public ReadOnly Property EC() As EmergencyContact
        Get
            Return mCurEC
        End Get
    End Property
#End Region
#Region "Constructor"
    Public Sub New(ByVal ec As EmergencyContact)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        mCurEC = ec
    End Sub
#End Region
#Region "Event Handlers"
    Private Sub frmEmergencyContact_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' If no contact was passed in, a blank one is created so that Save has an object to fill
        ' and EC can return it.
        If mCurEC Is Nothing Then
            mCurEC = New EmergencyContact
        End If
        txtName.Text = mCurEC.Name
        txtPrimaryPhone.Text = mCurEC.PrimaryPhone
        txtSecondaryPhone.Text = mCurEC.SecondaryPhone
        txtEmail.Text = mCurEC.Email
        txtRelationship.Text = mCurEC.Relationship
        bIsLoading = False
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        With mCurEC
            .Name = txtName.Text
            .PrimaryPhone = txtPrimaryPhone.Text
            .SecondaryPhone = txtSecondaryPhone.Text
            .Email = txtEmail.Text
            .Relationship = txtRelationship.Text
            ' Only an Untouched contact is marked Modified; any other state is kept as it is.
            If .State = Enums.ObjectStates.Untouched Then .State = Enums.ObjectStates.Modified
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged, txtPrimaryPhone.TextChanged, txtSecondaryPhone.TextChanged, txtEmail.TextChanged, txtRelationship.TextChanged
        ' This block runs at most once, because after the first edit mState is no longer None and
        ' later changes skip it.
        If Not bIsLoading And mState = Enums.FormStates.None Then
            mState = Enums.FormStates.Modified
            btnSave.Enabled = True
        End If
    End Sub
#End Region

End Class
