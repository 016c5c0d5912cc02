' Records time against a client: the form loads assigned clients, active employees and time types
' into combo boxes, can prefill them from an existing TimeEntry, runs a start/pause/stop stopwatch
' and saves the result. Each constructor calls LoadInitialData after InitializeComponent. The
' stopwatch state lives in mStartTime and bPaused, and SetTimeSpan turns the time elapsed since
' mStartTime into the counter label on each Timer1 tick. btnCommit_Click stops the timer, copies
' the controls into _TimeEntry (creating one if needed), calls its Save and returns OK on success.
Imports Caliber.Base
Imports AlmeVo
Imports SharedObjects
Imports MCBClasses
Imports MCBClasses.TimeTracking
Imports CaliberData

Public Class frmTimeTracking
    ''' <summary>
    ''' Holds the Clients table filled in LoadInitialData.
    ''' </summary>
    Private mDS As DataSet
    Public Event TimeEntrySaved(te As TimeEntry)

    Sub New(dialogstyle As Boolean)
        InitializeComponent()
        Me.Icon = Favicon

        _DialogStyle = True
        LoadInitialData()
    End Sub

    Sub New()
        InitializeComponent()
        Me.Icon = Favicon

        LoadInitialData()
    End Sub

    Sub New(te As TimeEntry)
        InitializeComponent()
        Me.Icon = Favicon

        ' _TimeEntry must be assigned before LoadInitialData, which prefills the controls only
        ' when it is not Nothing.
        _TimeEntry = te
        LoadInitialData()
    End Sub

    Sub LoadInitialData()
        Try
            ' The single parameter limits the client list to those assigned to the logged-in user,
            ' gUsr.RefID.
            Dim params() As OleDb.OleDbParameter = New ArrayList From {
                BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID")
            }.ToArray(GetType(OleDb.OleDbParameter))
            Dim err As String = ""
            mDS = New DataSet
            ' Each of the three fills shows the error and exits on failure, so the later lists
            ' stay empty and no prefill happens.
            If Not DT.ExecuteSPFill("LoadAllAssignedClients", params, "Clients", mDS, err) Then
                MsgBox(err, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            For Each row As DataRow In mDS.Tables("Clients").Rows
                cmbClients.Properties.Items.Add(New ComboObj(iNull(row("ClientID")), sNull(row("ClientName"))))
            Next

            Dim users As New DataSet
            If Not DT.ExecuteSPFill("[LoadActiveEmployees]", "Users", users, err) Then
                MsgBox(err, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            For Each row As DataRow In users.Tables("Users").Rows
                ' The first and last name are joined with a space only when the first name is
                ' non-empty, so an empty first name and "Smith" give "Smith", not " Smith".
                cmbUsers.Properties.Items.Add(New ComboObj(iNull(row("EmployeeID")), sNull(row("FirstName")) & IIf(sNull(row("FirstName")) = "", "", " ") & sNull(row("LastName"))))
            Next

            'Load Time types
            Dim tt As New DataSet
            If Not DT.ExecuteSPFill("LoadTimeTypes", "TimeTypes", tt, err) Then
                MsgBox(err, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            For Each row As DataRow In tt.Tables("TimeTypes").Rows
                cbTimeType.Properties.Items.Add(New ComboObj(iNull(row("TimeTypeID")), sNull(row("Name"))))
            Next

            dtpEntryDate.EditValue = Date.Today

            ' Each combo lookup selects the first item whose ID matches and leaves the combo
            ' unselected when none does.
            If Not IsNothing(_TimeEntry) Then
                txtDescription.Text = _TimeEntry.Description
                txtRate.Text = _TimeEntry.Rate
                chkBillable.Checked = _TimeEntry.IsBillable

                For Each item As ComboObj In cmbClients.Properties.Items
                    If item.ID = _TimeEntry.ClientID Then
                        cmbClients.SelectedItem = item
                        Exit For
                    End If
                Next
                For Each item As ComboObj In cmbUsers.Properties.Items
                    If item.ID = _TimeEntry.WorkUserID Then
                        cmbUsers.SelectedItem = item
                        Exit For
                    End If
                Next
                For Each item As ComboObj In cbTimeType.Properties.Items
                    If item.ID = _TimeEntry.TimeTypeID Then
                        cbTimeType.SelectedItem = item
                        Exit For
                    End If
                Next

                ' Status goes to whichever status combo matches the billable flag, the same one
                ' chkBillable_CheckedChanged shows.
                If _TimeEntry.IsBillable Then
                    cbStatusB.SelectedText = _TimeEntry.Status
                Else
                    cbStatusNB.SelectedText = _TimeEntry.Status
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Get returns 0 when nothing is selected, since Nothing converts to 0 for an Integer; Set with
    ''' an ID not in the list keeps the current selection.
    ''' </summary>
    Public Property SelectedClientID As Integer
        Get
            If Not IsNothing(cmbClients.SelectedItem) Then
                Return DirectCast(cmbClients.SelectedItem, ComboObj).ID
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            For Each item As ComboObj In cmbClients.Properties.Items
                If item.ID = value Then
                    cmbClients.SelectedItem = item
                    Exit For
                End If
            Next
        End Set
    End Property

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        ' A fresh start counts from now; after a pause the start is backdated by tsTime's span so
        ' Now minus mStartTime continues from there, e.g. 90 s gives mStartTime = Now − 90 s.
        If Not bPaused Then
            mStartTime = Date.Now
        Else
            mStartTime = Date.Now.AddTicks(-tsTime.TimeSpan.Ticks)
        End If
        bPaused = False

        SetTimeSpan()

        Timer1.Start()
    End Sub

    Private Sub btnPause_Click(sender As Object, e As EventArgs) Handles btnPause.Click
        ' Toggles: a running timer is stopped and the display frozen; a stopped one resumes with
        ' the same backdating as btnStart.
        If Timer1.Enabled Then
            Timer1.Stop()
            SetTimeSpan()
            bPaused = True
        Else
            mStartTime = Date.Now.AddTicks(-tsTime.TimeSpan.Ticks)
            Timer1.Start()
            bPaused = False
        End If
    End Sub

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        ' mStartTime stays set, so the label keeps the last elapsed time until reset or commit.
        Timer1.Stop()
        SetTimeSpan()

        bPaused = False

    End Sub

    Private Sub SetTimeSpan()
        Dim ts As TimeSpan
        ' A start time equal to Nothing (Date.MinValue) or later than now gives zero, which is how
        ' reset and commit clear the display.
        If Date.Now > mStartTime And mStartTime <> Nothing Then
            ts = Date.Now - mStartTime
        Else
            ts = New TimeSpan(0)
        End If

        Dim ms As Decimal = ts.Milliseconds
        ' Rounds to the nearest second; the TimeSpan constructor carries overflow, so 5 min 59.7 s
        ' shows as 0hrs 6min 0 sec.
        If ms >= 500 Then
            ts = New TimeSpan(ts.Hours, ts.Minutes, ts.Seconds + 1)
        Else
            ts = New TimeSpan(ts.Hours, ts.Minutes, ts.Seconds)
        End If

        lblTimeCounter.Text = ts.Hours & "hrs " & ts.Minutes & "min " & ts.Seconds & " sec"
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        SetTimeSpan()
        ' After the first tick the interval is 100 ms, so the label refreshes ten times a second.
        Timer1.Interval = 100
    End Sub

    Private Sub btnCommit_Click(sender As Object, e As EventArgs) Handles btnCommit.Click
        Try
            ' PerformClick reuses btnStop's logic, and DoEvents lets pending UI messages run
            ' before values are read.
            If Timer1.Enabled Then
                btnStop.PerformClick()
                Application.DoEvents()
            End If

            If cmbClients.SelectedItem Is Nothing Then
                MsgBox("You must select a client before proceeding.", MsgBoxStyle.Information, gBrandName)
                cmbClients.Focus()
                Exit Sub
            End If

            Dim ClientID As Integer = 0
            ' Duration comes from tsTime in whole seconds, not from the counter label; the Double
            ' is rounded to Integer.
            Dim Duration As Integer = tsTime.TimeSpan.TotalSeconds
            Dim EntryDate As Date = Date.Today
            ' The stopwatch is cleared and shows zero before saving, and stays cleared even if
            ' Save fails.
            mStartTime = Nothing
            SetTimeSpan()
            ClientID = DirectCast(cmbClients.SelectedItem, ComboObj).ID

            ' An existing entry is updated in place, and a new one is kept in _TimeEntry, so a
            ' second commit after a failed save reuses it.
            If IsNothing(_TimeEntry) Then _TimeEntry = New TimeEntry()
            _TimeEntry.ClientID = ClientID
            _TimeEntry.ClientName = DirectCast(cmbClients.SelectedItem, ComboObj).Text
            _TimeEntry.TimeSpan = Duration
            _TimeEntry.Description = txtDescription.Text.Trim
            _TimeEntry.EntryDate = dtpEntryDate.EditValue
            _TimeEntry.IsBillable = chkBillable.Checked
            _TimeEntry.Status = If(chkBillable.Checked, cbStatusB.EditValue, cbStatusNB.EditValue)
            _TimeEntry.TimeTypeID = DirectCast(cbTimeType.SelectedItem, ComboObj).ID
            _TimeEntry.Rate = txtRate.Text
            ' Worker fields change only when an employee is selected; otherwise an existing entry
            ' keeps its values.
            If Not IsNothing(cmbUsers.SelectedItem) Then
                _TimeEntry.WorkUser = DirectCast(cmbUsers.SelectedItem, ComboObj).Text
                _TimeEntry.WorkUserID = DirectCast(cmbUsers.SelectedItem, ComboObj).ID
            End If

            Dim err As New Text.StringBuilder
            ' Save gets the connection details and current user; on failure its messages are shown
            ' and the form stays open.
            If Not _TimeEntry.Save(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr, err) Then
                MsgBox(err.ToString, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            ' The dialog closes as OK only when Save succeeds.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
        End Try
    End Sub

    Private _TimeEntry As TimeEntry = Nothing
    Public Property TimeEntry() As TimeEntry
        Get
            Return _TimeEntry
        End Get
        Set(ByVal value As TimeEntry)
            _TimeEntry = value
        End Set
    End Property

    Dim _DialogStyle As Boolean = False
    ''' <summary>
    ''' A start time of Nothing means no running or frozen interval; bPaused tells btnStart to
    ''' resume rather than restart.
    ''' </summary>
    Dim mStartTime As Date
    Dim bPaused As Boolean = False

    ''' <summary>
    ''' Returns the stopwatch to its initial state: not running, not paused, counter at zero.
    ''' </summary>
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        bPaused = False
        Timer1.Enabled = False
        mStartTime = Nothing
        SetTimeSpan()
    End Sub

    Private Sub txtDescription_EditValueChanged(sender As Object, e As EventArgs) Handles txtDescription.EditValueChanged

    End Sub

    Private Sub chkBillable_CheckedChanged(sender As Object, e As EventArgs) Handles chkBillable.CheckedChanged
        ' Exactly one of the two status combos is visible at a time.
        cbStatusB.Visible = chkBillable.Checked
        cbStatusNB.Visible = Not chkBillable.Checked
    End Sub

    Private Sub btnManageTimeTypes_Click(sender As Object, e As EventArgs) Handles btnManageTimeTypes.Click
        Dim f As New frmManageTimeTypes
        f.ShowDialog()
    End Sub

    Private Sub cbTimeType_EditValueChanged(sender As Object, e As EventArgs) Handles cbTimeType.EditValueChanged
        Dim tt As TimeType = TryCast(sender, TimeType)
        If Not IsNothing(tt) Then
            ' The rate is filled in only when the rate box is empty, so a typed or prefilled rate
            ' is kept.
            If txtRate.Text = "" Then txtRate.Text = tt.Rate
        End If
    End Sub
End Class
