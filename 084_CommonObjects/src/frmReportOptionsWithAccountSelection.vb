' A modal dialog that lets the user pick one of a client's accounts and, optionally, a date range
' for a report. Each constructor fills the account combo by running the LoadAllAccountsByType
' procedure. The two-argument overload asks for type "Income" and the three-argument overload asks
' for "Bank". Either constructor can hide the date pickers and shrink the form. OK copies the
' picker values into the stored dates, widened to whole days, and closes the dialog, after which
' callers read the account and dates through the properties.
Imports AlmeVo
Imports SharedObjects

Public Class frmReportOptionsWithAccountSelection
#Region "VARIABLES"
    Private mClientID As Integer = 0
    ''' <summary>
    ''' These keep the Date default until OK is clicked, so FromDate and ToDate return that default
    ''' after Cancel.
    ''' </summary>
    Private mFromDate As Date
    Private mToDate As Date

#End Region

#Region "INITIALISATION"

    ''' <summary>
    ''' With bShowDates False, the account label takes the top label's place, the combo sits just
    ''' below it, and the form shrinks to 60 pixels high.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer, ByVal bShowDates As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'SET THE FORM ICON
        Me.Icon = SharedObjects.Globals.Favicon

        'SET CLIENT ID
        mClientID = iClientID

        'LOAD
        Call LoadForm()

        'MODIFY DISPLAY
        If bShowDates = False Then
            dtpFrom.Visible = False
            dtpTo.Visible = False
            lblAccount.Location = lblTop.Location
            cmbAccounts.Top = lblTop.Bottom
            lblBottom.Visible = False
            lblTop.Visible = False
            Me.Height = 60
        End If


    End Sub

    ''' <summary>
    ''' Loads "Bank" accounts instead of "Income" ones. Every other step matches the two-argument
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer, ByVal bShowDates As Boolean, ByVal bBankStyle As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'SET THE FORM ICON
        Me.Icon = SharedObjects.Globals.Favicon

        'SET CLIENT ID
        mClientID = iClientID

        'LOAD
        Call LoadFormBankStyle()

        'MODIFY DISPLAY
        If bShowDates = False Then
            dtpFrom.Visible = False
            dtpTo.Visible = False
            lblAccount.Location = lblTop.Location
            cmbAccounts.Top = lblTop.Bottom
            lblBottom.Visible = False
            lblTop.Visible = False
            Me.Height = 60
        End If


    End Sub

    Private Sub LoadFormBankStyle()

        'SET DEFAULTS
        dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMonths(-1)
        ' Both defaults cover the previous calendar month. On any day in March, From is 1 February
        ' 00:00 and To is 1 March minus one minute, the last minute of February.
        dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)

        'LOAD ACCOUNTS
        Dim sSQL As String = ""
        Dim sErrorString As String = ""
        Dim ds As New DataSet
        sSQL = "EXEC [LoadAllAccountsByType] " & xNullFunctions.iNull(mClientID, 1, True) & ", " & xNullFunctions.sNull("Bank", 1, True)

        ' On failure the error is shown and the combo stays empty, so SelectedAccountID returns 0
        ' and SelectedAccountName returns "".
        If Not Globals.DT.SelectFill(sSQL, "Accounts", ds, sErrorString) Then
            MsgBox(sErrorString, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        Else
            For Each r As DataRow In ds.Tables("Accounts").Rows
                ' Each row becomes a ComboObj pairing AccountID with DisplayName. The properties
                ' cast SelectedItem back to ComboObj to read ID and Text.
                Dim oComboObject As New ComboObj(CInt(xNullFunctions.iNull(r.Item("AccountID"), 0, True)), xNullFunctions.sNull(r.Item("DisplayName"), 0, True))
                cmbAccounts.Items.Add(oComboObject)
            Next
            ' The first account is preselected only when the query returned at least one row.
            If cmbAccounts.Items.Count > 0 Then
                cmbAccounts.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub LoadForm()

        'SET DEFAULTS
        dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMonths(-1)
        dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)

        'LOAD ACCOUNTS
        Dim sSQL As String = ""
        Dim sErrorString As String = ""
        Dim ds As New DataSet
        ' Same query as the bank loader, but for the "Income" type.
        sSQL = "EXEC [LoadAllAccountsByType] " & xNullFunctions.iNull(mClientID, 1, True) & ", " & xNullFunctions.sNull("Income", 1, True)

        If Not Globals.DT.SelectFill(sSQL, "Accounts", ds, sErrorString) Then
            MsgBox(sErrorString, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        Else
            For Each r As DataRow In ds.Tables("Accounts").Rows
                Dim oComboObject As New ComboObj(CInt(xNullFunctions.iNull(r.Item("AccountID"), 0, True)), xNullFunctions.sNull(r.Item("DisplayName"), 0, True))
                cmbAccounts.Items.Add(oComboObject)
            Next
            If cmbAccounts.Items.Count > 0 Then
                cmbAccounts.SelectedIndex = 0
            End If
        End If

    End Sub

#End Region

#Region "PROPERTIES"

    Public Property SelectedAccountID() As Integer
        Get
            If Not cmbAccounts.SelectedItem Is Nothing Then
                Return CType(cmbAccounts.SelectedItem, ComboObj).ID
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Scans the items for the first matching ID. If none matches, the current selection is
            ' left as it was.
            Dim iID As Integer
            For Each fd As ComboObj In cmbAccounts.Items
                iID = CInt(fd.ID)
                If iID = Value Then
                    cmbAccounts.SelectedItem = fd
                    Exit For
                End If
            Next
        End Set
    End Property

    Public ReadOnly Property SelectedAccountName() As String
        Get
            If Not cmbAccounts.SelectedItem Is Nothing Then
                Return CType(cmbAccounts.SelectedItem, ComboObj).Text
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property FromDate() As Date
        Get
            Return mFromDate
        End Get
    End Property

    Public ReadOnly Property ToDate() As Date
        Get
            Return mToDate
        End Get
    End Property

#End Region

    Private Sub frmReportOptionsAccountAndCostCenters_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        'PAINT BACKGROUND GRADIENT
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        'SET DATES
        mFromDate = dtpFrom.Value
        ' The time is dropped so the range starts at midnight of the chosen From day.
        mFromDate = New Date(mFromDate.Year, mFromDate.Month, mFromDate.Day, 0, 0, 0)

        mToDate = dtpTo.Value
        ' The time is set to 23:59:59 so the whole To day is included. The default 23:59 end
        ' becomes 23:59:59.
        mToDate = New Date(mToDate.Year, mToDate.Month, mToDate.Day, 23, 59, 59)

        ' Setting DialogResult closes the modal form and reports OK to ShowDialog, the signal for
        ' callers to read the properties.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without touching the stored dates.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
