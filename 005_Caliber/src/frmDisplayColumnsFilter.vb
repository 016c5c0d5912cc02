' A dialog that lets the user choose which viewer columns are shown and in what order. It uses a
' checked list of ListItem entries: each Tag holds the raw column name and each Text holds the
' header from FixHeaderText. Load fills the list from the ViewerSettings passed to the
' constructor, putting the currently displayed columns first, checked and in order, then the rest
' unchecked. The Up and Down buttons reorder entries and keep their check state. DisplayColumns
' returns the checked tags in list order, while Save and Cancel only set DialogResult.
Imports Common_Objects
Public Class frmDisplayColumnsFilter
    Private mMode As ViewerSettings.ViewerTypes = 0
    Private bIsLoading As Boolean = True
    Public Property FilterMode() As ViewerSettings.ViewerTypes
        Get
            Return mMode
        End Get
        Set(ByVal value As ViewerSettings.ViewerTypes)
            mMode = value
        End Set
    End Property

    Public ReadOnly Property DisplayColumns() As ArrayList
        Get
            Dim Results As New ArrayList

            ' Walks the items in their visible order, so the result follows the user's arrangement
            ' and skips unchecked entries. An empty or fully unchecked list yields an empty
            ' ArrayList.
            For i As Integer = 0 To clstFields.Items.Count - 1
                Dim li As ListItem
                li = CType(clstFields.Items(i), ListItem)

                If clstFields.GetItemChecked(i) Then
                    Results.Add(li.Tag)
                End If
            Next
            Return Results
        End Get
    End Property

    Public Sub New(ByVal vset As ViewerSettings)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Load reads vs, so it has to be set here. If it is Nothing, Load adds no items and
        ' DisplayColumns returns nothing.
        vs = vset
        mMode = vs.ViewerType
    End Sub
    Private vs As ViewerSettings

    Private Sub frmDisplayColumnsFilter_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not vs Is Nothing Then
            Dim sColumnNames() As String = vs.AllColumns
            Dim arSelected As ArrayList = vs.DisplayColumns

            '=================================================================
            ' Create temporary ArrayList to keep track of
            ' which columns have already been added (by tag)
            ' I wanted to use a Collection instead, but they don't have 
            ' a Contains method
            '=================================================================
            Dim arTemp As New ArrayList
            ' arTemp starts as a copy of every known column, so columns already added as displayed
            ' can be struck off before the unchecked remainder is appended.
            For i As Integer = 0 To sColumnNames.Length - 1
                arTemp.Add(sColumnNames(i))
            Next

            '==============================================================
            ' Add currently visible columns first, in their current order
            ' checking them off, and removing them from the temp list
            '==============================================================
            For Each s As String In arSelected
                Dim ll As New ListItem
                ll.Text = vs.FixHeaderText(s)
                ll.Tag = s
                clstFields.Items.Add(ll, True)

                ' A displayed name that is not in AllColumns is still listed and checked. If a
                ' name appears twice in AllColumns, ArrayList.Remove strikes off only the first
                ' copy, so the second copy is added again unchecked.
                If arTemp.Contains(s) Then
                    arTemp.Remove(s)
                End If
            Next

            '=============================================================
            ' Now add the rest; no need to remove; other than unnecessary
            ' processing

            For Each s As String In arTemp
                Dim ll As New ListItem
                ll.Text = vs.FixHeaderText(s)
                ll.Tag = s
                clstFields.Items.Add(ll)
            Next

        End If
    End Sub


    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUp.Click
        '===============================================================
        ' Move Up; 
        ' You cannot move the first one up, so we don't worry about that
        '
        '===============================================================

        If clstFields.SelectedIndex > 0 Then
            ' The item is removed and reinserted, which loses its check mark, so the state is read
            ' first. For example, a checked item at index 3 is removed, inserted at 2, rechecked
            ' at 2 and reselected there, so repeated clicks keep moving it up.
            Dim idx As Integer = clstFields.SelectedIndex
            Dim li As ListItem = CType(clstFields.SelectedItem, ListItem)
            Dim bSel As Boolean = clstFields.GetItemChecked(clstFields.SelectedIndex)

            clstFields.Items.RemoveAt(idx)
            clstFields.Items.Insert(idx - 1, li)
            clstFields.SetItemChecked(idx - 1, bSel)
            clstFields.SelectedIndex = idx - 1
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDown.Click
        '==============================================================
        ' Move Down...
        '==============================================================
        If clstFields.SelectedIndex >= 0 AndAlso clstFields.SelectedIndex < clstFields.Items.Count - 1 Then
            ' The guard excludes the case of no selection (-1) and the last item, which has no
            ' slot below it.
            Dim idx As Integer = clstFields.SelectedIndex
            Dim li As ListItem = CType(clstFields.SelectedItem, ListItem)
            Dim bSel As Boolean = clstFields.GetItemChecked(clstFields.SelectedIndex)

            clstFields.Items.RemoveAt(idx)
            clstFields.Items.Insert(idx + 1, li)
            clstFields.SetItemChecked(idx + 1, bSel)
            clstFields.SelectedIndex = idx + 1
        End If

    End Sub

    Private Sub clstFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles clstFields.SelectedIndexChanged
        ' With no selection the index is -1, so Up is disabled but Down stays enabled.
        ' btnDown_Click's own guard then makes the click do nothing.
        btnUp.Enabled = clstFields.SelectedIndex > 0
        btnDown.Enabled = clstFields.SelectedIndex < clstFields.Items.Count - 1
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub frmDisplayColumnsFilter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim gt As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.Purple
        ' Maps the numeric viewer type to a background gradient. Any value not listed here keeps
        ' the default Purple.
        Select Case mMode
            Case 3
                gt = ThemeTools.Functions.GradientTypes.Blue
            Case 0
                gt = ThemeTools.Functions.GradientTypes.Purple
            Case 2
                gt = ThemeTools.Functions.GradientTypes.Teal
            Case 1
                gt = ThemeTools.Functions.GradientTypes.Green
        End Select
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, gt)
    End Sub

#Region " Buttons "

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult on a form shown modally closes it and returns that result to the
        ' caller.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel

    End Sub

#End Region

End Class
