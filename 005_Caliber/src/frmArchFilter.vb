' Shows a modal filter dialog for picking one architectural process, its stages and the open,
' approved and rejected flags, starting from a ViewerSettings object. On load, two stored
' procedures fill a shared DataSet. Table DP feeds the process combo, and table DS is kept for
' building the stage list. Each change of process rebuilds the checked stage list from DS, so load
' must select the process before it restores the saved stage checks. The caller reads
' ArchitecturalProcessID and Stages after Save closes the dialog with OK.
Imports Common_Objects
Imports Common_Objects.ViewerSettings
Imports SharedObjects
Imports AlmeVo.xNullFunctions
Imports System.Data.SqlClient
Imports ThemeTools.Functions

Public Class frmArchFilter

    Private mMode As ViewerTypes = ViewerTypes.Critical
    Private bIsLoading As Boolean = True
    Private vs As ViewerSettings
    Private mDS As DataSet
    Private bLoading As Boolean = False

    ''' <summary>
    ''' Zero means either the &lt;All&gt; entry or no selection, so callers cannot tell these apart.
    ''' </summary>
    Public ReadOnly Property ArchitecturalProcessID() As Integer
        Get
            Return If(cboArchitecturalProcess.SelectedItem Is Nothing, 0, CInt(CType(cboArchitecturalProcess.SelectedItem, Common_Objects.ListItem).Value))
        End Get
    End Property

    ''' <summary>
    ''' Values come from the checked stage items, so the list is empty when &lt;All&gt; is chosen,
    ''' because that entry loads no stages.
    ''' </summary>
    Public ReadOnly Property Stages() As List(Of Integer)
        Get
            Dim retVal As New List(Of Integer)
            For Each itm As Common_Objects.ListItem In clbStages.CheckedItems
                retVal.Add(itm.Value)
            Next
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The form keeps this settings reference and reads the saved filter from it again during Load.
    ''' </summary>
    Sub New(vset As ViewerSettings)
        InitializeComponent()
        Me.Icon = Favicon
        vs = vset
        mMode = vs.ViewerType
    End Sub

    Property FilterMode() As AlmeVo.Enums.PlatMapModes
        Get
            Return mMode
        End Get
        Set(value As AlmeVo.Enums.PlatMapModes)
            mMode = value
        End Set
    End Property

    Private Sub frmArchFilter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim SQL As String = ""
        Dim S As ViewerSettings = vs
        mDS = New DataSet
        Dim ErrMsg As String = ""

        SQL = "EXEC LoadNotificationProcesses 2"
        ' If either query fails, the error is shown and loading stops, which leaves the combo
        ' empty and the status boxes unset.
        If Not DT.SelectFill(SQL, "DP", mDS, ErrMsg) Then
            MsgBox(ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        SQL = "EXEC [LoadAllArchitecturalStages]"
        If Not DT.SelectFill(SQL, "DS", mDS, ErrMsg) Then
            MsgBox(ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Me.cboArchitecturalProcess.Items.Clear()
        ' This first entry, with value 0, stands for every process and is the fallback selection.
        Dim gRow As New Common_Objects.ListItem("<All>", 0)
        Dim gSelRow As Common_Objects.ListItem = Nothing

        Me.cboArchitecturalProcess.Items.Add(gRow)
        For Each dr As DataRow In mDS.Tables("DP").Rows
            gRow = New Common_Objects.ListItem(sNull(dr("ProcessName"), 0), iNull(dr("ProcessID")))

            ' Remembers the entry that matches the saved process so it can be reselected below. If
            ' several rows share that ID, the last one wins.
            If iNull(dr("ProcessID")) = vs.ArchProcessID Then gSelRow = gRow
            Me.cboArchitecturalProcess.Items.Add(gRow)
        Next

        chkOpen.Checked = S.ArchStatusOpen
        chkApproved.Checked = S.ArchStatusApproved
        chkRejected.Checked = S.ArchStatusRejected

        If gSelRow Is Nothing Then
            ' Selecting <All> runs the change handler, which leaves the stage list empty.
            cboArchitecturalProcess.SelectedIndex = 0
        Else
            ' Setting SelectedItem raises SelectedIndexChanged, which refills the stage list with
            ' every stage checked. The loop then replaces those checks with the saved stage IDs,
            ' so reversing these steps would leave nothing to check.
            cboArchitecturalProcess.SelectedItem = gSelRow
            For i As Integer = 0 To clbStages.Items.Count - 1
                With CType(clbStages.Items(i), Common_Objects.ListItem)
                    clbStages.SetItemChecked(i, S.ArchStages.Contains(.Value))
                End With
            Next
        End If
    End Sub

    Private Sub cboArchitecturalProcess_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboArchitecturalProcess.SelectedIndexChanged
        bLoading = True

        Dim TP As Common_Objects.ListItem
        Dim TS As Common_Objects.ListItem
        Dim dr As DataRow
        Dim drOut() As DataRow

        Me.clbStages.Items.Clear()
        If Me.cboArchitecturalProcess.SelectedItem Is Nothing Then
            bLoading = False
            Exit Sub
        End If

        TP = CType(cboArchitecturalProcess.SelectedItem, Common_Objects.ListItem)

        If TP.Value <= 0 Then
            bLoading = False
            Exit Sub
        End If

        ' Keeps only the DS rows for the chosen process and sorts them by StageName. For example,
        ' ProcessID 7 lists just its own stages, in alphabetical order.
        drOut = mDS.Tables("DS").Select("ProcessID = " & iNull(TP.Value, 1), "StageName")
        For Each dr In drOut
            TS = New Common_Objects.ListItem(sNull(dr("StageCode")) & " - " & sNull(dr("StageName")), iNull(dr("StageID")))
            ' New stages start checked, so a fresh process selection filters on all of its stages.
            Me.clbStages.Items.Add(TS, True)
        Next

        bLoading = False
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a dialog opened with ShowDialog and returns OK to the
        ' caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmArchFilter_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e)
    End Sub

End Class
