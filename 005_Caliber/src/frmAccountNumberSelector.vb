''' <summary>
''' Modal dialog for picking an account number and, optionally, a date range for a report. The
''' constructor sets default dates, adjusts the layout and fills the account list from the database.
''' Save returns OK only once an account is selected. After OK, the caller reads
''' SelectedAccountNumber, StartDate and EndDate.
''' </summary>
Public Class frmAccountNumberSelector

    Public Sub New(ByVal bTwoDates As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Default end date is the last day of the previous month: the first of the current month
        ' minus one day.
        Me.dtpEndDate.Value = New Date(Date.Today.Year, Date.Today.Month, 1).AddDays(-1)
        ' The day after the end date, one month back, makes the default range the whole previous
        ' month.
        Me.dtpStartDate.Value = dtpEndDate.Value.AddDays(1).AddMonths(-1)

        ' In single-date mode the start controls are hidden and the end controls take their place,
        ' but StartDate still returns the hidden default.
        If bTwoDates = False Then
            Me.dtpStartDate.Visible = False
            Me.lblStartDate.Visible = False
            Me.dtpEndDate.Location = Me.dtpStartDate.Location
            Me.lblEndDate.Location = Me.lblStartDate.Location
        End If

        LoadAccountNumbers()

    End Sub

    Private Sub LoadAccountNumbers()
        Try
            Dim ds As New DataSet
            Dim sErrMsg As String = ""
            Dim cls, sqlStmt As String
            cls = ""
            sqlStmt = ""
            ' Accounts with IsDeleted set or ClientID -1 are left out.
            sqlStmt = "SELECT DISTINCT Accountnumber FROM Accounts WHERE IsDeleted = 0 AND ClientID <> -1 ORDER BY AccountNumber"
            If Globals.DT.SelectFill(sqlStmt, "Accounts", ds, sErrMsg) <> True Then
                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                ' On a failed query the list stays empty, so Save will refuse to continue.
                Exit Try
            End If
            For Each dr As DataRow In ds.Tables("Accounts").Rows
                Me.cmbAccountNumbers.Items.Add(AlmeVo.xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True))
            Next
            If Me.cmbAccountNumbers.Items.Count > 0 Then Me.cmbAccountNumbers.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If Me.cmbAccountNumbers.SelectedItem Is Nothing Then
            MsgBox("You haven't selected an account for which to run a report, this operation cannot continue.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Setting DialogResult closes the modal form.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Public ReadOnly Property SelectedAccountNumber As String
        Get
            ' Meaningful only after OK, which requires a selection.
            Return Me.cmbAccountNumbers.SelectedItem.ToString
        End Get
    End Property


    Public ReadOnly Property StartDate As Date
        Get
            Return New Date(Me.dtpStartDate.Value.Year, Me.dtpStartDate.Value.Month, Me.dtpStartDate.Value.Day, 0, 0, 0)
        End Get
    End Property

    Public ReadOnly Property EndDate As Date
        Get
            ' Start at midnight and end at 23:59:59, so both whole days are included.
            Return New Date(Me.dtpEndDate.Value.Year, Me.dtpEndDate.Value.Month, Me.dtpEndDate.Value.Day, 23, 59, 59)
        End Get
    End Property

    Private Sub frmAccountNumberSelector_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
