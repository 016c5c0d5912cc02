' Shows a dialog listing import definitions, always headed by a placeholder "<New Process>" entry
' with ID -1, so the user can open one, cancel, or mark one deleted. The caller reads
' SelectedProcess once the dialog returns. When the second constructor is given an ID matching a
' supplied definition, Load selects it and triggers Open, so the dialog returns OK without user
' input.
Imports AlmeVo.xNullFunctions

Public Class frmSelectProcess
    ''' <summary>
    ''' Definition matched by ID in the second constructor; it stays Nothing when nothing matches.
    ''' </summary>
    Dim mSelectedItem As ImportDefinition = Nothing
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Returns Nothing when no row is selected; the placeholder entry comes back with ID -1, so
    ''' callers must check for -1.
    ''' </summary>
    ReadOnly Property SelectedProcess() As ImportDefinition
        Get
            If Not Me.lstProcesses.SelectedItem Is Nothing Then
                Return CType(Me.lstProcesses.SelectedItem, ImportDefinition)
            Else
                Return Nothing
            End If

        End Get
    End Property
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Every element of arProcesses must be an ImportDefinition, or the For Each cast throws.
    ''' </summary>
    Public Sub New(ByVal arProcesses As ArrayList)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        'Add any initialization after the InitializeComponent() call.
        Me.lstProcesses.Items.Clear()
        Dim idNewItem As New ImportDefinition
        ' The -1 ID marks the placeholder and is what the delete handler refuses to remove.
        idNewItem.ImportDefinitionID = -1
        idNewItem.ImportDefinitionName = "<New Process>"
        Me.lstProcesses.Items.Add(idNewItem)
        For Each id As ImportDefinition In arProcesses
            Me.lstProcesses.Items.Add(id)
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.None
    End Sub
    Public Sub New(ByVal arProcesses As ArrayList, ByVal mImportDefinitionID As Integer)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        'Add any initialization after the InitializeComponent() call.
        Me.lstProcesses.Items.Clear()
        Dim idNewItem As New ImportDefinition
        idNewItem.ImportDefinitionID = -1
        idNewItem.ImportDefinitionName = "<New Process>"
        Me.lstProcesses.Items.Add(idNewItem)
        For Each id As ImportDefinition In arProcesses
            Me.lstProcesses.Items.Add(id)
            ' If several definitions share the ID, the last one in the list wins.
            If id.ImportDefinitionID = mImportDefinitionID Then
                mSelectedItem = id
            End If
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.None
    End Sub
    Private Sub lstProcesses_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstProcesses.MouseDoubleClick
        Me.btnOpen.PerformClick()
    End Sub
    ''' <summary>
    ''' Preselecting and clicking Open here sets DialogResult to OK during Load.
    ''' </summary>
    Private Sub frmSelectProcess_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If mSelectedItem Is Nothing = False Then
            Me.lstProcesses.SelectedItem = mSelectedItem
            Me.btnOpen.PerformClick()
        End If
    End Sub

    Private Sub frmSelectProcess_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Soft-deletes by setting IsDeleted = 1 instead of removing the row, then drops the entry from
    ''' the list.
    ''' </summary>
    Private Sub llDelete_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelete.LinkClicked
        Const PROCNAME As String = "llDelete_LinkClicked"

        Dim SQL As String = ""
        If Me.lstProcesses.SelectedItem Is Nothing = False Then
            If MessageBox.Show("WARNING: This is permanent!" & vbNewLine & "Are you sure you wish to delete this item?", "Delete Process", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                Dim idDef As ImportDefinition = TryCast(Me.lstProcesses.SelectedItem, ImportDefinition)
                If idDef Is Nothing = False Then
                    ' The placeholder has no database row, so it is rejected.
                    If idDef.ImportDefinitionID <> -1 Then
                        Dim ErrMsg As String = ""
                        SQL = "UPDATE [ImportDefinitions] SET [IsDeleted] = 1 WHERE [ImportDefinitionID] = " & iNull(idDef.ImportDefinitionID, 1, True)


                        ' On failure the list is left unchanged, so it still matches the database.
                        If Globals.DT.ExecuteSQL(SQL, ErrMsg, Nothing) = False Then
                            MsgBox(ErrMsg)
                            Exit Sub
                        End If

                        Me.lstProcesses.Items.Remove(Me.lstProcesses.SelectedItem)

                    Else
                        MsgBox("Cannot delete <New Process>.", vbExclamation)
                    End If
                Else
                    MsgBox("An unknown error has occurred.", vbInformation)
                End If
            End If

        Else
            MsgBox("There is no process selected.", vbInformation)
        End If
    End Sub
End Class
