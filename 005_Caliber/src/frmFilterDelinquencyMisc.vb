' Provides a filter panel where the user picks a delinquency process, checks its stages and
' chooses open and/or closed delinquencies, raising FilterChanged whenever the selection changes.
' At construction, LoadProcesses fetches all processes and stages into one DataSet. Picking a
' process refills the stage list from the cached stage table without another query. A shared
' handler copies the control states into fields that the read-only properties expose, while
' bLoading silences that handler during bulk updates so that only one FilterChanged is raised.
Imports System.Windows.Forms
Imports Abstracts.TreeView.GlobalHelper
Imports Caliber.Resources
Imports AlmeVo

Partial Public Class frmFilterDelinquencyMisc
    Public Event FilterChanged()
    Private bChanging As Boolean = False
    Private mDS As DataSet
    Private LDT As CaliberData.Data
    Private mMode As Enums.PlatMapModes = Enums.PlatMapModes.Asset
    Private mLoadOpen As Boolean = True
    Private mLoadClosed As Boolean = False
    Private mSelProcessID As Integer = 0
    ''' <summary>
    ''' Stage IDs of the checked items, rebuilt both by the shared change handler and by the
    ''' SelectedDelStages getter.
    ''' </summary>
    Private mSelStageIDs As New ArrayList
    ''' <summary>
    ''' While True, chkOpen_CheckedChanged ignores control events, so a bulk update does not
    ''' recompute the filter once per item.
    ''' </summary>
    Private bLoading As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        LoadForm()
    End Sub
    Public Sub LoadForm()
        LoadProcesses()
    End Sub
    Public Property FilterMode() As Enums.PlatMapModes
        Get
            Return mMode
        End Get
        Set(ByVal Value As Enums.PlatMapModes)
            mMode = Value
        End Set
    End Property
    Public Sub LoadProcesses()
        ' The process and stage tables are kept in mDS so that later process selections can filter
        ' stages in memory.
        mDS = New DataSet
        Dim ErrorMsg As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC LoadNotificationProcesses 1"
        ' If either query fails, the error is shown and the method returns before clearing the
        ' combo, so any items already listed stay in place.
        If Not Globals.DT.SelectFill(sSQL, "DP", mDS, ErrorMsg) Then
            MsgBox(ErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If
        sSQL = "EXEC LoadAllDelinquencyStages"
        If Not Globals.DT.SelectFill(sSQL, "DS", mDS, ErrorMsg) Then
            MsgBox(ErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If
        cboDelinquencyProcess.Items.Clear()
        ' The "<All>" entry has ID 0; because the stage list is filled only for IDs above 0,
        ' choosing it leaves the stage list empty.
        Dim c As New SharedObjects.ComboObj(0, "<All>")
        cboDelinquencyProcess.Items.Add(c)
        For Each dr As DataRow In mDS.Tables("DP").Rows
            c = New SharedObjects.ComboObj(xNullFunctions.iNull(dr("ProcessID"), 0, True), xNullFunctions.sNull(dr("ProcessName"), 0, True))
            cboDelinquencyProcess.Items.Add(c)
        Next
    End Sub

    Private Sub frmFilterDelinquencyMisc_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim gt As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.Vertical
        ' Asset mode paints a horizontal gradient, and every other mode, including any value not
        ' listed, paints a vertical one.
        Select Case mMode
            Case Enums.PlatMapModes.Document
                gt = ThemeTools.Functions.GradientTypes.Vertical
            Case Enums.PlatMapModes.Asset
                gt = ThemeTools.Functions.GradientTypes.Horizontal
            Case Enums.PlatMapModes.Inspector
                gt = ThemeTools.Functions.GradientTypes.Vertical
            Case Enums.PlatMapModes.Process
                gt = ThemeTools.Functions.GradientTypes.Vertical
        End Select
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, gt)

    End Sub

    Private Sub frmFilterMisc_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    Private Sub cboDelinquencyProcess_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDelinquencyProcess.SelectedIndexChanged
        ' The stage list is cleared and refilled under the guard, and then a single FilterChanged
        ' is raised after the guard is released.
        bLoading = True
        clbStages.Items.Clear()
        clbStages.Items.Clear()
        mSelStageIDs.Clear()
        If cboDelinquencyProcess.SelectedItem IsNot Nothing Then
            Dim c As SharedObjects.ComboObj = cboDelinquencyProcess.SelectedItem
            If c.ID > 0 Then
                ' Only the stages of the chosen process are taken from the cached table, sorted by
                ' name, and each is added already checked.
                For Each dr As DataRow In mDS.Tables("DS").Select("ProcessID = " & xNullFunctions.iNull(c.ID, 1, True), "StageName")
                    Dim q As New SharedObjects.ComboObj(xNullFunctions.iNull(dr("StageID"), 0, True), xNullFunctions.sNull(dr("StageCode"), 0, True) + " - " + xNullFunctions.sNull(dr("StageName"), 0, True))
                    clbStages.Items.Add(q, True)
                Next
            End If
        End If
        Application.DoEvents()
        bLoading = False
        RaiseEvent FilterChanged()
    End Sub
    Private Sub chkOpen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cboDelinquencyProcess.SelectedIndexChanged, chkOpen.CheckedChanged, chkClosed.CheckedChanged, clbStages.ItemCheck
        If Not bLoading Then
            mLoadClosed = chkClosed.Checked
            mLoadOpen = chkOpen.Checked
            mSelProcessID = 0
            mSelStageIDs = New ArrayList

            If cboDelinquencyProcess.SelectedItem IsNot Nothing Then
                ' With "<All>" selected, this stores 0.
                mSelProcessID = CType(cboDelinquencyProcess.SelectedItem, SharedObjects.ComboObj).ID
            End If

            For Each c As SharedObjects.ComboObj In clbStages.CheckedItems
                mSelStageIDs.Add(c.ID)
            Next

            Application.DoEvents()
            RaiseEvent FilterChanged()
        End If
    End Sub
    Public ReadOnly Property OpenDelinquencies() As Boolean
        Get
            Return (mLoadOpen)
        End Get
    End Property

    Public ReadOnly Property ClosedDelinquencies() As Boolean
        Get
            Return (mLoadClosed)
        End Get
    End Property
    Public ReadOnly Property SelectedDelProcess() As Integer
        Get
            Return (mSelProcessID)
        End Get
    End Property
    Public ReadOnly Property SelectedDelStages() As ArrayList
        Get
            mSelStageIDs.Clear()
            For Each c As SharedObjects.ComboObj In clbStages.CheckedItems()
                mSelStageIDs.Add(c.ID)
            Next
            ' When a real process is chosen but no stage is checked, -1 is returned so the list is
            ' not empty. For example, process 5 with every stage unchecked gives {-1}, while
            ' "<All>" with nothing checked gives an empty list.
            If mSelStageIDs.Count = 0 And mSelProcessID <> 0 Then
                mSelStageIDs.Add(-1)
            End If
            Return (mSelStageIDs)
        End Get
    End Property

    Private Sub chkCheckAllStages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAllStages.CheckedChanged
        ' The box is forced back to checked so it behaves like a button, and its Click handler
        ' does the actual work.
        chkCheckAllStages.Checked = True
    End Sub

    Private Sub chkUncheckAllStages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckAllStages.CheckedChanged
        ' The box is forced back to unchecked so it behaves like a button, and its Click handler
        ' does the actual work.
        chkUncheckAllStages.Checked = False
    End Sub

    Private Sub chkCheckAllStages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAllStages.Click
        ' The guard stops each SetItemChecked from triggering the shared handler, and the direct
        ' call afterwards records the new checks and raises FilterChanged once.
        bLoading = True
        For i As Integer = 0 To clbStages.Items.Count - 1
            clbStages.SetItemChecked(i, True)
        Next
        bLoading = False
        chkOpen_CheckedChanged(sender, e)
    End Sub

    Private Sub chkUncheckAllStages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckAllStages.Click
        ' The guard stops each SetItemChecked from triggering the shared handler, and the direct
        ' call afterwards records the cleared checks and raises FilterChanged once.
        bLoading = True
        For i As Integer = 0 To clbStages.Items.Count - 1
            clbStages.SetItemChecked(i, False)
        Next
        bLoading = False
        chkOpen_CheckedChanged(sender, e)
    End Sub

End Class
