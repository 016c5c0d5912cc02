' Dialog that collects one account and a date range for a report. On load it fills the account
' list for the client by running the LoadBankGLAccounts procedure, selects the account given to
' the constructor if it is listed (otherwise the first one), and defaults the dates to last
' calendar month. The caller shows the dialog, checks DialogResult, then reads the four read-only
' properties.
Imports AlmeVo
Imports SharedObjects
Imports ThemeTools

Public Class frmReportGLAccountAndDates
    Private mClientID As Integer = 0
    Private mAccountID As Integer = 0
    Public Sub New(ByVal iClientID As Integer)
        InitializeComponent()

        Me.Icon = Favicon
        mClientID = iClientID
    End Sub
    Public Sub New(ByVal iClientID As Integer, ByVal iAccountID As Integer)
        InitializeComponent()

        Me.Icon = Favicon
        mClientID = iClientID
        mAccountID = iAccountID
    End Sub

    Private Sub frmReportGLAccountAndDates_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim DS As New DataSet
        Dim sErrorMessage As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC LoadBankGLAccounts " & xNullFunctions.iNull(mClientID, 1, True)

        ' On failure the list stays empty and the date pickers keep their designer values, so
        ' AccountID later returns 0.
        If Not DT.SelectFill(sSQL, "Accounts", DS, sErrorMessage) Then
            MsgBox(sErrorMessage, vbInformation, gBrandName)
            Exit Sub
        End If

        Dim oPreSelectedAccount As ComboObj = Nothing
        For Each oDR As DataRow In DS.Tables("Accounts").Rows
            Dim oAccount As New ComboObj(CInt(xNullFunctions.iNull(oDR.Item("AccountID"), 0, True)), xNullFunctions.sNull(oDR.Item("AccountDisplayName"), 0, True))
            cmbAccounts.Items.Add(oAccount)

            ' An account ID of 0, the default from the one-argument constructor, means no
            ' preselection.
            If mAccountID > 0 And mAccountID = oAccount.ID Then
                oPreSelectedAccount = oAccount
            End If
        Next

        ' Selecting the first item first means the preselected account, if found, simply overrides
        ' it.
        If Me.cmbAccounts.Items.Count > 0 Then Me.cmbAccounts.SelectedIndex = 0

        If oPreSelectedAccount IsNot Nothing Then
            Me.cmbAccounts.SelectedItem = oPreSelectedAccount
        End If

        ' Today 15 March gives 1 February 00:00.
        Me.dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(-1)
        ' One minute before the first of this month: today 15 March gives 28 or 29 February 23:59.
        Me.dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1).AddMinutes(-1)

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Public ReadOnly Property AccountID() As Integer
        Get
            ' Returns 0 when nothing is selected, such as an empty list.
            If Me.cmbAccounts.SelectedItem Is Nothing Then
                Return 0
            Else
                Return CType(Me.cmbAccounts.SelectedItem, ComboObj).ID
            End If
        End Get
    End Property
    Public ReadOnly Property AccountName() As String
        Get
            If Me.cmbAccounts.SelectedItem Is Nothing Then
                Return ""
            Else
                Return CType(Me.cmbAccounts.SelectedItem, ComboObj).Text
            End If
        End Get
    End Property

    Public ReadOnly Property StartDate() As Date
        Get
            Return Me.dtpFrom.Value
        End Get
    End Property

    Public ReadOnly Property EndDate() As Date
        Get
            Return Me.dtpTo.Value
        End Get
    End Property

    Private Sub frmReportGLAccountAndDates_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
