' Dialog for creating or editing one custom field code object: Load fills the template checklist
' and, for an existing record, copies the object's values into the controls, and Save validates,
' writes the controls back into the same object and persists it. Setting cboTypes and cboLinkTypes
' by index during Load raises their SelectedIndexChanged handlers, which toggle the link panel and
' query the link targets, so cboLinks is filled before Load searches it for the stored LinkID. The
' two loaded flags carry state from the loading queries to Save, and leaving the label or code box
' proposes a unique bracketed code through repeated database counts.
Imports AlmeVo

Public Class frmCustomFieldCodeEntry

    ''' <summary>
    ''' Object being edited; callers read the result back through the CFC property after the dialog
    ''' closes.
    ''' </summary>
    Dim curCFC As Common_Objects.CustomFieldCode
    ''' <summary>
    ''' Set only when the template query succeeds; Save rewrites Templates only when this is True,
    ''' so a failed load cannot clear the stored list.
    ''' </summary>
    Dim blnTemplatesLoaded As Boolean = False
    ''' <summary>
    ''' Same guard for the link fields; it is reset every time the link type changes and the list is
    ''' requeried.
    ''' </summary>
    Dim blnLinksLoaded As Boolean = False

    Public ReadOnly Property CFC As Common_Objects.CustomFieldCode
        Get
            Return curCFC
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        curCFC = New Common_Objects.CustomFieldCode
    End Sub

    Public Sub New(ByRef cfc As Common_Objects.CustomFieldCode)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        curCFC = cfc
    End Sub

    Private Sub frmCustomFieldCodeEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadTemplates()
        ' A FieldCodeID of 0 marks an object not yet saved, so defaults are applied instead of
        ' stored values.
        If curCFC.FieldCodeID = 0 Then
            cboTypes.SelectedIndex = 0
            cboLinkTypes.SelectedIndex = 0
            pnlLink.Visible = False
            chkEditable.Checked = True
        Else
            txtCode.Text = curCFC.Code
            txtLabel.Text = curCFC.Label
            ' The combo index is used directly as the FieldCodeTypes value, so the combo items
            ' must stay in enum order.
            cboTypes.SelectedIndex = curCFC.FieldCodeType
            If curCFC.FieldCodeType = Common_Objects.CustomFieldCode.FieldCodeTypes.Link Then
                pnlLink.Visible = True
                ' Raises cboLinkTypes_SelectedIndexChanged, which refills cboLinks; the search
                ' below depends on that. If no item matches LinkID, nothing is selected.
                cboLinkTypes.SelectedIndex = curCFC.LinkType
                For i = 0 To cboLinks.Items.Count - 1
                    If CType(cboLinks.Items(i), Common_Objects.ListItem).Value = curCFC.LinkID Then
                        cboLinks.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If

            ' Each template is checked exactly when its ID is in the object's Templates list.
            For i = 0 To clstTemplates.Items.Count - 1
                Dim li As Common_Objects.ListItem = clstTemplates.Items(i)
                clstTemplates.SetItemChecked(i, curCFC.Templates.Contains(li.Value))
            Next


            txtDescription.Text = curCFC.Description
            txtDefaultValue.Text = curCFC.DefaultValue
            chkEditable.Checked = curCFC.Editable
        End If
    End Sub

    Private Sub LoadTemplates()
        Dim ds As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""

        clstTemplates.Items.Clear()

        ' Asks only for templates of the custom-field type.
        strSQL = "EXEC LoadTemplates " & xNullFunctions.iNull(Common_Objects.Template.TemplateTypes.CustomField, 1, True)

        If DT.SelectFill(strSQL, "T", ds, strError) Then
            blnTemplatesLoaded = True
            For Each row As DataRow In ds.Tables("T").Rows
                Dim li As New Common_Objects.ListItem(xNullFunctions.sNull(row("Name"), 0, True), xNullFunctions.iNull(row("TemplateID"), 0, True))
                clstTemplates.Items.Add(li)
            Next
        Else
            MsgBox(strError, MsgBoxStyle.Exclamation, "Load Failed")
        End If
    End Sub

    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTypes.SelectedIndexChanged
        ' Compares the displayed text rather than the index that Load and Save use, so the item
        ' text must read exactly "Link".
        pnlLink.Visible = (cboTypes.SelectedItem = "Link")
    End Sub

    Private Sub cboLinkTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLinkTypes.SelectedIndexChanged
        Dim ds As New DataSet
        Dim strError As String = ""
        Dim LnkType As Common_Objects.CustomFieldCode.LinkTypes
        Dim strSQL As String = ""

        ' The index is converted to LinkTypes, so the combo order must match the enum order.
        LnkType = cboLinkTypes.SelectedIndex

        cboLinks.Items.Clear()
        ' Cleared before the query so that a failed query leaves the flag False and Save keeps the
        ' old link values.
        blnLinksLoaded = False

        Select Case LnkType
            Case Common_Objects.CustomFieldCode.LinkTypes.FactSheetItem
                strSQL = "SELECT * FROM FactSheetItems WHERE IsDeleted = 0 ORDER BY FactSheetItems.Field"

            Case Common_Objects.CustomFieldCode.LinkTypes.CustomField
                strSQL = "SELECT * FROM CFTypes WHERE IsDeleted = 0 ORDER BY CFDisplayName"
        End Select

        If DT.SelectFill(strSQL, "LI", ds, strError) Then
            blnLinksLoaded = True
            For Each row As DataRow In ds.Tables("LI").Rows
                Dim l As New Common_Objects.ListItem
                If LnkType = Common_Objects.CustomFieldCode.LinkTypes.FactSheetItem Then
                    l.Text = xNullFunctions.sNull(row("Field"), 0, True)
                    l.Value = xNullFunctions.iNull(row("ID"), 0, True)
                ElseIf LnkType = Common_Objects.CustomFieldCode.LinkTypes.CustomField Then
                    l.Text = xNullFunctions.sNull(row("CFDisplayName"), 0, True)
                    l.Value = xNullFunctions.iNull(row("ID"), 0, True)
                End If

                cboLinks.Items.Add(l)
            Next
        Else
            MsgBox(strError, MsgBoxStyle.Exclamation, "Load Failed")
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strError As String = ""

        If Not IsValidated() Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()

        With curCFC
            .Code = txtCode.Text
            .Label = txtLabel.Text
            .FieldCodeType = cboTypes.SelectedIndex
            If .FieldCodeType = Common_Objects.CustomFieldCode.FieldCodeTypes.Link Then
                ' When the link list did not load, LinkType and LinkID keep their previous values.
                If blnLinksLoaded Then
                    .LinkType = cboLinkTypes.SelectedIndex
                    If cboLinks.SelectedItem IsNot Nothing Then
                        .LinkID = CType(cboLinks.SelectedItem, Common_Objects.ListItem).Value
                    Else
                        .LinkID = 0
                    End If
                End If
            Else
                ' Non-link codes always store LinkType -1 and LinkID 0.
                .LinkType = -1
                .LinkID = 0
            End If

            If blnTemplatesLoaded Then
                .Templates.Clear()
                For i = 0 To clstTemplates.Items.Count - 1
                    If clstTemplates.GetItemChecked(i) Then
                        Dim li As Common_Objects.ListItem = clstTemplates.Items(i)
                        .Templates.Add(li.Value)
                    End If
                Next
            End If


            .Description = txtDescription.Text
            .DefaultValue = txtDefaultValue.Text
            .Editable = chkEditable.Checked
            ' Setting DialogResult closes a modal dialog; on failure the form stays open with the
            ' user's input intact.
            If .Save(strError) Then
                Me.DialogResult = DialogResult.OK
            Else
                MsgBox(strError, MsgBoxStyle.Exclamation, "Save Failed")
            End If
        End With

        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    Private Function IsValidated() As Boolean
        ' The label is checked before the code, so focus goes to the first empty box.
        If txtLabel.Text = "" Then
            MsgBox("You must first enter a display name.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtLabel.Focus()
            Return False
        End If

        If txtCode.Text = "" Then
            MsgBox("You must first enter a code.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtCode.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub txtLabel_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLabel.Leave
        Dim strProposedFC As String = ""

        ' A code is generated from the label only while the code box is still empty, so a code
        ' typed by the user is not overwritten.
        If txtCode.Text <> "" Then
            Exit Sub
        End If
        If ValidateCode(txtLabel.Text, strProposedFC) Then
            txtCode.Text = strProposedFC
        End If
    End Sub

    ''' <summary>
    ''' Turns text into the form "[cf_body]" with a body of at most 17 characters and keeps
    ''' appending a rising number until no other record has that code. For example, a 20-character
    ''' body is cut to 17; on one clash it keeps 16 and appends 1, and at 10 clashes it keeps 15 and
    ''' appends 10. Returns False on blank text or a failed count.
    ''' </summary>
    Private Function ValidateCode(ByVal txt As String, ByRef ProposedFC As String) As Boolean
        Dim strError As String = ""
        Dim nextNum As Integer = 0
        Dim cnt As Integer = -1
        Dim strSQL As String = ""

        'remove all periods and parenthesis usually added by auto code gen from web pages
        txt = Functions.CleanText(txt)
        txt = txt.Replace("[", "").Replace("]", "")

        ' Removes an existing prefix so that code text typed as cf_name does not become
        ' cf_cf_name.
        If txt.ToLower.StartsWith("cf_") Then
            txt = txt.Substring(3)
        End If

        'Test for blank
        If txt = "" Then
            Return False
        End If

        'txt:  Starting string used for key
        'ProposedFC: finished string with cf_ infront and brackets around the text
        If txt.Length > 17 Then
            ProposedFC = "[cf_" & txt.Substring(0, 17) & "]"
        Else
            ProposedFC = "[cf_" & txt & "]"
        End If

        'If ProposedFC already exists, then add a # or increment the # instead of prepending
        Do
            ' Reset on each pass, so a value still at -1 after the query can only mean the count
            ' was not obtained.
            cnt = -1
            ' Excludes the record being edited, so an unchanged code does not clash with itself.
            strSQL = "SELECT COUNT(*) FROM CustomFieldCodes WHERE Code = " & xNullFunctions.sNull(ProposedFC, 1, True) & " AND FieldCodeID <> " & xNullFunctions.iNull(curCFC.FieldCodeID, 1, True)

            DT.SelectScalarInteger(strSQL, cnt, strError)

            If cnt > 0 Then
                nextNum += 1
                ' Shortens the base so the base plus the number still fit in 17 characters.
                If txt.Length > 17 - nextNum.ToString.Length Then
                    ProposedFC = "[cf_" & txt.Substring(0, 17 - nextNum.ToString.Length) & nextNum.ToString & "]"
                Else
                    ProposedFC = "[cf_" & txt & nextNum.ToString & "]"
                End If
            End If

            ' Gives up rather than proposing a code whose uniqueness was never checked.
            If cnt = -1 Then
                Return False
            End If
        Loop While cnt <> 0

        Return True
    End Function

    ''' <summary>
    ''' Normalizes whatever was typed; when ValidateCode returns False, for blank text or a failed
    ''' count, the box is left unchanged.
    ''' </summary>
    Private Sub txtCode_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCode.Leave
        Dim strProposedFC As String = ""

        If ValidateCode(txtCode.Text, strProposedFC) Then
            txtCode.Text = strProposedFC
        End If
    End Sub

    ''' <summary>
    ''' Redraws the gradient background across the whole client area on every paint.
    ''' </summary>
    Private Sub frmCustomFieldCodeEntry_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
