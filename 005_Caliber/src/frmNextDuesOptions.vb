' Runs the stored UpdateNextDuesAmounts procedure over a chosen date range for the current client,
' one unit account, all active clients or a checked subset of clients. The constructor preselects
' the scope radio button, Load fills the client list and default dates, and the Update button
' validates before dispatching through RunUpdate to the per-client or per-unit-account runner.
' Each run builds one EXEC statement and sends it through DT.ExecuteSQL. The unit account ID
' passed to the constructor is kept in mUAID for the unit-account run.
Imports AlmeVo.xNullFunctions
Imports Common_Objects
Imports ToolTips

Public Class frmNextDuesOptions
    Private mUAID As Integer
    Public Sub New(ByVal opt As DuesOptions, ByVal UnitAccountID As Integer)
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'This call brings the Caliber favicon to the top left corner.
        Me.Icon = SharedObjects.Globals.Favicon

        'Add any initialization after the InitializeComponent() call.
        mUAID = UnitAccountID
        ' Any value not matched below, including SelectedClients, falls to Case Else; AllClients
        ' also locks out the two narrower scopes so the user cannot pick them.
        Select Case opt
            Case DuesOptions.ThisClient
                rThisClient.Checked = True
            Case DuesOptions.ThisUnitAccount
                rThisUnitAccount.Checked = True
            Case DuesOptions.AllClients
                rAllClients.Checked = True
                rThisClient.Enabled = False
                rThisUnitAccount.Enabled = False
            Case Else
                rSelectedClients.Checked = True
        End Select
    End Sub
    Private Sub frmNextDuesOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Set up initial dates
        LoadClients()
        ' Start is midnight on the first of next month, e.g. on 15 March it becomes 1 April 00:00.
        ' Setting it fires dpStart_ValueChanged before dpEnd is assigned on the next line.
        dpStart.Value = New Date(DateAdd(DateInterval.Month, 1, Now).Year, DateAdd(DateInterval.Month, 1, Now).Month, 1, 0, 0, 0)
        ' End is one minute before the first of the following month, e.g. 30 April 23:59.
        dpEnd.Value = DateAdd(DateInterval.Minute, -1, DateAdd(DateInterval.Month, 1, dpStart.Value))

    End Sub
    Private Sub LoadClients()

        'Load all active clients
        clstClients.Items.Clear()
        ' Only active clients are listed, so the all-clients run below also covers only active
        ' clients.
        For Each client As Common_Objects.Client In gCore.Clients
            If client.IsActive Then
                clstClients.Items.Add(client)
            End If
        Next
    End Sub
    Private Sub RunUpdate()

        If rThisClient.Checked Then
            'Update for this client
            RunUpdateForClient(gCore.CurrentClient.ClientID)
        ElseIf rThisUnitAccount.Checked Then
            'Update for this unit account
            RunUpdateForUnitAccount()
        ElseIf rAllClients.Checked Then
            'Update for All clients
            For Each client As Common_Objects.Client In clstClients.Items
                ' Each client runs separately, so one failure shows its own message and the loop
                ' continues.
                RunUpdateForClient(client.ClientID)
            Next
        Else
            'Update for selected client(s)
            For i As Integer = 0 To clstClients.Items.Count - 1
                If clstClients.GetItemChecked(i) Then
                    Dim client As Common_Objects.Client
                    client = DirectCast(clstClients.Items.Item(i), Common_Objects.Client)
                    RunUpdateForClient(client.ClientID)
                End If
            Next
        End If

    End Sub
    Private Sub RunUpdateForClient(ByVal cID As Integer)

        'Set up sql and variables
        Dim strReturn As String = ""
        ' The date text plus a noon time is converted implicitly to Date, so the current culture's
        ' short date format must parse back. Both ends use noon here, while the unit-account run
        ' starts at midnight.
        Dim dStart As Date = dpStart.Value.ToShortDateString & " 12:00:00 PM"
        Dim dEnd As Date = dpEnd.Value.ToShortDateString & " 12:00:00 PM"
        Dim strSQL As String = ""
        ' A leading 0 is passed as the unit account argument for a client-wide run.
        strSQL = "EXEC UpdateNextDuesAmounts 0, " & iNull(cID, 1, True) & ", " & dNull(dStart, 1, True) & ", " & dNull(dEnd, 1, True)

        'Execute Update
        Dim blnSuccess As Boolean = DT.ExecuteSQL(strSQL, strReturn, Nothing)

        'Check for errors
        If Not blnSuccess Then
            ' A failure with an empty return string shows nothing.
            If strReturn <> "" Then MsgBox(strReturn, MsgBoxStyle.Exclamation, "Update Error")
        End If
    End Sub
    Private Sub RunUpdateForUnitAccount()

        'Set up sql and variables
        Dim strReturn As String = ""
        Dim dStart As Date = dpStart.Value.ToShortDateString & " 12:00:00 AM"
        Dim dEnd As Date = dpEnd.Value.ToShortDateString & " 12:00:00 PM"
        Dim strSQL As String = ""
        strSQL = "EXEC UpdateNextDuesAmounts " & iNull(mUAID, 1, True) & ", " & iNull(gCore.CurrentClient.ClientID, 1, True) & ", " & dNull(dStart, 1, True) & ", " & dNull(dEnd, 1, True)

        'Execute Update
        Dim blnSuccess As Boolean = DT.ExecuteSQL(strSQL, strReturn, Nothing)

        'Check for errors
        If Not blnSuccess Then
            If strReturn <> "" Then MsgBox(strReturn, MsgBoxStyle.Exclamation, "Update Error")
        End If

    End Sub
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        If IsValidated() Then
            RunUpdate()
            ' OK is set even when some updates reported errors, since RunUpdate returns no status.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Function IsValidated() As Boolean
        ' Equal start and end dates pass; only an end earlier than the start is rejected.
        If dpEnd.Value < dpStart.Value Then
            MsgBox("The end date must be after the start date.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            dpEnd.Focus()
            Return False
        End If
        If rSelectedClients.Checked And clstClients.CheckedItems.Count = 0 Then
            MsgBox("Since you checked 'Selected clients', you must select at least one client.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            clstClients.Focus()
            Return False
        End If
        Return True
    End Function
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub rSelectedClients_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rSelectedClients.CheckedChanged
        ' The client list can be used only in the selected-clients scope.
        clstClients.Enabled = rSelectedClients.Checked
    End Sub
    Private Sub dpStart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpStart.ValueChanged
        'Match end date sometime in the next month, if not already
        If dpEnd.Value <= dpStart.Value Then
            ' End is pushed to one minute before the same day next month, e.g. a 10 May 00:00
            ' start gives 9 June 23:59, and only when it no longer lies after the start.
            dpEnd.Value = DateAdd(DateInterval.Minute, -1, DateAdd(DateInterval.Month, 1, dpStart.Value))
        End If
    End Sub

    ''' <summary>
    ''' The constructor maps each value to one scope radio button.
    ''' </summary>
    Enum DuesOptions
        ThisClient
        ThisUnitAccount
        AllClients
        SelectedClients
    End Enum

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
    Private Sub frmNextDuesOptions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
