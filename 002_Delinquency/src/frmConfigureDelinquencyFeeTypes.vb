''' <summary>
''' Shows the delinquency fee types returned by a stored procedure in lstFeeTypes and lets the user
''' add, edit or delete them. Add and edit open frmDelinquencyFeeType as a modal dialog and, on OK,
''' put its FeeType into the list, while delete flags the selected object and saves it here. The
''' context menu items and double-click call the link handlers with empty event args, which works
''' because those handlers never read their arguments. The list is the form's only state and is
''' filled once from the constructor.
''' </summary>
Public Class frmConfigureDelinquencyFeeTypes
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        ' Runs after InitializeComponent so lstFeeTypes exists. Its Boolean result is ignored, so
        ' a failed load leaves an empty list after a message.
        LoadExistingFees()
    End Sub

    Private Function LoadExistingFees() As Boolean
        Try
            Dim ds As New DataSet
            Dim sMessage As String = ""

            ' Clearing first makes a repeated call replace the entries rather than duplicate them.
            lstFeeTypes.Items.Clear()

            ' The result set is filled into table "FT". On failure sMessage carries the reason
            ' shown to the user.
            If Not Globals.DT.SelectFill("EXEC [LoadDelinquencyFeeTypes]", "FT", ds, sMessage) Then
                MsgBox(sMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            For Each dr As DataRow In ds.Tables("FT").Rows
                ' The list holds the objects themselves, so the edit and delete handlers can cast
                ' SelectedItem straight back to DelinquencyFeeType.
                Dim obj As New Common_Objects.DelinquencyFeeType(dr)
                lstFeeTypes.Items.Add(obj)
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        Return True
    End Function

    Private Sub llAdd_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAdd.LinkClicked
        Dim frmEdit As New frmDelinquencyFeeType(Nothing)

        If frmEdit.ShowDialog = DialogResult.OK Then
            lstFeeTypes.Items.Add(frmEdit.FeeType)
        End If
    End Sub

    Private Sub llEdit_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEdit.LinkClicked
        If lstFeeTypes.SelectedItem Is Nothing Then Exit Sub

        Dim obj As Common_Objects.DelinquencyFeeType = CType(lstFeeTypes.SelectedItem, Common_Objects.DelinquencyFeeType)

        Dim frmEdit As New frmDelinquencyFeeType(obj)

        If frmEdit.ShowDialog = DialogResult.OK Then
            ' The old entry is swapped for the dialog's FeeType, so an edited item moves to the
            ' end of the list.
            lstFeeTypes.Items.Remove(lstFeeTypes.SelectedItem)
            lstFeeTypes.Items.Add(frmEdit.FeeType)
        End If
    End Sub

    Private Sub llDelete_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelete.LinkClicked
        If lstFeeTypes.SelectedItem Is Nothing Then Exit Sub

        Dim obj As Common_Objects.DelinquencyFeeType = CType(lstFeeTypes.SelectedItem, Common_Objects.DelinquencyFeeType)

        Dim Result As MsgBoxResult = MsgBox("Are you sure that you wish to permanently delete " + obj.ToString + "?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, "Confirm")

        If Result = MsgBoxResult.Yes Then
            ' Deletion is a flag persisted through Save. If Save fails, the flag is reset so the
            ' object matches what is stored and stays in the list.
            obj.IsDeleted = True

            Dim sError As String = ""
            If Not obj.Save(sError) Then
                obj.IsDeleted = False
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else
                lstFeeTypes.Items.Remove(obj)
            End If
        End If
    End Sub

    Private Sub AddFeeTypeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddFeeTypeToolStripMenuItem.Click
        llAdd_LinkClicked(sender, New DevExpress.Utils.HyperlinkClickEventArgs)
    End Sub

    Private Sub EditFeeTypeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditFeeTypeToolStripMenuItem.Click
        llEdit_LinkClicked(sender, New DevExpress.Utils.HyperlinkClickEventArgs)
    End Sub

    Private Sub DeleteFeeTypeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFeeTypeToolStripMenuItem.Click
        llDelete_LinkClicked(sender, New DevExpress.Utils.HyperlinkClickEventArgs)
    End Sub

    Private Sub lstFeeTypes_DoubleClick(sender As Object, e As EventArgs) Handles lstFeeTypes.DoubleClick
        llEdit_LinkClicked(sender, New DevExpress.Utils.HyperlinkClickEventArgs)
    End Sub

    ''' <summary>
    ''' Edit and delete are enabled only when an item is selected, while add stays available.
    ''' </summary>
    Private Sub cmTypes_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmTypes.Opening
        If lstFeeTypes.SelectedItem Is Nothing Then
            DeleteFeeTypeToolStripMenuItem.Enabled = False
            EditFeeTypeToolStripMenuItem.Enabled = False
        Else
            DeleteFeeTypeToolStripMenuItem.Enabled = True
            EditFeeTypeToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Closing always reports OK, whether or not anything changed.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub frmConfigureDelinquencyFeeTypes_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(MyBase.ClientRectangle, e)

    End Sub
End Class
