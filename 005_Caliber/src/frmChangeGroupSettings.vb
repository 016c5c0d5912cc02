' Edits a group settings object in place: the paired plural and singular unit names, a custom SMTP
' host, and the GPS and route-tracking switches. LoadForm must run before the form is shown. It
' fills the plural list from the database, then picks the stored plural, which raises the plural
' SelectedIndexChanged handler. That handler refills the singular list for that plural, so the
' stored singular can only be matched afterwards. Adding or deleting unit names calls stored
' procedures at once, outside Save. Save copies the controls back into the settings object and
' persists it. The shared bCTRLPressed flag turns a Ctrl-held dropdown pick into a delete.
Imports DevExpress.Utils
Imports ControlsLib
Imports Caliber.ThemeTools
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

Public Class frmChangeGroupSettings
    ''' <summary>
    ''' Settings object handed in by the caller; it is written only in btnSave_Click, so closing
    ''' without saving leaves it unchanged.
    ''' </summary>
    Private mGS As ucGroup.GroupSettings
    ''' <summary>
    ''' Set by KeyDown on either combo and cleared on KeyUp and after each delete attempt; if it is
    ''' still true when a dropdown closes, the picked item is deleted.
    ''' </summary>
    Private bCTRLPressed As Boolean = False
    Private bReadOnly As Boolean = False

    ''' <summary>
    ''' Order matters here: the plural list must be loaded and the plural selected before the
    ''' singular search, because selecting the plural is what fills the singular list.
    ''' </summary>
    Public Sub LoadForm(ByVal grpSettings As ucGroup.GroupSettings, ByVal boolReadOnly As Boolean)
        bReadOnly = boolReadOnly

        mGS = grpSettings

        LoadPlurals()

        ' Exact text match; if no item matches, the plural stays unselected and the singular list
        ' stays empty, so the singular loop finds nothing.
        For i As Integer = 0 To cboUnitNamesPlural.Items.Count - 1
            If cboUnitNamesPlural.Items(i).ToString = mGS.Plural Then
                cboUnitNamesPlural.SelectedIndex = i
                Exit For
            End If
        Next

        For i As Integer = 0 To cboUnitNamesSingular.Items.Count - 1
            If cboUnitNamesSingular.Items(i).ToString = mGS.Singular Then
                cboUnitNamesSingular.SelectedIndex = i
                Exit For
            End If
        Next

        ' The stored host is shown only when a custom server is enabled; otherwise the text box
        ' keeps whatever text it already had.
        chkCustomSMTPServer.Checked = mGS.UseSMTP
        If chkCustomSMTPServer.Checked Then
            txtEmailSMTPHost.Text = mGS.SMTP
        End If


        ' Route tracking is only meaningful with GPS on, so it is forced off when GPS is disabled,
        ' matching the rule in btnSave_Click.
        chkEnableGPS.Checked = mGS.UseGPS
        If chkEnableGPS.Checked Then
            chkTrackInspectorRoutes.Checked = mGS.TrackGPS
        Else
            chkTrackInspectorRoutes.Checked = False
        End If

        ' In read-only mode Save is hidden and Cancel becomes Close, so nothing on the form can
        ' reach mGS.Save.
        If bReadOnly Then
            SharedObjects.Functions.RecurseReadonlyControls(Me, btnCancel)
            btnCancel.Text = "Close"
            btnSave.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the plural list from the stored procedure and puts the "&lt;Add New&gt;" sentinel
    ''' last; the sorted-insert loops depend on the sentinel being the final item.
    ''' </summary>
    Private Sub LoadPlurals()
        Dim ds As New DataSet
        Dim strErr As String = ""
        Dim strSQL As String = ""

        strSQL = "EXEC LoadUnitNamePlural"
        DT.SelectFill(strSQL, "UNP", ds, strErr)

        cboUnitNamesPlural.Items.Clear()

        For Each dr As DataRow In ds.Tables("UNP").Rows
            cboUnitNamesPlural.Items.Add(xNullFunctions.sNull(dr("UnitNamePlural"), 0, True))
        Next

        cboUnitNamesPlural.Items.Add("<Add New>")
    End Sub

    ''' <summary>
    ''' Handles three cases: the sentinel (add a new plural/singular pair), a real plural (reload
    ''' its singular names), or no selection (empty the singular list).
    ''' </summary>
    Private Sub cboUnitNamesPlural_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUnitNamesPlural.SelectedIndexChanged
        Dim ds As New DataSet
        Dim strErr As String = ""
        Dim strNewSingularValue As String = ""
        Dim strSQL As String = ""

        If Not cboUnitNamesPlural.SelectedItem Is Nothing Then
            If cboUnitNamesPlural.SelectedItem.ToString = "<Add New>" Then
                Dim frm As New frmPlural

                ' Any result other than Cancel is treated as acceptance of the new names.
                If frm.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                    ' VB arrays are sized by upper bound, so sp(3) holds four parameters, indexes
                    ' 0 to 3.
                    Dim sp(3) As OleDbParameter

                    sp(0) = New OleDbParameter
                    sp(0).OleDbType = OleDbType.Integer
                    sp(0).ParameterName = "@UserID"
                    sp(0).Value = xNullFunctions.iNull(gUsr.RefID, 0, True)

                    sp(1) = New OleDbParameter
                    sp(1).OleDbType = OleDbType.VarChar
                    sp(1).Size = 50
                    sp(1).ParameterName = "@unPlural"
                    sp(1).Value = xNullFunctions.sNull(frm.txtPlural.Text, 0, True)

                    sp(2) = New OleDbParameter
                    sp(2).OleDbType = OleDbType.VarChar
                    sp(2).Size = 50
                    sp(2).ParameterName = "@unSingular"
                    sp(2).Value = xNullFunctions.sNull(frm.SingularText, 0, True)

                    sp(3) = New OleDbParameter
                    sp(3).OleDbType = OleDbType.Boolean
                    sp(3).Direction = ParameterDirection.Output
                    ' Output flag from the procedure; the list is updated only when it reports
                    ' that a row was inserted.
                    sp(3).ParameterName = "@Inserted"
                    sp(3).Value = False

                    Call DT.ExecuteSP("InsertUnitNames", sp, strErr)

                    If xNullFunctions.bNull(sp(3).Value, 0, True) Then
                        Dim bInserted As Boolean = False
                        If Not cboUnitNamesPlural.Items.Contains(frm.txtPlural.Text) Then
                            ' Stops at Count - 2 to skip the sentinel and inserts before the first
                            ' name that compares greater, which keeps the list in order. Example:
                            ' with "Bays", "Units", "<Add New>", the new name "Rooms" is not less
                            ' than "Bays" but is less than "Units", so it goes in at index 1.
                            For i As Integer = 0 To cboUnitNamesPlural.Items.Count - 2
                                If cboUnitNamesPlural.Items(i).ToString > frm.txtPlural.Text Then
                                    cboUnitNamesPlural.Items.Insert(i, frm.txtPlural.Text)
                                    bInserted = True
                                    Exit For
                                End If
                            Next

                            ' No existing name compares greater, so the new name goes just before
                            ' the sentinel at Count - 1.
                            If Not bInserted Then
                                cboUnitNamesPlural.Items.Insert(cboUnitNamesPlural.Items.Count - 1, frm.txtPlural.Text)
                            End If
                        End If
                    End If

                    ' Selecting the new plural re-enters this handler, which loads its singular
                    ' list and picks the first entry. After it returns, the singular typed in the
                    ' dialog replaces that pick if it is in the list.
                    cboUnitNamesPlural.SelectedItem = frm.txtPlural.Text
                    strNewSingularValue = frm.SingularText
                    If strNewSingularValue <> "" And cboUnitNamesSingular.Items.Contains(strNewSingularValue) Then
                        cboUnitNamesSingular.SelectedItem = strNewSingularValue
                    End If
                Else
                    ' Clearing the selection re-enters this handler with no selection, which
                    ' empties the singular list.
                    cboUnitNamesPlural.SelectedIndex = -1
                    strNewSingularValue = ""
                End If
            Else
                ' The selected plural is passed through sNull and appended to the SQL text, not
                ' sent as a parameter.
                strSQL = "EXEC GetSingularName " & xNullFunctions.sNull(cboUnitNamesPlural.SelectedItem.ToString, 1, True)
                DT.SelectFill(strSQL, "UNS", ds, strErr)

                cboUnitNamesSingular.Items.Clear()

                For Each dr As DataRow In ds.Tables("UNS").Rows
                    cboUnitNamesSingular.Items.Add(xNullFunctions.sNull(dr("UnitNameSingular"), 0, True))
                Next

                cboUnitNamesSingular.Items.Add("<Add New>")

                ' At least two items means at least one real name besides the sentinel, so the
                ' first name is selected; a list holding only the sentinel ends with no selection.
                If cboUnitNamesSingular.Items.Count >= 2 And strNewSingularValue = "" Then
                    cboUnitNamesSingular.SelectedIndex = 0
                ElseIf strNewSingularValue <> "" And cboUnitNamesSingular.Items.Contains(strNewSingularValue) Then
                    cboUnitNamesSingular.SelectedItem = strNewSingularValue
                Else
                    cboUnitNamesSingular.SelectedIndex = -1
                End If
            End If
        Else
            cboUnitNamesSingular.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Adding a singular name needs a plural to attach it to, so both combos must have a selection.
    ''' </summary>
    Private Sub cboUnitNamesSingular_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUnitNamesSingular.SelectedIndexChanged
        Dim strErr As String = ""

        If Not cboUnitNamesSingular.SelectedItem Is Nothing And Not cboUnitNamesPlural.SelectedItem Is Nothing Then

            If cboUnitNamesSingular.SelectedItem.ToString = "<Add New>" Then
                ' The prompt is prefilled with the sentinel text. The next check rejects an
                ' unchanged or empty reply, and InputBox returns an empty string on Cancel.
                Dim strNewName As String = InputBox("What is the new singular variant of the word '" & cboUnitNamesPlural.SelectedItem.ToString & "'?", "Enter Singular Version", cboUnitNamesSingular.SelectedItem.ToString)
                If strNewName <> "" And strNewName <> cboUnitNamesSingular.SelectedItem.ToString Then
                    Dim sp(3) As OleDbParameter

                    sp(0) = New OleDbParameter
                    sp(0).OleDbType = OleDbType.Integer
                    sp(0).ParameterName = "@UserID"
                    sp(0).Value = xNullFunctions.iNull(gUsr.RefID, 0, True)

                    sp(1) = New OleDbParameter
                    sp(1).OleDbType = OleDbType.VarChar
                    sp(1).Size = 50
                    sp(1).ParameterName = "@unPlural"
                    sp(1).Value = xNullFunctions.sNull(cboUnitNamesPlural.SelectedItem.ToString, 0, True)

                    sp(2) = New OleDbParameter
                    sp(2).OleDbType = OleDbType.VarChar
                    sp(2).Size = 50
                    sp(2).ParameterName = "@unSingular"
                    sp(2).Value = xNullFunctions.sNull(strNewName, 0, True)

                    sp(3) = New OleDbParameter
                    sp(3).OleDbType = OleDbType.Boolean
                    sp(3).Direction = ParameterDirection.Output
                    sp(3).ParameterName = "@Inserted"

                    Call DT.ExecuteSP("InsertUnitNames", sp, strErr)

                    If xNullFunctions.bNull(sp(3).Value, 0, True) Then
                        Dim bInserted As Boolean = False
                        If Not cboUnitNamesSingular.Items.Contains(strNewName) Then
                            ' Same ordered insert as the plural list, skipping the trailing
                            ' sentinel.
                            For i As Integer = 0 To cboUnitNamesSingular.Items.Count - 2
                                If cboUnitNamesSingular.Items(i).ToString > strNewName Then
                                    cboUnitNamesSingular.Items.Insert(i, strNewName)
                                    bInserted = True
                                    Exit For
                                End If
                            Next

                            If Not bInserted Then
                                cboUnitNamesSingular.Items.Insert(cboUnitNamesSingular.Items.Count - 1, strNewName)
                            End If
                        End If
                    End If

                    ' Selecting the new name re-enters this handler, but it is not the sentinel,
                    ' so nothing more happens.
                    cboUnitNamesSingular.SelectedItem = strNewName
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Callers check that a plural is selected before calling. The item leaves the combo first,
    ''' then the stored procedure deletes it.
    ''' </summary>
    Private Sub DeletePluralListItem()
        Dim sItem As String = cboUnitNamesPlural.SelectedItem.ToString
        Dim strErr As String = ""
        Dim strSQL As String = ""

        If sItem <> "<Add New>" Then
            If MsgBox("Are you sure you want to delete '" & sItem & "' from this list?", vbQuestion + vbYesNo, "Confirm Delete") = vbYes Then
                cboUnitNamesPlural.Items.Remove(sItem)

                Dim lstParams As New List(Of OleDbParameter)
                Dim spPlural As New OleDbParameter
                spPlural.OleDbType = OleDbType.VarChar
                spPlural.ParameterName = "@unPlural"
                spPlural.Value = xNullFunctions.sNull(sItem, 0, True)
                lstParams.Add(spPlural)

                Dim spUser As New OleDbParameter
                spUser.OleDbType = OleDbType.Integer
                spUser.ParameterName = "@UserID"
                spUser.Value = xNullFunctions.iNull(gUsr.RefID, 0, True)
                lstParams.Add(spUser)

                ' Parameters are positional ("?"), so the list order (plural, then user) must
                ' match the procedure's argument order.
                strSQL = "EXEC DeletePluralName ?, ?"
                DT.ExecuteSQL(strSQL, strErr, lstParams)
            End If
        End If

        ' Cleared whether or not the user confirmed, so a later dropdown close does not prompt
        ' again.
        bCTRLPressed = False
    End Sub

    ''' <summary>
    ''' Sends the selected plural as well as the singular, so a plural must be selected; the
    ''' DropDownClosed caller checks this.
    ''' </summary>
    Private Sub DeleteSingularListItem()
        Dim sItem As String = cboUnitNamesSingular.SelectedItem.ToString
        Dim strErr As String = ""
        Dim strSQL As String = ""

        If sItem <> "<Add New>" Then
            If MsgBox("Are you sure you want to delete '" & sItem & "' from this list?", vbQuestion + vbYesNo, "Confirm Delete") = vbYes Then
                cboUnitNamesSingular.Items.Remove(sItem)

                Dim lstParams As New List(Of OleDbParameter)
                Dim spPlural As New OleDbParameter
                spPlural.OleDbType = OleDbType.VarChar
                spPlural.ParameterName = "@unPlural"
                spPlural.Value = xNullFunctions.sNull(cboUnitNamesPlural.SelectedItem.ToString, 0, True)
                lstParams.Add(spPlural)

                Dim spSingular As New OleDbParameter
                spSingular.OleDbType = OleDbType.VarChar
                spSingular.ParameterName = "@unSingular"
                spSingular.Value = xNullFunctions.sNull(sItem, 0, True)
                lstParams.Add(spSingular)

                Dim spUser As New OleDbParameter
                spUser.OleDbType = OleDbType.Integer
                spUser.ParameterName = "@UserID"
                spUser.Value = xNullFunctions.iNull(gUsr.RefID, 0, True)
                lstParams.Add(spUser)

                ' Positional order must be plural, singular, user, matching the order the
                ' parameters were added.
                strSQL = "EXEC DeleteSingularName ?, ?, ?"
                DT.ExecuteSQL(strSQL, strErr, lstParams)
            End If
        End If

        bCTRLPressed = False
    End Sub

    ''' <summary>
    ''' A combo with no selection leaves the stored name as it was. The SMTP host is cleared when no
    ''' custom server is used, and tracking is forced off without GPS, mirroring LoadForm.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If Not cboUnitNamesPlural.SelectedItem Is Nothing Then
            mGS.Plural = cboUnitNamesPlural.SelectedItem.ToString
        End If

        If Not cboUnitNamesSingular.SelectedItem Is Nothing Then
            mGS.Singular = cboUnitNamesSingular.SelectedItem.ToString
        End If

        mGS.UseSMTP = chkCustomSMTPServer.Checked
        If mGS.UseSMTP Then
            mGS.SMTP = txtEmailSMTPHost.Text
        Else
            mGS.SMTP = ""
        End If

        mGS.UseGPS = chkEnableGPS.Checked
        If mGS.UseGPS Then
            mGS.TrackGPS = chkTrackInspectorRoutes.Checked
        Else
            mGS.TrackGPS = False
        End If

        mGS.Save()

        ' Setting DialogResult on a modal form closes it and reports OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    End Sub

    ''' <summary>
    ''' Ctrl held while picking from the dropdown deletes the picked item after confirmation.
    ''' </summary>
    Private Sub cboUnitNamesPlural_DropDownClosed(sender As Object, e As System.EventArgs) Handles cboUnitNamesPlural.DropDownClosed
        If bCTRLPressed And Not cboUnitNamesPlural.SelectedItem Is Nothing Then
            DeletePluralListItem()
        End If
    End Sub

    ''' <summary>
    ''' e.Control is true while Ctrl is held during any key press, so the flag tracks the modifier
    ''' and not a specific key.
    ''' </summary>
    Private Sub cboUnitNamesPlural_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboUnitNamesPlural.KeyDown
        bCTRLPressed = e.Control
    End Sub

    Private Sub cboUnitNamesPlural_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboUnitNamesPlural.KeyUp
        bCTRLPressed = False
    End Sub

    ''' <summary>
    ''' Link path for deleting without Ctrl; only a selection is needed.
    ''' </summary>
    Private Sub llDelUnitsPlural_LinkClicked(sender As System.Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelUnitsPlural.LinkClicked
        If Not cboUnitNamesPlural.SelectedItem Is Nothing Then
            DeletePluralListItem()
        End If
    End Sub


    ''' <summary>
    ''' Also requires a plural, because DeleteSingularListItem reads the plural selection.
    ''' </summary>
    Private Sub cboUnitNamesSingular_DropDownClosed(sender As Object, e As System.EventArgs) Handles cboUnitNamesSingular.DropDownClosed
        If bCTRLPressed And Not cboUnitNamesSingular.SelectedItem Is Nothing And Not cboUnitNamesPlural.SelectedItem Is Nothing Then
            DeleteSingularListItem()
        End If
    End Sub

    Private Sub cboUnitNamesSingular_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboUnitNamesSingular.KeyDown
        bCTRLPressed = e.Control
    End Sub

    Private Sub cboUnitNamesSingular_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboUnitNamesSingular.KeyUp
        bCTRLPressed = False
    End Sub

    ''' <summary>
    ''' Link path for singular deletion. Unlike the dropdown path, it checks only the singular
    ''' selection before calling DeleteSingularListItem.
    ''' </summary>
    Private Sub llDelUnitsSingular_LinkClicked(sender As System.Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelUnitsSingular.LinkClicked
        If Not cboUnitNamesSingular.SelectedItem Is Nothing Then
            DeleteSingularListItem()
        End If
    End Sub


    ''' <summary>
    ''' The host box is editable only while the custom-server option is on.
    ''' </summary>
    Private Sub chkCustomSMTPServer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCustomSMTPServer.CheckedChanged
        txtEmailSMTPHost.Enabled = chkCustomSMTPServer.Checked
    End Sub

    ''' <summary>
    ''' Tracking can only be toggled while GPS is enabled.
    ''' </summary>
    Private Sub chkEnableGPS_CheckChanged(sender As System.Object, e As System.EventArgs) Handles chkEnableGPS.CheckedChanged
        chkTrackInspectorRoutes.Enabled = chkEnableGPS.Checked
    End Sub

    ''' <summary>
    ''' Redraws the gradient background over the whole client area on every paint.
    ''' </summary>
    Private Sub frmChangeGroupSettings_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Call ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
