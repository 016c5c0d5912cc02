' A dialog that shows the strings passed to its constructor in a checked list box and calls
' CheckAll on it when the form loads. Once OK or Cancel sets the dialog result, the caller reads
' back the strings that are still checked.
Imports SharedObjects
Public Class frmSelectEmailsFromCheckList
    Dim objList As List(Of String)
    Sub New(_list As List(Of String))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon
        ' The list is only stored here; Load binds it as the list box's data source.
        objList = _list
    End Sub

    Private Sub FrmSelectEmailsFromCheckList_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        clstMain.DataSource = objList
        clstMain.CheckAll()
        clstMain.SelectedItem = Nothing
    End Sub

    Public ReadOnly Property SelectedRecipients As List(Of String)
        Get
            Dim result As New List(Of String)
            ' A new list is built on each read, so it matches the boxes at the time the caller
            ' asks.
            For Each selectedItem As String In clstMain.CheckedItems
                result.Add(selectedItem)
            Next
            Return result
        End Get
    End Property

    Private Sub BtnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
