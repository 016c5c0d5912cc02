' Shows the architectural types returned by the LoadArchitecturalTypes procedure and lets the user
' add, edit or delete them. Each list entry is an ArchitecturalType object, so the edit and delete
' paths cast the selected entry back to that type. Menu items, toolbar buttons and double-click
' all route to the same three methods. Add and edit go through the frmArchitecturalType dialog,
' while delete saves the object itself.
Imports ArcClasses
Public Class frmArchitecturalTypes

    ''' <summary>
    ''' Initializes Form
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon
        ' The Boolean result is ignored here; on failure a message is shown and the list stays
        ' empty.
        LoadExistingFees()
    End Sub

    ''' <summary>
    ''' Loads Values from Data
    ''' </summary>
    Private Function LoadExistingFees() As Boolean
        Try
            Dim ds As New DataSet()
            Dim errstr As String = ""

            ' Clearing first keeps a repeated load from duplicating entries.
            lstFeeTypes.Items.Clear()
            ' SelectFill loads the result into a table named "FT" in ds, and on failure leaves its
            ' message in errstr.
            If Not DT.SelectFill("EXEC [LoadArchitecturalTypes]", "FT", ds, errstr) Then
                MsgBox(errstr, MsgBoxStyle.Exclamation, gBrandName)
                Return False
            Else
                For Each row As DataRow In ds.Tables("FT").Rows
                    ' Each row becomes an ArchitecturalType object that is stored in the list
                    ' itself, not as display text.
                    Dim A As New ArchitecturalType(row)
                    lstFeeTypes.Items.Add(A)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        Return True
    End Function

    Private Sub AddType()
        ' Passing Nothing opens the dialog for a new type; its ArcType is read only when the user
        ' confirms with OK.
        Dim F As New frmArchitecturalType(Nothing)
        Dim result As DialogResult = F.ShowDialog()

        If result = DialogResult.OK Then
            ' The new entry is appended without reloading the list from the database.
            lstFeeTypes.Items.Add(F.ArcType)
        End If

    End Sub

    Private Sub EditType()

        If lstFeeTypes.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim F As ArcClasses.ArchitecturalType = CType(lstFeeTypes.SelectedItem, ArcClasses.ArchitecturalType)
        Dim f2 As New frmArchitecturalType(F)
        Dim result As DialogResult = f2.ShowDialog()

        If result = DialogResult.OK Then
            ' The old object is swapped for the dialog's ArcType, which moves the edited entry to
            ' the end of the list.
            lstFeeTypes.Items.Remove(lstFeeTypes.SelectedItem)
            lstFeeTypes.Items.Add(f2.ArcType)
        End If

    End Sub

    Private Sub DeleteType()

        If lstFeeTypes.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim F As ArcClasses.ArchitecturalType = CType(lstFeeTypes.SelectedItem, ArcClasses.ArchitecturalType)

        If MsgBox("Are you sure that you wish to permanently delete " & F.ToString() & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
            Exit Sub
        Else
            ' The flag is set before Save so the save records a deletion; it is cleared again if
            ' Save fails.
            F.IsDeleted = True
            Dim errstr As String = ""
            If Not F.Save(errstr) Then
                F.IsDeleted = False
                MsgBox(errstr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                ' The entry is removed only after the save succeeds.
                lstFeeTypes.Items.Remove(lstFeeTypes.SelectedItem)
            End If
        End If
    End Sub

    Private Sub AddFeeTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFeeTypeToolStripMenuItem.Click
        AddType()
    End Sub

    Private Sub EditFeeTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditFeeTypeToolStripMenuItem.Click
        EditType()
    End Sub

    Private Sub DeleteFeeTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFeeTypeToolStripMenuItem.Click
        DeleteType()
    End Sub

    Private Sub lstFeeTypes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFeeTypes.DoubleClick
        EditType()
    End Sub

    Private Sub cmTypes_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmTypes.Opening
        ' Edit and delete are disabled when nothing is selected; EditType and DeleteType also
        ' check this themselves.
        If lstFeeTypes.SelectedItem Is Nothing Then
            DeleteFeeTypeToolStripMenuItem.Enabled = False
            EditFeeTypeToolStripMenuItem.Enabled = False
        Else
            DeleteFeeTypeToolStripMenuItem.Enabled = True
            EditFeeTypeToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult on a form shown modally closes it.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmArchitecturalTypes_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e, 1)
    End Sub

    Private Sub tsbAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbAdd.ItemClick
        AddType()
    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        EditType()
    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        DeleteType()
    End Sub

End Class
