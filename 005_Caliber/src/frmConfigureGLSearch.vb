' Lets the user pick which GL search result columns appear, in what order, and whether the client
' code is used, keeping these choices in a GLSearchSettings keyed by the parent form's name. Load
' builds the settings, lists the saved columns checked in their saved order, then the other known
' columns unchecked and sorted. The up and down buttons reorder rows, and Save writes the checked
' rows in list order back to the settings. Callers read Settings once the dialog returns.
#Region "Imports"

Imports System.ComponentModel
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports SharedObjects

#End Region

Public Class frmConfigureGLSearch
#Region "Constructors"

    ''' <summary>
    ''' The form name is only stored here; it is used on Load to create the settings, so Settings
    ''' stays Nothing until the form has loaded.
    ''' </summary>
    Public Sub New(ByVal formName As String)
        Me.InitializeComponent()
        Me.Icon = Globals.Favicon
        mParentFormName = formName
    End Sub

#End Region ' Constructors

#Region "Interface"

    ''' <summary>
    ''' After Cancel this still holds the values read on Load, because only Save copies the list and
    ''' checkbox back into it.
    ''' </summary>
    Public ReadOnly Property Settings As GLSearchSettings
        Get
            Return mSettings
        End Get
    End Property

#End Region 'Interface

#Region "Event Handlers"

    Private Sub frmConfigureOwnerSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mSettings = New GLSearchSettings(mParentFormName)

        ' Saved columns are removed from this list so each appears once. A saved name not in it
        ' stays checked, because ArrayList.Remove ignores missing items. Example: if the saved
        ' columns are AccountName and AccountNumber, the list shows those two checked, then
        ' AccountType and Description unchecked.
        mFullColumnList.AddRange(New String() {"AccountNumber", "AccountName", "AccountType", "Description"})

        clstResultsColumns.Items.Clear()
        For Each colNm As String In mSettings.ColumnList
            clstResultsColumns.Items.Add(colNm, True)
            mFullColumnList.Remove(colNm)
        Next
        mFullColumnList.Sort()
        For Each colNm As String In mFullColumnList
            clstResultsColumns.Items.Add(colNm, False)
        Next
        chkUseClientCode.Checked = mSettings.UseClientCode
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' When no column is checked, DialogResult is left unset, so the dialog stays open.
        If Me.IsValidated Then
            With mSettings
                .ColumnList.Clear()
                For n As Integer = 0 To clstResultsColumns.Items.Count - 1
                    ' Column order comes from the list order, so a column's position after moving
                    ' it up or down becomes its saved position.
                    If clstResultsColumns.GetItemChecked(n) Then .ColumnList.Add(clstResultsColumns.Items(n).ToString)
                Next
                .UseClientCode = chkUseClientCode.Checked
                .Save()
            End With
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Function IsValidated() As Boolean
        Dim lcIsValidated As Boolean

        Dim checkedCount As Integer = 0
        For n As Integer = 0 To clstResultsColumns.Items.Count - 1
            If clstResultsColumns.GetItemChecked(n) Then checkedCount += 1
        Next

        If checkedCount = 0 Then
            MsgBox("You must select at least one result column. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            clstResultsColumns.Focus()
            lcIsValidated = False
        Else
            lcIsValidated = True
        End If
        Return lcIsValidated
    End Function

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub pbColumnsMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbColumnsMoveUp.Click
        ' This relies on SelectedIndexChanged disabling the button at index 0, since idx - 1 would
        ' otherwise be -1. Remove matches by value, so the first item with this text is removed.
        Dim idx As Integer = clstResultsColumns.SelectedIndex
        Dim selItem As String = CStr(clstResultsColumns.SelectedItem)
        Dim sel As Boolean = clstResultsColumns.GetItemChecked(idx)
        clstResultsColumns.Items.Remove(selItem)
        clstResultsColumns.Items.Insert(idx - 1, selItem)
        clstResultsColumns.SetItemChecked(idx - 1, sel)
        ' Selecting the moved item again fires SelectedIndexChanged, which updates which move
        ' buttons are enabled.
        clstResultsColumns.SelectedItem = selItem
    End Sub

    Private Sub pbColumnsMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbColumnsMoveDown.Click
        Dim idx As Integer = clstResultsColumns.SelectedIndex
        Dim selItem As String = CStr(clstResultsColumns.SelectedItem)
        Dim sel As Boolean = clstResultsColumns.GetItemChecked(idx)
        clstResultsColumns.Items.Remove(selItem)
        clstResultsColumns.Items.Insert(idx + 1, selItem)
        clstResultsColumns.SetItemChecked(idx + 1, sel)
        clstResultsColumns.SelectedItem = selItem
    End Sub

    Private Sub clstResultsColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clstResultsColumns.SelectedIndexChanged
        pbColumnsMoveUp.Enabled = (clstResultsColumns.SelectedIndex > 0)
        ' Down is enabled only when a row is selected and it is not the last row. With four rows,
        ' index 3 and index -1 both disable it.
        pbColumnsMoveDown.Enabled = ((clstResultsColumns.SelectedIndex < clstResultsColumns.Items.Count - 1) AndAlso Not clstResultsColumns.SelectedIndex < 0)
    End Sub

#End Region ' Event Handlers

    Private mSettings As GLSearchSettings

    Private mFullColumnList As New ArrayList

    Private mParentFormName As String

    Private Sub frmConfigureGLSearch_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
