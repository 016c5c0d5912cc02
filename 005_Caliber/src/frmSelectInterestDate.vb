' A dialog that collects the parameters for an interest run: an as-of date, an interest start
' date, a checked set of transaction accounts and two option flags. Each constructor fills the
' account checklist from the "TA" table of the given DataSet and sets up the two calendars. After
' the dialog closes, the caller reads the choices through the public properties.
Imports Caliber.Base
Imports SharedObjects
Imports System.ComponentModel
Imports DevExpress.XtraEditors.DXErrorProvider

Public Class frmSelectInterestDate
    ''' <summary>
    ''' LoadTAccts reads this DataSet, so each constructor assigns it before calling LoadTAccts.
    ''' </summary>
    Dim mds As DataSet


    Sub New(ByVal ds As DataSet, Optional ByVal bTodaysDate As Boolean = False)
        InitializeComponent()
        Me.Icon = Globals.Favicon


        ' When bTodaysDate is False, both calendars keep the dates set in the designer.
        If bTodaysDate = True Then
            mcMain.SelectedDate = Date.Today
            calBeginDate.SelectedDate = Date.Today.AddMonths(-1)
        End If

        mds = ds
        LoadTAccts()

    End Sub

    Sub New(ByVal ds As DataSet, ByVal AsOfDate As Date)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        mcMain.SelectedDate = AsOfDate
        ' DateAdd clamps the day to the end of the month, so an AsOfDate of 31 March gives 28 or
        ' 29 February.
        calBeginDate.SelectedDate = DateAdd(DateInterval.Month, -1, AsOfDate)
        mds = ds
        LoadTAccts()

    End Sub

    Sub New(ByVal ds As DataSet, ByVal Prompt As String)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        Me.lblMain.Text = Prompt
        mcMain.SelectedDate = Date.Today
        calBeginDate.SelectedDate = Date.Today.AddMonths(-1)
        mds = ds
        LoadTAccts()
    End Sub

    Private Sub frmSelectDate_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub LoadTAccts()
        ' Each row becomes a ComboObj holding TAcctID and TacctName. The row is checked at the
        ' start when IsDefault is true, and null values fall back through the null helpers.
        For Each Row As DataRow In mds.Tables("TA").Rows
            clbTransactionAccounts.Items.Add(New ComboObj(CInt(AlmeVo.xNullFunctions.iNull(Row.Item("TAcctID"), 0, True)), AlmeVo.xNullFunctions.sNull(Row.Item("TacctName"), 0, True)), CBool(AlmeVo.xNullFunctions.bNull(Row.Item("IsDefault"), 0, True)))
        Next
    End Sub

    Private Sub rdoRunSpecific_CheckedChanged(sender As Object, e As EventArgs) Handles rdoRunSpecific.CheckedChanged
        ' The begin date can be edited only while the specific-run option is selected.
        If rdoRunSpecific.Checked = True Then
            calBeginDate.Enabled = True
        Else
            calBeginDate.Enabled = False
        End If
    End Sub

    Public Property SelectedDate1() As Date
        Get
            ' Builds a new Date at midnight, which drops any time of day the calendar holds.
            Return New Date(mcMain.SelectedDate.Year, mcMain.SelectedDate.Month, mcMain.SelectedDate.Day, 0, 0, 0)
        End Get
        Set(ByVal value As Date)
            Me.mcMain.SelectedDate = value
        End Set
    End Property

    Public ReadOnly Property SelectedTAccts() As List(Of Integer)
        Get
            Dim lst As New List(Of Integer)
            ' The IDs are returned in the order of the checklist's CheckedItems.
            For Each Chkd As ComboObj In clbTransactionAccounts.CheckedItems
                lst.Add(Chkd.ID)
            Next
            Return lst
        End Get

    End Property

    Public Property SelectedInterestStartDate() As Date
        Get
            Return New Date(calBeginDate.SelectedDate.Year, calBeginDate.SelectedDate.Month, calBeginDate.SelectedDate.Day, 0, 0, 0)
        End Get
        Set(ByVal value As Date)
            Me.calBeginDate.SelectedDate = value
        End Set
    End Property

    ''' <summary>
    ''' This property is declared without As, so it returns an Object that wraps the Boolean state
    ''' of rdoDefaultRun.
    ''' </summary>
    Public ReadOnly Property CalculateStartDate()
        Get
            Return rdoDefaultRun.Checked
        End Get

    End Property

    Public ReadOnly Property IncludePriorOwners As Boolean
        Get
            Return chkIncludePrior.Checked
        End Get
    End Property

    Public ReadOnly Property RunAutoApplication As Boolean
        Get
            Return chkRunAutoApp.Checked
        End Get
    End Property

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Leaving DialogResult unset keeps the dialog open, so the user can go back and check
        ' accounts.
        If clbTransactionAccounts.CheckedItems.Count = 0 Then
            MsgBox("You have not selected any transaction accounts to run interest for.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelectInterestDate_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles chkRunAutoApp.CheckedChanged

    End Sub

    Private Sub pbHelpEmailSettings_Click(sender As Object, e As EventArgs) Handles pbHelpEmailSettings.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
