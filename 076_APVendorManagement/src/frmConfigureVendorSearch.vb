' Lets the user choose and order the search boxes and result columns of a vendor search, saved per
' parent form. Load fills two checked list boxes with the saved entries checked and in saved
' order, then appends the other fixed choices unchecked and sorted. Move buttons shift the
' selected entry one slot and keep its check state, and the selection handlers enable them only
' where a move fits. Save validates both lists, copies the checked entries top down into the
' settings, saves them and returns OK, while Cancel returns Cancel.
Imports ControlsLib
Imports SharedObjects

Public Class frmConfigureVendorSearch
    ''' <summary>
    ''' Created in Load, not the constructor, so Settings returns Nothing until the form has loaded.
    ''' </summary>
    Private mSettings As Common_Objects.VendorSearchSettings
    ''' <summary>
    ''' Fixed choices; Load removes the saved entries from it, leaving only the ones to show
    ''' unchecked.
    ''' </summary>
    Private mFullSearchBoxList As New ArrayList
    Private mFullColumnList As New ArrayList
    ''' <summary>
    ''' Passed to VendorSearchSettings so each parent form keeps its own selection.
    ''' </summary>
    Private mParentFormName As String

    ''' <summary>
    ''' Only stores the form name; settings are read later, in Load.
    ''' </summary>
    Public Sub New(ByVal formName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon


        mParentFormName = formName
    End Sub

    Public ReadOnly Property Settings() As Common_Objects.VendorSearchSettings
        Get
            Return mSettings
        End Get
    End Property
    Private Sub frmConfigureOwnerSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Instantiate the settings class, pass in the parent form name
        mSettings = New Common_Objects.VendorSearchSettings(mParentFormName)

        'Hardcoded lists of search box items and result columns choices
        '--ADD NEW SEARCHBOX IN REVERSE ALPHABETICAL ORDER HERE
        mFullSearchBoxList.AddRange(New String() {"Vendor", "ActivityType"})
        '--ADD NEW COLUMN IN REVERSE ALPHABETICAL ORDER HERE
        mFullColumnList.AddRange(New String() {"CompanyName", "DBA", "Location", "VendorCode", "PrimaryContactName", "Address1", "Address2", "City", "State", "Zip", "ActivityTypes", "VendorID", "EIN", "StateTaxID"})

        'add the fields to the checked listboxes
        clstSearchBoxes.Items.Clear()
        ' Saved entries come first, checked. A saved name that is not in the fixed list still
        ' shows, and Remove simply finds nothing.
        For Each s As String In mSettings.SearchBoxList
            clstSearchBoxes.Items.Add(s, True)
            mFullSearchBoxList.Remove(s)            'have to remove this from the second list. We'll deal with the rest in a minute
        Next
        ' Sort makes the order of the fixed array irrelevant to display. Example: saved columns
        ' {"City", "CompanyName"} show first and checked, then the other 12 unchecked as
        ' ActivityTypes, Address1, Address2, DBA, EIN, Location, PrimaryContactName, State,
        ' StateTaxID, VendorCode, VendorID, Zip.
        mFullSearchBoxList.Sort()                   'sorts the remaining items in alphabetical order
        For Each s As String In mFullSearchBoxList  'then we add them to the bottom of the list
            clstSearchBoxes.Items.Add(s, False)
        Next

        clstResultsColumns.Items.Clear()
        For Each s As String In mSettings.ColumnList
            clstResultsColumns.Items.Add(s, True)
            mFullColumnList.Remove(s)
        Next
        mFullColumnList.Sort()
        For Each s As String In mFullColumnList
            clstResultsColumns.Items.Add(s, False)
        Next
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        'Loop through the checkedListBox and add the checked items to the list included with the settings, 
        '    from top down to preserve display order
        If IsValidated() Then
            'add the items back in from the list boxes
            With mSettings
                ' Clearing first means unchecked entries drop out and the saved order follows the
                ' list box from top to bottom.
                .SearchBoxList.Clear()
                For i As Integer = 0 To clstSearchBoxes.Items.Count - 1
                    If clstSearchBoxes.GetItemChecked(i) Then
                        .SearchBoxList.Add(clstSearchBoxes.Items(i).ToString)
                    End If
                Next

                .ColumnList.Clear()
                For i As Integer = 0 To clstResultsColumns.Items.Count - 1
                    If clstResultsColumns.GetItemChecked(i) Then
                        .ColumnList.Add(clstResultsColumns.Items(i).ToString)
                    End If
                Next
                ' Runs only after both lists are rebuilt, so both are saved together.
                .Save()
            End With

            ' Closes a modal dialog with OK. On failed validation it is not set and the dialog
            ' stays open.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Function IsValidated() As Boolean
        ' Local lists are used so that a failed check leaves mSettings untouched.
        Dim SearchBoxList As New List(Of String)
        Dim ColumnList As New List(Of String)
        For i As Integer = 0 To clstSearchBoxes.Items.Count - 1                         'get our lists synced up
            If clstSearchBoxes.GetItemChecked(i) Then
                SearchBoxList.Add(clstSearchBoxes.Items(i).ToString)
            End If
        Next
        For i As Integer = 0 To clstResultsColumns.Items.Count - 1
            If clstResultsColumns.GetItemChecked(i) Then
                ColumnList.Add(clstResultsColumns.Items(i).ToString)
            End If
        Next
        ' Search boxes are checked before columns, so only one message shows at a time, and focus
        ' goes to the list at fault.
        If SearchBoxList.Count = 0 Then
            MsgBox("You must select at least one search box. Please try again.", MsgBoxStyle.Exclamation + _
                   MsgBoxStyle.OkOnly, "Validation Error")
            clstSearchBoxes.Focus()
            Return False
        ElseIf ColumnList.Count = 0 Then
            MsgBox("You must select at least one result column. Please try again.", MsgBoxStyle.Exclamation + _
                   MsgBoxStyle.OkOnly, "Validation Error")
            clstResultsColumns.Focus()
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The check state is read before Remove, because the reinserted item comes back unchecked
    ''' until SetItemChecked restores it. Example: the item at index 2 moves to index 1 with its
    ''' tick kept. Reselecting it fires SelectedIndexChanged, which updates the move buttons.
    ''' </summary>
    Private Sub pbSearchMoveUp_Click(sender As Object, e As EventArgs) Handles pbSearchMoveUp.Click
        Dim idx As Integer = clstSearchBoxes.SelectedIndex
        Dim itemStr As String = clstSearchBoxes.SelectedItem
        Dim checkState As Boolean = clstSearchBoxes.GetItemChecked(idx)
        clstSearchBoxes.Items.Remove(itemStr)
        clstSearchBoxes.Items.Insert(idx - 1, itemStr)
        clstSearchBoxes.SetItemChecked(idx - 1, checkState)
        clstSearchBoxes.SelectedItem = itemStr
    End Sub

    ''' <summary>
    ''' Same as move up but inserts at idx + 1. The button is disabled on the last entry.
    ''' </summary>
    Private Sub pbSearchMoveDown_Click(sender As Object, e As EventArgs) Handles pbSearchMoveDown.Click
        Dim idx As Integer = clstSearchBoxes.SelectedIndex
        Dim itemStr As String = clstSearchBoxes.SelectedItem
        Dim checkState As Boolean = clstSearchBoxes.GetItemChecked(idx)
        clstSearchBoxes.Items.Remove(itemStr)
        clstSearchBoxes.Items.Insert(idx + 1, itemStr)
        clstSearchBoxes.SetItemChecked(idx + 1, checkState)
        clstSearchBoxes.SelectedItem = itemStr
    End Sub

    ''' <summary>
    ''' Same steps as the search box move up, applied to the column list.
    ''' </summary>
    Private Sub pbColumnsMoveUp_Click(sender As Object, e As EventArgs) Handles pbColumnsMoveUp.Click
        Dim idx As Integer = clstResultsColumns.SelectedIndex
        Dim itemStr As String = clstResultsColumns.SelectedItem
        Dim checkState As Boolean = clstResultsColumns.GetItemChecked(idx)
        clstResultsColumns.Items.Remove(itemStr)
        clstResultsColumns.Items.Insert(idx - 1, itemStr)
        clstResultsColumns.SetItemChecked(idx - 1, checkState)
        clstResultsColumns.SelectedItem = itemStr
    End Sub

    ''' <summary>
    ''' Same steps as the search box move down, applied to the column list.
    ''' </summary>
    Private Sub pbColumnsMoveDown_Click(sender As Object, e As EventArgs) Handles pbColumnsMoveDown.Click
        Dim idx As Integer = clstResultsColumns.SelectedIndex
        Dim itemStr As String = clstResultsColumns.SelectedItem
        Dim checkState As Boolean = clstResultsColumns.GetItemChecked(idx)
        clstResultsColumns.Items.Remove(itemStr)
        clstResultsColumns.Items.Insert(idx + 1, itemStr)
        clstResultsColumns.SetItemChecked(idx + 1, checkState)
        clstResultsColumns.SelectedItem = itemStr
    End Sub

    Private Sub clstSearchBoxes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstSearchBoxes.SelectedIndexChanged
        ' Up is enabled only from index 1 on, and Down only below the last index. Example: with 14
        ' columns, selecting index 13 disables Down.
        pbSearchMoveUp.Enabled = (clstSearchBoxes.SelectedIndex > 0)
        pbSearchMoveDown.Enabled = (clstSearchBoxes.SelectedIndex < clstSearchBoxes.Items.Count - 1)
    End Sub

    Private Sub clstResultsColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstResultsColumns.SelectedIndexChanged
        pbColumnsMoveUp.Enabled = (clstResultsColumns.SelectedIndex > 0)
        pbColumnsMoveDown.Enabled = (clstResultsColumns.SelectedIndex < clstResultsColumns.Items.Count - 1)
    End Sub

    Private Sub frmConfigureOwnerSearch_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Paints a gradient background over the whole client area on every Paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
