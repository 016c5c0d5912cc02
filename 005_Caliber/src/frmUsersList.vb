' Shows every active employee in a checked list, pre-checked when their division matches the
' division passed to the constructor, which loads the list at once. On save, each item whose check
' state changed becomes one UPDATE, and the dialog closes with OK only if the batch succeeds.
Imports ThemeTools
Imports AlmeVo
Imports SharedObjects

Public Class frmUsersList
    ''' <summary>
    ''' Division being edited; compared with each employee's DivisionID on load and written on save.
    ''' </summary>
    Dim mDivisionID As Integer
    Public Sub New(ByVal iDivID As Integer, ByVal divName As String)

        ' This call is required by the designer.  
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        mDivisionID = iDivID
        Me.lblDivision.Text = "Select users for " & divName
        LoadUsers()
    End Sub

    Private Sub LoadUsers()

        Dim DS As New DataSet
        Dim sError As String = ""
        Dim sSQL As String = ""
        clstUsers.Items.Clear()

        sSQL = "EXEC LoadAllEmployees"

        DT.SelectFill(sSQL, "Users", DS, sError)
        If sError = "" Then
            Dim dr As Data.DataRow
            Dim combo As ComboObj


            For Each dr In DS.Tables("Users").Rows
                If xNullFunctions.bNull(dr("Active"), 0, True) Then
                    ' Tag records whether the employee belonged to this division at load time,
                    ' e.g. mDivisionID 3 and DivisionID 3 give Tag True, so the item starts
                    ' checked.
                    combo = New ComboObj(xNullFunctions.iNull(dr("EmployeeID"), 0, True), xNullFunctions.sNull(dr("LastName"), 0, True) & ", " & xNullFunctions.sNull(dr("FirstName"), 0, True), IIf(xNullFunctions.iNull(dr("DivisionID"), 0, True) = mDivisionID, True, False))
                    clstUsers.Items.Add(combo, CType(combo.Tag, Boolean))
                End If
            Next
        Else
            MsgBox("Error loading employees: " & sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sAACO As New ArrayList
        Dim sError As String
        Dim combo As ComboObj
        Dim i As Integer

        For i = 0 To clstUsers.Items.Count - 1
            combo = CType(clstUsers.Items(i), ComboObj)
            ' Only items whose check state differs from their load-time Tag produce SQL: checking
            ' assigns mDivisionID, unchecking sets DivisionID to 0.
            If Not combo.Tag = clstUsers.GetItemChecked(i) Then
                sAACO.Add("UPDATE Employees SET DivisionID = " & IIf(CType(clstUsers.GetItemChecked(i), Boolean), xNullFunctions.iNull(mDivisionID, 1, True), 0) & " WHERE EmployeeID = " & xNullFunctions.iNull(combo.ID, 1, True))
            End If
        Next
        sError = ""
        ' On failure DialogResult is left unset, so the form stays open for another try or cancel.
        If DT.ExecuteMultiple(sAACO, sError) = False Then
            MsgBox("Error saving changes: " & sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmUsersList_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
