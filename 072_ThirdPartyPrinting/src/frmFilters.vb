' Lets the user choose filters for print jobs (clients, job types, printers, statuses, employees
' and a date range) and stores them in the PrintJobFormSettings object passed to the constructor.
' On load, LoadCombos fills the five checked lists from database queries, and then the current
' settings are copied onto the radio buttons, list checks and date pickers. The status list is not
' a table of its own: LoadStatuses builds it from the statuses of the printers in use and rebuilds
' it whenever the printer choice changes. Save rewrites the settings from the controls, calls
' their Save and closes with OK, while Cancel closes without touching them.
Imports Common_Objects
Imports CommonObjects
Imports ControlsLib
Imports AlmeVo
Imports SharedObjects
Public Class frmFilters
#Region "Constructors"
    Public Sub New(ByRef mSet As PrintJobFormSettings)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mSettings = mSet
    End Sub
#End Region

#Region "Private Declarations"
    ''' <summary>
    ''' Settings object given to the constructor; the form reads it on load and writes into it only
    ''' when Save is clicked.
    ''' </summary>
    Dim mSettings As PrintJobFormSettings
#End Region

#Region "Load"
    Private Sub frmFilters_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The lists must be filled first, because the checks restored below are found by matching
        ' stored IDs against the loaded items.
        LoadCombos()

        If mSettings.AllClients Then
            rClientAll.Checked = True
        Else
            rClientSelected.Checked = True

            ' A stored ID with no matching item, such as a client that has since become inactive,
            ' is skipped without notice. Exit For stops at the first item whose value matches.
            For Each id As Int32 In mSettings.SelectedClientIDs
                For Each lstItem As ListItem In clstClient.Items
                    If id = lstItem.Value Then
                        clstClient.SetItemChecked(clstClient.Items.IndexOf(lstItem), True)
                        Exit For
                    End If
                Next
            Next
        End If

        If mSettings.AllJobTypes Then
            rJobTypeAll.Checked = True
        Else
            rJobTypeSelected.Checked = True

            For Each id As Int32 In mSettings.SelectedJobTypeIDs
                For Each lstItem As ListItem In clstJobType.Items
                    If id = lstItem.Value Then
                        clstJobType.SetItemChecked(clstJobType.Items.IndexOf(lstItem), True)
                        Exit For
                    End If
                Next
            Next
        End If

        ' The printer section must be restored before the status section. Setting these radios or
        ' checking printers raises events that rebuild clstStatus, and each rebuild drops any
        ' status checks already made.
        If mSettings.AllPrinters Then
            rPrinterAll.Checked = True
        Else
            rPrinterSelected.Checked = True

            For Each id As Int32 In mSettings.SelectedPrinterIDs
                For Each lstItem As ListItem In clstPrinter.Items
                    If id = lstItem.Value Then
                        clstPrinter.SetItemChecked(clstPrinter.Items.IndexOf(lstItem), True)
                        Exit For
                    End If
                Next
            Next
        End If

        If mSettings.AllStatuses Then
            rStatusAll.Checked = True
        Else
            rStatusSelected.Checked = True

            ' Statuses are matched by exact text against the list LoadStatuses built from the
            ' restored printer selection, so a stored status that none of those printers offer
            ' stays unchecked.
            For Each sts As String In mSettings.SelectedStatuses
                For Each stsc As String In clstStatus.Items
                    If sts = stsc Then
                        clstStatus.SetItemChecked(clstStatus.Items.IndexOf(stsc), True)
                        Exit For
                    End If
                Next
            Next
        End If

        If mSettings.AllEmployees Then
            rEmployeeAll.Checked = True
        Else
            rEmployeeSelected.Checked = True

            For Each id As Int32 In mSettings.SelectedEmployeeIDs
                For Each lstItem As ListItem In clstEmployee.Items
                    If id = lstItem.Value Then
                        clstEmployee.SetItemChecked(clstEmployee.Items.IndexOf(lstItem), True)
                        Exit For
                    End If
                Next
            Next
        End If

        ' Pickers are set only for the two options that use them. A value not listed here leaves
        ' the date radios in their designer state.
        Select Case mSettings.DateRangeType
            Case Enums.DateRangeTypes.AllDates
                rDateAll.Checked = True
            Case Enums.DateRangeTypes.Today
                rDateToday.Checked = True
            Case Enums.DateRangeTypes.ThisWeek
                rDateThisWeek.Checked = True
            Case Enums.DateRangeTypes.ThisMonth
                rDateThisMonth.Checked = True
            Case Enums.DateRangeTypes.ThisQuarter
                rDateThisQuarter.Checked = True
            Case Enums.DateRangeTypes.ThisYear
                rDateThisYear.Checked = True
            Case Enums.DateRangeTypes.Yesterday
                rDateYesterday.Checked = True
            Case Enums.DateRangeTypes.LastWeek
                rDateLastWeek.Checked = True
            Case Enums.DateRangeTypes.LastMonth
                rDateLastMonth.Checked = True
            Case Enums.DateRangeTypes.LastQuarter
                rDateLastQuarter.Checked = True
            Case Enums.DateRangeTypes.LastYear
                rDateLastYear.Checked = True
            Case Enums.DateRangeTypes.SinceDate
                rDateSince.Checked = True
                dpSince.Value = mSettings.SinceDate
            Case Enums.DateRangeTypes.DateRange
                rDateBetween.Checked = True
                dpStart.Value = mSettings.StartDate
                dpEnd.Value = mSettings.EndDate
        End Select

    End Sub
    Private Sub LoadCombos()
        clstClient.Items.Clear()
        clstJobType.Items.Clear()
        clstPrinter.Items.Clear()
        clstStatus.Items.Clear()
        clstEmployee.Items.Clear()

        ' One error string is shared by all four queries and is shown by ShowLoadError when a
        ' query reports failure.
        Dim err As String = ""
        Dim sql As String = ""
        Dim ds As New DataSet

        sql = "SELECT ClientName, ClientID FROM Clients WHERE IsDeleted = 0 AND InActive = 0 AND IsTrainingClient = 0 ORDER BY ClientName"
        ' If a query fails, its list stays empty, the error is shown and Save is turned off.
        If Globals.DT.SelectFill(sql, "Clients", ds, err) Then
            For Each dr As DataRow In ds.Tables("Clients").Rows
                clstClient.Items.Add(New ListItem(xNullFunctions.sNull(dr("ClientName")), xNullFunctions.iNull(dr("ClientID"))))
            Next
        Else
            ShowLoadError(err)
        End If

        ' Each query gets a fresh DataSet, so each table is read from a clean set.
        ds = New DataSet
        sql = "SELECT JobType, JobTypeID FROM ThirdPartyPrinterJobTypes ORDER BY JobType"
        If Globals.DT.SelectFill(sql, "JobTypes", ds, err) Then
            For Each dr As DataRow In ds.Tables("JobTypes").Rows
                clstJobType.Items.Add(New ListItem(xNullFunctions.sNull(dr("JobType")), xNullFunctions.iNull(dr("JobTypeID"))))
            Next
        Else
            ShowLoadError(err)
        End If

        ds = New DataSet
        sql = "SELECT Name, PrinterID, PossibleStatuses FROM ThirdPartyPrinters WHERE Active = 1 ORDER BY Name"
        If Globals.DT.SelectFill(sql, "Printers", ds, err) Then
            For Each dr As DataRow In ds.Tables("Printers").Rows
                ' Printers also carry their PossibleStatuses text, which is the only source for
                ' the status list. LoadStatuses splits each printer item's Tag on semicolons.
                clstPrinter.Items.Add(New ListItem(xNullFunctions.sNull(dr("Name")), xNullFunctions.iNull(dr("PrinterID")), xNullFunctions.sNull(dr("PossibleStatuses"))))
            Next
        Else
            ShowLoadError(err)
        End If

        ds = New DataSet
        ' Names are shown as first then last but sorted by last name, then first name.
        sql = "SELECT FirstName + ' ' + LastName AS Name, EmployeeID FROM Employees WHERE IsDeleted = 0 ORDER BY LastName, FirstName"
        If Globals.DT.SelectFill(sql, "Employees", ds, err) Then
            For Each dr As DataRow In ds.Tables("Employees").Rows
                clstEmployee.Items.Add(New ListItem(xNullFunctions.sNull(dr("Name")), xNullFunctions.iNull(dr("EmployeeID"))))
            Next
        Else
            ShowLoadError(err)
        End If

        ' No printer is checked yet, so at this point the status list depends only on whether
        ' rPrinterAll is checked.
        LoadStatuses(-1, True)
    End Sub

    ''' <summary>
    ''' Turning off Save keeps a half-loaded form from saving, because Save clears all selections
    ''' and rebuilds them only from the lists that loaded.
    ''' </summary>
    Private Sub ShowLoadError(err As String)
        MessageBox.Show(err, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        btnSave.Enabled = False
    End Sub

    ''' <summary>
    ''' ItemCheck fires before a printer's check actually changes, so idx and checked describe that
    ''' pending change and -1 means there is none. For example, printer A has "Queued;Printed" and
    ''' is checked, and B has "Printed;Failed". Checking B (idx 1, True) gives Queued, Printed,
    ''' Failed. Then unchecking A (idx 0, False) gives Printed, Failed.
    ''' </summary>
    Private Sub LoadStatuses(idx As Int32, checked As Boolean)
        ' Rebuilding the list clears every status check, so the user has to check statuses again
        ' after changing printers.
        clstStatus.Items.Clear()

        Dim statuses As New List(Of String)

        For Each item As ListItem In clstPrinter.Items
            ' A printer counts if it is checked and is not the one changing, or it is the one
            ' changing and is becoming checked, or all printers are selected.
            If (clstPrinter.GetItemChecked(clstPrinter.Items.IndexOf(item)) And (idx <> clstPrinter.Items.IndexOf(item))) Or ((idx = clstPrinter.Items.IndexOf(item) And checked)) Or (rPrinterAll.Checked = True) Then
                Dim sts() As String = CType(item.Tag, String).Split(";"c)
                For x As Integer = 0 To sts.Length - 1
                    ' Trim is used only for the blank test. Duplicates are compared on the
                    ' untrimmed text, so " Printed" and "Printed" both appear. Items keep the
                    ' order of their first appearance.
                    If sts(x).Trim <> "" AndAlso Not statuses.Contains(sts(x)) Then
                        statuses.Add(sts(x))
                        clstStatus.Items.Add(sts(x))
                    End If
                Next
            End If
        Next
    End Sub

#End Region

#Region "Control Click Events"

    ''' <summary>
    ''' One handler serves every date radio. It turns on the pickers only for the "since" and
    ''' "between" options that read them.
    ''' </summary>
    Private Sub rDateAll_CheckedChanged(sender As Object, e As EventArgs) Handles rDateThisYear.CheckedChanged, rDateToday.CheckedChanged, rDateThisWeek.CheckedChanged, rDateThisQuarter.CheckedChanged, rDateThisMonth.CheckedChanged, rDateAll.CheckedChanged, rDateSince.CheckedChanged, rDateYesterday.CheckedChanged, rDateLastWeek.CheckedChanged, rDateLastQuarter.CheckedChanged, rDateLastMonth.CheckedChanged, rDateLastYear.CheckedChanged, rDateBetween.CheckedChanged
        dpSince.Enabled = rDateSince.Checked
        dpStart.Enabled = rDateBetween.Checked
        dpEnd.Enabled = rDateBetween.Checked
    End Sub

    Private Sub rClientAll_CheckedChanged(sender As Object, e As EventArgs) Handles rClientAll.CheckedChanged, rClientSelected.CheckedChanged
        clstClient.Enabled = rClientSelected.Checked
    End Sub

    Private Sub rJobTypeAll_CheckedChanged(sender As Object, e As EventArgs) Handles rJobTypeAll.CheckedChanged, rJobTypeSelected.CheckedChanged
        clstJobType.Enabled = rJobTypeSelected.Checked
    End Sub

    ''' <summary>
    ''' Switching between all and selected printers changes which printers count, so the status list
    ''' is rebuilt.
    ''' </summary>
    Private Sub rPrinterAll_CheckedChanged(sender As Object, e As EventArgs) Handles rPrinterAll.CheckedChanged, rPrinterSelected.CheckedChanged
        clstPrinter.Enabled = rPrinterSelected.Checked
        LoadStatuses(-1, True)
    End Sub
    Private Sub rStatusAll_CheckedChanged(sender As Object, e As EventArgs) Handles rStatusAll.CheckedChanged, rStatusSelected.CheckedChanged
        clstStatus.Enabled = rStatusSelected.Checked
    End Sub


    Private Sub rEmployeeAll_CheckedChanged(sender As Object, e As EventArgs) Handles rEmployeeAll.CheckedChanged, rEmployeeSelected.CheckedChanged
        clstEmployee.Enabled = rEmployeeSelected.Checked
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        With mSettings
            ' Lists are emptied first so items unchecked since the last save don't remain. Unused
            ' dates are reset to Today instead of keeping old values.
            .SelectedClientIDs.Clear()
            .SelectedJobTypeIDs.Clear()
            .SelectedPrinterIDs.Clear()
            .SelectedStatuses.Clear()
            .SelectedEmployeeIDs.Clear()
            .SinceDate = Today
            .StartDate = Today
            .EndDate = Today

            .AllClients = rClientAll.Checked
            .AllJobTypes = rJobTypeAll.Checked
            .AllPrinters = rPrinterAll.Checked
            .AllStatuses = rStatusAll.Checked
            .AllEmployees = rEmployeeAll.Checked

            ' Selected IDs are collected only in "selected" mode. In "all" mode the list stays
            ' empty, and the All flag alone decides.
            If Not .AllClients Then
                For i As Int32 = 0 To clstClient.Items.Count - 1
                    If clstClient.GetItemChecked(i) Then
                        .SelectedClientIDs.Add(CType(clstClient.Items(i), ListItem).Value)
                    End If
                Next
            End If

            If Not .AllJobTypes Then
                For i As Int32 = 0 To clstJobType.Items.Count - 1
                    If clstJobType.GetItemChecked(i) Then
                        .SelectedJobTypeIDs.Add(CType(clstJobType.Items(i), ListItem).Value)
                    End If
                Next
            End If

            If Not .AllPrinters Then
                For i As Int32 = 0 To clstPrinter.Items.Count - 1
                    If clstPrinter.GetItemChecked(i) Then
                        .SelectedPrinterIDs.Add(CType(clstPrinter.Items(i), ListItem).Value)
                    End If
                Next
            End If

            If Not .AllStatuses Then
                For i As Int32 = 0 To clstStatus.Items.Count - 1
                    If clstStatus.GetItemChecked(i) Then
                        ' Statuses are stored as their display text, unlike the other filters,
                        ' which store item values.
                        .SelectedStatuses.Add(clstStatus.Items(i).ToString)
                    End If
                Next
            End If

            If Not .AllEmployees Then
                For i As Int32 = 0 To clstEmployee.Items.Count - 1
                    If clstEmployee.GetItemChecked(i) Then
                        .SelectedEmployeeIDs.Add(CType(clstEmployee.Items(i), ListItem).Value)
                    End If
                Next
            End If

            ' If no date radio is checked, DateRangeType keeps its previous value.
            If rDateAll.Checked Then
                .DateRangeType = Enums.DateRangeTypes.AllDates
            ElseIf rDateToday.Checked Then
                .DateRangeType = Enums.DateRangeTypes.Today
            ElseIf rDateThisWeek.Checked Then
                .DateRangeType = Enums.DateRangeTypes.ThisWeek
            ElseIf rDateThisMonth.Checked Then
                .DateRangeType = Enums.DateRangeTypes.ThisMonth
            ElseIf rDateThisQuarter.Checked Then
                .DateRangeType = Enums.DateRangeTypes.ThisQuarter
            ElseIf rDateThisYear.Checked Then
                .DateRangeType = Enums.DateRangeTypes.ThisYear
            ElseIf rDateYesterday.Checked Then
                .DateRangeType = Enums.DateRangeTypes.Yesterday
            ElseIf rDateLastWeek.Checked Then
                .DateRangeType = Enums.DateRangeTypes.LastWeek
            ElseIf rDateLastMonth.Checked Then
                .DateRangeType = Enums.DateRangeTypes.LastMonth
            ElseIf rDateLastQuarter.Checked Then
                .DateRangeType = Enums.DateRangeTypes.LastQuarter
            ElseIf rDateLastYear.Checked Then
                .DateRangeType = Enums.DateRangeTypes.LastYear
            ElseIf rDateSince.Checked Then
                .DateRangeType = Enums.DateRangeTypes.SinceDate
                .SinceDate = dpSince.Value
            ElseIf rDateBetween.Checked Then
                .DateRangeType = Enums.DateRangeTypes.DateRange
                .StartDate = dpStart.Value
                .EndDate = dpEnd.Value
            End If


        End With

        ' The settings are saved before DialogResult is set. On a modal dialog, setting
        ' DialogResult closes the form.
        mSettings.Save()
        DialogResult = DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel only closes the form. mSettings keeps the values it had when the form opened.
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub frmFilters_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' The gradient is drawn again over the whole client area on every paint.
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub clstPrinter_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstPrinter.ItemCheck
        ' e.NewValue is passed because the check has not changed yet. It converts to Boolean, so
        ' Unchecked gives False and the other states give True.
        LoadStatuses(e.Index, e.NewValue)
    End Sub
#End Region

End Class
