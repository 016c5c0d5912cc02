''' <summary>
''' A dialog that lets the user choose and order which search boxes and which result columns an
''' owner search shows, plus two on/off options, and writes the choice back through an
''' OwnerSearchSettings object built for the calling form's name. Load reads the stored settings and
''' fills two checked lists with the saved entries first, checked and in saved order, then the
''' remaining known names unchecked and sorted. The move-up and move-down handlers reorder entries,
''' and the SelectedIndexChanged handlers enable those buttons only where a move stays inside the
''' list. On Save, the checked entries are written back in their on-screen order, the settings are
''' persisted and the dialog returns OK. The results-column list and its move buttons are hidden, so
''' Save writes back the column list exactly as loaded.
''' </summary>
Public Class frmConfigureOwnerSearch

    ''' <summary>
    ''' Built in Load, not in the constructor, so it stays Nothing until the form has loaded; Save
    ''' and the Settings property both depend on it.
    ''' </summary>
    Private mSettings As Common_Objects.OwnerSearchSettings
    ''' <summary>
    ''' Starts as every known search box name; Load strips out the saved ones so that only the
    ''' unchecked leftovers remain to be appended.
    ''' </summary>
    Private mFullSearchBoxList As New ArrayList
    Private mFullColumnList As New ArrayList
    ''' <summary>
    ''' Passed to the OwnerSearchSettings constructor so that each calling form keeps its own
    ''' settings.
    ''' </summary>
    Private mParentFormName As String

    Public Sub New(ByVal formName As String)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        mParentFormName = formName
        ' Hides the results-column picker and its move buttons, then shrinks the form to fit the
        ' search-box list alone. The hidden list is still filled and still read on Save, so its
        ' loaded checked state passes through unchanged.
        Me.Label2.Visible = False
        Me.clstResultsColumns.Visible = False
        Me.pbColumnsMoveUp.Visible = False
        Me.pbColumnsMoveDown.Visible = False
        Me.Size = New Size(247, 351)
    End Sub

    ''' <summary>
    ''' Holds Nothing until Load has run; a caller should read it after the dialog returns OK to get
    ''' the saved choice.
    ''' </summary>
    Public ReadOnly Property Settings() As Common_Objects.OwnerSearchSettings
        Get
            Return mSettings
        End Get
    End Property

    Private Sub frmConfigureOwnerSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loading the settings here instead of in the constructor means each display of the form
        ' reads the current stored values.
        mSettings = New Common_Objects.OwnerSearchSettings(mParentFormName)
        Me.chkShowClientSelector.Checked = mSettings.ShowClientSelector
        Me.chkIncludePriorOwners.Checked = mSettings.ShowPriorOwners

        ' These arrays are the complete set of names the user can pick from. ArrayList.Remove
        ' below deletes only the first match and does nothing for an absent name, so a saved name
        ' that is not in these arrays still appears, checked.
        mFullSearchBoxList.AddRange(New String() {"FirstName", "MiddleInitial", "LastName", "Address", "City", "State", "ZipCode", "Client", "AccountNumber", "LotNumber"})
        mFullColumnList.AddRange(New String() {"ClientName", "ClientCode", "UnitAddress1", "UnitAddress2", "LotNumber", "UnitNumber", "UnitCity", "UnitState", "UnitZipCode", "DisplayName", "FirstName1", "MiddleInitial1", "LastName1", "FirstName2", "MiddleInitial2", "LastName2", "MailingAddress1", "MailingAddress2", "MailingUnitNumber", "MailingCity", "MailingState", "MailingZipCode", "AccountNumber", "IsCurrent", "IsOwner", "IsOccupant", "IsRenter"})

        Me.clstSearchBoxes.Items.Clear()
        ' Example: saved boxes {LastName, City} give LastName and City checked at the top, then
        ' AccountNumber, Address, Client, FirstName, LotNumber, MiddleInitial, State and ZipCode
        ' unchecked below them.
        For Each item As String In mSettings.SearchBoxList
            Me.clstSearchBoxes.Items.Add(item, True)
            mFullSearchBoxList.Remove(item)
        Next
        ' Only the unchecked leftovers are sorted; the checked entries keep their saved order,
        ' because that order controls how the search form lays them out.
        mFullSearchBoxList.Sort()
        For Each item As String In mFullSearchBoxList
            Me.clstSearchBoxes.Items.Add(item, False)
        Next

        Me.clstResultsColumns.Items.Clear()
        ' Uses the same pattern as the search boxes: saved columns come first and checked in saved
        ' order, then the unused ones follow, unchecked and alphabetical.
        For Each item As String In mSettings.ColumnList
            Me.clstResultsColumns.Items.Add(item, True)
            mFullColumnList.Remove(item)
        Next
        mFullColumnList.Sort()
        For Each item As String In mFullColumnList
            Me.clstResultsColumns.Items.Add(item, False)
        Next
    End Sub

    ''' <summary>
    ''' Copies the checkbox options, rebuilds both lists from the checked entries and persists them.
    ''' Because the lists are cleared first, an unchecked entry is dropped and the on-screen order
    ''' becomes the stored order.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        With mSettings
            .ShowClientSelector = Me.chkShowClientSelector.Checked
            .ShowPriorOwners = Me.chkIncludePriorOwners.Checked

            Dim index As Integer
            .SearchBoxList.Clear()
            ' The loop walks the items by index in display order, so any reordering done with the
            ' move buttons carries into SearchBoxList.
            For index = 0 To (Me.clstSearchBoxes.Items.Count - 1)
                If Me.clstSearchBoxes.GetItemChecked(index) Then
                    .SearchBoxList.Add(Me.clstSearchBoxes.Items(index).ToString)
                End If
            Next

            .ColumnList.Clear()
            For index = 0 To (Me.clstResultsColumns.Items.Count - 1)
                If Me.clstResultsColumns.GetItemChecked(index) Then
                    .ColumnList.Add(Me.clstResultsColumns.Items(index).ToString)
                End If
            Next

            ' Persists the settings under the parent form's name given to the constructor.
            .Save()
        End With

        ' Setting DialogResult on a modal form closes it and returns OK to the caller; Cancel does
        ' the same with Cancel and never touches mSettings.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Collects the checked entries of both lists and reports the first rule they break, moving
    ''' focus to the list that needs a change. Both lists must have at least one checked entry, and
    ''' every checked search box needs at least one related result column.
    ''' </summary>
    Private Function IsValidated() As Boolean
        Dim validationOK As Boolean
        Dim lstSearchBoxes As New List(Of String)
        Dim lstResultsColumns As New List(Of String)

        For index As Integer = 0 To Me.clstSearchBoxes.Items.Count - 1
            If Me.clstSearchBoxes.GetItemChecked(index) Then
                lstSearchBoxes.Add(Me.clstSearchBoxes.Items(index).ToString)
            End If
        Next

        For index As Integer = 0 To Me.clstResultsColumns.Items.Count - 1
            If Me.clstResultsColumns.GetItemChecked(index) Then
                lstResultsColumns.Add(Me.clstResultsColumns.Items(index).ToString)
            End If
        Next

        If lstSearchBoxes.Count = 0 Then
            MsgBox("You must select at least one search box. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Me.clstSearchBoxes.Focus()
            validationOK = False
        ElseIf lstResultsColumns.Count = 0 Then
            MsgBox("You must select at least one result column. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Me.clstResultsColumns.Focus()
            validationOK = False
        Else
            ' Example: with FirstName checked as a search box and only LastName1 checked as a
            ' column, this branch shows its message, focuses the column list and returns False.
            ' The rules are tested in order, so only the first failure is reported.
            If lstSearchBoxes.Contains("FirstName") And Not (lstResultsColumns.Contains("FirstName1") Or lstResultsColumns.Contains("FirstName2")) Then
                MsgBox("Based on these settings, you will be unable to search by 'FirstName'. You should select 'FirstName1' or 'FirstName2' (or both) from the results column list. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.clstResultsColumns.Focus()
                validationOK = False
            ElseIf lstSearchBoxes.Contains("MiddleInitial") And Not (lstResultsColumns.Contains("MiddleInitial1") Or lstResultsColumns.Contains("MiddleInitial2")) Then
                MsgBox("Based on these settings, you will be unable to search by 'MiddleInitial'. You should select 'MiddleInitial1' or 'MiddleInitial2' (or both) from the results column list. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.clstResultsColumns.Focus()
                validationOK = False
            ElseIf lstSearchBoxes.Contains("LastName") And Not (lstResultsColumns.Contains("LastName1") Or lstResultsColumns.Contains("LastName2")) Then
                MsgBox("Based on these settings, you will be unable to search by 'LastName'. You should select 'LastName1' or 'LastName2' (or both) from the results column list. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.clstResultsColumns.Focus()
                validationOK = False
            ElseIf lstSearchBoxes.Contains("Address") And Not (lstResultsColumns.Contains("UnitAddress1") Or lstResultsColumns.Contains("UnitAddress2") Or lstResultsColumns.Contains("MailingAddress1") Or lstResultsColumns.Contains("MailingAddress2")) Then
                MsgBox("Based on these settings, you will be unable to search by 'Address'. You should select 'UnitAddress1', 'UnitAddress2', 'MailingAddress1', or 'MailingAddress2' from the results column list. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.clstResultsColumns.Focus()
                validationOK = False
            ElseIf lstSearchBoxes.Contains("City") And Not (lstResultsColumns.Contains("UnitCity") Or lstResultsColumns.Contains("MailingCity")) Then
                MsgBox("Based on these settings, you will be unable to search by 'City'. You should select 'UnitCity' or 'MailingCity' (or both) from the results column list. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.clstResultsColumns.Focus()
                validationOK = False
            ElseIf lstSearchBoxes.Contains("State") And Not (lstResultsColumns.Contains("UnitState") Or lstResultsColumns.Contains("MailingState")) Then
                MsgBox("Based on these settings, you will be unable to search by 'State'. You should select 'UnitState' or 'MailingState' (or both) from the results column list. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.clstResultsColumns.Focus()
                validationOK = False
            ElseIf lstSearchBoxes.Contains("ZipCode") And Not (lstResultsColumns.Contains("UnitZipCode") Or lstResultsColumns.Contains("MailingZipCode")) Then
                MsgBox("Based on these settings, you will be unable to search by 'ZipCode'. You should select 'UnitZipCode' or 'MailingZipCode' (or both) from the results column list. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.clstResultsColumns.Focus()
                validationOK = False
            ElseIf lstSearchBoxes.Contains("LotNumber") And Not lstResultsColumns.Contains("LotNumber") Then
                MsgBox("Based on these settings, you will be unable to search by 'LotNumber'. You should select 'LotNumber' from the results column list. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.clstResultsColumns.Focus()
                validationOK = False
            ElseIf lstSearchBoxes.Contains("AccountNumber") And Not lstResultsColumns.Contains("AccountNumber") Then
                MsgBox("Based on these settings, you will be unable to search by 'AccountNumber'. You should select 'AccountNumber' from the results column list. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.clstResultsColumns.Focus()
                validationOK = False
            ElseIf lstSearchBoxes.Contains("Client") And Not (lstResultsColumns.Contains("ClientName") Or lstResultsColumns.Contains("ClientCode")) Then
                MsgBox("Based on these settings, you will be unable to search by 'Client'. You should select 'Client' from the results column list. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.clstResultsColumns.Focus()
                validationOK = False
            Else
                validationOK = True
            End If
        End If

        Return validationOK
    End Function

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes the dialog without saving; any edits to the lists are discarded.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Moves the selected entry up one place. The index must be at least 1, which the enabling rule
    ''' in clstSearchBoxes_SelectedIndexChanged supports.
    ''' </summary>
    Private Sub pbSearchMoveUp_Click(sender As Object, e As EventArgs) Handles pbSearchMoveUp.Click
        Dim index As Integer = Me.clstSearchBoxes.SelectedIndex
        Dim item As String = Me.clstSearchBoxes.SelectedItem
        ' The checked state is read before Remove because removing and re-inserting an item does
        ' not keep its check.
        Dim checked As Boolean = Me.clstSearchBoxes.GetItemChecked(index)
        Me.clstSearchBoxes.Items.Remove(item)
        ' Example: an item at index 3 is removed and then inserted at 2, so the item that was at 2
        ' moves to 3.
        Me.clstSearchBoxes.Items.Insert(index - 1, item)
        Me.clstSearchBoxes.SetItemChecked(index - 1, checked)
        ' Reselecting the moved item keeps it highlighted for repeated clicks and raises
        ' SelectedIndexChanged, which recomputes which move buttons are enabled.
        Me.clstSearchBoxes.SelectedItem = item
    End Sub

    ''' <summary>
    ''' Moves the selected entry down one place, in the mirror image of pbSearchMoveUp_Click; the
    ''' index plus one must stay inside the list.
    ''' </summary>
    Private Sub pbSearchMoveDown_Click(sender As Object, e As EventArgs) Handles pbSearchMoveDown.Click
        Dim index As Integer = Me.clstSearchBoxes.SelectedIndex
        Dim item As String = Me.clstSearchBoxes.SelectedItem
        Dim checked As Boolean = Me.clstSearchBoxes.GetItemChecked(index)
        Me.clstSearchBoxes.Items.Remove(item)
        Me.clstSearchBoxes.Items.Insert(index + 1, item)
        Me.clstSearchBoxes.SetItemChecked(index + 1, checked)
        Me.clstSearchBoxes.SelectedItem = item
    End Sub

    ''' <summary>
    ''' Handles the results-column list with the same remove, insert, restore-check and reselect
    ''' steps as the search-box handlers.
    ''' </summary>
    Private Sub pbColumnsMoveUp_Click(sender As Object, e As EventArgs) Handles pbColumnsMoveUp.Click

        Dim index As Integer = Me.clstResultsColumns.SelectedIndex
        Dim item As String = Me.clstResultsColumns.SelectedItem
        Dim checked As Boolean = Me.clstResultsColumns.GetItemChecked(index)
        Me.clstResultsColumns.Items.Remove(item)
        Me.clstResultsColumns.Items.Insert(index - 1, item)
        Me.clstResultsColumns.SetItemChecked(index - 1, checked)
        Me.clstResultsColumns.SelectedItem = item
    End Sub

    ''' <summary>
    ''' Moves a result column down one place, keeping its checked state; the index plus one must
    ''' stay inside the list.
    ''' </summary>
    Private Sub pbColumnsMoveDown_Click(sender As Object, e As EventArgs) Handles pbColumnsMoveDown.Click
        Dim index As Integer = Me.clstResultsColumns.SelectedIndex
        Dim item As String = Me.clstResultsColumns.SelectedItem
        Dim checked As Boolean = Me.clstResultsColumns.GetItemChecked(index)
        Me.clstResultsColumns.Items.Remove(item)
        Me.clstResultsColumns.Items.Insert(index + 1, item)
        Me.clstResultsColumns.SetItemChecked(index + 1, checked)
        Me.clstResultsColumns.SelectedItem = item
    End Sub

    Private Sub clstSearchBoxes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstSearchBoxes.SelectedIndexChanged
        ' Up is enabled only when there is an item above the selection, and Down only when there
        ' is one below. For example, with 10 items, index 0 allows only Down and index 9 allows
        ' only Up.
        Me.pbSearchMoveUp.Enabled = Me.clstSearchBoxes.SelectedIndex > 0
        Me.pbSearchMoveDown.Enabled = Me.clstSearchBoxes.SelectedIndex < Me.clstSearchBoxes.Items.Count - 1
    End Sub
    Private Sub clstResultsColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstResultsColumns.SelectedIndexChanged
        ' Applies the same enabling rule to the column move buttons, which are hidden in the
        ' constructor.
        Me.pbColumnsMoveUp.Enabled = Me.clstResultsColumns.SelectedIndex > 0
        Me.pbColumnsMoveDown.Enabled = Me.clstResultsColumns.SelectedIndex < Me.clstResultsColumns.Items.Count - 1
    End Sub
End Class
