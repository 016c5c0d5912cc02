' Partial form code that supplies the applicant being edited and fills the status combo box. The
' constructor either loads the applicant through the LoadApplicant stored procedure or creates a
' blank one, and the Applicant property returns that object. LoadStatuses rebuilds cboStatus with
' a placeholder entry first, then the statuses from ApplicantStatuses.
Imports AlmeVo

Partial Public Class frmRentalApplication
    Inherits DevExpress.XtraEditors.XtraForm

    Private bIsLoading As Boolean = True

    Public ReadOnly Property Applicant As Common_Objects.Applicant
        Get
            Return Me.curApplicant
        End Get
    End Property

    Public Sub New(ByVal iApplicationID As Integer, ByVal iStatusID As Integer)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' For an ID of zero or less, curApplicant is a new, blank applicant.
        If iApplicationID > 0 Then
            Me.curApplicant = LoadApplicant(iApplicationID)
            ' The caller's status ID replaces the status stored on the loaded record; a new
            ' applicant does not get it.
            Me.curApplicant.StatusID = iStatusID
        Else
            Me.curApplicant = New Common_Objects.Applicant
        End If

    End Sub

    Private Function LoadApplicant(ByVal aID As Integer) As Common_Objects.Applicant
        Dim tmpApp As New Common_Objects.Applicant
        Dim ds As New DataSet
        Dim strMessage As String = ""
        Dim strSQL As String = ""

        strSQL = "EXEC LoadApplicant " & xNullFunctions.iNull(aID, 1, True)

        ' If the query returns no rows, the caller gets a blank Applicant rather than
        ' Nothing; if it fails, an exception carrying the error text is raised. With several rows, the last one wins.
        If Globals.DT.SelectFill(strSQL, "Appl", ds, strMessage) Then
            For Each dr As DataRow In ds.Tables("Appl").Rows
                tmpApp = New Common_Objects.Applicant(dr)
            Next
        Else
            Throw New Exception(strMessage)
        End If

        Return tmpApp
    End Function

    Private Sub LoadStatuses(Optional selText As String = "")
        Dim strError As String = ""
        Dim ds As New DataSet
        Dim selApp As Common_Objects.ListItem = Nothing
        Dim strSQL As String = ""

        ' Clearing first keeps repeated calls from adding duplicate entries.
        cboStatus.Items.Clear()

        ' The "<new status>" item, with value 0, always sits at index 0, ahead of the loaded
        ' statuses.
        Dim liNew As New Common_Objects.ListItem("<new status>", 0)
        cboStatus.Items.Add(liNew)

        ' ISNULL treats a NULL IsDefault as 0, so default statuses sort first, then the rest
        ' alphabetically.
        strSQL = "SELECT * FROM ApplicantStatuses ORDER BY ISNULL(IsDefault, 0) DESC, StatusText"
        If Globals.DT.SelectFill(strSQL, "AS", ds, strError) Then
            For Each dr As DataRow In ds.Tables("AS").Rows
                Dim li As New Common_Objects.ListItem(xNullFunctions.sNull(dr("StatusText"), 0, True), xNullFunctions.iNull(dr("ID"), 0, True))
                Me.cboStatus.Items.Add(li)

                ' Text is matched without regard to case, so selText "approved" selects
                ' "Approved". With no selText, each default row overwrites selApp, so the last
                ' default read wins.
                If selText <> "" And selText.ToLower() = li.Text.ToLower Then
                    selApp = li
                ElseIf selText = "" Then
                    If xNullFunctions.bNull(dr("IsDefault"), 0, True) Then
                        selApp = li
                    End If
                End If

            Next
        End If

        If selApp IsNot Nothing Then
            Me.cboStatus.SelectedItem = selApp
        Else
            ' The fallback picks index 1, the first loaded status and not the placeholder. If no
            ' rows loaded or the query failed, nothing is selected.
            If Me.cboStatus.Items.Count > 1 Then
                Me.cboStatus.SelectedIndex = 1
            End If
        End If
    End Sub

    Private Sub ClearForm()

    End Sub
End Class
