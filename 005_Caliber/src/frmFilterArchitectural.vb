' Backs a filter panel for architectural records: it loads processes and their stages into one
' data set, lists the processes in a combo with an "all" entry at ID 0, and fills a checked list
' with the chosen process's stages. Open, approved and rejected checkboxes, the combo and the
' stage list all feed one shared handler. That handler copies the control states into fields and
' raises FilterChanged so listeners can read the properties. The bLoading flag stops that handler
' from acting while the stage list is being rebuilt.
Imports AlmeVo.Functions
Imports AlmeVo.Globals
Imports AlmeVo.Enums
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Mask

Public Class frmFilterArchitectural
    Public Event FilterChanged()


    ''' <summary>
    ''' Set to False here and never read or changed in this class; the re-entry guard that is used
    ''' is bLoading.
    ''' </summary>
    Dim bChanging As Boolean = False
    Private mDS As DataSet
    Private LDT As CaliberData.Data
    Private mMode As PlatMapModes = PlatMapModes.Architectural
    ''' <summary>
    ''' Open records start included and approved and rejected ones excluded, so the properties
    ''' report these values until the first control change.
    ''' </summary>
    Private mLoadOpenArc As Boolean = True
    Private mLoadApprovedArc As Boolean = False
    Private mLoadRejectedArc As Boolean = False
    Private mSelProcessID As Integer = 0
    ''' <summary>
    ''' Holds stage IDs, replaced by the shared handler and rebuilt on every read of
    ''' SelectedArcStages.
    ''' </summary>
    Private mSelStageIDs As New ArrayList


    Private bLoading As Boolean = False


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        LoadForm()

    End Sub

    Public Sub LoadForm()

        LoadProcesses()

    End Sub

    Public Property FilterMode() As PlatMapModes
        Get
            Return mMode
        End Get
        Set(ByVal Value As PlatMapModes)
            mMode = Value
        End Set
    End Property


    Public Sub LoadProcesses()
        Dim newDS As New DataSet

        Dim sProcName As String = ""
        Dim sMsg As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC LoadNotificationProcesses 2"
        ' Both queries fill tables in a fresh data set; if either fails, a message is shown and
        ' the method exits.
        If Not DT.SelectFill(sSQL, "DP", newDS, sMsg) Then
            MsgBox(sMsg, vbExclamation + vbOKOnly, gBrandName)
            Exit Sub
        End If

        sSQL = "EXEC [LoadAllArchitecturalStages]"
        If Not DT.SelectFill(sSQL, "DS", newDS, sMsg) Then
            MsgBox(sMsg, vbExclamation + vbOKOnly, gBrandName)
            Exit Sub
        End If

        ' mDS is replaced only after both tables load, so a failed reload leaves the earlier
        ' processes and stages in place.
        mDS = newDS

        'Clear the combos.
        cboArchitecturalProcess.Items.Clear()

        'Add the all items.
        Dim [cAll] As New SharedObjects.ComboObj(0, ComboAll)
        ' The "all" entry has ID 0, which the stage handler treats as no process and leaves the
        ' stage list empty.
        cboArchitecturalProcess.Items.Add([cAll])

        'Ok, add the items...
        Dim drP As DataRow
        For Each drP In mDS.Tables("DP").Rows
            Dim cbo As New SharedObjects.ComboObj(xNullFunctions.iNull(drP.Item("ProcessID"), 0, True), xNullFunctions.sNull(drP.Item("ProcessName"), 0, True))
            cboArchitecturalProcess.Items.Add(cbo)
        Next

    End Sub

    Private Sub frmFilterArchitectural_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Vertical)
    End Sub

    Private Sub frmFilterMisc_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        clbStages.Width = Me.Width - 29
        cboArchitecturalProcess.Width = Me.Width - 29

    End Sub

    Private Sub cboArchitecturalProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboArchitecturalProcess.SelectedIndexChanged

        ' Raised while the stage list is cleared and refilled, so events from these changes skip
        ' the shared handler.
        bLoading = True

        Me.clbStages.Items.Clear()

        Me.clbStages.Items.Clear()

        mSelStageIDs.Clear()

        If cboArchitecturalProcess.SelectedItem IsNot Nothing Then
            Dim cbo As SharedObjects.ComboObj = CType(cboArchitecturalProcess.SelectedItem, SharedObjects.ComboObj)
            If cbo.ID > 0 Then
                ' With process ID 7, the filter "ProcessID = 7" returns that process's stages
                ' sorted by StageName.
                Dim drAr() As DataRow = Me.mDS.Tables("DS").Select("ProcessID = " & iNull(cbo.ID, 1, True), "StageName")
                Dim dr As DataRow
                For Each dr In drAr
                    Dim cboS As New SharedObjects.ComboObj(iNull(dr.Item("StageID"), 0, True), sNull(dr("StageCode"), 0, True) & " - " & sNull(dr("StageName"), 0, True))
                    ' Each stage is added already checked, so a newly chosen process starts with
                    ' all its stages selected.
                    Me.clbStages.Items.Add(cboS, True)
                Next
            End If
        End If

        Application.DoEvents()

        bLoading = False

        RaiseEvent FilterChanged()
    End Sub

    ''' <summary>
    ''' One handler serves all three checkboxes, the stage list and the process combo, so any change
    ''' refreshes every stored value together.
    ''' </summary>
    Private Sub chkOpen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOpen.CheckedChanged, chkApproved.CheckedChanged, chkRejected.CheckedChanged, clbStages.ItemCheck, cboArchitecturalProcess.SelectedIndexChanged

        If Not bLoading Then

            mLoadApprovedArc = chkApproved.Checked
            mLoadRejectedArc = chkRejected.Checked
            mLoadOpenArc = chkOpen.Checked

            mSelProcessID = 0
            ' A new list is used rather than clearing the old one, so a list handed out earlier is
            ' not emptied.
            mSelStageIDs = New System.Collections.ArrayList

            If cboArchitecturalProcess.SelectedItem IsNot Nothing Then
                mSelProcessID = CType(cboArchitecturalProcess.SelectedItem, SharedObjects.ComboObj).ID
            End If

            For Each item As SharedObjects.ComboObj In clbStages.CheckedItems
                mSelStageIDs.Add(item.ID)
            Next

            Application.DoEvents()
            RaiseEvent FilterChanged()
        End If

    End Sub
    Public ReadOnly Property OpenArchitectural() As Boolean
        Get
            Return mLoadOpenArc
        End Get
    End Property
    Public ReadOnly Property ApprovedArchitectural() As Boolean
        Get
            Return mLoadApprovedArc
        End Get
    End Property
    Public ReadOnly Property RejectedArchitectural() As Boolean
        Get
            Return mLoadRejectedArc
        End Get
    End Property
    Public ReadOnly Property SelectedArcProcess() As Integer
        Get
            Return mSelProcessID
        End Get
    End Property
    Public ReadOnly Property SelectedArcStages() As ArrayList
        Get

            mSelStageIDs.Clear()

            For Each item As SharedObjects.ComboObj In clbStages.CheckedItems
                mSelStageIDs.Add(item.ID)
            Next

            ' A real process with no checked stages returns {-1}. With process 5 and nothing
            ' checked the result is {-1}, while "all" (ID 0) with nothing checked returns an empty
            ' list.
            If mSelStageIDs.Count = 0 And mSelProcessID <> 0 Then
                mSelStageIDs.Add(-1)
            End If

            Return mSelStageIDs
        End Get
    End Property
End Class
