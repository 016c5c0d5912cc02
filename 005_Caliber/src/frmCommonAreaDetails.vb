' Shows one common area in a dialog for viewing or editing. The two-argument constructor takes an
' existing object and an edit flag. The parameterless one leaves it empty, so Load creates a blank
' one. Save copies the controls into the object and saves it, and callers then read it through
' CommonAreaObject. ReloadUnit swaps another object into an open form.
Imports AlmeVo
Imports ThemeTools
Imports Log = AlmeVo.Log
Imports Common_Objects
Public Class frmCommonAreaDetails
    Private curCA As CommonArea
    ''' <summary>
    ''' Starts True, so the form is read-only unless a constructor clears it.
    ''' </summary>
    Dim bIsReadOnly As Boolean = True

    Public Sub New(ByRef ca As CommonArea, IsEditable As Boolean)
        MyBase.New()
        Me.InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        bIsReadOnly = Not IsEditable


        curCA = ca
    End Sub
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        bIsReadOnly = False
        curCA = Nothing
    End Sub

    Private Sub frmCommonAreaDetails_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Only a passed-in object goes through LoadCommonAreas, so the read-only and role checks
        ' apply to it and not to a new one.
        If curCA Is Nothing Then
            ' If the common area object is nothing, then we want to set a new one.
            curCA = New CommonArea()
        Else
            ' If the common area has been passed in, then we want to load it.
            LoadCommonAreas()
        End If
    End Sub

    Private Sub LoadCommonAreas()

        With curCA
            txtName.Text = .Name
            txtDescription.Text = .Description
            chkHideFromOwners.Checked = .HideFromOwners
            chkHideFromClientContacts.Checked = .HideFromClientContacts
        End With

        ' The form locks when opened read-only or when the user holds neither role property, so an
        ' editable form still locks for a user lacking both.
        If bIsReadOnly Or Not (SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Common Area Details") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Common Area List")) Then
            SharedObjects.Functions.RecurseReadonlyControls(Me, btnCancel)
            btnCancel.Text = "Close"
            btnSave.Visible = False
        End If


    End Sub

    Public ReadOnly Property CommonAreaObject() As CommonArea
        Get
            Return curCA
        End Get
    End Property

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim sErrorMessage As String = ""

        With curCA
            .Name = sNull(txtName.Text)
            .Description = txtDescription.Text
            .HideFromOwners = chkHideFromOwners.Checked
            .HideFromClientContacts = chkHideFromClientContacts.Checked
            ' Without a current group, the object keeps the ClientID and GroupID it already had.
            If Globals.gCore.CurrentGroup IsNot Nothing Then
                .ClientID = Globals.gCore.CurrentGroup.ClientID
                .GroupID = Globals.gCore.CurrentGroup.ID
            End If

            .Save(sErrorMessage)
            ' An empty message means success. Otherwise the error is shown and the dialog stays
            ' open for correction.
            If String.IsNullOrEmpty(sErrorMessage) Then
                Me.DialogResult = DialogResult.OK
            Else
                MessageBox.Show(sErrorMessage)
            End If
        End With
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Public Sub ReloadUnit(ByRef ca As CommonArea)
        curCA = ca
        LoadCommonAreas()

    End Sub

    Private Sub frmCommonAreaDetails_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
