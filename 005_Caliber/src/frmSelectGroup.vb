' Shows a modal dialog where the user picks one non-deleted group for a given client. The
' constructor stores the client ID and shows the client name. The Load handler queries that
' client's groups by name and fills the combo box with text/value items, preselecting the first
' one. Select returns OK only when an item is chosen. The caller then reads GroupID and GroupName,
' which fall back to 0 and an empty string when nothing is selected.
Imports AlmeVo

Public Class frmSelectGroup
#Region " Private "
    Dim mClientID As Integer
#End Region

#Region " Public "
    Public ReadOnly Property GroupID() As Integer
        Get
            If Not cboGroups.SelectedItem Is Nothing Then
                ' Value holds the GroupID that the Load handler stored with each item, cast back
                ' to Integer here.
                Return CType(CType(cboGroups.SelectedItem, Common_Objects.ListItem).Value, Integer)
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property GroupName() As String
        Get
            If Not cboGroups.SelectedItem Is Nothing Then
                Return CType(cboGroups.SelectedItem, Common_Objects.ListItem).Text
            Else
                Return ""
            End If
        End Get
    End Property
#End Region

    Public Sub New(ByVal ClientID As Integer, ByVal ClientName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' Kept for the Load handler, which builds the group query from it.
        mClientID = ClientID
        lblClientName.Text = "Client:  " & ClientName
    End Sub

    Private Sub frmSelectGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        Dim strPath As String = ""
        Dim sMsg As String = ""

        cboGroups.Items.Clear()
        'gets all groups based on specific Client ID
        strPath = "SELECT GroupName, GroupID FROM Groups WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True) & " ORDER BY GroupName"

        ' If the query fails, the combo stays empty, so Select shows the validation message and
        ' GroupID reads 0.
        If Globals.DT.SelectFill(strPath, "Groups", ds, sMsg) Then
            For Each dr As DataRow In ds.Tables("Groups").Rows
                cboGroups.Items.Add(New Common_Objects.ListItem(xNullFunctions.sNull(dr("GroupName"), 0, True),
                                                                xNullFunctions.iNull(dr("GroupID"), 0, True)))
            Next
        End If

        'if cboGroups has atleast 1 item, select the first option.
        If cboGroups.Items.Count > 0 Then
            ' Preselecting lets Select succeed without user input whenever at least one group
            ' exists.
            cboGroups.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If cboGroups.SelectedItem Is Nothing Then
            MsgBox("You must select a group before clicking the 'Select' button.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboGroups.Focus()
            ' Leaving DialogResult unset keeps the modal dialog open so the user can retry.
            Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes the dialog, but GroupID and GroupName still report the preselected item,
        ' so callers must check DialogResult.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelectGroup_Paint(ByVal sender As Object, ByVal e As Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
