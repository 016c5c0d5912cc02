' Shows a dialog that collects filter and sort choices for an architectural report and hands them
' back to the caller through read-only properties. On Load it fills the request-type checklist,
' then caches processes and stages in one DataSet and builds the process combo from it. Picking a
' process rebuilds the stage checklist from that cached stage table, with every stage checked.
' After OK the caller reads the properties; StartDate and EndDate work out the date range again
' from the selected date radio button each time they are read.
Imports SharedObjects
Imports ControlsLib
Imports ViewerSettings
Imports AlmeVo
Imports CommonClasses
Imports UtilityClasses
Imports Integrations
Imports LoggingService
Imports StaticObjects

Public Class frmArchitecturalReportOptions
    ''' <summary>
    ''' Holds the "DP" process table and the "DS" stage table; LoadControls fills it and the process
    ''' selection handler filters it, so it must be filled before a process is selected.
    ''' </summary>
    Private mDS As DataSet
    Private bLoading As Boolean = False
    Private dt_Start As Date = Today
    Private dt_End As Date = Today

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs after InitializeComponent because the sort combo must exist first; index 0 is
        ' Ascending, which SortOrder returns as 0.
        FillSortingOptions()

    End Sub

    Private Sub FillSortingOptions()
        Me.cboSortOrder.Properties.Items.Clear()
        Me.cboSortOrder.Properties.Items.Add("Ascending")
        Me.cboSortOrder.Properties.Items.Add("Descending")
        Me.cboSortOrder.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub frmArchitecturalReportOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Request types load first; LoadControls then ends by selecting "<All>", which fires the
        ' stage rebuild against the freshly filled mDS.
        LoadArcTypes()
        LoadControls()
    End Sub

    Private Sub LoadControls()
        mDS = New DataSet
        Dim sSQL As String = ""
        Dim sMsg As String = ""
        sSQL = "EXEC LoadNotificationProcesses 2"
        ' If either query fails the user sees the message and the process combo stays unfilled, so
        ' ArchitecturalProcessID returns 0 and Stages stays empty.
        If Not Globals.DT.SelectFill(sSQL, "DP", mDS, sMsg) Then
            MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        sSQL = "EXEC [LoadAllArchitecturalStages]"
        If Not Globals.DT.SelectFill(sSQL, "DS", mDS, sMsg) Then
            MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Me.cboArchitecturalProcess.Items.Clear()

        ' "<All>" carries value 0, which the selection handler treats as no process, leaving the
        ' stage list empty.
        Dim li As New ListItem("<All>", 0)
        Me.cboArchitecturalProcess.Items.Add(li)

        For Each r As DataRow In mDS.Tables("DP").Rows
            li = New ListItem(xNullFunctions.sNull(r("ProcessName"), 0, True),
                  xNullFunctions.iNull(r("ProcessID"), 0, True))
            cboArchitecturalProcess.Items.Add(li)
        Next

        ' Setting the index raises SelectedIndexChanged, which clears and rebuilds clbStages.
        Me.cboArchitecturalProcess.SelectedIndex = 0
    End Sub

    Private Sub LoadArcTypes()
        Dim ds As DataSet = New DataSet
        Dim retVal As String = ""
        ' Fill filtering list box with all the architectural types.
        If Not Globals.DT.ExecuteSPFill("[LoadArchitecturalTypes]", "ARCTypes", ds, retVal) Then
            MsgBox(retVal, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        Dim listItem As List(Of ComboObj) = New List(Of ComboObj)
        For Each r As DataRow In ds.Tables("ArcTypes").Rows
            ' Each ComboObj keeps the type ID that RequestTypes later reads back from the checked
            ' items.
            clbRequestTypes.Items.Add(New ComboObj(CInt(xNullFunctions.iNull(r("ID"), 0, True)), xNullFunctions.sNull(r("ArchitecturalType"), 0, True)))
        Next
    End Sub

    Private Sub chkChkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkChkAll.CheckedChanged
        ' Forces the box back to checked on every change, so it works as a trigger instead of a
        ' toggle; the Click handler does the checking.
        Me.chkChkAll.Checked = True
    End Sub

    Private Sub chkChkAll_Click(sender As Object, e As EventArgs) Handles chkChkAll.Click
        Me.chkChkAll.Checked = True
        CheckAll(True)
    End Sub

    Private Sub CheckAll(checked As Boolean)
        For i As Integer = 0 To Me.clbRequestTypes.ItemCount - 1
            Me.clbRequestTypes.SetItemChecked(i, checked)
        Next
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        ' Same pattern as the check-all box: it stays unchecked and only its Click handler acts.
        Me.chkUncheckAll.Checked = False
    End Sub

    Private Sub chkUncheckAll_Click(sender As Object, e As EventArgs) Handles chkUncheckAll.Click
        Me.chkUncheckAll.Checked = False
        CheckAll(False)
    End Sub

    Private Sub chkFilter_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilter.CheckedChanged
        If Me.chkFilter.Checked Then
            Me.clbRequestTypes.Enabled = True
            Me.chkChkAll.Enabled = True
            Me.chkUncheckAll.Enabled = True
        Else
            Me.clbRequestTypes.Enabled = False
            Me.chkChkAll.Enabled = False
            Me.chkUncheckAll.Enabled = False
            ' Turning the filter off also clears every check, so RequestTypes returns an empty
            ' list either way.
            CheckAll(False)
        End If
    End Sub

    Public ReadOnly Property ShowCalUserEntries As Boolean
        Get
            Return chkCreatedByCalUser.Checked
        End Get
    End Property

    Public ReadOnly Property ShowHomeOwnerEntries As Boolean
        Get
            Return chkCreatedByHO.Checked
        End Get
    End Property

    Public ReadOnly Property ShowNonBoardMemberOkNotes As Boolean
        Get
            Return chkShowNonBoardMemberOkNotes.Checked
        End Get
    End Property


    Public ReadOnly Property RequestTypes As List(Of Integer)
        Get
            Dim retVal As New List(Of Integer)
            ' An empty list means no request-type filter; with the filter on but nothing checked
            ' the list is also empty.
            If chkFilter.Checked Then
                For i As Integer = 0 To clbRequestTypes.CheckedItemsCount - 1
                    retVal.Add(CType(clbRequestTypes.CheckedItems()(i), ComboObj).ID)
                Next
            End If
            Return retVal
        End Get
    End Property

    Private Sub cboArchitecturalProcess_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboArchitecturalProcess.SelectedIndexChanged
        bLoading = True
        Me.clbStages.Items.Clear()
        If (Me.cboArchitecturalProcess.SelectedItem IsNot Nothing) Then
            Dim li As ListItem = CType(cboArchitecturalProcess.SelectedItem, ListItem)
            If (li.Value > 0) Then
                ' Keeps only the stages of the chosen process, ordered by StageName; each stage
                ' shows as "code - name" with its StageID as the value.
                Dim rows() As DataRow = mDS.Tables("DS").Select("ProcessID = " & xNullFunctions.iNull(li.Value, 1, True), "StageName")
                For Each r As DataRow In rows
                    Dim liStage As New ListItem(xNullFunctions.sNull(r("StageCode"), 0, True) + " - " + xNullFunctions.sNull(r("StageName"), 0, True),
                                                xNullFunctions.iNull(r("StageID"), 0, True))
                    ' Each stage is added already checked, so by default Stages returns every
                    ' stage of the process.
                    Me.clbStages.Items.Add(liStage, True)
                Next
            End If
        End If
        bLoading = False


    End Sub


    Public ReadOnly Property ArchitecturalProcessID As Integer
        Get
            If (Me.cboArchitecturalProcess.SelectedItem Is Nothing) Then
                Return 0
            Else
                ' Returns 0 when "<All>" is selected.
                Return CInt(CType(cboArchitecturalProcess.SelectedItem, ListItem).Value)
            End If
        End Get
    End Property

    Public ReadOnly Property Stages As List(Of Integer)
        Get
            Dim retVal As New List(Of Integer)

            ' Reads only checked stages; with "<All>" selected the list is empty.
            For Each li As ListItem In clbStages.CheckedItems()
                retVal.Add(CInt(li.Value))
            Next
            Return retVal

        End Get
    End Property
    Public ReadOnly Property PrimarySatuses As List(Of Integer)
        Get
            Dim retVal As New List(Of Integer)

            ' Each ticked status adds a fixed negative code: open -1, approved -2, rejected -3, in
            ' that order.
            If (Me.chkOpen.Checked = True) Then
                retVal.Add(-1)
            End If
            If (Me.chkApproved.Checked = True) Then
                retVal.Add(-2)
            End If
            If (Me.chkRejected.Checked = True) Then
                retVal.Add(-3)
            End If
            Return retVal

        End Get
    End Property

    Public ReadOnly Property DateOption As DateOptions
        Get
            ' Checks the radio buttons in a fixed order and returns the first one found checked.
            If rdAll.Checked Then Return DateOptions.All
            If rdToday.Checked Then Return DateOptions.Today
            If rdThisWeek.Checked Then Return DateOptions.ThisWeek
            If rdThisMonth.Checked Then Return DateOptions.ThisMonth
            If rdThisQuarter.Checked Then Return DateOptions.ThisQuarter
            If rdThisYear.Checked Then Return DateOptions.ThisYear

            If rdYesterday.Checked Then Return DateOptions.Yesterday
            If rdLastWeek.Checked Then Return DateOptions.LastWeek
            If rdLastMonth.Checked Then Return DateOptions.LastMonth
            If rdLastQuarter.Checked Then Return DateOptions.LastQuarter
            If rdLastYear.Checked Then Return DateOptions.LastYear

            If rdSince.Checked Then Return DateOptions.Since
            If rdBetween.Checked Then Return DateOptions.Between

        End Get
    End Property

    Public ReadOnly Property StartDate As Date
        Get
            ' Recomputed on every read, so the range follows the clock and the current radio and
            ' picker values, not when the dialog closed.
            ComputeDates()
            Return dt_Start
        End Get
    End Property

    Public ReadOnly Property EndDate As Date
        Get
            ComputeDates()
            Return dt_End
        End Get
    End Property

    ''' <summary>
    ''' Builds each range as a start date at midnight and an end at 11:59:59 PM. Most cases assign
    ''' date strings to Date fields, which relies on implicit conversion in the current culture.
    ''' Joining a midnight Date with &amp; gives just its date text, so appending the time yields
    ''' the end of that day.
    ''' </summary>
    Private Sub ComputeDates()
        Select Case DateOption

            Case DateOptions.All
                ' Widest range SQL Server datetime accepts, 1753-01-01 to 9999-12-31, so "All"
                ' still fits as a query parameter.
                dt_Start = SqlTypes.SqlDateTime.MinValue
                dt_End = SqlTypes.SqlDateTime.MaxValue

            Case DateOptions.Today
                dt_Start = Now.ToShortDateString
                dt_End = dt_Start & " 11:59:59 PM"

            Case DateOptions.Yesterday
                dt_Start = DateAdd(DateInterval.Day, -1, Now).ToShortDateString
                dt_End = dt_Start & " 11:59:59 PM"

            Case DateOptions.ThisWeek
                ' Steps back to Sunday: on a Wednesday, Weekday(Now, vbSunday) is 4, so 3 days are
                ' subtracted; the end is Sunday plus 6 days, Saturday 11:59:59 PM.
                dt_Start = DateAdd(DateInterval.Day, -(Weekday(Now, vbSunday) - 1), Now).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM"

            Case DateOptions.LastWeek
                ' Same Sunday, moved back 7 more days; the end is again start plus 6 days.
                dt_Start = DateAdd(DateInterval.Day, -7, DateAdd(DateInterval.Day, -(Weekday(Now, vbSunday) - 1), Now)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM"


            Case DateOptions.ThisMonth
                dt_Start = New Date(Now.Year, Now.Month, 1).ToShortDateString
                ' First of next month minus one day gives the last day, 30, 31, 28 or 29 as the
                ' month requires.
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, dt_Start)) & " 11:59:59 PM"

            Case DateOptions.LastMonth
                ' Month subtraction from the first of this month: mid-March gives February 1,
                ' ending February 28 or 29.
                dt_Start = DateAdd(DateInterval.Month, -1, New Date(Now.Year, Now.Month, 1)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, dt_Start)) & " 11:59:59 PM"

            Case DateOptions.ThisQuarter
                ' Choose maps the month to its quarter's first month: May (5) gives 4, so April 1,
                ' and the end is July 1 minus one day, June 30 11:59:59 PM.
                dt_Start = New Date(Now.Year, CInt(Choose(Now.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Quarter, 1, dt_Start)) & " 11:59:59 PM"

            Case DateOptions.LastQuarter
                ' The current quarter's start moved back one quarter: in January this gives
                ' October 1 of the previous year.
                dt_Start = DateAdd(DateInterval.Quarter, -1, New Date(Now.Year, CInt(Choose(Now.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Quarter, 1, dt_Start)) & " 11:59:59 PM"

            Case DateOptions.ThisYear
                dt_Start = New Date(Now.Year, 1, 1).ToShortDateString
                ' The year end is built directly as a Date, 31 December 23:59:59, without string
                ' conversion.
                dt_End = New Date(Now.Year, 12, 31, 23, 59, 59)

            Case DateOptions.LastYear
                dt_Start = New Date(Now.Year - 1, 1, 1).ToShortDateString
                dt_End = New Date(Now.Year - 1, 12, 31, 23, 59, 59)

            Case DateOptions.Since
                ' Starts at the picker's day and runs to the end of today.
                dt_Start = Me.dpSince.Value.ToShortDateString
                dt_End = Now.ToShortDateString & " " + "11:59:59 PM"

            Case ViewerSettings.DateOptions.Between
                dt_Start = Me.dpBetween1.Value.ToShortDateString
                ' Both picker values are cut to whole days and the second is pushed to end of day,
                ' so the second date is included.
                dt_End = Me.dpBetween2.Value.ToShortDateString & " " + "11:59:59 PM"

        End Select

    End Sub

    Public ReadOnly Property DateFromOption As DateFromOptions
        Get
            If (Me.rStartDate.Checked) Then
                ' Picks which date the range applies to: created date, or last action date for the
                ' next-action option.
                Return DateFromOptions.CreatedDate
            End If
            If (Me.rNextActionDate.Checked) Then
                Return DateFromOptions.LastActionDate
            End If
        End Get
    End Property

    Public ReadOnly Property SortOrder As Integer
        Get
            If (Me.cboSortOrder.SelectedIndex = -1) Then
                Return 0
            Else
                ' Index 0 is Ascending and 1 Descending; no selection (-1) is reported as 0.
                Return Me.cboSortOrder.SelectedIndex
            End If
        End Get
    End Property

    Private Sub rd_CheckedChanged(sender As Object, e As EventArgs) Handles rdAll.CheckedChanged, rdToday.CheckedChanged, rdThisWeek.CheckedChanged, rdThisMonth.CheckedChanged, rdThisQuarter.CheckedChanged, rdThisYear.CheckedChanged, rdSince.CheckedChanged, rdBetween.CheckedChanged
        ' The date pickers are enabled only while their own option is selected.
        Me.dpSince.Enabled = Me.rdSince.Checked
        Me.dpBetween1.Enabled = Me.rdBetween.Checked
        Me.dpBetween2.Enabled = Me.rdBetween.Checked
    End Sub
End Class
