' Shows a list of ActionLink items as checkable entries and returns the ones the user ticks. The
' constructor stores the list, Load fills the checked list box, and Select copies the checked
' items into SelectedList. The dialog closes with OK only when at least one item is checked;
' Cancel closes it without building a selection.
Imports System.Windows.Forms
Imports ControlsLib
Imports DevExpress.XtraEditors.Controls
Imports AlmeVo.Globals

Public Class frmLetterList

  Private mList As List(Of ActionLink) = Nothing
  Private mSelectedList As List(Of ActionLink) = Nothing
  ''' <summary>
  ''' Nothing until Select is clicked, so read it only after the dialog returns OK.
  ''' </summary>
  Public ReadOnly Property SelectedList As List(Of ActionLink)
    Get
      Return mSelectedList
    End Get
  End Property

#Region " Constructor "

  Public Sub New(ByVal lActionLinks As List(Of ActionLink))
    InitializeComponent()

    Icon = SharedObjects.Globals.Favicon

    mList = lActionLinks
  End Sub

  Public Sub New(ByVal sMessage As String, ByVal lActionLinks As List(Of ActionLink))
    InitializeComponent()

    Icon = SharedObjects.Globals.Favicon

    ' An empty message keeps the label's existing text.
    If sMessage <> "" Then lblMessage.Text = sMessage

    mList = lActionLinks
  End Sub

#End Region

#Region " Private Methods "


  Private Function LoadList(ByRef erMsg As String) As Boolean
    Try

      ' A Nothing list leaves the box empty and still reports success.
      If mList IsNot Nothing Then
        For Each actionlink As ActionLink In mList
          ' The ActionLink itself rides in the item's tag so SaveSelection can recover it.
          Dim NewItem As New CheckedListBoxItem(actionlink.PDocID, actionlink.ToString, actionlink)
          clbMain.Items.Add(NewItem)
        Next


      End If

    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try

    Return True
  End Function

  Private Function SaveSelection(ByRef erMsg As String) As Boolean
    Try
      ' Replaced on every attempt, so a try with nothing checked leaves an empty list.
      mSelectedList = New List(Of ActionLink)
      If clbMain.CheckedItems.Count > 0 Then
        For Each li As CheckedListBoxItem In clbMain.CheckedItems
          ' Checked items whose tag is not an ActionLink are skipped.
          Dim pdocsel As ActionLink = TryCast(li.Tag, ActionLink)
          If pdocsel IsNot Nothing Then
            mSelectedList.Add(pdocsel)
          End If
        Next
      Else
        erMsg = "Please select at least one letter."
        Return False

      End If
    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try

    Return True
  End Function


#End Region

#Region " Events "

  Private Sub frmLetterList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim er As String = ""
    If Not LoadList(er) Then
      MessageBox.Show(er, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End If
  End Sub

  Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
    Dim er As String = ""
    If Not SaveSelection(er) Then
      MessageBox.Show(er, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      ' On failure the dialog stays open for another try.
      Me.DialogResult = DialogResult.OK
    End If
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Me.DialogResult = DialogResult.Cancel
  End Sub


#End Region

End Class
