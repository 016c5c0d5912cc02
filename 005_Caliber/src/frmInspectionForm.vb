''' <summary>
''' A dialog for editing one inspection object passed in by the caller. On load it fills the
''' inspector list from employees that are not deleted. It then copies the inspection's date, time,
''' inspector and notes into the controls, or preselects the current user for a new inspection,
''' loads attached documents, and locks the inputs when read-only. Saving writes the controls back
''' onto that same object, records a proxy name when the chosen inspector is not the current user,
''' and calls the object's own Save. The Save button closes with OK on success, while a
''' document-control request saves without closing.
''' </summary>
Public Class frmInspectionForm

#Region "Variable Declarations"

    Private curInspection As Common_Objects.Inspection = Nothing
    Private GroupID As Integer
    Private bIsReadOnly As Boolean = False
#End Region

#Region "Constructors"
    Public Sub New(ByVal i As Common_Objects.Inspection, ByVal gID As Integer, ByVal bIsEditable As Boolean)
        MyBase.New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        curInspection = i
        GroupID = gID
        ' Stored inverted; only the end of the Load handler reads it, to disable the inputs and
        ' the Save button.
        bIsReadOnly = Not bIsEditable
    End Sub
#End Region

#Region "Local Subs"

    Private Sub frmInspectionForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sError As String = ""

        LoadInspectors()

        ' A positive ID is treated as an existing record; zero or a negative ID means a new
        ' inspection.
        If curInspection.InspectionID > 0 Then
            dpInspectionDate.Value = curInspection.InspectionDate
            ' Both pickers receive the same DateTime; Save later rebuilds one value from the date
            ' part of the first and the time part of the second.
            dpInspectionTime.Value = curInspection.InspectionDate

            'Select the inspector from the dropdown that matches the one saved for this inspection
            For i As Integer = 0 To cboInspectors.Items.Count - 1
                Dim li As Common_Objects.ListItem = DirectCast(cboInspectors.Items(i), Common_Objects.ListItem)
                If curInspection.InspectedBy = CInt(li.Value) Then
                    ' Setting SelectedIndex raises SelectedIndexChanged, which sets the label from
                    ' the current user, so the next lines must run afterwards to show the saved
                    ' proxy instead.
                    cboInspectors.SelectedIndex = i
                    ' The label stays blank when no proxy was saved or when the proxy equals the
                    ' matched inspector's display text.
                    If Not curInspection.Proxy = "" AndAlso Not li.Text = curInspection.Proxy Then
                        lblEnteredBy.Text = "Entered by:  " & curInspection.Proxy
                    Else
                        lblEnteredBy.Text = ""
                    End If
                    Exit For
                End If
            Next

            txtNotes.Text = curInspection.Notes
        Else
            'This is a new Inspection
            For i As Integer = 0 To cboInspectors.Items.Count - 1
                Dim li As Common_Objects.ListItem = DirectCast(cboInspectors.Items(i), Common_Objects.ListItem)
                ' If the current user is not in the list, nothing is selected and IsValidated will
                ' block saving until someone is chosen.
                If SharedObjects.Globals.gUsr.RefID = CInt(li.Value) Then
                    cboInspectors.SelectedIndex = i
                    Exit For
                End If
            Next

            lblEnteredBy.Text = ""
        End If

        ' Document display is refreshed only when the inspection's own document load succeeds.
        If Not curInspection.LoadDocuments(sError) Then
            MsgBox("An error occurred while loading documents for this inspection. The error was:  " & sError, MsgBoxStyle.Exclamation, "Document Loading Error")
        Else
            LoadDocuments()
        End If

        If bIsReadOnly Then
            dpInspectionDate.Enabled = False
            dpInspectionTime.Enabled = False
            cboInspectors.Enabled = False
            txtNotes.Enabled = False
            btnSave.Enabled = False
        End If

    End Sub

    Private Sub LoadInspectors()
        Dim sError As String = ""
        Dim ds As New DataSet
        Dim query As String = ""

        cboInspectors.Items.Clear()

        query = "SELECT EmployeeID, FirstName + ' ' + LastName AS Employee FROM Employees WHERE IsDeleted = 0 ORDER BY LastName, FirstName"

        ' On a failed query, the error text is discarded and the list stays empty, so validation
        ' then stops any save.
        If Globals.DT.SelectFill(query, "Employees", ds, sError) Then
            For Each dr As DataRow In ds.Tables("Employees").Rows
                Dim li As New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(dr("Employee"), 0, True), AlmeVo.xNullFunctions.iNull(dr("EmployeeID"), 0, True))
                cboInspectors.Items.Add(li)
            Next
        End If

    End Sub

    Private Function IsValidated() As Boolean
        If cboInspectors.SelectedItem Is Nothing Then
            MsgBox("You must first select an inspector.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboInspectors.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save(True)
    End Sub
    Private Sub Save(bExit As Boolean)
        Dim sError As String = ""

        If Not IsValidated() Then Exit Sub

        With curInspection
            .GroupID = GroupID
            If Not cboInspectors.SelectedItem Is Nothing Then
                Dim li As Common_Objects.ListItem = DirectCast(cboInspectors.SelectedItem, Common_Objects.ListItem)
                .InspectedBy = CInt(DirectCast(cboInspectors.SelectedItem, Common_Objects.ListItem).Value)
                .Inspector = DirectCast(cboInspectors.SelectedItem, Common_Objects.ListItem).Text
                ' A blank proxy means the logged-in user is the inspector; otherwise the user's
                ' display name is recorded as having entered it for someone else.
                If li.Value = SharedObjects.Globals.gUsr.RefID Then
                    .Proxy = ""
                Else
                    .Proxy = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                End If
            End If
            ' The date and time are joined as text and parsed back with the current culture's
            ' short formats, so finer time parts, such as seconds, may be lost.
            .InspectionDate = CDate(dpInspectionDate.Value.ToShortDateString & " " & dpInspectionTime.Value.ToShortTimeString)
            .Notes = txtNotes.Text

            ' On failure the form stays open, and an empty error message is shown as nothing at
            ' all.
            If Not .Save(sError) Then
                If Not sError = "" Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, "Save Error")
                End If
                Exit Sub
            End If
        End With

        ' A false argument leaves the dialog open, as the document control's forced save needs.
        If bExit Then
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cboInspectors_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInspectors.SelectedIndexChanged
        If Not cboInspectors.SelectedItem Is Nothing Then
            If DirectCast(cboInspectors.SelectedItem, Common_Objects.ListItem).Value = SharedObjects.Globals.gUsr.RefID Then
                lblEnteredBy.Text = ""
            Else
                lblEnteredBy.Text = "Entered by:  " & SharedObjects.Globals.gUsr.DisplayFL
            End If
        End If
    End Sub
    Private Sub LoadDocuments()
        If curInspection Is Nothing Then Exit Sub
        ' The control receives the inspection object itself, so it works on the same instance this
        ' form edits.
        uDocs.LoadControl(curInspection, SharedObjects.Globals.gUsr, Globals.DT, False, False)
    End Sub
    Private Sub uDocs_ForceSave(ByRef doc As CommonClasses.Document) Handles uDocs.ForceSave
        ' Persists the current field values while the form stays open; the document argument is
        ' not used here.
        Save(False)
    End Sub

    Private Sub frmInspectionForm_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Repaints the gradient background across the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
#End Region

End Class
