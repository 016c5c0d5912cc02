' A dialog that collects the options for a statement report: which client equity accounts to
' include, a start and an as-of date, and optionally a cost center. The constructor fills a
' checked list from a stored procedure, defaults the dates to the previous full month, and shifts
' controls when the dates are hidden or the cost center picker is shown. The caller reads the
' choices back through read-only properties after the dialog closes. Account IDs are gathered only
' when OK is clicked, while the dates and cost center are read live from the controls.
Imports SharedObjects
Imports ControlsLib

Public Class frmResStatementOptions
    Private mClientID As Integer
    Private mARAccounts As ArrayList
    ''' <summary>
    ''' Holds the "Accounts" table that LoadEquityAccounts fills.
    ''' </summary>
    Private mDS As DataSet = New DataSet
    ''' <summary>
    ''' Starts as the caller's preselected cost center, and each read of CostCenterID overwrites it.
    ''' </summary>
    Private mCostCenterID As Integer = 0

    ''' <summary>With the dates shown, no account list passed and no cost center.</summary>
    Public Sub New(iClientID As Integer)
        Me.New(iClientID, False, Nothing, False, 0)
    End Sub

    Sub New(iClientID As Integer, ByVal bHideDates As Boolean, arAccounts As ArrayList, ShowCostCenter As Boolean, iCostCenterID As Integer)

        'Initialize form components
        Me.InitializeComponent()

        'Initialize the properties of this form
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID

        clbEquityAccounts.CheckOnClick = True

        LoadEquityAccounts(arAccounts)

        Dim t As New Date
        ' Steps back one day from the first of this month to reach the end of last month. On any
        ' day in March, for example, the To date becomes the last day of February and the start
        ' date the first of February.
        t = New Date(Date.Today.Year, Date.Today.Month, 1)
        t = t.AddDays(-1)

        Me.dtpTo.Value = t
        t = New Date(t.Year, t.Month, 1)
        Me.dtpStartDate.Value = t

        ' Must be set before LoadCostCenters runs below, because that method uses it to choose the
        ' preselected entry.
        mCostCenterID = iCostCenterID

        If bHideDates = True Then
            Me.lblBottom.Visible = False
            Me.dtpTo.Visible = False
            dtpStartDate.Visible = False
            Label1.Visible = False

            lblSelected.Top = Label1.Top

            ' Grows the list by the gap above it, and is computed before Top changes because it
            ' uses the old Top. Its bottom edge therefore stays where it was.
            clbEquityAccounts.Height = clbEquityAccounts.Height + (clbEquityAccounts.Top - lblSelected.Bottom)
            clbEquityAccounts.Top = lblSelected.Bottom

        End If


        If ShowCostCenter Then
            ' Makes room below the list for the cost center label and combo, plus a 6-pixel gap.
            ' It applies after any height gained from hiding the dates.
            clbEquityAccounts.Height = clbEquityAccounts.Height - 6 - cmbCostCenters.Height - lblCC.Height
            lblCC.Visible = True
            cmbCostCenters.Visible = True
            LoadCostCenters()
        End If

    End Sub

    Private Sub LoadEquityAccounts(arAccounts As ArrayList)
        Try
            Dim sError As String = ""

            Dim strSQL As String = ""
            strSQL = "EXEC LoadAllClientEquityAccounts " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True)

            ' If the fill fails, the error is shown and the list stays empty.
            If Not Globals.DT.SelectFill(strSQL, "Accounts", mDS, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub

            Dim obj As ComboObj

            For Each drData As DataRow In mDS.Tables("Accounts").Rows
                obj = New ComboObj(AlmeVo.xNullFunctions.iNull(drData.Item("AccountID"), 0, True), AlmeVo.xNullFunctions.sNull(drData.Item("AccountNumber"), 0, True) & " " & AlmeVo.xNullFunctions.sNull(drData.Item("AccountName"), 0, True))

                ' With no list passed, every account starts checked. Otherwise only accounts whose
                ' ID the list contains, compared by Equals, start checked.
                If arAccounts Is Nothing Then
                    clbEquityAccounts.Items.Add(obj, True)
                Else

                    If arAccounts.Contains(obj.ID) Then
                        clbEquityAccounts.Items.Add(obj, True)
                    Else
                        clbEquityAccounts.Items.Add(obj, False)
                    End If

                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    Private Sub LoadCostCenters()
        Try

            Dim sError As String = ""

            Dim dsCC As New DataSet

            Dim strSQL As String = ""
            strSQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True)

            If Not Globals.DT.SelectFill(strSQL, "CC", dsCC, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub

            Dim obj As ComboObj

            ' The "NONE" entry with ID 0 comes first and is the fallback selection when no loaded
            ' ID matches mCostCenterID.
            obj = New ComboObj(0, "NONE")
            Dim objDefault As ComboObj = obj
            cmbCostCenters.Items.Add(obj)

            For Each drData As DataRow In dsCC.Tables("CC").Rows
                obj = New ComboObj(AlmeVo.xNullFunctions.iNull(drData.Item("CostCenterID"), 0, True), AlmeVo.xNullFunctions.sNull(drData.Item("CostCenterNumber"), 0, True) & " - " & AlmeVo.xNullFunctions.sNull(drData.Item("CostCenterName"), 0, True))

                cmbCostCenters.Items.Add(obj)

                ' If IDs repeat, the last matching row becomes the selection.
                If mCostCenterID = obj.ID Then
                    objDefault = obj
                End If
            Next

            If Not objDefault Is Nothing Then
                cmbCostCenters.SelectedItem = objDefault
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Rebuilt on each OK. If the dialog is cancelled, ARAccounts stays Nothing.
        mARAccounts = New ArrayList
        For i As Integer = 0 To clbEquityAccounts.Items.Count - 1
            If clbEquityAccounts.GetItemChecked(i) Then
                mARAccounts.Add(CType(clbEquityAccounts.Items(i), ComboObj).ID)
            End If
        Next
        Me.DialogResult = DialogResult.OK
    End Sub

    Public ReadOnly Property ARAccounts() As ArrayList
        Get
            Return mARAccounts
        End Get

    End Property

    Public ReadOnly Property AsOFDate() As Date
        Get
            Return dtpTo.Value
        End Get

    End Property

    Public ReadOnly Property StartDate() As Date
        Get
            Return dtpStartDate.Value
        End Get

    End Property

    Public ReadOnly Property CostCenterID() As Integer
        Get
            ' Read from the combo's current selection. When the picker was not shown, the combo
            ' was never loaded, so this returns 0 whatever ID was passed in.
            mCostCenterID = 0
            If Not cmbCostCenters.SelectedItem Is Nothing Then

                mCostCenterID = CType(cmbCostCenters.SelectedItem, ComboObj).ID

            End If

            Return mCostCenterID
        End Get

    End Property

    Public ReadOnly Property CostCenterName() As String
        Get
            Dim sCostenterName As String

            If Not cmbCostCenters.SelectedItem Is Nothing Then

                sCostenterName = cmbCostCenters.SelectedItem.ToString

            Else
                ' An empty name stands for no selection, as happens when the cost center picker is
                ' hidden.
                sCostenterName = ""
            End If

            Return sCostenterName
        End Get

    End Property

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmResStatementOptions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
