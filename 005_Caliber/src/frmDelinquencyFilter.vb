' A modal filter dialog for delinquency records. On Load it runs three stored procedures into one
' DataSet, fills the process and vendor combos, and restores choices from the ViewerSettings given
' to the constructor. Choosing a process rebuilds the stage checklist from the cached "DS" table,
' so restoring stage checks in Load depends on that rebuild having run first. After btnSave sets
' DialogResult to OK, callers read the chosen filter from DelinquencyProcessID, Stages, LoadOpen,
' LoadClosed and VendorID.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Drawing

Imports AlmeVo.xNullFunctions
Imports System.ComponentModel
Imports SharedObjects

Partial Public Class frmDelinquencyFilter

    ''' <summary>
    ''' Set from vs.ViewerType in the constructor and exposed through FilterMode as a PlatMapModes
    ''' value.
    ''' </summary>
    Private mMode As Common_Objects.ViewerSettings.ViewerTypes = 0
    Private bIsLoading As Boolean = True
    Private vs As Common_Objects.ViewerSettings
    Private mDS As DataSet
    Private bLoading As Boolean = False

    ''' <summary>
    ''' Returns the Value of the selected ListItem, or 0 when nothing is selected. The "&lt;All&gt;"
    ''' entry also has Value 0, so 0 means no process filter either way.
    ''' </summary>
    Public ReadOnly Property DelinquencyProcessID() As Integer
        Get
            If Not cboDelinquencyProcess.SelectedItem Is Nothing Then
                Return CType(CType(cboDelinquencyProcess.SelectedItem, Common_Objects.ListItem).Value, Integer)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list from the values of the checked stage items on each call. It is empty when
    ''' no stage is checked.
    ''' </summary>
    Public ReadOnly Property Stages() As List(Of Integer)
        Get
            Dim lstStages As New List(Of Integer)
            For Each item As Common_Objects.ListItem In clbStages.CheckedItems
                lstStages.Add(item.Value)
            Next
            Return lstStages
        End Get
    End Property

    Public ReadOnly Property LoadClosed() As Boolean
        Get
            Return chkClosed.Checked
        End Get
    End Property

    Public Property LoadOpen() As Boolean
        Get
            Return chkOpen.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkOpen.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives -1 for "No Vendor Filter", 0 for "All Unassigned", and otherwise the vendor's ID. It
    ''' also gives 0 when nothing is selected, the same as "All Unassigned".
    ''' </summary>
    Public ReadOnly Property VendorID() As Integer
        Get
            If cmbVendors.SelectedItem Is Nothing Then
                Return 0
            Else
                Return DirectCast(cmbVendors.SelectedItem, ComboObj).ID
            End If
        End Get
    End Property


    Public WriteOnly Property ReloadLableVisible() As Boolean
        Set(value As Boolean)
            lblReload.Visible = value
        End Set
    End Property

    Public Property FilterMode() As AlmeVo.Enums.PlatMapModes
        Get
            Return mMode
        End Get
        Set(ByVal Value As AlmeVo.Enums.PlatMapModes)
            mMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the settings so Load can seed the controls from them.
    ''' </summary>
    Public Sub New(ByVal vset As Common_Objects.ViewerSettings)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        vs = vset
        mMode = vs.ViewerType

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub frmDelinquencyFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim vset As Common_Objects.ViewerSettings

        vset = vs

        Me.mDS = New DataSet()

        Dim strDBError As String = ""

        Dim strSQL As String = ""
        strSQL = "EXEC LoadNotificationProcesses 1"

        ' Each query fills its own named table in mDS. On the first failure the error is shown and
        ' Load stops, leaving the later tables absent and the controls unfilled.
        If Not Globals.DT.SelectFill(strSQL, "DP", mDS, strDBError) Then
            MsgBox(strDBError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        strSQL = "EXEC [LoadAllDelinquencyStages]"

        If Not Globals.DT.SelectFill(strSQL, "DS", mDS, strDBError) Then
            MsgBox(strDBError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        strSQL = "EXEC [LoadDelinquencyVendors]"

        If Not Globals.DT.SelectFill(strSQL, "Vendors", mDS, strDBError) Then
            MsgBox(strDBError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        cboDelinquencyProcess.Items.Clear()

        Dim slAll As New Common_Objects.ListItem("<All>", 0)
        cboDelinquencyProcess.Items.Add(slAll)


        Dim slSelected As Common_Objects.ListItem = Nothing

        ' Remembers the entry whose ProcessID equals vs.DelinqProcessID. If several rows share
        ' that ID, the last one wins.
        For Each r As DataRow In Me.mDS.Tables("DP").Rows

            Dim sl As New Common_Objects.ListItem(sNull(r("ProcessName")), iNull(r("ProcessID"), 0))
            If iNull(r("ProcessID"), 0) = vs.DelinqProcessID Then
                slSelected = sl
            End If

            cboDelinquencyProcess.Items.Add(sl)
        Next

        ' Setting the selection raises SelectedIndexChanged, which fills clbStages. The stage loop
        ' below needs those items to be present.
        If slSelected Is Nothing Then
            cboDelinquencyProcess.SelectedIndex = 0
        Else
            cboDelinquencyProcess.SelectedItem = slSelected
        End If


        chkOpen.Checked = vs.StatusOpen
        chkClosed.Checked = vs.StatusClosed

        Dim x As Integer
        ' Checks each stage whose ID is in vs.DelinqStages and unchecks the rest.
        For x = 0 To clbStages.Items.Count - 1

            Dim item As Common_Objects.ListItem = DirectCast(clbStages.Items(x), Common_Objects.ListItem)
            If vs.DelinqStages.Contains(item.Value) Then
                clbStages.SetItemChecked(x, True)
            Else
                clbStages.SetItemChecked(x, False)
            End If
        Next


        'Load Vendors Combo
        cmbVendors.Items.Clear()
        cmbVendors.Items.Add(New ComboObj(-1, "No Vendor Filter"))
        cmbVendors.Items.Add(New ComboObj(0, "All Unassigned"))

        For Each r As DataRow In Me.mDS.Tables("Vendors").Rows
            ' The label is the DBA, falling back to CompanyName when the DBA is empty.
            cmbVendors.Items.Add(New ComboObj(CInt(iNull(r("VendorID"))), CStr(IIf(sNull(r("DBA")) = "", sNull(r("CompanyName")), sNull(r("DBA"))))))
        Next

        ' Selects the first entry whose ID equals vs.VendorID. For example, a value of -1 selects
        ' "No Vendor Filter". If no entry matches, nothing is selected.
        For Each item As ComboObj In cmbVendors.Items
            If item.ID = vs.VendorID Then
                cmbVendors.SelectedItem = item
                Exit For
            End If
        Next
    End Sub

    Private Sub cboDelinquencyProcess_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDelinquencyProcess.SelectedIndexChanged
        bLoading = True

        ' The list is rebuilt from scratch, so checks made before the process changes are lost.
        clbStages.Items.Clear()

        If Not cboDelinquencyProcess.SelectedItem Is Nothing Then
            Dim sl As Common_Objects.ListItem = DirectCast(cboDelinquencyProcess.SelectedItem, Common_Objects.ListItem)
            ' A positive value shows only that process's stages. For example, value 3 gives
            ' Select("ProcessID = 3", "StageName"). The "<All>" entry (0) shows every stage. Both
            ' lists are sorted by StageName.
            If sl.Value > 0 Then

                Dim r() As DataRow = Me.mDS.Tables("DS").Select("ProcessID = " & xNullFunctions.iNull(sl.Value, 1, True), "StageName")
                For Each row As DataRow In r
                    ' The item text is "StageCode - StageName" and its Value is the StageID that
                    ' Stages returns.
                    Dim item As New Common_Objects.ListItem(sNull(row("StageCode")) & " - " & sNull(row("StageName")), iNull(row("StageID"), 0, True))
                    clbStages.Items.Add(item, False)
                Next
            Else
                Dim r() As DataRow = Me.mDS.Tables("DS").Select("", "StageName")
                For Each row As DataRow In r
                    Dim item As New Common_Objects.ListItem(sNull(row("StageCode")) & " - " & sNull(row("StageName")), iNull(row("StageID"), 0, True))
                    clbStages.Items.Add(item, False)
                Next
            End If
        End If

        bLoading = False
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Despite its name, this handles the form's own Paint event and draws a gradient over the
    ''' whole client area.
    ''' </summary>
    Private Sub cboDelinquencyProcess_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint

        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

    End Sub

    ''' <summary>
    ''' The box is forced back to checked. Unchecking it raises this handler again, so each click
    ''' re-checks all stages and the box stays checked.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkCheckAll.CheckedChanged

        Me.clbStages.CheckAll()
        Me.chkCheckAll.Checked = True
    End Sub

    ''' <summary>
    ''' This mirrors the check-all box: each click unchecks all stages, and the box is forced back
    ''' to unchecked.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkUncheckAll.CheckedChanged

        Me.clbStages.UnCheckAll()
        Me.chkUncheckAll.Checked = False
    End Sub


End Class
