' Dialog that shows one unit's address, parcel, working-capital, annex, vacancy, drive-order,
' active and rental settings, and lets the user edit them within their role permissions. Load and
' ReloadUnit fill the controls from Globals.gCore.CurrentUnitFull. The Save button copies the
' controls onto Globals.gCore.CurrentUnit, refuses deactivation while attached accounts carry a
' balance, and can mark other units with the same owner vacant. The bIsLoading flag must be true
' whenever fields are filled by code, so that Vacant box changes do not open the sale-date prompt.
' Callers learn of changes through UnitUpdated, EventRaised and the DialogResult.
Imports ControlsLib
Imports Validation
Public Class frmChangeUnitInformation
    Private bIsReadOnly As Boolean = True
    ''' <summary>
    ''' Hit area of the painted "Load from Client address info" link; Paint sets it to an empty
    ''' rectangle whenever any address box has text, which disables both the click and the hand
    ''' cursor.
    ''' </summary>
    Private rectLoad As Rectangle
    ''' <summary>
    ''' Starts true so that values assigned during the first load are treated as code changes, not
    ''' user edits.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Set by btnSave_Click only when the active status actually changed, so the caller can decide
    ''' after the dialog closes whether lists need refreshing.
    ''' </summary>
    Private mBEventRaised As Boolean = False
    ''' <summary>
    ''' Raised after a save that changes the active status, and after the client address is loaded
    ''' for a unit that already has an ID.
    ''' </summary>
    Event UnitUpdated()
    Public ReadOnly Property EventRaised() As Boolean
        Get
            Return mBEventRaised
        End Get
    End Property

    ''' <summary>
    ''' IsEditable is stored inverted in bIsReadOnly; the parameterless constructor always stores
    ''' False.
    ''' </summary>
    Public Sub New(ByVal IsEditable As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        bIsReadOnly = Not IsEditable
    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        bIsReadOnly = False
    End Sub
    Private Sub frmChangeUnitSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no full unit loaded, a new Unit is assigned to CurrentUnit before LoadUnit reads
        ' CurrentUnitFull, so the form can be opened to enter a unit.
        If Globals.gCore.CurrentUnitFull Is Nothing Then
            Globals.gCore.CurrentUnit = New Common_Objects.Unit
            LoadUnit()
        Else
            LoadUnit()
        End If
        ' This is cleared only after LoadUnit, so the checkbox values it assigns do not open the
        ' vacancy prompt. ReloadUnit sets it around LoadUnit for the same reason.
        bIsLoading = False
    End Sub

    Private Sub LoadUnit()
        Dim uUnit As Common_Objects.Unit = Globals.gCore.CurrentUnitFull

        ' The rental box is shown only for clients whose main module is HOA; its checked value is
        ' still loaded and saved either way.
        chkIsRental.Visible = Globals.gCore.CurrentClient.MainModule = AlmeVo.Enums.CaliberMainModules.HOA

        txtLotNumber.Text = uUnit.LotNumber
        txtUnitNumber.Text = uUnit.UnitNumber
        txtAddress1.Text = uUnit.Address1
        txtAddress2.Text = uUnit.Address2
        txtCity.Text = uUnit.City
        txtState.Text = uUnit.State
        txtZip.Text = uUnit.Zip
        txtCountry.Text = uUnit.Country
        txtParcelNumber.Text = uUnit.ParcelNumber
        txtParkingSpaces.Text = uUnit.ParkingSpaces
        ' The amounts are shown as currency with a "$" symbol; btnSave_Click reads them back
        ' through decNull.
        txtRequiredWorkingCapital.Text = FormatCurrency(uUnit.RequiredWorkingCapital, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
        txtWorkingCapitalBalance.Text = FormatCurrency(uUnit.WorkingCapitalBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
        txtBlock.Text = uUnit.Block
        txtFilingNumber.Text = uUnit.FilingNumber
        txtDistrictNumber.Text = uUnit.DistrictNumber
        ' The value from dNull(Nothing) marks "no annex date"; an unchecked picker stands for it,
        ' and Save writes the marker back when the picker is unchecked.
        If uUnit.AnnexDate <> xNullFunctions.dNull(Nothing) Then
            dpAnnexDate.Value = uUnit.AnnexDate
            dpAnnexDate.Checked = True
        Else
            dpAnnexDate.Value = Today()
            dpAnnexDate.Checked = False
        End If
        chkVacant.Checked = uUnit.Vacant
        ' A sale date is shown only for a non-vacant unit whose change date is neither the default
        ' date nor the null marker; a non-vacant unit without one shows "[date unknown]", and for
        ' a vacant unit the label keeps its current text.
        If Not chkVacant.Checked And uUnit.VacancyChangeDate <> xNullFunctions.dNull(Nothing) And uUnit.VacancyChangeDate > Nothing And uUnit.VacancyChangeDate > xNullFunctions.dNull(Nothing) Then
            lblVacancyChangeDate.Text = uUnit.VacancyChangeDate.ToShortDateString
        ElseIf Not chkVacant.Checked Then
            lblVacancyChangeDate.Text = "[date unknown]"
        End If
        txtDriveOrder.Text = uUnit.DriveOrder
        chkActive.Checked = Not uUnit.Inactive
        chkIsRental.Checked = uUnit.IsHOARental
        uUnit = Nothing
        ' Without full edit rights every control except Cancel becomes read-only and Save is
        ' hidden; the working-capital role then reopens just the two capital boxes and brings Save
        ' back.
        If Not gUsr.CheckRoleProperty("Manage Unit Info") Then
            SharedObjects.Functions.RecurseReadonlyControls(Me, btnCancel)
            btnCancel.Text = "Close"
            btnSave.Visible = False
            If gUsr.CheckRoleProperty("Manage Unit Working Capital") Then
                txtWorkingCapitalBalance.ReadOnly = False
                txtRequiredWorkingCapital.ReadOnly = False
                btnSave.Enabled = True
                btnSave.Visible = True
            End If
        End If
        ' The limited role is checked through AllowedRoleProperties.Contains and applied after the
        ' checks above, so it locks the form again and then reopens only the annex date, drive
        ' order, parking spaces and rental box, plus the capital boxes if that role is also held.
        If gUsr.AllowedRoleProperties.Contains("Manage Unit Info (limited)") Then
            SharedObjects.Functions.RecurseReadonlyControls(Me, btnCancel)
            dpAnnexDate.ReadOnly = False
            txtDriveOrder.ReadOnly = False
            txtParkingSpaces.ReadOnly = False
            chkIsRental.ReadOnly = False
            chkIsRental.Enabled = True
            dpAnnexDate.Enabled = True
            ' Reads the unit again from gCore because the local reference was cleared above; an
            ' empty annex date again leaves the picker at today and unchecked.
            If Globals.gCore.CurrentUnitFull.AnnexDate = xNullFunctions.dNull(Nothing) Then
                dpAnnexDate.Value = Today()
                dpAnnexDate.Checked = False
            End If
            If gUsr.CheckRoleProperty("Manage Unit Working Capital") Then
                txtWorkingCapitalBalance.ReadOnly = False
                txtRequiredWorkingCapital.ReadOnly = False
            End If
            btnSave.Enabled = True
            btnSave.Visible = True
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sError As String = ""
        Dim bVacancyChanged As Boolean = False
        Dim Ver As String = ""
        ' Saving works on CurrentUnit, while LoadUnit read CurrentUnitFull.
        Dim uUnit As Common_Objects.Unit = Globals.gCore.CurrentUnit
        ' A UnitID of 0 marks a unit not yet saved, so it takes its client and group from the
        ' current selection.
        If uUnit.UnitID = 0 Then
            uUnit.ClientID = Globals.gCore.CurrentClient.ClientID
            uUnit.GroupID = Globals.gCore.CurrentGroup.ID
        End If

        If uUnit.Inactive = Not chkActive.Checked = False Then
            ' Before deactivation the stored procedure returns the accounts attached to the unit;
            ' the first one with a non-zero balance is reported, Active is ticked again and the
            ' save stops before any field is copied onto the unit.
            If chkActive.Checked = False Then
                Dim params() As OleDb.OleDbParameter = New ArrayList From {
                    BuildParam.BuildParam(OleDb.OleDbType.Integer, uUnit.UnitID, "@UnitID")}.ToArray(GetType(OleDb.OleDbParameter))
                Dim ds As New DataSet
                If Globals.DT.ExecuteSPFill("[CanUnitBeDeactivated]", params, "Dat", ds, sError) Then
                    For Each drX As DataRow In ds.Tables("dat").Rows
                        If xNullFunctions.decNull(drX.Item("Balance")) <> 0 Then
                            MsgBox("Unit account #" & xNullFunctions.sNull(drX.Item("AccountNumber")) & " is attached to this unit and has an account balance of " & _
                                   FormatCurrency(xNullFunctions.decNull(drX.Item("Balance")), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & ".  A unit cannot be set as inactive when attached accounts have a balance.", MsgBoxStyle.Information, gBrandName)
                            Me.chkActive.Checked = True
                            Exit Sub
                        End If
                    Next
                Else
                    ' If the check itself fails, the error is shown and nothing is saved.
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            End If
        End If

        uUnit.LotNumber = xNullFunctions.sNull(txtLotNumber.Text)
        uUnit.UnitNumber = txtUnitNumber.Text
        uUnit.Address1 = txtAddress1.Text
        uUnit.Address2 = txtAddress2.Text
        uUnit.City = txtCity.Text
        uUnit.State = txtState.Text
        uUnit.Zip = txtZip.Text
        uUnit.Country = txtCountry.Text
        uUnit.ParcelNumber = txtParcelNumber.Text
        uUnit.ParkingSpaces = txtParkingSpaces.Text
        uUnit.RequiredWorkingCapital = CDec(xNullFunctions.decNull(txtRequiredWorkingCapital.Text))
        uUnit.WorkingCapitalBalance = CDec(xNullFunctions.decNull(txtWorkingCapitalBalance.Text))
        uUnit.Block = txtBlock.Text
        uUnit.FilingNumber = txtFilingNumber.Text
        uUnit.DistrictNumber = txtDistrictNumber.Text
        If dpAnnexDate.Checked Then
            uUnit.AnnexDate = dpAnnexDate.Value
        Else
            uUnit.AnnexDate = CDate(xNullFunctions.dNull(Nothing))
        End If
        ' Only a change from not vacant to vacant is recorded, and it must be read before the next
        ' line overwrites Vacant; this flag drives the same-owner prompt further down.
        If uUnit.Vacant = False And chkVacant.Checked = True Then bVacancyChanged = True
        uUnit.Vacant = chkVacant.Checked
        ' The sale date is kept only for a non-vacant unit whose label parses as a date; "[date
        ' unknown]" and an empty label fail IsDate, so the date becomes Nothing.
        If uUnit.Vacant = False And IsDate(lblVacancyChangeDate.Text) Then
            uUnit.VacancyChangeDate = CDate(lblVacancyChangeDate.Text)
        Else
            uUnit.VacancyChangeDate = Nothing
        End If
        uUnit.DriveOrder = CInt(xNullFunctions.iNull(txtDriveOrder.Text))
        ' Captured before the overwrite so the block after Save can tell whether the active status
        ' changed.
        Dim bWasInactive As Boolean = uUnit.Inactive
        uUnit.Inactive = Not chkActive.Checked
        uUnit.IsHOARental = chkIsRental.Checked
        sError = ""
        ' Save reports failure only through sError; on failure the message is shown and the dialog
        ' stays open with the user's edits.
        uUnit.Save(sError)
        If sError <> "" Then
            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        'update group.units or client.units.aiunitloader collection with Unit.Inactive status
        If uUnit.Inactive <> bWasInactive Then
            mBEventRaised = True
            ' Errors while updating the group's unit list and the client's unit count are ignored,
            ' so the events below are still raised.
            Try
                gCore.CurrentGroup.SetUnitActiveInactive(gCore.CurrentUnit, uUnit.Inactive)

                'set client.UnitCount
                gCore.CurrentClient.UnitCount = gCore.CurrentGroup.Units.Count()
            Catch ex As Exception
            End Try

            RaiseEvent UnitUpdated()

            'raise DetailChanged on UnitDetails via EventFactory
            EventFactory.Factory.RaiseUnitDetailChangedEvent()
        End If

        'if vacant changed true then update all other GROUP units (assume same client) that have same owner so they are also marked as vacant:
        If bVacancyChanged And xNullFunctions.sNull(uUnit.CurrentPrimaryOwnerDisplayName) <> "" Then
            ' The procedure is given the owner's display name, this unit's ID and the client ID,
            ' and returns the units to offer for marking vacant.
            Dim sOwnName As String = uUnit.CurrentPrimaryOwnerDisplayName
            Dim ds1 As New DataSet
            Ver = "EXEC GetUnitsWithMatchingPrimaryOwnerDisplayName " & xNullFunctions.sNull(sOwnName, 1) & ", " & _
                xNullFunctions.iNull(uUnit.UnitID, 1) & ", " & xNullFunctions.iNull(uUnit.ClientID, 1)
            If Globals.DT.SelectFill(Ver, "Units", ds1, sError) Then
                If ds1.Tables("Units").Rows.Count > 0 Then
                    ' The prompt adapts to the count: one row gives "There is 1 other unit", three
                    ' rows give "There are 3 other units".
                    If MsgBox("There " & IIf(ds1.Tables("Units").Rows.Count = 1, "is 1 other unit ", "are " & _
                                              CStr(ds1.Tables("Units").Rows.Count) & " other units ") & "owned by the same owner as this unit (for this same Client). Would you " & _
                                              "like to change their 'Vacant/Builder-Owned' setting to true also?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "") = MsgBoxResult.Yes Then
                        For Each dr As DataRow In ds1.Tables("Units").Rows
                            ' Each unit is updated on its own, and its in-memory copies change
                            ' only when its update succeeds; after a failed update the loop moves
                            ' to the next unit.
                            Ver = "UPDATE Units SET Vacant = 1, LastModified = GETDATE(), ModifiedBy = " & _
                                  xNullFunctions.iNull(gUsr.RefID, 1) & _
                                  " WHERE UnitID = " & xNullFunctions.iNull(dr.Item("UnitID"), 1)
                            If Globals.DT.ExecuteSQL(Ver, sError) Then
                                'set unit.Vacant = True in the main form's account and group unit lists and in CurrentGroup.Units
                                For Each Row As DataGridViewRow In Globals.fMain.uAdmin.uAcct.fUL.dgMain.Rows
                                    If TypeOf Row.Tag Is Common_Objects.Unit Then
                                        If CType(Row.Tag, Common_Objects.Unit).UnitID = xNullFunctions.iNull(dr.Item("UnitID"), 0) Then
                                            CType(Row.Tag, Common_Objects.Unit).Vacant = True
                                            Exit For
                                        End If
                                    End If
                                Next
                                For Each Row As DataGridViewRow In Globals.fMain.uAdmin.uGroup.fUL.dgMain.Rows
                                    If TypeOf Row.Tag Is Common_Objects.Unit Then
                                        If CType(Row.Tag, Common_Objects.Unit).UnitID = xNullFunctions.iNull(dr.Item("UnitID"), 0) Then
                                            CType(Row.Tag, Common_Objects.Unit).Vacant = True
                                            Exit For
                                        End If
                                    End If
                                Next
                                For Each unit As Common_Objects.Unit In gCore.CurrentGroup.Units
                                    If unit.UnitID = xNullFunctions.iNull(dr.Item("UnitID"), 0) Then
                                        unit.Vacant = True
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
            End If
        End If
        uUnit = Nothing
        ' Setting DialogResult closes the modal dialog and tells the caller the save went through.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Lets a caller refresh the fields from CurrentUnitFull while the dialog is open, for example
    ''' after handling UnitUpdated.
    ''' </summary>
    Public Sub ReloadUnit()
        bIsLoading = True
        LoadUnit()
        bIsLoading = False
    End Sub

    Private Sub pnlLoad_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLoad.MouseClick
        Dim sVer As String = ""
        ' An empty rectangle means the link is not drawn, so clicks on the panel are ignored.
        If rectLoad = Nothing Then Exit Sub

        If rectLoad.Contains(e.X, e.Y) Then
            Dim sError As String = ""
            ' Yes updates every unit of the unit's group in the database; No updates only this
            ' unit, and only if it has been saved; Cancel does nothing.
            Select Case MsgBox("Do you want to update all units for this group with the client's address info?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "Update All Units")
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    sVer = "EXEC UpdateAllUnitsWithClientAddress " & xNullFunctions.iNull(gCore.CurrentUnit.GroupID, 1)
                    If Not DT.ExecuteSQL(sVer, sError) Then
                        MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                    If gCore.CurrentUnit.UnitID > 0 Then
                        RaiseEvent UnitUpdated()
                    End If
                Case MsgBoxResult.No
                    If gCore.CurrentUnit.UnitID > 0 Then
                        sVer = "EXEC UpdateThisUnitWithClientAddress " & xNullFunctions.iNull(gCore.CurrentUnit.UnitID, 1)
                        If Not DT.ExecuteSQL(sVer, sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                        RaiseEvent UnitUpdated()
                    End If
            End Select
            ' A unit that is not yet saved has no ClientID, so the current client's ID is used
            ' instead.
            Dim lClientID As Integer = 0
            If Not gCore.CurrentUnit Is Nothing Then
                lClientID = gCore.CurrentUnit.ClientID
            End If
            If lClientID <= 0 Then lClientID = gCore.CurrentClient.ClientID
            sVer = "EXEC [GetUnitClientAddresses] " & xNullFunctions.iNull(lClientID, 1)
            Dim ds As New DataSet
            If Not DT.SelectFill(sVer, "ClientAddress", ds, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Return
            Else
                ' Only the first returned row fills City, State, Zip and Country; on a No answer
                ' for an unsaved unit these boxes are the only change until Save is pressed.
                For Each dr As DataRow In ds.Tables("ClientAddress").Rows
                    txtCity.Text = xNullFunctions.sNull(dr.Item("OfficialCity"))
                    txtState.Text = xNullFunctions.sNull(dr.Item("OfficialState"))
                    txtZip.Text = xNullFunctions.sNull(dr.Item("OfficialZip"))
                    txtCountry.Text = xNullFunctions.sNull(dr.Item("OfficialCountry"))
                    Exit For
                Next

            End If
            ' For a saved unit this raises UnitUpdated a second time after the one raised inside
            ' the Select Case.
            If gCore.CurrentUnit.UnitID > 0 Then
                RaiseEvent UnitUpdated()
            End If
        End If
    End Sub

    Private Sub pnlLoad_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLoad.MouseMove
        ' The hand cursor appears only over the link's measured rectangle, not over the drawn
        ' lines.
        If rectLoad <> Nothing Then
            If rectLoad.Contains(e.X, e.Y) Then
                pnlLoad.Cursor = Cursors.Hand
            Else
                pnlLoad.Cursor = Cursors.Default
            End If
        End If
    End Sub
    Private Sub pnlLoad_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLoad.Paint
        ' The link and its bracket are drawn only while all four address boxes are empty.
        If txtCity.Text = "" And txtState.Text = "" And txtZip.Text = "" And txtCountry.Text = "" Then
            Dim x1 As Integer = 4
            Dim xStub As Integer = 68
            Dim xJoin As Integer = 82
            Dim x2 As Integer = 96
            Dim y11 As Integer = 10
            Dim y12 As Integer = 37
            Dim y13 As Integer = 64
            Dim y14 As Integer = 91
            ' Example: a panel 101 px high gives CInt(50.5) = 50, since CInt rounds halves to
            ' even, so rectLoad's top is 41 and the link text is drawn from 43.
            Dim midY As Integer = CInt(pnlLoad.Height / 2)
            Dim gPen As New Pen(Color.Blue, 2)
            Dim fontDisplay As New Font("Microsoft Sans Serif", 8.25!, FontStyle.Underline)
            Dim brushDisplay As SolidBrush = New SolidBrush(Color.Blue)
            Dim strText As String = "Load from Client address info"
            ' The rectangle starts 2 px right of the stroke ending at x2 and is the measured text
            ' size plus 4 px, which leaves the 2 px padding used by DrawString.
            rectLoad = New Rectangle(x2 + 2, midY - 9, CInt(e.Graphics.MeasureString(strText, fontDisplay, 0).Width + 4), CInt(e.Graphics.MeasureString(strText, fontDisplay, 0).Height + 4))
            With e.Graphics
                ' xStub and xJoin are x positions (68 and 82). Adding the panel's top of 62 to the
                ' four offsets gives 72, 99, 126 and 153. Those are ten pixels below the tops of
                ' the City, State, Zip and Country boxes, so each stroke meets the middle of a 20
                ' px box.
                .DrawLine(gPen, xStub, y11, xJoin, y11)
                .DrawLine(gPen, xStub, y12, xJoin, y12)
                ' The third stroke starts at x1 instead of xStub, so it is longer than the other
                ' three.
                .DrawLine(gPen, x1, y13, xJoin, y13)
                .DrawLine(gPen, xStub, y14, xJoin, y14)

                ' A stroke from the middle of the vertical joining line at xJoin points to the
                ' link text.
                .DrawLine(gPen, xJoin, midY, x2, midY)
                .DrawLine(gPen, xJoin, y11, xJoin, y14)
                .DrawString(strText, fontDisplay, brushDisplay, rectLoad.Left + 2, rectLoad.Top + 2)
            End With
            gPen.Dispose()
            fontDisplay.Dispose()
            brushDisplay.Dispose()
        Else
            rectLoad = Nothing
            pnlLoad.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub chkVacant_CheckedChanged(sender As Object, e As EventArgs) Handles chkVacant.CheckedChanged
        If bIsLoading = False And chkVacant.Checked = False Then
            ' Clearing Vacant by hand asks for the date the unit was first sold; the picker starts
            ' from the label's date when it holds one, otherwise from today.
            Dim frm As New SharedObjects.frmSelectDate("Please select the date this unit was first sold:")
            If lblVacancyChangeDate.Text = "" Or lblVacancyChangeDate.Text = "[date unknown]" Then
                frm.SelectedDate = Today()
            Else
                ' The label text comes from ToShortDateString, so CDate reads it back in the same
                ' culture.
                frm.SelectedDate = CDate(lblVacancyChangeDate.Text)
            End If
            If frm.ShowDialog() = DialogResult.OK Then
                lblVacancyChangeDate.Text = frm.SelectedDate.ToShortDateString()
            Else
                ' Cancelling restores the check mark with bIsLoading set, so the re-entered
                ' handler skips both branches and does not clear the label.
                bIsLoading = True
                chkVacant.Checked = Not chkVacant.Checked
                bIsLoading = False
            End If
        ElseIf Not bIsLoading Then
            ' Ticking Vacant clears the date; Save then stores Nothing as the vacancy change date
            ' for a vacant unit.
            lblVacancyChangeDate.Text = ""
        End If
    End Sub

    Private Sub frmUnitDetails_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Paints the form's background as a gradient across the whole client area.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub chkActive_CheckedChanged(sender As Object, e As EventArgs) Handles chkActive.CheckedChanged
        If bIsLoading Then Exit Sub
    End Sub
    Private Sub pbHelpDuplicate_Click(sender As Object, e As EventArgs) Handles pbHelpDuplicate.Click
        ' The clicked picture box is passed on so the tooltip attaches to it.
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

End Class
