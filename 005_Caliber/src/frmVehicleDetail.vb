''' <summary>
''' A dialog for editing one vehicle that belongs to a unit account. On load it fills the
''' primary-user combo from a stored procedure. It then copies an existing vehicle's fields into the
''' text boxes and selects its user, or creates a blank vehicle if none was passed. Save checks the
''' year, writes the boxes back into that same vehicle object and calls its Save. It sets
''' DialogResult to OK only when that Save succeeds, so the caller can read the edited object
''' afterwards.
''' </summary>
Public Class frmVehicleDetail
  Private mCurUnitAccount As Common_Objects.UnitAccount
  Private mCurVehicle As Common_Objects.Vehicle

#Region "Constructors"
  Public Sub New(ua As Common_Objects.UnitAccount)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.Icon = SharedObjects.Globals.Favicon

    ' The vehicle stays Nothing here, and Load creates a new one.
    mCurUnitAccount = ua

  End Sub

  Public Sub New(ua As Common_Objects.UnitAccount, v As Common_Objects.Vehicle)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.Icon = SharedObjects.Globals.Favicon

    mCurUnitAccount = ua
    mCurVehicle = v
  End Sub
#End Region

  Private Sub frmVehicleDetail_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    LoadPrimaryUsers()

    If mCurVehicle IsNot Nothing Then
      With mCurVehicle
        txtMake.Text = .Make
        txtModel.Text = .Model
        ' A stored year of 0 shows as an empty box, so an unset year is not displayed as "0".
        txtYear.Text = IIf(.Year = 0, "", .Year)
        txtColor.Text = .Color
        txtLicense.Text = .License
        txtState.Text = .State
        txtSticker.Text = .Sticker
        txtParkingSpace.Text = .ParkingSpace
        ' The match compares contact, name option and family member, because the list items are
        ' objects built from query rows rather than the vehicle's own primary user. If none
        ' matches, nothing is selected.
        For Each pu As Common_Objects.VehiclePrimaryUser In cboPrimaryUsers.Items
          If pu.ContactID = .PrimaryUser.ContactID And
          pu.NameOption = .PrimaryUser.NameOption And
          pu.FamilyMemberID = .PrimaryUser.FamilyMemberID Then
            cboPrimaryUsers.SelectedItem = pu
            Exit For
          End If
        Next
      End With

    Else 'this is not an existing vehicle, its a new vehicle
      ' Creating the object here means the Save handler always has a vehicle to fill.
      mCurVehicle = New Common_Objects.Vehicle
      txtMake.Text = ""
      txtModel.Text = ""
      txtYear.Text = ""
      txtColor.Text = ""
      txtLicense.Text = ""
      txtState.Text = ""
      txtSticker.Text = ""
      txtParkingSpace.Text = ""

    End If
  End Sub
  Private Sub LoadPrimaryUsers()
    Dim sql As String = ""
    Dim ds As New DataSet
    Dim msg As String = ""

    cboPrimaryUsers.Items.Clear()
    ' Falls back to the global current unit account when none was passed in. If both are Nothing,
    ' the list stays empty.
    If mCurUnitAccount Is Nothing AndAlso Globals.gCore.CurrentUnitAccount IsNot Nothing Then
      mCurUnitAccount = Globals.gCore.CurrentUnitAccount
    End If

    If mCurUnitAccount IsNot Nothing Then
      sql = "EXEC LoadAllPossibleNamesFromUnitAccountID " & AlmeVo.xNullFunctions.iNull(mCurUnitAccount.ID, 1, True)

      ' If the query fails, the message is shown and the list holds only the vehicle's current primary user, if any.
      If Globals.DT.SelectFill(sql, "Users", ds, msg) Then
        For Each r In ds.Tables("Users").Rows
          cboPrimaryUsers.Items.Add(New Common_Objects.VehiclePrimaryUser(r))
        Next
      Else
        MsgBox(msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        If mCurVehicle IsNot Nothing AndAlso mCurVehicle.PrimaryUser IsNot Nothing Then
          cboPrimaryUsers.Items.Add(mCurVehicle.PrimaryUser)
        End If
      End If
    End If
  End Sub


  Private Function ValidateInfo(ByRef erMsg As String) As Boolean
    Try
      Dim isErr As Boolean = False
      Dim yrText As String = ""
      Dim yrInt As Integer = 0

      'year
      yrText = txtYear.Text

      If yrText.Length > 0 Then
        ' An empty year passes, while a non-empty one must be exactly four digits and at least
        ' 1800. For example, "1995" passes, "95" fails on length, "1750" fails on range and "abcd"
        ' fails to parse.
        If Integer.TryParse(yrText, yrInt) AndAlso yrText.Length = 4 Then
          If yrInt < 1800 Then
            isErr = True
          End If
        Else
          isErr = True
        End If

        If isErr Then
          erMsg = "Please enter a valid year (4 digits or none)."
          Return False
        End If
      End If

    Catch ex As Exception
      ' Any unexpected error is reported as a failed validation, with the full exception text as
      ' the message.
      erMsg = ex.ToString
      Return False
    End Try

    Return True
  End Function

  Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
    Dim erMsg As String = ""

    If Not ValidateInfo(erMsg) Then
      MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
      Exit Sub
    End If

    With mCurVehicle
      .UnitAccountID = mCurUnitAccount.ID
      .Make = txtMake.Text
      .Model = txtModel.Text
      .Year = AlmeVo.xNullFunctions.iNull(txtYear.Text, 0, True)
      .Color = txtColor.Text
      .License = txtLicense.Text
      .State = txtState.Text
      .Sticker = txtSticker.Text
      .ParkingSpace = txtParkingSpace.Text
      If cboPrimaryUsers.SelectedItem IsNot Nothing Then
        .PrimaryUser = CType(cboPrimaryUsers.SelectedItem, Common_Objects.VehiclePrimaryUser)
      Else
        ' With no selection, the vehicle gets an empty primary-user object rather than Nothing.
        .PrimaryUser = New Common_Objects.VehiclePrimaryUser
      End If
      ' If Save returns False, the dialog stays open and DialogResult is left unchanged.
      If Not .Save(erMsg) Then Exit Sub
    End With
    ' Setting DialogResult on a modally shown form closes it and returns this value to the caller.
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub

  Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub frmVehicleDetail_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
    ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
  End Sub

End Class
