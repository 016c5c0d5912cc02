' Lets the user choose which search fields are shown and in what order, from a full list of
' candidates. The constructor copies every candidate into a remaining list. Load then lists the
' currently chosen fields first, checked and in their given order, and removes each one from the
' remaining list. The remaining candidates are appended unchecked. Up and Down reorder the list,
' and Save writes the tags of the checked items, in list order, to a binary file and closes the
' dialog with OK.
Imports CaliberData

Public Class frmSearchToolboxConfigurator
    Private mFields As ArrayList
    Private mAllFields As ArrayList
    ''' <summary>
    ''' Starts as a copy of every candidate; Load removes the entries already chosen, so no field is
    ''' listed twice.
    ''' </summary>
    Private mRemainingFields As New ArrayList

    ''' <summary>
    ''' Returns the list passed to the constructor; SaveSettings writes the selection to disk
    ''' without updating it.
    ''' </summary>
    Public ReadOnly Property Fields() As ArrayList
        Get
            Return mFields
        End Get
    End Property

    Public Sub New(ByVal ar As ArrayList, ByVal arAll As ArrayList)
        MyBase.New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mFields = ar
        mAllFields = arAll
        mRemainingFields.Clear()
        ' The candidates are copied item by item, so removals made during Load leave the caller's
        ' arAll list unchanged.
        For i As Integer = 0 To arAll.Count - 1
            mRemainingFields.Add(arAll.Item(i))
        Next
    End Sub

    Private Sub frmSearchToolboxConfigurator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not mFields Is Nothing Then
            For i As Integer = 0 To mFields.Count - 1
                Dim obj As New Common_Objects.ListItem
                If TypeOf mFields.Item(i) Is String Then
                    obj.Text = mFields.Item(i).ToString
                    ' ArrayList.Remove matches by Equals, so a chosen string removes the candidate
                    ' string with the same text.
                    mRemainingFields.Remove(mFields.Item(i))
                ElseIf TypeOf mFields.Item(i) Is Common_Objects.CFSearchType Then
                    obj.Text = CType(mFields.Item(i), Common_Objects.CFSearchType).SearchTypeName

                    Dim objToRemove As Common_Objects.CFSearchType = Nothing
                    ' Search types are matched by SearchTypeName rather than removed directly,
                    ' because the chosen object may be a different instance from the candidate.
                    ' Only the first match is removed.
                    For j As Integer = 0 To mRemainingFields.Count - 1
                        If (TypeOf mRemainingFields.Item(j) Is Common_Objects.CFSearchType) AndAlso CType(mRemainingFields.Item(j), Common_Objects.CFSearchType).SearchTypeName = CType(mFields.Item(i), Common_Objects.CFSearchType).SearchTypeName Then
                            objToRemove = CType(mRemainingFields.Item(j), Common_Objects.CFSearchType)
                            Exit For
                        End If
                    Next

                    If Not (objToRemove Is Nothing) Then
                        mRemainingFields.Remove(objToRemove)
                    End If
                End If

                ' The Tag keeps the original string or search type, so SaveSettings writes back
                ' the same kind of entry that was passed in.
                obj.Tag = mFields.Item(i)
                clstFields.Items.Add(obj, True)
            Next
        End If
        If Not mRemainingFields Is Nothing Then
            For i As Integer = 0 To mRemainingFields.Count - 1
                Dim obj As New Common_Objects.ListItem
                If TypeOf mRemainingFields.Item(i) Is String Then
                    obj.Text = mRemainingFields.Item(i).ToString
                ElseIf TypeOf mRemainingFields.Item(i) Is Common_Objects.CFSearchType Then
                    obj.Text = CType(mRemainingFields.Item(i), Common_Objects.CFSearchType).SearchTypeName
                End If
                obj.Tag = mRemainingFields.Item(i)
                clstFields.Items.Add(obj, False)
            Next
        End If
        ' Called once by hand so that Up and Down start out correct; with nothing selected,
        ' SelectedIndex is -1 and both buttons are disabled.
        clstFields_SelectedIndexChanged(Me, New EventArgs)
    End Sub

    Private Sub SaveSettings()
        Dim ar As New ArrayList
        For i As Integer = 0 To clstFields.Items.Count - 1
            ' Unchecked items are dropped. The saved order is the list's current order, after any
            ' Up or Down moves.
            If clstFields.GetItemChecked(i) Then
                ar.Add(CType(clstFields.Items.Item(i), Common_Objects.ListItem).Tag)
            End If
        Next
        Try
            ' FileMode.Create overwrites any earlier settings file.
            Using fsStream As New System.IO.FileStream(Globals.gUserSettingsPath & "searchconfig.bin", IO.FileMode.Create)
                Dim bFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                bFormatter.Serialize(fsStream, ar)
                fsStream.Close()
                fsStream.Dispose()
            End Using
        Catch ex As Exception
            ' Rethrown so that btnSave_Click can show the message, leaving DialogResult unset and
            ' the dialog open.
            Throw
        End Try
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' Relies on clstFields_SelectedIndexChanged disabling Up at index 0. For example, the item
        ' at index 3 is removed and reinserted at index 2, then reselected.
        Dim obj As Common_Objects.ListItem = CType(clstFields.SelectedItem, Common_Objects.ListItem)
        Dim i As Integer = clstFields.SelectedIndex
        clstFields.Items.RemoveAt(i)
        clstFields.Items.Insert(i - 1, obj)
        clstFields.SelectedIndex = i - 1
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        ' Down is enabled only when the selection is above the last item, so i + 1 is still a
        ' valid insert position after the removal.
        Dim obj As Common_Objects.ListItem = CType(clstFields.SelectedItem, Common_Objects.ListItem)
        Dim i As Integer = clstFields.SelectedIndex
        clstFields.Items.RemoveAt(i)
        clstFields.Items.Insert(i + 1, obj)
        clstFields.SelectedIndex = i + 1
    End Sub


    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            SaveSettings()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message, Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub clstFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clstFields.SelectedIndexChanged
        ' With 5 items, index 0 disables Up, index 4 disables Down, and -1 disables both.
        btnUp.Enabled = (clstFields.SelectedIndex > 0)
        btnDown.Enabled = (clstFields.SelectedIndex < clstFields.Items.Count - 1) And (clstFields.SelectedIndex >= 0)
    End Sub

    Private Sub frmSearchToolboxConfigurator_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub chkClientCheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClientCheckAll.CheckedChanged
        ' Forcing the box back to checked makes it behave like a button; its Click handler then
        ' checks every item.
        chkClientCheckAll.Checked = True
    End Sub

    Private Sub chkClientCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClientCheckAll.Click
        clstFields.CheckAll()
    End Sub

    Private Sub chkClientUncheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClientUncheckAll.CheckedChanged
        ' Forcing the box back to unchecked makes it behave like a button; its Click handler then
        ' unchecks every item.
        chkClientUncheckAll.Checked = False
    End Sub

    Private Sub chkClientUncheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClientUncheckAll.Click
        clstFields.UnCheckAll()
    End Sub

End Class
