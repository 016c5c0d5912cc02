' Shows a dialog where the user picks clients, a date range and two report flags, and hands these
' back to the caller. The caller passes ComboObj entries to the constructor. On load they fill the
' checked list box, the all-clients box is set, and the calendars get a default calendar-year
' range. Run checks that at least one client is ticked, copies the ticked IDs into ClientIDs and
' closes with OK. The caller should read the properties only after an OK result.
Imports ControlsLib
Imports AlmeVo


Public Class frm1099HomeReportOptions
    Private mClientList As List(Of ComboObj) = Nothing

    Private mClientIDs As List(Of Integer) = Nothing
    ''' <summary>
    ''' Stays Nothing until Run gets past validation, and is rebuilt on each such click.
    ''' </summary>
    Public ReadOnly Property ClientIDs() As List(Of Integer)
        Get
            Return mClientIDs
        End Get
    End Property

    ''' <summary>
    ''' Read live from the calendar controls, so it returns whatever the user left there.
    ''' </summary>
    Public ReadOnly Property StartDate() As Date
        Get
            Return Me.ccStart.DateTime
        End Get
    End Property

    Public ReadOnly Property EndDate() As Date
        Get
            Return Me.ccEnd.DateTime
        End Get
    End Property

    Public ReadOnly Property TreatCDInvoicesAsStandard As Boolean
        Get
            Return chkTreatCDInvoiceAsStandard.Checked
        End Get
    End Property

    Public ReadOnly Property GroupByVendor As Boolean
        Get
            Return rdoGroupByVendor.Checked
        End Get
    End Property

    Public Sub New(ByVal lClientList As List(Of ComboObj))
        InitializeComponent()
        Me.Icon = Globals.Favicon
        ' The list is only stored here and is shown later in Load.
        mClientList = lClientList
    End Sub

    Private Sub LoadClientDisplay()
        ' A null or empty list leaves the box empty, so ValidateData then blocks every Run.
        If mClientList IsNot Nothing Then
            If mClientList.Count > 0 Then
                For Each ent As ComboObj In mClientList
                    clbClients.Items.Add(ent)
                Next
            End If
        End If
    End Sub

    Private Sub GetDefaultDates(ByRef startDate As Date, ByRef endDate As Date)
        ' Strict comparison, so April 1 itself takes the else branch. On June 10 the end date is
        ' Dec 31 of this year; on March 15 it is Dec 31 of last year.
        If Date.Today > New Date(Date.Today.Year, 4, 1) Then
            ' We go into this branch if today's date is after April 1st.  Initialize the end date to the
            ' start date of next year, minus 1 day.
            endDate = New Date(Date.Today.AddYears(1).Year, 1, 1).AddDays(-1)
        Else
            ' We go into this branch if today's date is before April 1st.  Initialize the end date to the
            ' start date of this year, minus 1 day.
            endDate = New Date(Date.Today.Year, 1, 1).AddDays(-1)
        End If

        ' From Dec 31 this gives Jan 1 of the same year, covering one full calendar year.
        startDate = endDate.AddYears(-1).AddDays(1)
    End Sub

    Private Sub PrepareCheckListBox()
        ' CheckedChanged fires only if the value changes, and its handler ticks every item, so
        ' this must run after LoadClientDisplay.
        Me.chkAllClients.Checked = True
    End Sub

    Private Sub PrepareCalendars()
        Dim dStart As Date = Nothing
        Dim dEnd As Date = Nothing

        GetDefaultDates(dStart, dEnd)

        ccStart.DateTime = dStart
        ccEnd.DateTime = dEnd
    End Sub

    Private Function CheckUncheckAllClients(bCheck As Boolean, ByRef erMsg As String) As Boolean
        Try
            ' Unchecking the all-clients box clears every item the same way.
            For i As Integer = 0 To clbClients.Items.Count - 1
                clbClients.SetItemChecked(i, bCheck)
            Next
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    Private Function ValidateData(ByRef erMsg As String)
        Try
            Dim bItemChecked As Boolean = False

            For i As Integer = 0 To clbClients.Items.Count - 1
                If clbClients.GetItemChecked(i) Then
                    bItemChecked = True
                End If
            Next
            If Not bItemChecked Then
                erMsg = "You must choose at least one Client before proceeding."
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    Private Function GatherClientIDs(ByRef erMsg As String) As Boolean
        Try
            ' A new list on each call, so repeated Run clicks never add IDs twice.
            mClientIDs = New List(Of Integer)
            If clbClients.Items.Count > 0 Then
                For i As Integer = 0 To clbClients.Items.Count - 1
                    If clbClients.GetItemChecked(i) Then
                        ' Each item is cast to ComboObj; a failed cast is caught and reported
                        ' through erMsg.
                        mClientIDs.Add(DirectCast(clbClients.Items.Item(i), ComboObj).ID)
                    End If
                Next
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    Private Sub frm1099HomeReportOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadClientDisplay()
        PrepareCheckListBox()
        PrepareCalendars()
    End Sub

    Private Sub chkAllClients_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllClients.CheckedChanged
        Dim erMsg As String = ""

        If Not CheckUncheckAllClients(Me.chkAllClients.Checked, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub btnRunReport_Click(sender As Object, e As EventArgs) Handles btnRunReport.Click
        Dim erMsg As String = ""

        ' Validation runs first, so ClientIDs is never empty when the dialog returns OK.
        If Not ValidateData(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If

        If Not GatherClientIDs(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If

        ' Setting DialogResult closes a form shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
