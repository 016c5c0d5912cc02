' Lets the user view, add, edit and delete architectural fee types held in a list box. The
' constructor fills lstFeeTypes with one ArchitecturalFeeType object per row from the load
' procedure, and later operations act directly on those list items. Context-menu items, toolbar
' buttons and double-clicking all route into the shared Add, Edit and Delete routines. Add and
' Edit use the frmArchitecturalFeeType dialog and put its FeeType into the list only on OK. Delete
' saves the deletion itself before removing the item.
Imports System.Windows.Forms
Imports CommonObjects
Imports ControlsLib
Imports AlmeVo.Globals
Imports StaticObjects.Globals
Imports StaticObjects.Defaults
Imports System.Data.SqlClient
Imports ArcClasses
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports ThemeTools.Functions
Public Class frmConfigureArchitecturalFeeTypes

#Region " Construction "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        '
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        '
        Me.Icon = SharedObjects.Globals.Favicon

        ' Populate the list with the existing fee types.
        '
        LoadExistingFees()

    End Sub

#End Region

#Region " Class Functions "

    ''' <summary>
    ''' Clears the list first so repeated calls do not duplicate entries, then builds one
    ''' ArchitecturalFeeType per row of table FT. Returns False after showing a message when the
    ''' load call reports failure through rtnMsg or throws. Rows added before an exception stay in
    ''' the list.
    ''' </summary>
    Private Function LoadExistingFees() As Boolean

        Try

            Dim dsFees As New DataSet()
            Dim rtnMsg As String = ""

            Me.lstFeeTypes.Items.Clear()

            If Not DT.SelectFill("EXEC [LoadArchitecturalFeeTypes]", "FT", dsFees, rtnMsg) Then

                MsgBox(rtnMsg, MsgBoxStyle.Exclamation, gBrandName)
                Return False

            End If

            For Each TRow As DataRow In dsFees.Tables("FT").Rows

                Dim currentFeeType As New ArchitecturalFeeType(TRow)
                lstFeeTypes.Items.Add(currentFeeType)

            Next

        Catch ex As Exception

            MsgBox(ex.Message)
            Return False

        End Try

        Return True

    End Function

    Private Sub Add()

        ' Passing Nothing opens the dialog for a new fee type. The dialog is disposed explicitly
        ' because a form shown with ShowDialog is not disposed on close.
        Dim feeType As New frmArchitecturalFeeType(Nothing)

        If feeType.ShowDialog = DialogResult.OK Then

            Me.lstFeeTypes.Items.Add(feeType.FeeType)

        End If

        feeType.Dispose()

    End Sub

    Private Sub Edit()

        If Not Me.lstFeeTypes.SelectedItem Is Nothing Then

            Dim currentFeeType As ArchitecturalFeeType = Me.lstFeeTypes.SelectedItem
            Dim feeType As New frmArchitecturalFeeType(currentFeeType)

            If feeType.ShowDialog = DialogResult.OK Then

                ' The dialog's FeeType replaces the selected object, so the edited entry moves to
                ' the end of the list rather than keeping its old position.
                Me.lstFeeTypes.Items.Remove(Me.lstFeeTypes.SelectedItem)
                Me.lstFeeTypes.Items.Add(feeType.FeeType)

            End If

            feeType.Dispose()

        End If

    End Sub

    Private Sub Delete()

        If Not Me.lstFeeTypes.SelectedItem Is Nothing Then

            Dim currentFeeType As ArchitecturalFeeType = Me.lstFeeTypes.SelectedItem

            If MsgBox("Are you sure that you wish to permanently delete " & currentFeeType.ToString() & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then

                ' The deletion is persisted by saving with the flag set. On failure the flag is
                ' reset so the object still in the list is not left marked deleted.
                currentFeeType.IsDeleted = True
                Dim rtnMsg As String = ""

                If Not currentFeeType.Save(rtnMsg) Then

                    currentFeeType.IsDeleted = False
                    MsgBox(rtnMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub

                End If

                Me.lstFeeTypes.Items.Remove(currentFeeType)

            End If

        End If

    End Sub

#End Region

#Region " EventHandlers "

    Private Sub AddFeeTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFeeTypeToolStripMenuItem.Click

        Add()

    End Sub

    Private Sub EditFeeTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditFeeTypeToolStripMenuItem.Click

        Edit()

    End Sub

    Private Sub DeleteFeeTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFeeTypeToolStripMenuItem.Click

        Delete()

    End Sub

    Private Sub lstFeeTypes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFeeTypes.DoubleClick

        Edit()

    End Sub

    Private Sub cmTypes_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmTypes.Opening

        ' Edit and Delete also return without action when nothing is selected, which covers the
        ' toolbar buttons that are not toggled here.
        If Me.lstFeeTypes.SelectedItem Is Nothing Then

            DeleteFeeTypeToolStripMenuItem.Enabled = False
            EditFeeTypeToolStripMenuItem.Enabled = False

        Else

            DeleteFeeTypeToolStripMenuItem.Enabled = True
            EditFeeTypeToolStripMenuItem.Enabled = True

        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub frmConfigureArchitecturalFeeTypes_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        PaintGradient(Me.ClientRectangle, e, GradientTypes.TripleTheme)

    End Sub

    Private Sub tsbAdd_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbAdd.ItemClick

        Add()

    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEdit.ItemClick

        Edit()

    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick

        Delete()

    End Sub

#End Region

End Class
