' Shows a dialog where the caller picks a scope: all or chosen clients, one or more groups of the
' ticked clients, or one unit account within one group. The caller passes the clients DataSet and
' any earlier choice. On Load that choice is restored into the lists and combos. The radio handler
' reshapes the layout and reloads groups and accounts through stored procedures. Ticking clients
' reloads their groups, and picking a group reloads its accounts. Save checks the active mode,
' rewrites the private fields, and the caller reads them through the read-only properties once
' DialogResult is OK.
Imports SharedObjects
Imports ControlsLib
Imports AlmeVo

Public Class frmSelectARParameters

#Region " Constructor Functions "

  ''' <summary>
  ''' With no earlier choice, Clients and Groups return empty lists and UnitAccount returns the [
  ''' none ] placeholder.
  ''' </summary>
  Sub New(ByVal ds As DataSet)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Icon = SharedObjects.Globals.Favicon

    mDS = ds

  End Sub

  ''' <summary>
  ''' The caller's lists are copied item by item, so the form's fields never point at the caller's
  ''' lists. Groups and the unit account are kept only when bAllClients is False; with True they
  ''' stay Nothing.
  ''' </summary>
  Sub New(ByVal ds As DataSet, ByVal lClients As List(Of ComboObj), ByVal lGroups As List(Of ComboObj), ByVal coUnitAccount As ComboObj, ByVal bAllClients As Boolean)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Icon = SharedObjects.Globals.Favicon

    mDS = ds
    If lClients IsNot Nothing Then
      mClients = New List(Of ComboObj)
      For Each coClient As ComboObj In lClients
        mClients.Add(coClient)
      Next
    End If

    mAllClients = bAllClients
    If mAllClients = False Then
      If lGroups IsNot Nothing Then
        mGroups = New List(Of ComboObj)
        For Each coGroup As ComboObj In lGroups
          mGroups.Add(coGroup)
        Next
      End If

      If coUnitAccount IsNot Nothing Then
        ' A new ComboObj carrying the same ID, text and Tag is built rather than keeping the
        ' caller's object.
        mUnitAccount = New ComboObj(coUnitAccount.ID, coUnitAccount.Text)
        mUnitAccount.Tag = coUnitAccount.Tag
      End If
    End If

  End Sub

#End Region

#Region " Variables "

  ''' <summary>
  ''' Must hold a "Clients" table with ClientID and ClientName columns, which LoadClients reads
  ''' during Load.
  ''' </summary>
  Private mDS As DataSet = Nothing
  Private mClients As List(Of ComboObj) = Nothing
  Private mGroups As List(Of ComboObj) = Nothing
  Private mUnitAccount As ComboObj = Nothing
  Private mAllClients As Boolean = False
  ''' <summary>
  ''' Guard read by the client MouseUp and group-combo handlers; while True, they return without
  ''' reloading anything.
  ''' </summary>
  Private bChecking As Boolean = False

#End Region

#Region " Properties "

  ''' <summary>
  ''' Created on first read, so a caller never receives Nothing.
  ''' </summary>
  Public ReadOnly Property Clients() As List(Of ComboObj)
    Get
      If mClients Is Nothing Then
        mClients = New List(Of ComboObj)
      End If
      Return mClients
    End Get
  End Property

  Public ReadOnly Property Groups() As List(Of ComboObj)
    Get
      If mGroups Is Nothing Then
        mGroups = New List(Of ComboObj)
      End If
      Return mGroups
    End Get
  End Property

  ''' <summary>
  ''' With no account chosen this returns ID -1 with Tag 0, and LoadForm treats any ID not above 0
  ''' as no account.
  ''' </summary>
  Public ReadOnly Property UnitAccount() As ComboObj
    Get
      If mUnitAccount Is Nothing Then
        mUnitAccount = New ComboObj(-1, "[ none ]")
        mUnitAccount.Tag = 0
      End If
      Return mUnitAccount
    End Get
  End Property

  Public ReadOnly Property AllClients() As Boolean
    Get
      Return mAllClients
    End Get
  End Property

#End Region

#Region " Methods "

  ''' <summary>
  ''' Clients are loaded first because every later step ticks or looks up items in lists that must
  ''' already be filled.
  ''' </summary>
  Private Function LoadForm(ByRef erMsg As String) As Boolean

    Try

      If LoadClients(erMsg) = False Then Return False

      ' Client IDs are gathered without duplicates, then each list item whose ID is present is
      ' ticked. For example, passed IDs 5, 5, 9 give {5, 9}, and the items with IDs 5 and 9 become
      ' checked.
      Dim ara As New ArrayList
      Dim bUnitAccount As Boolean = False
      If mClients IsNot Nothing Then
        If mClients.Count > 0 Then

          For Each co As ComboObj In mClients
            If ara.Contains(co.ID) = False Then
              ara.Add(co.ID)
            End If
          Next

          If ara.Count > 0 Then
            ' An ID of -1 stands for the all-clients choice that Save returns.
            If ara.Contains(-1) Then mAllClients = True
            For iItem As Integer = 0 To clbClients.Items.Count - 1
              Dim co As ComboObj = CType(clbClients.Items(iItem), ComboObj)
              If ara.Contains(co.ID) Then
                clbClients.SetItemChecked(iItem, True)
              End If
            Next
          End If

          chkClientAll.Checked = mAllClients

        End If
      End If

      ' Setting rdoUnitAccounts.Checked raises CheckedChanged, so ChangeSettings fills cboGroups
      ' from the clients ticked just above. That is why clients are restored before this step.
      If mUnitAccount IsNot Nothing AndAlso mUnitAccount.ID > 0 Then
        rdoUnitAccounts.Checked = True
        bUnitAccount = True
        Dim iGroupID As Integer = 0
        If mGroups IsNot Nothing Then
          If mGroups.Count > 0 Then
            ' Only the first stored group is used, because the group combo holds a single choice.
            iGroupID = mGroups(0).ID
            For Each coGroup As ComboObj In cboGroups.Items
              If coGroup.ID = iGroupID Then
                cboGroups.SelectedItem = coGroup
                Exit For
              End If
            Next
          End If
        End If
        ' Selecting a group raises SelectedIndexChanged, which reloads cboAccount for that group.
        ' The stored account ID is then matched against the fresh list.
        If cboGroups.SelectedItem IsNot Nothing Then
          For Each coAccount As ComboObj In cboAccount.Items
            If coAccount.ID = mUnitAccount.ID Then
              cboAccount.SelectedItem = coAccount
              Exit For
            End If
          Next
        End If
      End If

      'not unit account
      If bUnitAccount = False Then
        If mGroups IsNot Nothing Then
          If mGroups.Count > 0 Then
            ' Checking this radio runs ChangeSettings, which fills clbGroups with the ticked
            ' clients' groups before they are ticked by ID below.
            rdoGroups.Checked = True
            Dim araGroups As New ArrayList
            If mGroups.Count > 0 Then

              For Each co As ComboObj In mGroups
                If araGroups.Contains(co.ID) = False Then
                  araGroups.Add(co.ID)
                End If
              Next

              If araGroups.Count > 0 Then
                For iItem As Integer = 0 To clbGroups.Items.Count - 1
                  Dim co As ComboObj = TryCast(clbGroups.Items(iItem), ComboObj)
                  If co IsNot Nothing AndAlso araGroups.Contains(co.ID) Then
                    clbGroups.SetItemChecked(iItem, True)
                  End If
                Next
              End If

            End If
          End If
        End If
      End If

    Catch ex As Exception
      erMsg = ex.ToString
      Return False
    End Try

    Return True

  End Function

  ''' <summary>
  ''' Runs on each radio CheckedChanged. It enables the all-clients box only in all mode, reflows
  ''' the client list and buttons, shows the panel for the mode, and reloads groups and accounts.
  ''' </summary>
  Private Function ChangeSettings(ByRef erMsg As String) As Boolean

    Try

      chkClientAll.Enabled = rdoAll.Checked
      pnlGroups.Visible = False
      pnlUnitAccounts.Visible = False

      If rdoAll.Checked = True Then
        ' In all mode the client list takes the full height. In the other modes it is shortened so
        ' the group or account panel fits below it, and the two buttons move to stay under the
        ' list.
        clbClients.Size = New Size(293, 344)
        btnCheckAllClient.Location = New Point(12, 385)
        btnUncheckAllClient.Location = New Point(96, 385)
      ElseIf rdoGroups.Checked Then
        ' In groups mode the width follows the form, 32 pixels narrower than it.
        clbClients.Size = New Size(Me.Size.Width - 32, 174)
        btnCheckAllClient.Location = New Point(12, 215)
        btnUncheckAllClient.Location = New Point(96, 215)
      ElseIf rdoUnitAccounts.Checked Then
        clbClients.Size = New Size(293, 242)
        btnCheckAllClient.Location = New Point(12, 295)
        btnUncheckAllClient.Location = New Point(96, 295)
      End If

      If rdoGroups.Checked = True Then
        pnlGroups.Visible = True
      ElseIf rdoUnitAccounts.Checked = True Then
        pnlUnitAccounts.Visible = True
      End If

      If rdoAll.Checked = False Then

        ' Nothing is passed, so no group is pre-ticked. LoadGroups fills either clbGroups or
        ' cboGroups, depending on which radio is checked.
        If LoadGroups(Nothing, erMsg) = False Then Return False

        If rdoUnitAccounts.Checked = True Then
          ' With no group selected the ID stays 0. LoadUnitAccounts only queries when cboGroups
          ' has items.
          Dim iGroupID As Integer = 0
          If cboGroups.SelectedItem IsNot Nothing Then
            iGroupID = CType(cboGroups.SelectedItem, ComboObj).ID
          End If
          If LoadUnitAccounts(iGroupID, 0, erMsg) = False Then Return False
        End If

      End If

    Catch ex As Exception
      erMsg = ex.ToString
      Return False
    End Try

    Return True

  End Function

  ''' <summary>
  ''' Rebuilds the checked list from mDS, which clears any ticks; LoadForm restores them afterwards.
  ''' </summary>
  Private Function LoadClients(ByRef erMsg As String) As Boolean

    Try

      clbClients.Items.Clear()

      Dim co As ComboObj
      For Each dr As DataRow In mDS.Tables("Clients").Rows
        co = New ComboObj(CInt(iNull(dr("ClientID"), 0, True)), sNull(dr("ClientName"), 0, True))
        clbClients.Items.Add(co)
      Next

    Catch ex As Exception
      erMsg = ex.ToString
      Return False
    End Try

    Return True

  End Function

  ''' <summary>
  ''' The target depends on the mode: the checked list in groups mode, the combo in account mode.
  ''' One query runs per ticked client, and that client's groups are sorted and appended. The list
  ''' therefore runs client by client in ticked order, sorted within each client.
  ''' </summary>
  Private Function LoadGroups(ByVal groupIDs As ArrayList, ByRef erMsg As String) As Boolean

    Try

      Dim bUnitAccount As Boolean = False
      If rdoUnitAccounts.Checked = True Then bUnitAccount = True

      If bUnitAccount = False Then
        clbGroups.Items.Clear()
      Else
        cboGroups.Items.Clear()
      End If

      ' With no client ticked, the target list is only cleared.
      If clbClients.CheckedItems.Count > 0 Then

        For Each coClient As ComboObj In clbClients.CheckedItems

          Dim ds As New DataSet
          Dim sSQL As String = "EXEC [LoadGroupsShortByClientID] " & iNull(coClient.ID, 1, True)
          If Not Globals.DT.SelectFill(sSQL, "g", ds, erMsg) Then Return False

          If ds.Tables("g") IsNot Nothing AndAlso ds.Tables("g").Rows.Count > 0 Then

            Dim lGroups As New List(Of ComboObj)
            For Each dr As DataRow In ds.Tables("g").Rows
              Dim co As New ComboObj(CInt(iNull(dr("GroupID"), 0, True)), sNull(dr("GroupName"), 0, True))
              ' Tag keeps the owning ClientID, which Save uses to map chosen groups back to their
              ' clients.
              co.Tag = iNull(dr("ClientID"), 0, True)
              lGroups.Add(co)
            Next
            lGroups.Sort()

            If bUnitAccount = False Then
              For Each co As ComboObj In lGroups
                clbGroups.Items.Add(co)
              Next
            Else
              For Each co As ComboObj In lGroups
                cboGroups.Items.Add(co)
              Next
              If cboGroups.Items.Count > 0 Then
                ' Selecting the first group raises SelectedIndexChanged, which loads that group's
                ' accounts.
                cboGroups.SelectedIndex = 0
              End If
            End If

          End If

        Next

        ' Re-applies earlier choices after the rebuild. In list mode every matching ID is ticked;
        ' in combo mode only the first ID is selected.
        If groupIDs IsNot Nothing Then
          If bUnitAccount = False Then
            If clbGroups.Items.Count > 0 Then
              For iItem As Integer = 0 To clbGroups.Items.Count - 1
                Dim co As ComboObj = CType(clbGroups.Items(iItem), ComboObj)
                If groupIDs.Contains(co.ID) Then
                  clbGroups.SetItemChecked(iItem, True)
                End If
              Next
            End If
          Else
            If groupIDs.Count > 0 Then
              Dim id As Integer = CInt(groupIDs(0))
              For Each co As ComboObj In cboGroups.Items
                If co.ID = id Then
                  cboGroups.SelectedItem = co
                  Exit For
                End If
              Next
            End If
          End If
        End If

      End If

    Catch ex As Exception
      erMsg = ex.ToString
      Return False
    End Try

    Return True

  End Function

  ''' <summary>
  ''' Clears the accounts and, when there are groups, loads those of iGroupID with Tag set to the
  ''' group. The first account is selected, then iAccountID replaces it if above 0; every call in
  ''' this form passes 0.
  ''' </summary>
  Private Function LoadUnitAccounts(ByVal iGroupID As Integer, ByVal iAccountID As Integer, ByRef erMsg As String) As Boolean
    Try

      cboAccount.Items.Clear()

      If cboGroups.Items.Count > 0 Then
        Dim ds As New DataSet
        Dim sSQL As String = "EXEC [LoadAllUnitAccountsShortFromGroupID] " & iNull(iGroupID, 1, True)
        If Not Globals.DT.SelectFill(sSQL, "ua", ds, erMsg) Then Return False

        If ds.Tables("ua") IsNot Nothing Then
          For Each dr As DataRow In ds.Tables("ua").Rows
            Dim co As New ComboObj(CInt(iNull(dr("UnitAccountID"), 0, True)), sNull(dr("AccountNumber"), 0, True))
            co.Tag = iGroupID
            cboAccount.Items.Add(co)
          Next
          If cboAccount.Items.Count > 0 Then
            cboAccount.SelectedIndex = 0
          End If
          If iAccountID > 0 Then
            For Each co As ComboObj In cboAccount.Items
              If co.ID = iAccountID Then
                cboAccount.SelectedItem = co
                Exit For
              End If
            Next
          End If
        End If

      End If
    Catch ex As Exception
      erMsg = ex.ToString
      Return False
    End Try
    Return True
  End Function

  ''' <summary>
  ''' SetItemChecked raises no MouseUp, so groups are not reloaded here; callers do that themselves.
  ''' </summary>
  Private Sub CheckUncheckClients(ByVal bCheck As Boolean)
    For i As Integer = 0 To clbClients.Items.Count - 1
      clbClients.SetItemChecked(i, bCheck)
    Next
  End Sub

  ''' <summary>
  ''' Only the active mode is checked. A message already in erMsg on entry also counts as failure,
  ''' so callers pass an empty string.
  ''' </summary>
  Private Function FormValidation(ByRef erMsg As String) As Boolean
    Try
      If rdoAll.Checked Then
        If chkClientAll.Checked = False AndAlso clbClients.CheckedItems.Count <= 0 Then
          erMsg = "Please select at least one Client."
        End If
      ElseIf rdoGroups.Checked Then
        If clbGroups.CheckedItems.Count <= 0 Then
          erMsg = "Please select at least one Group."
        End If
      ElseIf rdoUnitAccounts.Checked Then
        If cboGroups.SelectedItem Is Nothing Then
          erMsg = "Please select a group."
        End If
        ' This check comes second, so when both combos are empty the account message is the one
        ' shown.
        If cboAccount.SelectedItem Is Nothing Then
          erMsg = "Please select an Owner Account."
        End If
      End If

      If erMsg <> "" Then
        Return False
      End If

    Catch ex As Exception
      erMsg = ex.ToString
      Return False
    End Try
    Return True
  End Function

  ''' <summary>
  ''' All four fields are reset first, so values from an earlier choice or another mode never
  ''' survive into the result.
  ''' </summary>
  Private Function Save(ByRef erMsg As String) As Boolean
    Try
      If FormValidation(erMsg) = False Then Return False

      mClients = Nothing
      mGroups = Nothing
      mUnitAccount = Nothing
      mAllClients = False

      If rdoAll.Checked Then
        mClients = New List(Of ComboObj)
        mAllClients = chkClientAll.Checked
        If mAllClients = True Then
          ' All clients is returned as a single item with ID -1, which LoadForm recognises when
          ' the dialog is reopened.
          Dim coClient As New ComboObj(-1, "All Clients")
          mClients.Add(coClient)
        Else
          For Each coClient As ComboObj In clbClients.CheckedItems
            mClients.Add(coClient)
          Next
        End If
      ElseIf rdoGroups.Checked Then
        mClients = New List(Of ComboObj)
        mGroups = New List(Of ComboObj)
        Dim aClientID As New ArrayList
        For Each coGroup As ComboObj In clbGroups.CheckedItems
          mGroups.Add(coGroup)
          If aClientID.Contains(CInt(coGroup.Tag)) = False Then
            aClientID.Add(CInt(coGroup.Tag))
          End If
        Next
        ' Clients are reduced to those owning at least one ticked group, matched through the group
        ' Tag. For example, with clients 3 and 7 ticked and only groups of client 7 ticked,
        ' Clients holds just client 7.
        If aClientID.Count > 0 Then
          For Each coClient As ComboObj In clbClients.CheckedItems
            If aClientID.Contains(coClient.ID) Then
              mClients.Add(coClient)
            End If
          Next
        End If
      ElseIf rdoUnitAccounts.Checked Then
        mClients = New List(Of ComboObj)
        mGroups = New List(Of ComboObj)
        Dim coGroup As ComboObj = Nothing
        Dim coUnitAccount As ComboObj = Nothing
        coUnitAccount = TryCast(cboAccount.SelectedItem, ComboObj)
        coGroup = TryCast(cboGroups.SelectedItem, ComboObj)
        If coUnitAccount IsNot Nothing AndAlso coGroup IsNot Nothing Then
          mUnitAccount = coUnitAccount
          mGroups.Add(coGroup)
          ' Only the ticked client whose ID equals the group's Tag is kept, giving at most one
          ' client.
          For Each coClient As ComboObj In clbClients.CheckedItems
            If coClient.ID = CInt(coGroup.Tag) Then
              mClients.Add(coClient)
              Exit For
            End If
          Next
        End If
      End If

    Catch ex As Exception
      erMsg = ex.ToString
      Return False
    End Try
    Return True
  End Function

#End Region

#Region " Events "

  Private Sub frmSelectARParameters_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Dim erMsg As String = ""
    If LoadForm(erMsg) = False Then
      MsgBox(erMsg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End If
  End Sub

  Private Sub rdoShared_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoAll.CheckedChanged, rdoGroups.CheckedChanged, rdoUnitAccounts.CheckedChanged
    Dim erMsg As String = ""
    If ChangeSettings(erMsg) = False Then
      MsgBox(erMsg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End If
  End Sub

  ''' <summary>
  ''' Runs after a click in the client list, when the tick has changed. The current group ticks, or
  ''' the combo's group, are captured as IDs so LoadGroups can rebuild and re-apply them. In all
  ''' mode groups are not shown, so nothing is done.
  ''' </summary>
  Private Sub clbClients_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles clbClients.MouseUp
    If bChecking Then Return
    If rdoAll.Checked Then Return
    Dim ara As New ArrayList
    If rdoGroups.Checked Then
      For iItem As Integer = 0 To clbGroups.Items.Count - 1
        If clbGroups.GetItemChecked(iItem) Then
          Dim co As ComboObj = CType(clbGroups.Items(iItem), ComboObj)
          ara.Add(co.ID)
        End If
      Next
    ElseIf rdoUnitAccounts.Checked Then
      If cboGroups.SelectedItem IsNot Nothing Then
        ara.Add(CType(cboGroups.SelectedItem, ComboObj).ID)
      End If
    End If
    Dim erMsg As String = ""
    If LoadGroups(ara, erMsg) = False Then
      MsgBox(erMsg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End If
  End Sub

  Private Sub cboGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGroups.SelectedIndexChanged
    If bChecking Then Return
    If cboGroups.SelectedItem Is Nothing Then Return
    Dim iGroupID As Integer = 0
    iGroupID = CType(cboGroups.SelectedItem, ComboObj).ID
    Dim erMsg As String = ""
    If LoadUnitAccounts(iGroupID, 0, erMsg) = False Then
      MsgBox(erMsg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End If
  End Sub

  Private Sub chkClientAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkClientAll.CheckedChanged
    ' With all clients chosen, individual ticks do not matter, so the list is locked.
    clbClients.Enabled = Not chkClientAll.Checked
  End Sub

  Private Sub chkClientAll_EnabledChanged(sender As Object, e As EventArgs) Handles chkClientAll.EnabledChanged
    ' When the box is disabled (groups or account mode), the list is unlocked even if the box is
    ' still ticked, so clients can be picked for their groups.
    If chkClientAll.Enabled = False Then
      clbClients.Enabled = True
    Else
      clbClients.Enabled = Not chkClientAll.Checked
    End If
  End Sub

  Private Sub btnCheckAllClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckAllClient.Click
    CheckUncheckClients(True)
    ' Reload the groups for the newly ticked clients, keeping the current group choices.
    clbClients_MouseUp(clbClients, Nothing)
  End Sub

  Private Sub btnUncheckAllClient_Click(sender As Object, e As EventArgs) Handles btnUncheckAllClient.Click
    ' With no client ticked, no groups or accounts apply, so all dependent lists are emptied.
    CheckUncheckClients(False)
    clbGroups.Items.Clear()
    cboGroups.Items.Clear()
    cboAccount.Items.Clear()
  End Sub

  Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
    Dim erMsg As String = ""
    If Save(erMsg) = False Then
      MsgBox(erMsg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
      ' On failure the dialog stays open. DialogResult is set, and the modal form closed, only
      ' after a successful Save.
      Return
    End If
    DialogResult = Windows.Forms.DialogResult.OK
  End Sub

  Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    ' Save is not run, so the properties keep the values given to the constructor.
    DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

#End Region

End Class
