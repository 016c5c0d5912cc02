' Handles the plat map control's context-menu and toolbar actions for the unit, group and client
' currently held in gCore. The menu items start an architectural request, open a unit's violation
' history, or open a web map of the unit's address. The toolbar buttons open the mapper dialog,
' cycle the indicator and mode states, refresh and print. After mToggleState or mMode changes,
' ReloadPlatImage runs before the matching event is raised. Every handler uses the same timing
' pattern: it logs Enter, runs a stopwatch, logs and rethrows any fault, and logs the elapsed
' milliseconds in Finally.
Imports AlmeVo
Imports AlmeVo.Enums

Partial Public Class frmDXPlatMap
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "   Members and Properties"

#End Region

#Region "   Methods"


    ''' <summary>
    ''' Starts a new architectural request for the current unit's account. ArchitecturalProcessing
    ''' is built from the DT connection string, URL and connection type. The account is looked up
    ''' from the current unit's ID. Its ID is passed in two argument positions, and its account
    ''' number is passed with the current client, group and unit.
    ''' </summary>
    Private Sub mniArcRequest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniArcRequest.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim fA As New ArchitecturalProcessing(DT.ConnectionString, DT.URL, DT.ConnectionType)
            Dim ua As Common_Objects.UnitAccount = GetUnitAccountFromUnitID(gCore.CurrentUnit.UnitID)
            If ua IsNot Nothing Then
                fA.AddNewArchitectural(gCore.CurrentClient.ClientID, ua.ID, ua.AccountNumber, gCore.CurrentGroup, gCore.CurrentUnit, ua.ID, "", False, Now, 0, 0)
            Else
                ' Reached when GetUnitAccountFromUnitID returns Nothing for the current unit's ID,
                ' so no request is started.
                MsgBox("No unit selected.", MsgBoxStyle.Information, gBrandName)
            End If
            ' Exit Sub inside Try still runs the Finally block, so the elapsed time is logged on
            ' early exits in every handler here.
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try

    End Sub

#Region "   Map Right-click Menu items."
    ''' <summary>
    ''' Serves both the open-violation and the view-history menu items, which run the same logic.
    ''' The history result lands in table "V" of a DataSet that is reused for the later "UA" and
    ''' "Vio" loads, so all three tables sit in ds together. Nothing happens when no unit is
    ''' selected.
    ''' </summary>
    Private Sub OpenViolationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenViolationToolStripMenuItem.Click, ViewViolationHistoryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim ds As New DataSet, errStr As String = "", countI As Integer = 0, sql As String = ""
            If gCore.CurrentUnit IsNot Nothing Then
                ' DoEvents lets pending UI messages, such as the closing menu, be processed before
                ' the blocking database call.
                Application.DoEvents()
                sql = "EXEC GetViolationHistoryForUnitID " & xNullFunctions.iNull(gCore.CurrentUnit.UnitID, 1, True)
                ' SelectFill returns False on failure and fills errStr, which the outer Else
                ' branch shows to the user.
                If DT.SelectFill(sql, "V", ds, errStr) Then
                    If ds.Tables("V") IsNot Nothing Then
                        countI = ds.Tables("V").Rows.Count
                        ' One violation opens directly, several open a picker, and none shows a
                        ' message. A null "V" table ends silently.
                        If countI = 1 Then  'Open this one.
                            With ds.Tables("V").Rows(0)
                                Dim vId As Integer = xNullFunctions.iNull(.Item("ViolationID"), 0, True)
                                Dim uaID As Integer = xNullFunctions.iNull(.Item("UnitAccountID"), 0, True)

                                Dim u As Common_Objects.UnitAccount = Nothing
                                Dim v As Common_Objects.Violation = Nothing

                                ' The account is loaded before the violation because the form
                                ' needs its ID. Only the first returned row is used. Its primary
                                ' contact is loaded at once, and any error text is left in errStr
                                ' for the message below.
                                sql = "EXEC LoadUnitAccount " & xNullFunctions.iNull(uaID, 1, True)
                                If DT.SelectFill(sql, "UA", ds, errStr) AndAlso ds.Tables("UA") IsNot Nothing Then
                                    For Each r As DataRow In ds.Tables("UA").Rows
                                        u = New Common_Objects.UnitAccount(r, False)
                                        u.LoadPrimaryContact(errStr)
                                        Exit For
                                    Next
                                End If
                                ' Without an account the form cannot be given a UnitAccountID, so
                                ' the handler stops here instead of opening the form.
                                If u Is Nothing Then
                                    MsgBox("The unit account for this violation could not be loaded. " & errStr, MsgBoxStyle.Exclamation, gBrandName)
                                    Exit Sub
                                End If

                                ' As with the account, only the first "Vio" row becomes a
                                ' Violation; v stays Nothing when the load fails or returns no
                                ' rows.
                                sql = "EXEC LoadViolation " & xNullFunctions.iNull(vId, 1, True)
                                If DT.SelectFill(sql, "Vio", ds, errStr) Then
                                    If ds.Tables("Vio") IsNot Nothing Then
                                        For Each r As DataRow In ds.Tables("Vio").Rows
                                            v = New Common_Objects.Violation(r)
                                            Exit For
                                        Next
                                    End If
                                End If

                                ' fV is declared outside this method, so it keeps the most
                                ' recently opened violation form. The form is shown modelessly,
                                ' and DoEvents lets it finish displaying before BringToFront
                                ' raises it.
                                fV = New frmViolation(v)
                                fV.Unit = gCore.CurrentUnit
                                fV.UnitAccountID = u.ID
                                fV.Group = gCore.CurrentGroup
                                fV.Client = gCore.CurrentClient
                                fV.Show()
                                Application.DoEvents()
                                fV.BringToFront()
                            End With
                        ElseIf countI > 1 Then  'Open the Picker
                            Dim fH As frmViolationHistory

                            ' The picker receives the whole "V" table, and each grid row's Tag
                            ' carries its source DataRow, which is cast back below.
                            fH = New frmViolationHistory(ds.Tables("V"))
                            If fH.ShowDialog() = DialogResult.OK Then
                                ' Confirming the dialog with no row selected does nothing.
                                If fH.dgMain.SelectedRows.Count > 0 Then
                                    ' From here the steps mirror the single-violation branch,
                                    ' using the chosen row's ViolationID and UnitAccountID instead
                                    ' of row 0.
                                    With CType(fH.dgMain.SelectedRows(0).Tag, DataRow)
                                        Dim vId As Integer = xNullFunctions.iNull(.Item("ViolationID"), 0, True)
                                        Dim uaID As Integer = xNullFunctions.iNull(.Item("UnitAccountID"), 0, True)

                                        Dim u As Common_Objects.UnitAccount = Nothing
                                        Dim v As Common_Objects.Violation = Nothing

                                        sql = "EXEC LoadUnitAccount " & xNullFunctions.iNull(uaID, 1, True)
                                        If DT.SelectFill(sql, "UA", ds, errStr) AndAlso ds.Tables("UA") IsNot Nothing Then
                                            For Each r As DataRow In ds.Tables("UA").Rows
                                                u = New Common_Objects.UnitAccount(r, False)
                                                u.LoadPrimaryContact(errStr)
                                                Exit For
                                            Next
                                        End If
                                        If u Is Nothing Then
                                            MsgBox("The unit account for this violation could not be loaded. " & errStr, MsgBoxStyle.Exclamation, gBrandName)
                                            Exit Sub
                                        End If

                                        sql = "EXEC LoadViolation " & xNullFunctions.iNull(vId, 1, True)
                                        If DT.SelectFill(sql, "Vio", ds, errStr) Then
                                            If ds.Tables("Vio") IsNot Nothing Then
                                                For Each r As DataRow In ds.Tables("Vio").Rows
                                                    v = New Common_Objects.Violation(r)
                                                    Exit For
                                                Next
                                            End If
                                        End If

                                        fV = New frmViolation(v)
                                        fV.Unit = gCore.CurrentUnit
                                        fV.UnitAccountID = u.ID
                                        fV.Group = gCore.CurrentGroup
                                        fV.Client = gCore.CurrentClient
                                        fV.Show()
                                        Application.DoEvents()
                                        fV.BringToFront()
                                    End With
                                End If
                            End If
                        Else
                            MsgBox("There are no violations for the current owners of this unit.", MsgBoxStyle.Exclamation, "No Violations")
                            Exit Sub
                        End If
                    End If
                Else
                    ' Shows the text SelectFill put into errStr when the history query fails.
                    MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the unit's address on Zillow in the default browser by passing a path-style URL to
    ''' Process.Start.
    ''' </summary>
    Private Sub ZillowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZillowToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If gCore.CurrentUnit IsNot Nothing Then
                With gCore.CurrentUnit
                    Dim url As String = "http://www.zillow.com/homes/"
                    Dim mCity As String = .City
                    Dim mState As String = .State
                    Dim mZip As String = .Zip
                    ' If any one of city, state or zip is blank, all three are replaced by the
                    ' client's official values. Address1 still comes from the unit, so the street
                    ' line and the locality can come from different sources.
                    If .City = "" Or .State = "" Or .Zip = "" Then
                        'Probably public property. Use the office address.
                        mCity = gCore.CurrentClient.OfficialCity
                        mState = gCore.CurrentClient.OfficialState
                        mZip = gCore.CurrentClient.OfficialZip
                    End If
                    ' The address is made path-friendly by hand rather than URL-encoded: spaces
                    ' become hyphens, periods are dropped and # becomes %23. For example, "12 Main
                    ' St. #4, Springfield, IL  62701" becomes
                    ' "12-Main-St-%234,-Springfield,-IL--62701_rb/". The double space before the
                    ' zip gives a double hyphen.
                    url = url & (.Address1 & ", " & mCity & ", " & mState & "  " & mZip).Replace(" ", "-").Replace(".", "").Replace("#", "%23") & "_rb/"
                    Process.Start(url)
                End With
            End If
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try

    End Sub

    ''' <summary>
    ''' Opens a Google Maps query for the unit's address, with the same blank-locality fallback as
    ''' the Zillow item.
    ''' </summary>
    Private Sub GoogleMapsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GoogleMapsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If gCore.CurrentUnit IsNot Nothing Then
                With gCore.CurrentUnit
                    Dim url As String = "http://maps.google.com/maps?f=q&hl=en&q="
                    Dim mCity As String = .City
                    Dim mState As String = .State
                    Dim mZip As String = .Zip
                    If .City = "" Or .State = "" Or .Zip = "" Then
                        'Probably public property. Use the office address.
                        mCity = gCore.CurrentClient.OfficialCity
                        mState = gCore.CurrentClient.OfficialState
                        mZip = gCore.CurrentClient.OfficialZip
                    End If
                    ' The address parts are escaped before they are appended.
                    url = url & System.Net.WebUtility.UrlEncode(.Address1 & ", " & mCity & ", " & mState & "  " & mZip)
                    ' The query built above encodes spaces as + and commas as %2C, so "12 Main St,
                    ' Springfield" is sent as "12+Main+St%2C+Springfield".
                    Process.Start(url)
                End With
            End If
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try

    End Sub

    ''' <summary>
    ''' Opens MapQuest with the address split into address, city, state and zipcode query
    ''' parameters. Each is encoded on its own, so an ampersand or equals sign inside one value
    ''' cannot run into the next parameter.
    ''' </summary>
    Private Sub MapQuestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MapQuestToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If gCore.CurrentUnit IsNot Nothing Then
                With gCore.CurrentUnit
                    Dim url As String = "http://www.mapquest.com/maps?address="
                    Dim mCity As String = .City
                    Dim mState As String = .State
                    Dim mZip As String = .Zip
                    If .City = "" Or .State = "" Or .Zip = "" Then
                        'Probably public property. Use the office address.
                        mCity = gCore.CurrentClient.OfficialCity
                        mState = gCore.CurrentClient.OfficialState
                        mZip = gCore.CurrentClient.OfficialZip
                    End If
                    url = url & System.Net.WebUtility.UrlEncode(.Address1) & "&city=" & System.Net.WebUtility.UrlEncode(mCity) & "&state=" & System.Net.WebUtility.UrlEncode(mState) & "&zipcode=" & System.Net.WebUtility.UrlEncode(mZip)
                    Process.Start(url)
                End With
            End If
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try

    End Sub

#End Region

#End Region

#Region "   Toolstrip Buttons"
    ''' <summary>
    ''' Opens the plat mapper modally and acts only on OK. When the mapper sets NeedToReloadGroup,
    ''' the group's unit, common-area and sub-group collections are emptied before the admin group
    ''' form's LoadForm runs. The dialog is then released, a garbage collection is forced and the
    ''' map is refreshed.
    ''' </summary>
    Private Sub tsbPlatMapper_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPlatMapper.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'Open the floor plan mapper.
            Dim f As New frmDXPlatMapper
            If f.ShowDialog() = DialogResult.OK Then
                If f.NeedToReloadGroup = True Then
                    gCore.CurrentGroup.Units.Clear()
                    gCore.CurrentGroup.AllUnits.Clear()
                    gCore.CurrentGroup.CommonAreas.Clear()
                    gCore.CurrentGroup.Groups.Clear()

                    fMain.uAdmin.uGroup.LoadForm()
                End If

                f.Close()
                f.Dispose()
                ' Setting f to Nothing marks it as already disposed. The check after the If
                ' therefore disposes the dialog only when it was not confirmed.
                f = Nothing

                ' Collect and WaitForPendingFinalizers run after the dialog is disposed, so its
                ' finalizers have finished before the redraw.
                GCwrap.Collect()
                GCwrap.WaitForPendingFinalizers()

                ' PerformClick raises tsbRefresh's ItemClick, which reloads indicators and ad hoc
                ' problems and redraws the map with the updated layout.
                tsbRefresh.PerformClick()
            End If
            If f IsNot Nothing Then f.Dispose()

            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try

    End Sub

    ''' <summary>
    ''' Cycles mToggleState through ToggleStates by numeric value and wraps from All back to None.
    ''' Outside Maintenance mode, Unpaid is followed by Compliance instead of the next value.
    ''' </summary>
    Private Sub tsbIndicator_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbIndicator.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'Choose which indicators to show on the map.
            If mToggleState = ToggleStates.All Then
                mToggleState = ToggleStates.None
            ElseIf mToggleState = ToggleStates.Unpaid And mMode <> PlatMapModes.Maintenance Then
                mToggleState = ToggleStates.Compliance
            Else
                ' The increment relies on the enum's numeric order, so a new ToggleStates member
                ' enters the cycle at its numeric position.
                mToggleState += 1
            End If
            ' The glyph is chosen by the state's numeric value, so the imgIndicators images must
            ' be stored in the same order as the enum.
            tsbIndicator.Glyph = imgIndicators.Images(mToggleState)

            ' The image is redrawn before ToggleStateChanged is raised, so listeners see the map
            ' already showing the new state.
            ReloadPlatImage(False)

            RaiseEvent ToggleStateChanged(mToggleState)
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try

    End Sub

    ''' <summary>
    ''' Toggles mMode between Compliance and Maintenance, adjusts the current selection to suit the
    ''' new mode, then redraws and raises ToggleModeChanged.
    ''' </summary>
    Private Sub tsbMode_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbMode.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If mMode = PlatMapModes.Compliance Then
                ' Maintenance mode is refused from the account dashboard when the client does not
                ' track unit maintenance; the mode and selection stay unchanged.
                If TypeOf gCore.CurrentDashboard Is ucAcct And Not gCore.CurrentClient.TrackUnitMaintenance Then
                    MsgBox("You cannot switch to 'Maintenance Mode' from the Account Dashboard if this client is not set up to track unit maintenance issues.", MsgBoxStyle.Exclamation, "Invalid Action")
                    Exit Sub
                End If

                ' Elsewhere the switch is allowed. A selected unit is still cleared when the
                ' client does not track maintenance, and listeners are told through
                ' UnitSelected(Nothing).
                If gCore.CurrentUnit IsNot Nothing And Not gCore.CurrentClient.TrackUnitMaintenance Then
                    gCore.CurrentUnit = Nothing 'Unselect the unit.
                    RaiseEvent UnitSelected(Nothing)
                End If
                mMode = PlatMapModes.Maintenance
                ' Image 1 is the maintenance glyph and image 0 the compliance glyph. The caption
                ' names the mode that the next click would switch to.
                tsbMode.Glyph = imgModes.Images(1)
                tsbMode.Caption = "Switch to Compliance Mode"
            Else
                ' Going back to Compliance clears any selected common area. If no unit is selected
                ' and the group has units, the first one is selected, so compliance mode opens
                ' with a unit.
                gCore.CurrentCommonArea = Nothing   'Unselect the common area.
                RaiseEvent CommonAreaSelected(Nothing)
                If gCore.CurrentUnit Is Nothing And gCore.CurrentGroup.Units.Count > 0 Then
                    gCore.CurrentUnit = gCore.CurrentGroup.Units(0)
                    RaiseEvent UnitSelected(gCore.CurrentUnit)
                End If
                mMode = PlatMapModes.Compliance
                tsbMode.Glyph = imgModes.Images(0)
                tsbMode.Caption = "Switch to Maintenance Mode"
            End If

            ReloadPlatImage(False)

            RaiseEvent ToggleModeChanged(mMode)
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the group's indicators and ad hoc problems before redrawing, so
    ''' ReloadPlatImage(True) draws from fresh data. The wait cursor is shown while this runs.
    ''' </summary>
    Private Sub tsbRefresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRefresh.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()
            gCore.CurrentGroup.ReloadIndicators()
            gCore.CurrentGroup.LoadAdHocProblems()
            ReloadPlatImage(True)
            Me.Cursor = Cursors.Default
            Cursor.Show()
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try

    End Sub

    ''' <summary>
    ''' Prints the plat image. PrintPlatImage signals failure by returning False with a message in
    ''' errStr, which is then shown to the user.
    ''' </summary>
    Private Sub tsbPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim errStr As String = ""
            If Not PrintPlatImage(errStr) Then
                MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
            End If
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try

    End Sub
#End Region

End Class
