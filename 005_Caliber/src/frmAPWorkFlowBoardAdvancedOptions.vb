' A dialog edits a board's advanced options: a threshold amount and either all accounts or a
' chosen set of accounts. The object passed to the constructor is shown on load and filled back in
' on save, or a new one is made for the current client if none was given. The account list is
' loaded from the database only when selected-accounts mode is first turned on.
Imports ControlsLib
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports AlmeVo

Public Class frmAPWorkFlowBoardAdvancedOptions

  Dim curBAO As Common_Objects.BoardAdvancedOptions
  Public Sub New(ByRef bao As Common_Objects.BoardAdvancedOptions)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    Me.Icon = SharedObjects.Globals.Favicon

    ' Add any initialization after the InitializeComponent() call.

    curBAO = bao

  End Sub

  Private Sub frmAPWorkFlowBoardAdvancedOptions_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    ' With no options object, the form opens with its designer defaults.
    If curBAO IsNot Nothing Then
      With curBAO
        txtThresholdAmount.Text = FormatCurrency(curBAO.Threshold)
        If .AllAccounts Then
          clstAccounts.Items.Clear()
          rAllAccounts.Checked = True
        Else
          ' When this changes the radio's state, its CheckedChanged handler fills the account list
          ' before the loop below ticks the saved IDs.
          rSelectedAccounts.Checked = True
          For i As Integer = 0 To clstAccounts.Items.Count - 1
            Dim accountID As Integer = CType(CType(clstAccounts.Items(i), Common_Objects.ListItem).Value, Integer)
            If .SelectedAccounts.Contains(accountID) Then
              clstAccounts.SetItemChecked(i, True)
            End If
          Next
        End If

      End With
    End If

  End Sub

  Private Sub LoadAccounts()

    Dim strError As String = ""
    Dim rstTemp As DataSet = New DataSet
    Dim strSQL As String = ""

    clstAccounts.Items.Clear()

    ' The client ID goes into the stored procedure call. If the fill fails, the list stays empty.
    strSQL = "EXEC LoadChartOfAccountsShort " & xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1, True)

    If DT.SelectFill(strSQL, "Accounts", rstTemp, strError) = True Then
      For Each rw As DataRow In rstTemp.Tables("Accounts").Rows
        clstAccounts.Items.Add(New ListItem(xNullFunctions.sNull(rw.Item("DisplayName"), 0, True), xNullFunctions.iNull(rw.Item("AccountID"), 0, True)))
      Next
    End If

  End Sub

  Private Sub rSelectedAccounts_CheckedChanged(sender As Object, e As System.EventArgs) Handles rSelectedAccounts.CheckedChanged
    clstAccounts.Enabled = rSelectedAccounts.Checked

    ' The list is loaded once and then reused, so switching modes keeps the user's ticks.
    If rSelectedAccounts.Checked And clstAccounts.Items.Count = 0 Then
      LoadAccounts()
    End If

  End Sub

  Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click

    Dim strError As String = ""

    If curBAO Is Nothing Then
      curBAO = New Common_Objects.BoardAdvancedOptions
      curBAO.ClientID = gCore.CurrentClient.ClientID
    End If
    With curBAO
      .Threshold = xNullFunctions.decNull(txtThresholdAmount.Text)
      .AllAccounts = rAllAccounts.Checked
      If .SelectedAccounts Is Nothing Then .SelectedAccounts = New ArrayList
      ' The list is refilled from scratch, so all-accounts mode saves an empty selection.
      .SelectedAccounts.Clear()
      If rSelectedAccounts.Checked Then
        For Each li As ListItem In clstAccounts.Items
          If clstAccounts.GetItemChecked(clstAccounts.Items.IndexOf(li)) Then
            .SelectedAccounts.Add(li.Value)
          End If
        Next
      End If

    End With

    curBAO.Save(strError)
    ' On error the dialog stays open with the user's entries intact.
    If strError <> "" Then
      MessageBox.Show(strError, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Sub
    End If
    Me.DialogResult = DialogResult.OK

  End Sub

  Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
    Me.DialogResult = DialogResult.Cancel
  End Sub

  Private Sub txtThresholdAmount_Leave(sender As Object, e As System.EventArgs) Handles txtThresholdAmount.Leave
    ' Text that is not numeric is left as typed, and on save decNull decides its value.
    If IsNumeric(txtThresholdAmount.Text) Then
      txtThresholdAmount.Text = FormatCurrency(txtThresholdAmount.Text)
    End If
  End Sub

  Private Sub frmAPWorkFlowBoardAdvancedOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    ThemeTools.PaintGradient(Me.ClientRectangle, e)
  End Sub
End Class
