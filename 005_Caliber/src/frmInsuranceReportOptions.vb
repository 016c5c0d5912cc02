' Collects the filter, scope and column choices for an insurance report and keeps them per user in
' a binary settings file. On load, the client and vendor lists are filled from the database first,
' and then the saved InsuranceReportOptions instance is read back and pushed onto the controls.
' That order matters, because saved vendor and client IDs can only be selected once the combos
' hold their items. Next copies the control state back into that same instance, serializes it, and
' closes with OK only if the save finished. Callers read the result through InsReportOptions and
' the two title properties.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.SpinEdit
Imports SharedObjects.Globals
Imports AlmeVo.Functions
Imports CaliberData.dataFunctions
Imports AlmeVo
Imports Common_Objects

Public Class frmInsuranceReportOptions
    ''' <summary>
    ''' Shared by LoadSettings, SaveSettings, btnClearSettings_Click and InsReportOptions; after the
    ''' form has loaded it always holds an instance.
    ''' </summary>
    Private iro As InsuranceReportOptions
    ''' <summary>
    ''' Set by SaveSettings only after the file has been written, and read by btnNext_Click to
    ''' decide whether the dialog may close.
    ''' </summary>
    Private mSettingsSaved As Boolean

    Public ReadOnly Property ReportTitle As String
        Get
            ' Parts are joined with " - " once text exists. For example, rAll plus rClient with
            ' rCAll gives "All Insurance - All Clients". With rOnly and 30 days, the text starts
            ' with "All Clients", then a break tag and "Expiring in 30 days".
            Dim s As String = ""

            If rAll.Checked Then
                s = "All Insurance"
            End If

            If rVendor.Checked Then
                If rVAll.Checked Then
                    s &= IIf(s = "", "", " - ") & "All Vendors"
                Else
                    s &= IIf(s = "", "", " - ") & cboVendors.Text
                End If
            ElseIf rClient.Checked Then
                If rCAll.Checked Then
                    s &= IIf(s = "", "", " - ") & "All Clients"
                Else
                    s &= IIf(s = "", "", " - ") & cboClients.Text
                End If
            Else
                s &= IIf(s = "", "", " - ") & "All Clients & Vendors"
            End If

            If rOnly.Checked Then
                If chkIncludeAllPolicies.Checked Then
                    ' A value of exactly 1 gives "day"; any other value, including 0, gives
                    ' "days".
                    s &= "<br />" & "Expired and Expiring in " & nudOnly.Value & " day" & IIf(nudOnly.Value = 1, "", "s")
                Else
                    s &= "<br />" & "Expiring in " & nudOnly.Value & " day" & IIf(nudOnly.Value = 1, "", "s")
                End If
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property ReportTitleShort As String
        Get
            Return "Insurance Report"
        End Get
    End Property

    ''' <summary>
    ''' Typed as Object, so callers must cast it to InsuranceReportOptions to use its fields.
    ''' </summary>
    Public ReadOnly Property InsReportOptions As Object
        Get
            Return iro
        End Get
    End Property

    Private Sub frmInsuranceReportOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must come before LoadSettings so the saved IDs can be matched against combo items.
        LoadCombos()
        LoadSettings()
    End Sub

    Private Sub LoadCombos()
        ' One DataSet receives both queries, kept apart by the table names "Clients" and
        ' "Vendors"; errStr is never inspected.
        Dim ds As DataSet = New DataSet()
        Dim errStr As String = ""
        Dim sql As String = ""

        cboClients.Items.Clear()
        cboVendors.Items.Clear()

        ' Lists only the clients assigned to the current user's RefID. If the fill fails, the
        ' client combo just stays empty.
        sql = "EXEC LoadAssignedClients " & iNull(gUsr.RefID, 1, True)
        If DT.SelectFill(sql, "Clients", ds, errStr) Then
            If ds.Tables("Clients") IsNot Nothing Then
                For Each dr As DataRow In ds.Tables("Clients").Rows
                    ' Inactive clients are skipped, so a saved CID pointing at one will not be
                    ' selected later.
                    If Not bNull(dr("Inactive"), 0, True) Then
                        ' The ListItem value carries the numeric ID that LoadSettings matches
                        ' against and SaveSettings stores.
                        cboClients.Items.Add(New ListItem(sNull(dr("ClientName"), 0, True), iNull(dr("ClientID"), 0, True)))
                    End If
                Next
            End If
        End If

        ' The display text is "Company - Location" when a location exists, otherwise just the
        ' company name. Only active, undeleted vendors are listed.
        sql = "SELECT CompanyName + CASE WHEN ISNULL(Location, '') <> '' THEN ' - ' + Location ELSE '' END AS Vendor, VendorID FROM Vendors WHERE IsDeleted = 0 AND IsActive = 1 ORDER BY CompanyName, Location"
        If DT.SelectFill(sql, "Vendors", ds, errStr) Then
            If ds.Tables("Vendors") IsNot Nothing Then
                For Each dr As DataRow In ds.Tables("Vendors").Rows
                    cboVendors.Items.Add(New ListItem(sNull(dr("Vendor"), 0, True), iNull(dr("VendorID"), 0, True)))
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shared by both radio buttons, so the combo is usable only while "selected vendor" is chosen.
    ''' </summary>
    Private Sub rVAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rVSelected.CheckedChanged, rVAll.CheckedChanged
        cboVendors.Enabled = rVSelected.Checked
    End Sub

    Private Sub rCAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rCSelected.CheckedChanged, rCAll.CheckedChanged
        cboClients.Enabled = rCSelected.Checked
    End Sub

    Private Sub rOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rOnly.CheckedChanged
        nudOnly.Enabled = rOnly.Checked
    End Sub

    Private Sub rVendor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rVendor.CheckedChanged
        pnlVendor.Enabled = rVendor.Checked
    End Sub

    Private Sub rClient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rClient.CheckedChanged
        pnlClient.Enabled = rClient.Checked
    End Sub

    ''' <summary>
    ''' Vendor-only options apply to vendor and combined reports. When those options are disabled,
    ''' both boxes are cleared so a client report never saves them as true.
    ''' </summary>
    Private Sub radioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rBoth.CheckedChanged, rVendor.CheckedChanged, rClient.CheckedChanged
        pnlVendorOptions.Enabled = rVendor.Checked Or rBoth.Checked
        If Not pnlVendorOptions.Enabled Then
            chkIncludeExemptVendors.Checked = False
            chkIncludeInactiveVendors.Checked = False
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' Index 0 cannot move up, and -1 (no selection) also fails this test.
        If clstColumns.SelectedIndex > 0 Then
            Dim si As Integer = clstColumns.SelectedIndex
            Dim s As String = clstColumns.Items(si)
            ' Removing and reinserting an item drops its check state, so it is captured here and
            ' reapplied at the new index.
            Dim b As Boolean = clstColumns.GetItemChecked(si)

            clstColumns.Items.RemoveAt(si)
            clstColumns.Items.Insert(si - 1, s)

            clstColumns.SetItemChecked(si - 1, b)
            clstColumns.Refresh()
            clstColumns.SelectedIndex = si - 1
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        ' The last item cannot move down, and no selection is excluded.
        If clstColumns.SelectedIndex >= 0 AndAlso clstColumns.SelectedIndex < clstColumns.Items.Count - 1 Then
            Dim si As Integer = clstColumns.SelectedIndex
            Dim s As String = clstColumns.Items(si)
            Dim b As Boolean = clstColumns.GetItemChecked(si)

            clstColumns.Items.RemoveAt(si)
            clstColumns.Items.Insert(si + 1, s)

            clstColumns.SetItemChecked(si + 1, b)
            clstColumns.Refresh()
            clstColumns.SelectedIndex = si + 1
        End If
    End Sub

    Private Sub clstColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clstColumns.SelectedIndexChanged
        btnUp.Enabled = clstColumns.SelectedIndex > 0
        btnDown.Enabled = clstColumns.SelectedIndex < clstColumns.Items.Count - 1
    End Sub

    Private Sub LoadSettings()
        Dim fs As System.IO.FileStream = Nothing
        Dim b As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter =
            New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        ' Cleared first so a failed read falls through to defaults rather than keeping an old
        ' instance.
        iro = Nothing

        If System.IO.File.Exists(gUserSettingsPath + "insrepsettings.bin") Then
            Try
                fs = New System.IO.FileStream(gUserSettingsPath + "insrepsettings.bin", System.IO.FileMode.Open)
                ' Any failure, such as a corrupt or incompatible file, is swallowed and leaves iro
                ' Nothing.
                iro = b.Deserialize(fs)
                fs.Flush()
                fs.Close()
            Catch ex As Exception
                If fs IsNot Nothing Then
                    fs.Flush()
                    fs.Close()
                End If
            End Try
        End If

        If iro IsNot Nothing Then
            Dim TestIRO As InsuranceReportOptions = New InsuranceReportOptions

            ' A saved object is kept only if its column and field arrays match each other and the
            ' length of a fresh default. For example, a file with fewer columns than the current
            ' default is discarded.
            If (iro.mColumnNames.Length <> iro.mFieldNames.Length) Or
                    (iro.mColumnNames.Length <> TestIRO.mColumnNames.Length) Then
                iro = Nothing
            End If
        End If

        If iro Is Nothing Then
            iro = New InsuranceReportOptions
        End If

        With iro
            ' Codes: 0 = all insurance, 1 = expiring within Days, 2 = expired only. Mode 0 resets
            ' the spinner to 30.
            If .AllInsurance1 = 0 Then
                rAll.Checked = True
                nudOnly.Value = 30
            ElseIf .AllInsurance1 = 1 Then
                rOnly.Checked = True
                nudOnly.Value = .Days
            ElseIf .AllInsurance1 = 2 Then
                rdoExpiredOnly.Checked = True
            End If

            ' The include-all-expired flag is applied only in expiring mode.
            If rOnly.Checked Then
                chkIncludeAllPolicies.Checked = .IncludeAllExpiredPolicies
            End If

            ' InsuredType 0 = vendor, 1 = client, 2 = both. If the saved ID is not in the list,
            ' the combo stays unselected and Next will ask for a choice.
            Select Case .InsuredType
                Case 0
                    rVendor.Checked = True

                    If .VAll Then
                        rVAll.Checked = True
                    Else
                        rVSelected.Checked = True

                        For Each li As ListItem In cboVendors.Items
                            If li.Value = .VID Then
                                cboVendors.SelectedItem = li
                                Exit For
                            End If
                        Next
                    End If

                Case 1
                    rClient.Checked = True

                    If .CAll Then
                        rCAll.Checked = True
                    Else
                        rCSelected.Checked = True

                        For Each li As ListItem In cboClients.Items
                            If li.Value = .CID Then
                                cboClients.SelectedItem = li
                                Exit For
                            End If
                        Next
                    End If

                Case 2
                    rBoth.Checked = True
            End Select

            ' Set after the insured-type radios, because their change handler clears these boxes
            ' when vendor options are disabled.
            chkIncludeExemptVendors.Checked = .IncludeExempt
            chkIncludeInactiveVendors.Checked = .IncludeInactive

            ' The options object fills the column checklist itself.
            .LoadCLST(clstColumns)
        End With

    End Sub

    Private Sub SaveSettings()
        ' Reset first so that any early exit below leaves the flag false.
        mSettingsSaved = False
        ' OpenOrCreate keeps the old contents, so the stream is truncated before writing.
        Dim fs As IO.FileStream = New System.IO.FileStream(gUserSettingsPath + "insrepsettings.bin", IO.FileMode.OpenOrCreate)
        Dim b As Runtime.Serialization.Formatters.Binary.BinaryFormatter =
            New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()

        With iro
            If rAll.Checked Then
                .AllInsurance1 = 0
                ' Expired-only mode leaves Days at whatever value it held before.
                .Days = 30
            ElseIf rOnly.Checked Then
                .AllInsurance1 = 1
                .Days = CInt(nudOnly.Value)
            ElseIf rdoExpiredOnly.Checked Then
                .AllInsurance1 = 2
            End If
            .IncludeAllExpiredPolicies = chkIncludeAllPolicies.Checked

            If rVendor.Checked Then
                .InsuredType = 0

                If rVAll.Checked Then
                    .VAll = True
                    .VID = 0
                Else
                    ' Validation stops before anything is written. Fields already assigned stay
                    ' changed in iro, but the file keeps its previous contents.
                    If cboVendors.SelectedItem Is Nothing Then
                        MsgBox("You must select a vendor before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        fs.Close()
                        Exit Sub
                    Else
                        .VAll = False
                        .VID = CInt(DirectCast(cboVendors.SelectedItem, ListItem).Value)
                    End If
                End If

            ElseIf rClient.Checked Then
                .InsuredType = 1

                If rCAll.Checked Then
                    .CAll = True
                    .CID = 0
                Else
                    If cboClients.SelectedItem Is Nothing Then
                        MsgBox("You must select a client before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        fs.Close()
                        Exit Sub
                    Else
                        .CAll = False
                        .CID = CInt(DirectCast(cboClients.SelectedItem, ListItem).Value)
                    End If
                End If

            Else
                ' The combined report clears both specific selections so neither ID carries over.
                .InsuredType = 2
                .VAll = True
                .CAll = True
                .VID = 0
                .CID = 0
            End If

            .IncludeExempt = chkIncludeExemptVendors.Checked
            .IncludeInactive = chkIncludeInactiveVendors.Checked

            ' Captures the current order and check state of the column list into the options.
            .SetColumns(clstColumns)
        End With

        ' Without truncation, a shorter payload would leave trailing bytes from the previous save.
        fs.SetLength(0)
        b.Serialize(fs, iro)
        fs.Close()
        mSettingsSaved = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        SaveSettings()
        If mSettingsSaved Then
            Me.DialogResult = DialogResult.OK
        Else
            ' None keeps the dialog open so the user can correct the selection.
            Me.DialogResult = DialogResult.None
        End If
    End Sub

    Private Sub btnClearSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearSettings.Click
        iro = New InsuranceReportOptions

        ' With the file gone, LoadSettings builds defaults and applies them to the controls, and
        ' SaveSettings then writes those defaults back out.
        System.IO.File.Delete(gUserSettingsPath + "insrepsettings.bin")
        LoadSettings()
        SaveSettings()
    End Sub

    Private Sub frmInsuranceReportOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Draws the themed gradient background across the whole client area on every repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
