' Shows a dialog that lets the user pair a lockbox posting code with one transaction account, or
' with all of them, using rows from the caller's DataSet. Both constructors store the DataSet and
' fill the two combo boxes through LoadData, and the second then preselects the items whose IDs
' match the given ones. After an OK result the caller reads SelectedPostingCodeID and
' SelectedTAcctID.
Imports System.Data
Imports DevExpress.XtraEditors
Imports AlmeVo

Public Class frmGLBSetting

    Private mds As DataSet

    Public Sub New(ByVal ds As DataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon
        ' mds must be set before LoadData runs, because LoadData reads the "PC" and "TA" tables
        ' from it.
        mds = ds
        LoadData()

    End Sub

    Public Sub New(ByVal ds As DataSet, ByVal pcID As Integer, ByVal TAcctID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon
        mds = ds
        LoadData()

        ' This runs after LoadData so the lists are already filled. An ID with no match leaves the
        ' posting code on its first item and no account selected.
        For Each co As ComboObj In cmbPostingCodes.Items
            If co.ID = pcID Then
                cmbPostingCodes.SelectedItem = co
                Exit For
            End If
        Next

        For Each co As ComboObj In cmbTAccts.Items
            If co.ID = TAcctID Then
                cmbTAccts.SelectedItem = co
                Exit For
            End If
        Next
    End Sub

    Private Sub LoadData()
        Dim dr As DataRow
        Dim co As ComboObj
        ' Only posting codes whose lockbox flag is 1 and whose lockbox code is not blank are
        ' listed, each shown as "code / lockbox code".
        For Each dr In mds.Tables("PC").Select("LockboxFlag = 1 AND LockboxCode <> ''")
            co = New ComboObj(xNullFunctions.iNull(dr("PostingCodeID"), 0, True), xNullFunctions.sNull(dr("PostingCode"), 0, True) & " / " & xNullFunctions.sNull(dr("LockboxCode"), 0, True))
            cmbPostingCodes.Items.Add(co)
        Next

        If cmbPostingCodes.Items.Count > 0 Then cmbPostingCodes.SelectedIndex = 0

        ' The -1 entry is added first and stands for every transaction account, so SelectedTAcctID
        ' returns -1 when it is chosen.
        cmbTAccts.Items.Add(New ComboObj(-1, "Applies to All Transaction Accounts"))
        For Each dr In mds.Tables("TA").Rows
            co = New ComboObj(xNullFunctions.iNull(dr("TAcctID"), 0, True), xNullFunctions.Ensure2Digits(xNullFunctions.iNull(dr("SystemTAcctID"), 0, True)) & " - " & xNullFunctions.sNull(dr("TAcctName"), 0, True))
            cmbTAccts.Items.Add(co)
        Next
    End Sub

    Public ReadOnly Property SelectedPostingCodeID() As Integer
        Get
            Dim i As Integer
            ' Returns 0 when nothing is selected.
            If cmbPostingCodes.SelectedItem IsNot Nothing Then
                i = DirectCast(cmbPostingCodes.SelectedItem, ComboObj).ID
            Else
                i = 0
            End If
            Return i
        End Get
    End Property

    Public ReadOnly Property SelectedTAcctID() As Integer
        Get
            Dim i As Integer
            If cmbTAccts.SelectedItem IsNot Nothing Then
                i = DirectCast(cmbTAccts.SelectedItem, ComboObj).ID
            Else
                i = 0
            End If
            Return i
        End Get
    End Property

    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click
        ' Both lists need a selection before the dialog can close with OK. With the first
        ' constructor no account is preselected, so the user must pick one.
        If cmbPostingCodes.SelectedItem Is Nothing Then
            MsgBox("You must select a posting code before saving.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        ElseIf cmbTAccts.SelectedItem Is Nothing Then
            MsgBox("You must select a transaction account before saving.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmGLBSetting_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
End Class
