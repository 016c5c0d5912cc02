' Builds a dialog with five numbered rows, each pairing a checkbox, a combo and a text box, where
' each combo picks a target field: a fixed unit or owner account field, an existing custom field
' read from the database, or a new custom field. The constructor stores the client ID, and the
' Load handler then calls LoadCombos, which uses that ID to limit the custom field query. The
' checkbox handler enables a row's combo. The combo handler enables the row's text box only when
' the last entry, "New Custom Field", is chosen. Both handlers use the same last-index test, so
' they agree on when the text box is usable. The Continue and Cancel buttons only set
' DialogResult.
Imports AlmeVo

Public Class frmTopsImportSettings
    ''' <summary>
    ''' Stays 0 until the constructor sets it; its only use here is inside the custom field query.
    ''' </summary>
    Private ClientID As Integer = 0

    Public Sub New(ByVal cID As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Global.SharedObjects.Globals.Favicon
        ' This must be set before Load fires, because LoadCombos reads it when it builds the
        ' query.
        Me.ClientID = cID
    End Sub

    Private Sub frmTopsImportSettings_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The lists are filled on every load, so each time the form opens the custom fields are
        ' read again.
        LoadCombos()
    End Sub

    ''' <summary>
    ''' Every combo gets the same list in the same order: two unit fields, two owner account fields,
    ''' custom fields, then a last entry for a new custom field. Value names the target ("units", "unitaccounts", "custom" or "newcustom"), and for
    ''' custom fields Tag holds the ID.
    ''' </summary>
    Private Sub LoadCombos()
        Dim Opts() As String
        ' ReDim with an upper bound of 1 gives two elements, indexes 0 and 1.
        ReDim Opts(1)
        Opts(0) = "Country"
        Opts(1) = "ParcelNumber"

        Dim Opts2() As String
        ReDim Opts2(1)
        Opts2(0) = "OfficialDeedNames"
        Opts2(1) = "SecurityCode"

        ' Clearing first means a second call to LoadCombos replaces the entries instead of adding
        ' copies.
        cbo1.Items.Clear()
        cbo2.Items.Clear()
        cbo3.Items.Clear()
        cbo4.Items.Clear()
        cbo5.Items.Clear()

        ' Each combo gets its own ListItem object carrying the same text and value, so the five
        ' lists match entry for entry.
        For i As Integer = 0 To Opts.Length - 1
            cbo1.Items.Add(New Common_Objects.ListItem(Opts(i), "units"))
            cbo2.Items.Add(New Common_Objects.ListItem(Opts(i), "units"))
            cbo3.Items.Add(New Common_Objects.ListItem(Opts(i), "units"))
            cbo4.Items.Add(New Common_Objects.ListItem(Opts(i), "units"))
            cbo5.Items.Add(New Common_Objects.ListItem(Opts(i), "units"))
        Next
        For i As Integer = 0 To Opts2.Length - 1
            cbo1.Items.Add(New Common_Objects.ListItem(Opts2(i), "unitaccounts"))
            cbo2.Items.Add(New Common_Objects.ListItem(Opts2(i), "unitaccounts"))
            cbo3.Items.Add(New Common_Objects.ListItem(Opts2(i), "unitaccounts"))
            cbo4.Items.Add(New Common_Objects.ListItem(Opts2(i), "unitaccounts"))
            cbo5.Items.Add(New Common_Objects.ListItem(Opts2(i), "unitaccounts"))
        Next

        Dim ds As DataSet = New DataSet
        Dim errMsg As String = ""
        Dim sCrit As String = ""

        ' The query drops rows deleted in either table, keeps links with RefID 0 or RefID matching
        ' the client, and keeps only target types 3, 13 and 24. Sorting by TargetRefType groups
        ' the custom entries as unit fields, then owner account fields, then contact fields.
        sCrit = "SELECT * FROM CFTypes t INNER JOIN CFLinks l ON t.ID = l.CFTypeID WHERE t.IsDeleted = 0 AND l.IsDeleted = 0 AND (l.RefID = 0 OR l.RefID = " & xNullFunctions.iNull(ClientID, 1, True) & ") AND (t.TargetRefType = 3 OR t.TargetRefType = 13 OR t.TargetRefType = 24) ORDER BY t.TargetRefType"
        ' Results land in the table named "CF" inside ds, which the loop below reads by that name.
        Globals.DT.SelectFill(sCrit, "CF", ds, errMsg)
        For Each dr As DataRow In ds.Tables("CF").Rows
            Dim sAdd As String = ""
            ' The suffix tells the user which record type the custom field belongs to. The WHERE
            ' clause only admits these three types, so sAdd is never left empty for a returned
            ' row.
            Select Case xNullFunctions.iNull(dr("TargetRefType"), 0, True)
                Case 3
                    sAdd = " (unit)"
                Case 13
                    sAdd = " (owner acct)"
                Case 24
                    sAdd = " (contact)"
            End Select
            ' A fresh ListItem is built for each combo, so no item object is shared between the
            ' lists. Tag carries the row's ID for the chosen custom field.
            Dim l As New Common_Objects.ListItem
            l.Text = "CF: " & xNullFunctions.sNull(dr("CFDisplayName"), 0, True) & sAdd
            l.Value = "custom"
            l.Tag = xNullFunctions.iNull(dr("ID"), 0, True)
            cbo1.Items.Add(l)

            l = New Common_Objects.ListItem
            l.Text = "CF: " & xNullFunctions.sNull(dr("CFDisplayName"), 0, True) & sAdd
            l.Value = "custom"
            l.Tag = xNullFunctions.iNull(dr("ID"), 0, True)
            cbo2.Items.Add(l)

            l = New Common_Objects.ListItem
            l.Text = "CF: " & xNullFunctions.sNull(dr("CFDisplayName"), 0, True) & sAdd
            l.Value = "custom"
            l.Tag = xNullFunctions.iNull(dr("ID"), 0, True)
            cbo3.Items.Add(l)

            l = New Common_Objects.ListItem
            l.Text = "CF: " & xNullFunctions.sNull(dr("CFDisplayName"), 0, True) & sAdd
            l.Value = "custom"
            l.Tag = xNullFunctions.iNull(dr("ID"), 0, True)
            cbo4.Items.Add(l)

            l = New Common_Objects.ListItem
            l.Text = "CF: " & xNullFunctions.sNull(dr("CFDisplayName"), 0, True) & sAdd
            l.Value = "custom"
            l.Tag = xNullFunctions.iNull(dr("ID"), 0, True)
            cbo5.Items.Add(l)
        Next
        ' Added after every other entry, so its index is always Items.Count - 1, the value both
        ' handlers test against.
        cbo1.Items.Add(New Common_Objects.ListItem("New Custom Field", "newcustom"))
        cbo2.Items.Add(New Common_Objects.ListItem("New Custom Field", "newcustom"))
        cbo3.Items.Add(New Common_Objects.ListItem("New Custom Field", "newcustom"))
        cbo4.Items.Add(New Common_Objects.ListItem("New Custom Field", "newcustom"))
        cbo5.Items.Add(New Common_Objects.ListItem("New Custom Field", "newcustom"))
    End Sub
    Private Sub btnContinue_Click(sender As System.Object, e As System.EventArgs) Handles btnContinue.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' This one handler serves all five combos. It picks the matching text box by the control's
    ''' Name string, so renaming a combo in the designer breaks that link with no error.
    ''' </summary>
    Private Sub cbo1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbo1.SelectedIndexChanged, cbo2.SelectedIndexChanged, cbo4.SelectedIndexChanged, cbo5.SelectedIndexChanged, cbo3.SelectedIndexChanged
        Dim cbo As ControlsLib.BMComboBox = DirectCast(sender, ControlsLib.BMComboBox)
        ' The custom field name box is enabled only when the last entry in the list is chosen.
        ' That is the new custom field entry added after the query results. No selection (-1)
        ' never matches, because every list holds at least four
        ' items.
        If cbo.SelectedIndex = cbo.Items.Count - 1 Then
            'enable custom field name
            Select Case cbo.Name
                Case "cbo1"
                    Me.txt1.Enabled = True
                Case "cbo2"
                    Me.txt2.Enabled = True
                Case "cbo3"
                    Me.txt3.Enabled = True
                Case "cbo4"
                    Me.txt4.Enabled = True
                Case "cbo5"
                    Me.txt5.Enabled = True
            End Select
        Else
            'disable custom field name
            Select Case cbo.Name
                Case "cbo1"
                    Me.txt1.Enabled = False
                    ' Clearing the text means a name typed for a new custom field is dropped once
                    ' another entry is chosen.
                    Me.txt1.Text = ""
                Case "cbo2"
                    Me.txt2.Enabled = False
                    Me.txt2.Text = ""
                Case "cbo3"
                    Me.txt3.Enabled = False
                    Me.txt3.Text = ""
                Case "cbo4"
                    Me.txt4.Enabled = False
                    Me.txt4.Text = ""
                Case "cbo5"
                    Me.txt5.Enabled = False
                    Me.txt5.Text = ""
            End Select
        End If
    End Sub

    ''' <summary>
    ''' This one handler serves all five checkboxes and maps each to its combo and text box by the
    ''' checkbox's Name.
    ''' </summary>
    Private Sub chkPersFlex1_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkPersFlex1.CheckedChanged, chkPersFlex2.CheckedChanged, chkPersFlex3.CheckedChanged, chkPersFlex4.CheckedChanged, chkPersFlex5.CheckedChanged

        Dim chk As System.Windows.Forms.CheckBox = DirectCast(sender, System.Windows.Forms.CheckBox)
        If chk.Checked = True Then
            'enable combo
            Select Case chk.Name
                Case "chkPersFlex1"
                    Me.cbo1.Enabled = True
                    ' Checking the box again reapplies the last-index test, so the text box comes
                    ' back only if "New Custom Field" is still selected.
                    Me.txt1.Enabled = If(cbo1.SelectedIndex = cbo1.Items.Count - 1, True, False)
                Case "chkPersFlex2"
                    Me.cbo2.Enabled = True
                    Me.txt2.Enabled = If(cbo2.SelectedIndex = cbo2.Items.Count - 1, True, False)
                Case "chkPersFlex3"
                    Me.cbo3.Enabled = True
                    Me.txt3.Enabled = If(cbo3.SelectedIndex = cbo3.Items.Count - 1, True, False)
                Case "chkPersFlex4"
                    Me.cbo4.Enabled = True
                    Me.txt4.Enabled = If(cbo4.SelectedIndex = cbo4.Items.Count - 1, True, False)
                Case "chkPersFlex5"
                    Me.cbo5.Enabled = True
                    Me.txt5.Enabled = If(cbo5.SelectedIndex = cbo5.Items.Count - 1, True, False)
            End Select
        Else
            'disable combo
            Select Case chk.Name
                Case "chkPersFlex1"
                    ' Unchecking disables both controls but leaves the combo's selection and the
                    ' text box's contents in place.
                    Me.cbo1.Enabled = False
                    Me.txt1.Enabled = False
                Case "chkPersFlex2"
                    Me.cbo2.Enabled = False
                    Me.txt2.Enabled = False
                Case "chkPersFlex3"
                    Me.cbo3.Enabled = False
                    Me.txt3.Enabled = False
                Case "chkPersFlex4"
                    Me.cbo4.Enabled = False
                    Me.txt4.Enabled = False
                Case "chkPersFlex5"
                    Me.cbo5.Enabled = False
                    Me.txt5.Enabled = False
            End Select
        End If
    End Sub

    Private Sub frmTopsImportSettings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Draws the gradient over the whole client area each time the form repaints.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
