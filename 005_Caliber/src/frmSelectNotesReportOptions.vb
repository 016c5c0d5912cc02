' Lets the user choose options for a notes report on one client, keeps those choices between
' sessions and runs the report. On load, LoadSettings restores a NoteReportSettings object from a
' binary file in the user settings folder, or creates a new one, and copies it into the controls.
' RunReport first calls SaveSettings, which copies the controls back into that same object and
' rewrites the file. It then builds the procedure parameters from the object. The nrs field is the
' state all three share, so SaveSettings depends on LoadSettings having run during Load.
Imports CommonClasses
Imports CaliberData
Imports DevExpress.XtraEditors

Public Class frmSelectNotesReportOptions
    ''' <summary>
    ''' LoadSettings assigns this during Load and never leaves it Nothing, which SaveSettings and
    ''' RunReport rely on.
    ''' </summary>
    Private nrs As NoteReportSettings

    Dim mClientID As Integer

    Sub New(ByVal cID As Integer)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        mClientID = cID
    End Sub

    Private Sub frmSelectNotesReportOptions_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' This is only a starting index; LoadSettings replaces it at once with the stored
        ' DateRange.
        cboDate.SelectedIndex = 0
        LoadSettings()
    End Sub


    Private Sub LoadSettings()
        Dim fs As System.IO.FileStream = Nothing
        Dim bsf As Runtime.Serialization.Formatters.Binary.BinaryFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter

        nrs = Nothing

        ' A missing file, or any failure while opening or reading it, leaves nrs as Nothing, so a
        ' new default NoteReportSettings is used instead and the error is not shown.
        If IO.File.Exists(gUserSettingsPath & "noterepsettings.bin") Then
            Try
                fs = New System.IO.FileStream(gUserSettingsPath & "noterepsettings.bin", IO.FileMode.Open)
                nrs = bsf.Deserialize(fs)
                fs.Flush()
                fs.Close()
            Catch ex As Exception
                If Not fs Is Nothing Then
                    fs.Flush()
                    fs.Close()
                End If
            End Try
        End If

        If nrs Is Nothing Then nrs = New NoteReportSettings

        With nrs
            chkClient.Checked = .Client
            chkClientContactNotes.Checked = .ClientContact
            chkUnit.Checked = .Unit
            chkUnitAccount.Checked = .UnitAccount
            chkWrapNoteColumn.Checked = .WrapNoteColumn
            chkAltRowColor.Checked = .AltRowColor
            cboDate.SelectedIndex = .DateRange

            ' Index 2 is the custom date option. The stored date is shown only when it differs
            ' from the empty-date value that SaveSettings writes; otherwise today is offered.
            If cboDate.SelectedIndex = 2 Then
                If .SinceDate <> xNullFunctions.dNull(Nothing, 0, True) Then
                    dpDate.Value = .SinceDate
                Else
                    dpDate.Value = Today()
                End If
            Else
                dpDate.Value = Today()
            End If

            ' A SecType outside these four values leaves the radio buttons as they were designed.
            Select Case .SecType
                Case NoteReportSettings.SecurityTypes.All : rAll.Checked = True
                Case NoteReportSettings.SecurityTypes.PublicPlusBoard : rPublicPlusBoard.Checked = True
                Case NoteReportSettings.SecurityTypes.PublicOnly : rPublicOnly.Checked = True
                Case NoteReportSettings.SecurityTypes.InternalOnly : rInternalOnly.Checked = True
            End Select

            ' The settings object fills clstColumns; SetColumns in SaveSettings is the matching
            ' step that reads the list back.
            .LoadCLST(clstColumns)
        End With
    End Sub

    Private Sub SaveSettings()
        ' FileMode.Create truncates any existing file, so the whole object is rewritten on every
        ' save.
        Dim fs As New System.IO.FileStream(gUserSettingsPath & "noterepsettings.bin", IO.FileMode.Create)
        Dim bsf As Runtime.Serialization.Formatters.Binary.BinaryFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter

        With nrs
            .Client = chkClient.Checked
            .ClientContact = chkClientContactNotes.Checked
            .Unit = chkUnit.Checked
            .UnitAccount = chkUnitAccount.Checked
            .WrapNoteColumn = chkWrapNoteColumn.Checked
            .AltRowColor = chkAltRowColor.Checked
            .DateRange = cboDate.SelectedIndex

            ' Only the custom range keeps a date; the other ranges store the empty-date value that
            ' LoadSettings tests for.
            If cboDate.SelectedIndex = 2 Then
                .SinceDate = dpDate.Value
            Else
                .SinceDate = xNullFunctions.dNull(Nothing, 0, True)
            End If

            ' If no radio button is checked, SecType keeps the value it already had.
            If rAll.Checked Then
                .SecType = NoteReportSettings.SecurityTypes.All
            ElseIf rPublicPlusBoard.Checked Then
                .SecType = NoteReportSettings.SecurityTypes.PublicPlusBoard
            ElseIf rPublicOnly.Checked Then
                .SecType = NoteReportSettings.SecurityTypes.PublicOnly
            ElseIf rInternalOnly.Checked Then
                .SecType = NoteReportSettings.SecurityTypes.InternalOnly
            End If

            .SetColumns(clstColumns)

        End With

        bsf.Serialize(fs, nrs)
        fs.Close()
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        RunReport()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub RunReport()
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()

        ' Saving first both stores the choices and updates nrs, which the code below reads instead
        ' of the controls.
        SaveSettings()

        Dim cols As String = ""

        Dim params() As System.Data.OleDb.OleDbParameter
        Dim p As New ArrayList
        Dim sinceDate As Date

        ' Joins the names of the checked columns in their on-screen order. For example, checked
        ' items Date and Note give GetColumnName("Date") & ", " & GetColumnName("Note"). With
        ' nothing checked the result is an empty string.
        For i As Integer = 0 To clstColumns.Items.Count - 1
            If clstColumns.GetItemChecked(i) Then
                If cols = "" Then
                    cols = nrs.GetColumnName(clstColumns.Items(i).ToString)
                Else
                    cols &= ", " & nrs.GetColumnName(clstColumns.Items(i).ToString)
                End If
            End If
        Next

        ' With 0, everything from 1 January 2000 is reported. With 1, the last 30 days are
        ' reported (on 31 March, from 1 March). With 2, the user's date is used. Any other value
        ' leaves sinceDate at the Date type's default.
        Select Case nrs.DateRange
            Case 0 : sinceDate = #1/1/2000#
            Case 1 : sinceDate = DateAdd(DateInterval.Day, -30, Today)
            Case 2 : sinceDate = nrs.SinceDate
        End Select

        p.Add(BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        p.Add(BuildParam(OleDb.OleDbType.Boolean, nrs.Client, "@Client", ParameterDirection.Input, 0))
        p.Add(BuildParam(OleDb.OleDbType.Boolean, nrs.ClientContact, "@ClientContact", ParameterDirection.Input, 0))
        p.Add(BuildParam(OleDb.OleDbType.Boolean, nrs.Unit, "@Unit", ParameterDirection.Input, 0))
        p.Add(BuildParam(OleDb.OleDbType.Boolean, nrs.UnitAccount, "@UnitAccount", ParameterDirection.Input, 0))
        p.Add(BuildParam(OleDb.OleDbType.Integer, nrs.SecType, "@SecType", ParameterDirection.Input, 0))
        p.Add(BuildParam(OleDb.OleDbType.LongVarChar, cols, "@Columns", ParameterDirection.Input, 0))
        ' The date is sent as short-date text in the current culture, sized to 20 characters,
        ' rather than as a Date value.
        p.Add(BuildParam(OleDb.OleDbType.VarChar, sinceDate.ToShortDateString, "@SinceDate", ParameterDirection.Input, 20))

        params = p.ToArray(GetType(OleDb.OleDbParameter))

        Dim params2 As New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
        Dim rptTitle As String = "Notes Report - " & Globals.gCore.CurrentClient.Name
        Dim rpt As New Reports.DataGridReportGrouped(params2, "LoadClientNotesForReport", params, rptTitle, "Notes Report", "", "", Nothing, True, False, 1, True, 0)

        rpt.AddSeparatorRows = True

        Dim ErrorMessage As String = ""

        ' The wrap and alternate-row options are read directly from the controls, not from nrs.
        If chkWrapNoteColumn.Checked Then
            rpt.WrapColumns.Add("Note")
        End If

        rpt.VAlignTopAllColumns = True
        rpt.Greenbar = chkAltRowColor.Checked

        rpt.RunReport(ErrorMessage)

        Me.Cursor = Cursors.Default
        Cursor.Show()

        ' The cursor has already been restored, so an error only shows the message and the viewer
        ' is not opened.
        If ErrorMessage <> "" Then
            XtraMessageBox.Show(ErrorMessage, rptTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ReportGenUtility.Functions.ShowReportViewer(rpt, False)
    End Sub

    ''' <summary>
    ''' Moves the selected column up one place while keeping its check mark. The first item cannot
    ''' move. SetItemChecked raises ItemCheck, so the wrap option stays in step with the Note
    ''' column.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        If clstColumns.SelectedIndex > 0 Then
            Dim i As Integer = clstColumns.SelectedIndex
            Dim val As String = clstColumns.Items(i)
            Dim ch As Boolean = clstColumns.GetItemChecked(i)
            clstColumns.Items.RemoveAt(i)
            clstColumns.Items.Insert(i - 1, val)
            clstColumns.SetItemChecked(i - 1, ch)
            clstColumns.Refresh()
            clstColumns.SelectedIndex = i - 1
        End If
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        ' Moves the selected column down one place while keeping its check mark. The >= 0 test
        ' also covers having no selection.
        If clstColumns.SelectedIndex >= 0 AndAlso clstColumns.SelectedIndex < clstColumns.Items.Count - 1 Then
            Dim i As Integer = clstColumns.SelectedIndex
            Dim val As String = clstColumns.Items(i)
            Dim ch As Boolean = clstColumns.GetItemChecked(i)
            clstColumns.Items.RemoveAt(i)
            clstColumns.Items.Insert(i + 1, val)
            clstColumns.SetItemChecked(i + 1, ch)
            clstColumns.Refresh()
            clstColumns.SelectedIndex = i + 1
        End If
    End Sub

    Private Sub clstColumns_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstColumns.ItemCheck
        ' ItemCheck fires before the check changes, so e.NewValue is used rather than
        ' GetItemChecked. The wrap option is enabled only while the Note column is checked.
        If clstColumns.Items(e.Index) = "Note" Then
            chkWrapNoteColumn.Enabled = (e.NewValue = CheckState.Checked)
        End If
    End Sub

    Private Sub clstColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstColumns.SelectedIndexChanged
        btnUp.Enabled = clstColumns.SelectedIndex > 0
        ' With no selection, SelectedIndex is -1. This disables Up but leaves Down enabled, and
        ' btnDown_Click then does nothing.
        btnDown.Enabled = clstColumns.SelectedIndex < clstColumns.Items.Count - 1
    End Sub

    Private Sub cboDate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDate.SelectedIndexChanged
        ' The date picker is shown only for the custom date option, index 2.
        dpDate.Visible = (cboDate.SelectedIndex = 2)
    End Sub

    Private Sub frmSelectNotesReportOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Redraws the theme gradient over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
