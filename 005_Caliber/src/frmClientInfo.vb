' Displays a client summary by painting the legal name, official and billing addresses, accounting
' basis and unit statistics directly onto pnlMain, and provides toolbar buttons that open edit
' dialogs and a setup report. LoadForm copies the client from gCore, forces a repaint, then
' enables buttons from the user's roles; LoadPermissions also stores in bAccountingReadonly
' whether the accounting dialog opens read-only. CurrentClient is the state shared by all
' handlers: the paint handler reads it, and both edit handlers reload it from gCore after an OK
' result and repaint. The setup report handler fetches one row of rule results from the database
' and asks two Yes/No/Cancel questions. GenerateSetupReport then passes each rule through
' BuildHTML to build an HTML page for the report viewer, and every method wraps its body in the
' same enter, time, fault-and-rethrow and log pattern.
Option Explicit On

Imports DevExpress.Skins

''' <summary>
''' Callers set gCore.CurrentClient and then call LoadForm; until that happens CurrentClient is
''' Nothing and the paint handler draws only placeholder texts.
''' </summary>
Public Class frmClientInfo
    ''' <summary>
    ''' Client drawn by pnlmain_Paint and used by the setup report. LoadForm fills it from
    ''' gCore.CurrentClient, and both edit handlers replace it with gCore.CurrentClientFull after an
    ''' OK result. Because it is public, other code can assign it too, but the panel shows a change
    ''' only after a repaint.
    ''' </summary>
    Public CurrentClient As Common_Objects.Client
    ''' <summary>
    ''' Set only by LoadPermissions and read only by bbiAccountingSetup_ItemClick when it opens the
    ''' accounting dialog. It starts as False, so if LoadPermissions has not run, the dialog
    ''' receives False.
    ''' </summary>
    Private bAccountingReadonly As Boolean
    Public WithEvents fFS As frmFactSheet

    Public Sub LoadForm()
        ' Logs entry for LoadForm. GetMethod with an empty Type array finds the public
        ' parameterless overload; the private methods below pass NonPublic and Instance flags,
        ' because GetMethod(name, types) searches public members only.
        LoggingService.MethodTimeLogger.Enter(GetType(frmClientInfo).GetMethod("LoadForm", New Type() {}), "Client Dashboard.Client Info", False)
        ' The stopwatch covers the whole body; the Finally block stops it and logs the elapsed
        ' milliseconds whether the body finished or threw.
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Must be assigned before Refresh, because the paint handler reads CurrentClient and
            ' draws only placeholders when it is Nothing.
            CurrentClient = gCore.CurrentClient

            ' Control.Refresh invalidates the form and its child controls and repaints them
            ' immediately, so pnlmain_Paint runs here with the client just assigned.
            Refresh()

            ' Runs after the repaint; button state and bAccountingReadonly change nothing that is
            ' drawn, only what the toolbar buttons allow.
            LoadPermissions()

        Catch ex As System.Exception
            ' Records the exception against this method and rethrows with Throw, which keeps the
            ' original stack trace; the Finally block still logs the timing.
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientInfo).GetMethod("LoadForm", New Type() {}), ex)
            Throw
        Finally
            timer.Stop()
            ' MethodTimeLogger receives the same category string from every method in this form,
            ' so all timings group together.
            LoggingService.MethodTimeLogger.Log(GetType(frmClientInfo).GetMethod("LoadForm", New Type() {}), timer.ElapsedMilliseconds, "Client Dashboard.Client Info")

        End Try

    End Sub

    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(GetType(frmClientInfo).GetMethod("LoadPermissions", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Client Dashboard.Client Info", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        ' The management button is enabled when either role check passes. VB's Or evaluates both
        ' CheckRoleProperty calls even when the first already returned True.
        Try
            'check user permissions for each menu item and disable accordingly
            If gUsr.CheckRoleProperty("View Client Info") Or _
                gUsr.CheckRoleProperty("Manage Client Info") Then
                bbiManagementSetup.Enabled = True
            Else
                bbiManagementSetup.Enabled = False
            End If
            ' Accounting access has three tiers, tested in order. Manage gives an enabled button
            ' and an editable dialog, View gives an enabled button and a read-only dialog, and
            ' neither disables the button. Manage is tested first, so a user holding both roles
            ' can edit. bAccountingReadonly is True in both non-manage cases.
            If gUsr.CheckRoleProperty("Manage Client Accounting Info", True) Then
                bbiAccountingSetup.Enabled = True
                bAccountingReadonly = False
            ElseIf gUsr.CheckRoleProperty("View Client Accounting Info", True) Then
                bbiAccountingSetup.Enabled = True
                bAccountingReadonly = True
            Else
                bbiAccountingSetup.Enabled = False
                bAccountingReadonly = True
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientInfo).GetMethod("LoadPermissions", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientInfo).GetMethod("LoadPermissions", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), timer.ElapsedMilliseconds, "Client Dashboard.Client Info")

        End Try

    End Sub

    Private Sub pnlmain_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint
        ' Runs on every repaint of pnlMain. Drawing goes top to bottom with a running y offset and
        ' a running x width, so that after everything is drawn the panel can be resized to fit its
        ' content.
        LoggingService.MethodTimeLogger.Enter(GetType(frmClientInfo).GetMethod("pnlmain_Paint", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), "Client Dashboard.Client Info", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            'Define some fonts and drawing tools we will use
            Dim f1 As New Font("Microsoft Sans Serif", 10, FontStyle.Underline)
            Dim f2 As New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
            Dim f3 As New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold)
            ' f4 draws the box character beside the billing shortcut labels. f1 is used for
            ' headings, f2 for values and f3 for bold values. All four fonts and both brushes are
            ' created on every paint and disposed at the end of the handler.
            Dim f4 As New Font("Wingdings", 8.25, FontStyle.Regular)

            ' Reads the form element of the skin from pnlMain's LookAndFeel, so the drawn text
            ' uses the current skin's foreground colour. Both brushes get the same colour, so
            ' headings differ from values only by font.
            Dim skin As SkinElement = CommonSkins.GetSkin(pnlMain.LookAndFeel)(CommonSkins.SkinForm)
            Dim drawBrush As New SolidBrush(skin.Color.GetForeColor())
            Dim heading As New SolidBrush(skin.Color.GetForeColor())

            ' y is the top of the next line in the Official Address block; 87 lies below the
            ' heading drawn at 61. The value 87 also serves as the empty-address check further
            ' down.
            Dim y As Integer = 87
            ' x tracks the widest measured line plus margin and starts at 200. The final resize
            ' takes the larger of x and pnlBack's width, so content alone never narrows the panel
            ' below 200.
            Dim x As Integer = 200
            ' Single character drawn with f4 as the checkbox beside the Same as labels.
            Dim box As String = "þ"

            With e.Graphics
                ' Headings, the legal name and its placeholder use fixed positions; only the
                ' address lines and the sections below them depend on y.
                .DrawString("Legal Name", f1, heading, CSng(9), CSng(9))
                .DrawString("Official Address", f1, heading, CSng(9), CSng(61))

                'add address 
                If Not CurrentClient Is Nothing Then
                    ' An empty legal name draws a placeholder at the same spot and leaves x
                    ' unchanged.
                    If CurrentClient.LegalName <> "" Then
                        .DrawString(CurrentClient.LegalName, f2, drawBrush, CSng(25), CSng(35))
                        ' Each measured line widens x to its width plus 30, which covers the
                        ' 25-pixel inset and a small margin. MeasureString gets a 1000-pixel
                        ' layout width, so a longer line is measured as wrapped. Example: a
                        ' 240-wide name gives x = Max(200, 270) = 270.
                        x = CInt(Math.Max(x, 30 + .MeasureString(CurrentClient.LegalName, f2, 1000).Width))
                    Else
                        .DrawString("No Legal Name Specified", f2, drawBrush, CSng(25), CSng(35))
                    End If

                    If CurrentClient.OfficialAddress1 <> "" Then
                        ' Each non-empty address line is drawn at y and moves y down 14; empty
                        ' fields are skipped without leaving a gap.
                        .DrawString(CurrentClient.OfficialAddress1, f2, drawBrush, CSng(25), y)
                        x = CInt(Math.Max(x, 30 + .MeasureString(CurrentClient.OfficialAddress1, f2, 1000).Width))
                        y += 14
                    End If
                    If CurrentClient.OfficialAddress2 <> "" Then
                        .DrawString(CurrentClient.OfficialAddress2, f2, drawBrush, CSng(25), y)
                        x = CInt(Math.Max(x, 30 + .MeasureString(CurrentClient.OfficialAddress2, f2, 1000).Width))
                        y += 14
                    End If
                    ' City, state and zip share one line built only from the parts present: city
                    ' and state are joined by a comma and space, and the zip follows after two
                    ' spaces. Example: Austin, TX, 78701 gives "Austin, TX  78701"; with no city
                    ' it gives "TX  78701"; with only a zip it gives "78701".
                    If CurrentClient.OfficialCity <> "" Or CurrentClient.OfficialState <> "" Or CurrentClient.OfficialZip <> "" Then
                        Dim s As String
                        s = CurrentClient.OfficialCity
                        If s <> "" And CurrentClient.OfficialState <> "" Then
                            s = s & ", " & CurrentClient.OfficialState
                        ElseIf s = "" And CurrentClient.OfficialState <> "" Then
                            s = s & CurrentClient.OfficialState
                        End If
                        If s <> "" And CurrentClient.OfficialZip <> "" Then
                            s = s & "  " & CurrentClient.OfficialZip
                        ElseIf s = "" And CurrentClient.OfficialZip <> "" Then
                            s = s & CurrentClient.OfficialZip
                        End If
                        ' The joined line is drawn and measured like any single address field.
                        .DrawString(s, f2, drawBrush, CSng(25), y)
                        x = CInt(Math.Max(x, 30 + .MeasureString(s, f2, 1000).Width))
                        y += 14
                    End If
                    If CurrentClient.OfficialCountry <> "" Then
                        .DrawString(CurrentClient.OfficialCountry, f2, drawBrush, CSng(25), y)
                        x = CInt(Math.Max(x, 30 + .MeasureString(CurrentClient.OfficialCountry, f2, 1000).Width))
                        y += 14
                    End If
                    ' y still equal to 87 means none of the four address lines was drawn, so the
                    ' placeholder takes the first line's place and moves y on by 14.
                    If y = 87 Then
                        .DrawString("No Address Specified", f2, drawBrush, CSng(25), y)
                        y += 14
                    End If
                    ' Each section ends with a 12-pixel gap, and each heading is followed by 22
                    ' pixels before its first line.
                    y += 12

                    ' The Billing Address heading sits 12 pixels below wherever the official block
                    ' ended, so its position changes with the number of official lines.
                    .DrawString("Billing Address", f1, heading, CSng(9), y)
                    y += 22
                    ' posAddress keeps the first billing line position, so the empty check further
                    ' down works like the 87 check above.
                    Dim posAddress As Integer = y
                    ' The billing block shows a checkbox shortcut instead of address lines when
                    ' the billing address matches the official address in all six fields, or else
                    ' the management company's address in all six. The official comparison runs
                    ' first, so when all three match the label reads Same as Official Address. Two
                    ' completely empty addresses also compare equal, so a client with neither
                    ' entered gets that label rather than No Address Specified.
                    If CurrentClient.OfficialAddress1 = CurrentClient.BillingAddress1 And _
                       CurrentClient.OfficialAddress2 = CurrentClient.BillingAddress2 And _
                       CurrentClient.OfficialCity = CurrentClient.BillingCity And _
                       CurrentClient.OfficialState = CurrentClient.BillingState And _
                       CurrentClient.OfficialZip = CurrentClient.BillingZip And _
                       CurrentClient.OfficialCountry = CurrentClient.BillingCountry Then
                        'draw checkbox
                        .DrawString(box, f4, drawBrush, CSng(25), y + 1)
                        'text
                        .DrawString("Same as Official Address", f2, drawBrush, CSng(38), y)
                        ' The shortcut labels are not measured, so they never widen x.
                        y += 14
                    ElseIf gMgmtCO.Address.Address1 = CurrentClient.BillingAddress1 And _
                       gMgmtCO.Address.Address2 = CurrentClient.BillingAddress2 And _
                       gMgmtCO.Address.City = CurrentClient.BillingCity And _
                       gMgmtCO.Address.State = CurrentClient.BillingState And _
                       gMgmtCO.Address.Zip = CurrentClient.BillingZip And _
                       gMgmtCO.Address.Country = CurrentClient.BillingCountry Then
                        'draw checkbox
                        .DrawString(box, f4, drawBrush, CSng(25), y + 1)
                        'text
                        .DrawString("Same as Mgmt Co. Address", f2, drawBrush, CSng(38), y)
                        y += 14
                    Else
                        ' Billing lines follow the same skip-empty, 14-pixel and widen-x rules,
                        ' and the same city, state and zip joining, as the official address.
                        If CurrentClient.BillingAddress1 <> "" Then
                            .DrawString(CurrentClient.BillingAddress1, f2, drawBrush, CSng(25), y)
                            x = CInt(Math.Max(x, 30 + .MeasureString(CurrentClient.BillingAddress1, f2, 1000).Width))
                            y += 14
                        End If
                        If CurrentClient.BillingAddress2 <> "" Then
                            .DrawString(CurrentClient.BillingAddress2, f2, drawBrush, CSng(25), y)
                            x = CInt(Math.Max(x, 30 + .MeasureString(CurrentClient.BillingAddress2, f2, 1000).Width))
                            y += 14
                        End If
                        If CurrentClient.BillingCity <> "" Or CurrentClient.BillingState <> "" Or CurrentClient.BillingZip <> "" Then
                            Dim s As String
                            s = CurrentClient.BillingCity
                            If s <> "" And CurrentClient.BillingState <> "" Then
                                s = s & ", " & CurrentClient.BillingState
                            ElseIf s = "" And CurrentClient.BillingState <> "" Then
                                s = s & CurrentClient.BillingState
                            End If
                            If s <> "" And CurrentClient.BillingZip <> "" Then
                                s = s & "  " & CurrentClient.BillingZip
                            ElseIf s = "" And CurrentClient.BillingZip <> "" Then
                                s = s & CurrentClient.BillingZip
                            End If
                            .DrawString(s, f2, drawBrush, CSng(25), y)
                            x = CInt(Math.Max(x, 30 + .MeasureString(s, f2, 1000).Width))
                            y += 14
                        End If
                        If CurrentClient.BillingCountry <> "" Then
                            .DrawString(CurrentClient.BillingCountry, f2, drawBrush, CSng(25), y)
                            x = CInt(Math.Max(x, 30 + .MeasureString(CurrentClient.BillingCountry, f2, 1000).Width))
                            y += 14
                        End If
                        ' Nothing drawn since posAddress means every billing field was empty but
                        ' the address still differed from both the official and the management
                        ' addresses.
                        If y = posAddress Then
                            .DrawString("No Address Specified", f2, drawBrush, CSng(25), y)
                            y += 14
                        End If
                    End If
                    y = y + 12
                    ' The Accounting Basis section is skipped when gCaliberExpress is True; both
                    ' 12-pixel gaps still apply, so Stats then begins 24 pixels below the billing
                    ' block.
                    If Not gCaliberExpress Then
                        .DrawString("Accounting Basis", f1, heading, CSng(9), y)
                        y += 22

                        ' Only the Cash value maps to "Cash"; any other basis value, not only
                        ' Accrual, is shown as "Accrual".
                        Dim sARBasis As String = CStr(IIf(CurrentClient.ARBasis = AlmeVo.Enums.AccountingBasis.Cash, "Cash", "Accrual"))
                        Dim APBasis As String = CStr(IIf(CurrentClient.APBasis = AlmeVo.Enums.AccountingBasis.Cash, "Cash", "Accrual"))

                        .DrawString("AR:", f2, drawBrush, CSng(25), y)
                        ' Values sit at a fixed x of 50, just past the short AR and AP labels;
                        ' these lines are not measured for x.
                        .DrawString(sARBasis, f3, drawBrush, CSng(50), y)
                        y += 14

                        .DrawString("AP:", f2, drawBrush, CSng(25), y)
                        .DrawString(APBasis, f3, drawBrush, CSng(50), y)
                        y += 14
                    End If
                    y += 12

                    ' The Stats lines are not measured either; only the legal name and address
                    ' lines decide the content width.
                    .DrawString("Stats", f1, heading, CSng(9), y)
                    y += 22

                    .DrawString("Units:", f2, drawBrush, CSng(25), y)
                    ' The count starts where the measured label ends, at 25 plus the width of
                    ' "Units:", so it follows the label at any font size.
                    .DrawString(CStr(CurrentClient.UnitCount), f3, drawBrush, CSng(25 + .MeasureString("Units:", f2, 500).Width), y)
                    y += 14

                    .DrawString("Common Areas:", f2, drawBrush, CSng(25), y)
                    .DrawString(CStr(CurrentClient.CommonAreaCount), f3, drawBrush, CSng(25 + .MeasureString("Common Areas:", f2, 500).Width), y)
                    ' Adding 28 instead of 14 leaves a blank line before the owner-occupied line.
                    y += 28

                    ' OwnerOccupiedPercent is joined as-is with the suffix, so any number
                    ' formatting comes from that property. y is not advanced after this last line;
                    ' the final resize adds 30 below it.
                    .DrawString(CurrentClient.OwnerOccupiedPercent & " owner occupied", f2, drawBrush, CSng(25), y)
                Else
                    ' With no client only placeholders are drawn: the legal name placeholder, an
                    ' address placeholder at y = 87, the Billing Address heading at 113 and its
                    ' placeholder at 135. x stays at 200.
                    .DrawString("No Legal Name Specified", f2, drawBrush, CSng(25), CSng(35))
                    .DrawString("No Address Specified", f2, drawBrush, CSng(25), y)
                    y += 26


                    .DrawString("Billing Address", f1, heading, CSng(9), y)
                    y += 22

                    'no address specified
                    .DrawString("No Address Specified", f2, drawBrush, CSng(25), y)
                End If

            End With
            ' Grows pnlMain to fit what was drawn, with pnlBack's client area as the minimum.
            ' Width is the larger of pnlBack's width and x; height is the larger of pnlBack's
            ' height and y + 30. Example: content ending at y = 400 inside a 300-high pnlBack
            ' gives a height of 430.
            pnlMain.Size = New Size(
                Math.Max(pnlBack.ClientRectangle.Width, x),
                Math.Max(pnlBack.ClientRectangle.Height, y + 30)
            )
            ' The fonts and brushes were created for this paint only, so they are released here
            ' rather than kept between paints.
            f1.Dispose()
            f2.Dispose()
            f3.Dispose()
            f4.Dispose()
            drawBrush.Dispose()
            heading.Dispose()

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientInfo).GetMethod("pnlmain_Paint", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientInfo).GetMethod("pnlmain_Paint", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), timer.ElapsedMilliseconds, "Client Dashboard.Client Info")

        End Try

    End Sub


    Private Sub bbiManagementSetup_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiManagementSetup.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmClientInfo).GetMethod("bbiManagementSetup_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Client Dashboard.Client Info", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        'need to passclient this way bc the current client object contains additional fields not assigned to the current client in gcore
        Try
            ' The click checks a role named Client Info again, which is separate from the View and
            ' Manage checks LoadPermissions used to enable the button. If the check fails, the
            ' user sees a message and nothing else happens.
            If Not gUsr.CheckRoleProperty("Client Info") Then
                MsgBox("The current user lacks sufficient privileges to access this feature.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            ' The dialog edits the object returned by gCore.CurrentClientFull, not this form's
            ' CurrentClient.
            Dim ci As Common_Objects.Client = gCore.CurrentClientFull
            Dim fmCI As New frmChangeClientDetailsInfo(ci)
            Dim result As DialogResult
            ' ShowDialog blocks until the dialog closes; any result other than OK leaves
            ' CurrentClient and the display unchanged.
            result = fmCI.ShowDialog() 'TO RETURN from change screen
            If result = DialogResult.OK Then
                ' After OK the client is read back from gCore.CurrentClientFull, so the panel
                ' shows whatever that property returns once the dialog has finished.
                CurrentClient = gCore.CurrentClientFull
                ' The main form's selected node is updated inside its own Try with an empty Catch,
                ' so a failure there is swallowed and Refresh still runs.
                Try
                    fMain.SetSelectedNodeTag = CurrentClient
                Catch ex As Exception
                End Try
                ' Repaints the panel from the reloaded client, which also recalculates the panel
                ' size.
                Refresh()
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientInfo).GetMethod("bbiManagementSetup_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientInfo).GetMethod("bbiManagementSetup_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), timer.ElapsedMilliseconds, "Client Dashboard.Client Info")

        End Try

    End Sub


    Private Sub bbiAccountingSetup_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAccountingSetup.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmClientInfo).GetMethod("bbiAccountingSetup_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Client Dashboard.Client Info", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The click-time check uses the Client Accounting Info role with the same extra True
            ' argument as LoadPermissions; if it fails, a message is shown and the handler stops.
            If Not gUsr.CheckRoleProperty("Client Accounting Info", True) Then
                MsgBox("The current user lacks sufficient privileges to access this feature.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            ' bAccountingReadonly from LoadPermissions decides how the dialog opens; a user who
            ' matched only the View role there passes True.
            Dim fmCI As New frmChangeCorpClientAccountingInfo(bAccountingReadonly)
            Dim result As DialogResult
            result = fmCI.ShowDialog() 'TO RETURN from change screen
            ' OK handling matches the management handler: reload from gCore.CurrentClientFull,
            ' update the main form's node with errors swallowed, then repaint.
            If result = DialogResult.OK Then
                CurrentClient = gCore.CurrentClientFull
                Try
                    fMain.SetSelectedNodeTag = CurrentClient
                Catch ex As Exception
                End Try
                Refresh()
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientInfo).GetMethod("bbiAccountingSetup_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientInfo).GetMethod("bbiAccountingSetup_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), timer.ElapsedMilliseconds, "Client Dashboard.Client Info")

        End Try

    End Sub


    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(GetType(frmClientInfo).GetMethod("tsbPrint_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Client Dashboard.Client Info", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientInfo).GetMethod("tsbPrint_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientInfo).GetMethod("tsbPrint_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), timer.ElapsedMilliseconds, "Client Dashboard.Client Info")

        End Try

    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSetupReport.ItemClick
        ' Handles bbiSetupReport.ItemClick: loads the rule results for the current client, asks
        ' how to filter them, and passes the choices to GenerateSetupReport.
        LoggingService.MethodTimeLogger.Enter(GetType(frmClientInfo).GetMethod("BarButtonItem1_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Client Dashboard.Client Info", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet
            Dim sErrMsg As String = ""
            ' sr is set only from a returned row; every later step depends on it being
            ' non-Nothing.
            Dim sr As Common_Objects.SetupReport = Nothing
            Dim sSQL As String = ""
            ' CurrentClient must be set here; if it is Nothing, reading ClientID throws and the
            ' exception is logged and rethrown. The client ID text comes from xNullFunctions.iNull
            ' with the arguments shown and is appended to the procedure call.
            sSQL = "EXEC SetupReportForClient " & xNullFunctions.iNull(CurrentClient.ClientID, 1, True)
            ' SelectFill fills a table named SR in ds, returns success as a Boolean and puts any
            ' message in sErrMsg. On failure sr stays Nothing and the handler ends without showing
            ' anything.
            If DT.SelectFill(sSQL, "SR", ds, sErrMsg) Then
                ' Only the first row is used: it becomes the SetupReport and the loop exits at
                ' once. An empty result also leaves sr as Nothing.
                For Each r As DataRow In ds.Tables("SR").Rows
                    sr = New Common_Objects.SetupReport(r)
                    Exit For
                Next
            End If
            If Not sr Is Nothing Then
                ' AbortRetryIgnore (2) plus OkCancel (1) gives 3, the YesNoCancel value, so the
                ' box shows Yes, No and Cancel with a question icon. Yes shows every rule; No
                ' leaves bShowAll False so only failed rules are listed; Cancel ends the handler.
                Dim resp As MsgBoxResult = MsgBox("Do you want to see all setup rules or only the rules that failed (click 'Yes' for all or 'No' for failed items only)?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Show All Rules")
                Dim bShowAll As Boolean
                If resp = MsgBoxResult.Yes Then
                    bShowAll = True
                ElseIf resp = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
                ' The second prompt uses the same button set: Yes hides optional rules, No keeps
                ' them, and Cancel ends without a report.
                Dim resp2 As MsgBoxResult = MsgBox("Do you want to suppress optional rules?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Suppress Optional Rules")
                Dim bSuppressOptional As Boolean
                If resp2 = MsgBoxResult.Yes Then
                    bSuppressOptional = True
                ElseIf resp2 = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
                ' Both answers are passed on unchanged; BuildHTML applies them to each rule
                ' separately.
                GenerateSetupReport(sr, bShowAll, bSuppressOptional)

            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientInfo).GetMethod("BarButtonItem1_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientInfo).GetMethod("BarButtonItem1_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), timer.ElapsedMilliseconds, "Client Dashboard.Client Info")

        End Try

    End Sub

    Private Sub GenerateSetupReport(sr As Common_Objects.SetupReport, bShowAll As Boolean, bSuppressOptional As Boolean)
        LoggingService.MethodTimeLogger.Enter(GetType(frmClientInfo).GetMethod("GenerateSetupReport", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.SetupReport), GetType(Boolean), GetType(Boolean)}, Nothing), "Client Dashboard.Client Info", New Object() {sr, bShowAll, bSuppressOptional}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' html is built by repeated concatenation and passed ByRef to BuildHTML, which appends
            ' each rule's rows. fa, b, rule, reqd and rec are reused for every rule and fully
            ' reassigned before each call, so no value carries over from one rule to the next.
            Dim html As String = ""
            Dim b As Boolean
            Dim crlf As String = vbCrLf
            Dim rule As String = ""
            Dim reqd As Boolean = True
            Dim rec As String = ""
            Dim fa As String = ""
            ' The page is a single two-column table, with labels on the left and values on the
            ' right.
            html = html & "<html>" & crlf
            html = html & "   <body><div>" & crlf
            html = html & "      <table border=""0"" width=""100%"" style=""font-family:Arial; font-size:9pt;"">" & crlf
            ' The title row spans both columns and shows the client's Name rather than LegalName,
            ' followed by Today converted to text by VB's date-to-string rules.
            html = html & "         <tr><td align=""center"" colspan=""2""><b><span style=""font-size:14pt"">Setup Report</span><br />" & CurrentClient.Name & "<br />" & Today & "</b><br /><br /></td></tr>" & crlf

            ' Each block below follows one pattern: functional area, the SetupReport flag that
            ' says whether the rule holds, the question text, whether the rule is required, and
            ' the explanation. The order of the calls is the order in which rules appear in the
            ' report.
            fa = "Accounting - Chart of Accounts"
            b = sr.MasterChartOfAccounts
            rule = "Is a Master Chart of Accounts loaded?"
            ' reqd False makes this an optional rule: BuildHTML labels it OK or Not Required
            ' instead of Pass or Fail, and drops it when optional rules are suppressed.
            reqd = False
            rec = "Though not required, a Master Chart of Accounts is highly useful if managing more than one client.  A Master Chart of Accounts can be used as a source for importing the Chart of Accounts for each client."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            b = sr.ClientChartOfAccounts
            rule = "Is a Client Chart of Accounts loaded?"
            reqd = True
            rec = "A client Chart of Accounts must be loaded before any accounting functions can be used."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            b = sr.HasBankAccount
            rule = "Does Chart of Accounts have at least one bank account?"
            reqd = True
            rec = "There must be at least one account of type 'Bank' listed in the Chart of Accounts in order to write checks, make deposits, etc."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            ' The Accounts Payable rule is included only when APBasis is Accrual, and the Accounts
            ' Receivable rule only when ARBasis is Accrual. Under any other basis the matching
            ' rule is omitted from the report entirely, even when all rules are requested.
            If CurrentClient.APBasis = AlmeVo.Enums.AccountingBasis.Accrual Then
                fa = "Accounting - Chart of Accounts"
                b = sr.HasAPIfAccrual
                rule = "If accounting basis is Accrual, is there at least one account of type 'Accounts Payable'?"
                reqd = True
                rec = "There must be an Accounts Payable account for posting invoices."
                BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)
            End If

            If CurrentClient.ARBasis = AlmeVo.Enums.AccountingBasis.Accrual Then

                fa = "Accounting - Chart of Accounts"
                b = sr.HasARIfAccrual
                rule = "If accounting basis is Accrual, is there at least one account of type 'Accounts Receivable'?"
                reqd = True
                rec = "There must be an Accounts Receivable account for posting homeowner charges."
                BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)
            End If

            fa = "Accounting - Chart of Accounts"
            b = sr.HasIncomeAccount
            rule = "Is there at least one account of type 'Income'?"
            reqd = True
            rec = "There must be at least one income account for posting income."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            b = sr.HasExpenseAccount
            rule = "Is there at least one account of type 'Expense'?"
            reqd = True
            rec = "There must be at least one expense account for posting invoice line item expenses (e.g. vendor charges)."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            b = sr.HasEquityAccount
            rule = "Is there at least one Equity or Capital account?"
            reqd = True
            rec = "There must be at least one account of type 'Equity' or 'Capital' for the balance sheet."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            b = sr.HasAtLeastOneAssignedBank
            rule = "Has a Bank been assigned to at least one of the Bank accounts?"
            reqd = True
            rec = "At least one account of type 'Bank' must have a Bank assigned to it for use in a variety of AP and AR functions."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            b = sr.PrimaryBankLinkAssigned
            rule = "Does Primary Bank Link account have a bank assigned?"
            reqd = True
            rec = "A Primary Bank Link account must have a bank assigned."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            b = sr.PrimaryBankLinkHasActiveAccountNumber
            rule = "Does Primary Bank Link bank have an active account number?"
            reqd = True
            rec = "A Primary Bank Link bank must be active and have an account number."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            ' If this optional flag is False and optional rules are not suppressed, it is still
            ' listed, with a status of Not Required shown in dark red.
            b = sr.CheckStartingNumberSet
            rule = "Do all Bank accounts have a Starting Check Number?"
            reqd = False
            rec = "It is only necessary if you want a specific starting number otherwise the first check number will be 0001."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            b = sr.HasACHAccount
            rule = "Has a Primary Bank Link account been selected?"
            reqd = True
            rec = "Typically the operational bank account (the one into which homeowner assessments are deposited) should be linked in order to process certain features like ACH and coupons. This is optional for non-operational bank accounts such as reserve accounts."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            b = sr.HasAcctCategories
            rule = "Are Account Categories loaded?"
            reqd = False
            rec = "Accounting categories are useful for categorizing entries on the Balance Sheet and other reports."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Chart of Accounts"
            b = sr.UsesAcctCategories
            rule = "Are Account Categories being used?"
            reqd = False
            rec = "Accounting categories are useful for categorizing entries on the Balance Sheet and other reports. If you have accounting categories loaded, you should take advantage of these categories for this client."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            ' In the Banks group, name and routing number are required and the other three are
            ' optional, so suppressing optional rules leaves only those two rows from this group.
            fa = "Banks"
            b = sr.BankHasRoutingNumber
            rule = "Does Primary Bank Link bank have a routing number?"
            reqd = True
            rec = "This information is required only for accounts from which checks are being printed or for processing ACH."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Banks"
            b = sr.BankHasName
            rule = "Do all Banks have names?"
            reqd = True
            rec = "This information is required for printing checks."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Banks"
            b = sr.BankHasMgmtCoID
            rule = "Do all Banks have Management Company IDs?"
            reqd = False
            rec = "This information is required only for printing coupons and for lockbox operations."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Banks"
            b = sr.BankHasRemitAddr
            rule = "Do all Banks have Remit Addresses?"
            reqd = False
            rec = "This information is required for printing coupons."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Banks"
            b = sr.HasLockboxSetup
            rule = "Does at least one Bank have a Lockbox setup?"
            reqd = False
            rec = "This is only required for banks through which you are processing lockbox."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - AR"
            b = sr.HasTransactionAccount
            rule = "Is there a linked Tacct and is it marked as default?"
            reqd = True
            rec = "At least one default transaction account is required for homeowner ledgers.  Please add at least one, such as 'Assessment/Dues'."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            ' The first two posting code rules are required and the next two are optional; the
            ' fine posting code rule after them is optional as well.
            fa = "Accounting - Posting Codes"
            b = sr.HasChargePostingCode
            rule = "Is there at least one Charge Posting Code?"
            reqd = True
            rec = "There needs to be at least one Charge posting code for applying homeowner charges, such as assessments."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Posting Codes"
            b = sr.HasPaymentPostingCode
            rule = "Is there at least one Payment Posting Code?"
            reqd = True
            rec = "There needs to be at least one Payment posting code for recording homeowner payments."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Posting Codes"
            b = sr.PaymentPostingCodeHasLockboxCode
            rule = "Is there at least one Payment Posting Code that has a Lockbox Code"
            reqd = False
            rec = "This is only required if using Lockbox.  If so, you must have a lockbox code for at least one Payment Posting Code."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Posting Codes"
            b = sr.ChargePostingCodeHasACHFlag
            rule = "Does at least one Charge Posting Code have the ACH checkbox checked?"
            reqd = False
            rec = "If allowing payment of charges via ACH, then the posting code(s) that can be automatically included in the ACH process must have the ACH flag checked."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Posting Codes, Compliance"
            b = sr.HasFinePostingCode
            rule = "If assessing fines in Compliance, is there a Fine Posting Code?"
            reqd = False
            rec = "If you want Caliber to automatically post fines onto homeowner accounts, a Fine Posting Code needs to be configured.  The name of the Posting Code should have the word 'Fine' in it."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            ' The interest rule is optional, so it disappears entirely when optional rules are
            ' suppressed.
            fa = "Interest"
            b = sr.HasInterestProcess
            rule = "Is there at least one Interest Process?"
            reqd = False
            rec = "If you want to use Caliber to track and post interest charges, you must configure at least one Interest Process."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            ' The first three vendor rules are required, while the two activity type rules after
            ' them are optional.
            fa = "Vendor Management"
            b = sr.HasClientVendors
            rule = "Are any vendors assigned to this client?"
            reqd = True
            rec = "In order to process vendor invoices, or assign maintenance problems and work orders to vendors, you must set up your vendors in the Vendor Management screen and assign each vendor to the appropriate clients."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Vendor Management"
            b = sr.VendorAddressesAreGood
            rule = "Are all Vendor Addresses set properly?"
            reqd = True
            rec = "Vendor address information is important for writing checks and certain reports.  Please ensure valid address information is provided for each vendor."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Vendor Management"
            b = sr.HasVendorTaxIDs
            rule = "Do all vendors have Tax ID Numbers?"
            reqd = True
            rec = "Tax ID numbers are important for running 1099 reports at year end.  Please ensure all vendors have a Tax ID number."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Vendor Management"
            b = sr.HasVendorActivityTypes
            rule = "Have Vendor Activity Types been loaded?"
            reqd = False
            rec = "Each vendor performs certain activities (e.g. Landscaping, Plumbing, etc.).  It is highly recommended that each vendor be assigned one or more activity types."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Vendor Management"
            b = sr.AllVendorsAssignedToActivityType
            rule = "Have all vendors been assigned at least one activity type?"
            reqd = False
            rec = "Assigning vendors to one or more activity types is highly recommended so that assignment to maintenance problems and work orders can be done more easily.  Please ensure each vendor is assigned to at least one activity type."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Billing Records"
            b = sr.HasCurrentBillingRecord
            rule = "Is there at least one CURRENT Billing Record?"
            reqd = True
            rec = "If billing was run today, there would be no current billing record for this client and therefore no charges would get posted to homeowner accounts.  Please ensure there is at least one current billing record or that a billing record will become current prior to the next billing run."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Accounting - Billing Records"
            ' Both billing record rules are required, so a False flag is listed as Fail under
            ' every combination of the two prompts.
            b = sr.CurrentBillingRecordsCoverAllUnits
            rule = "Are all Units covered by a Current Billing Record?"
            reqd = True
            rec = "Every unit must be covered by a current billing record unless posting charges manually.  Otherwise no charges would be posted to such units."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Budgeting"
            b = sr.ForcedBudgetsHaveBudgets
            rule = "If client is forced to use budgets, is there a Current Approved Budget?"
            reqd = True
            rec = "There must be a current budget in order to post AP invoices when the client is configured to 'Force AP Entries to use the budgeted expense account'."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            ' Every Data Hierarchy rule is required.
            fa = "Data Hierarchy"
            b = sr.ClientHasGroup
            rule = "Does the Client have at least one Group?"
            reqd = True
            rec = "A client can have more than one group but there must be at least one Group onto which units are attached."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Data Hierarchy"
            b = sr.GroupsHaveUnits
            rule = "Has at least one Unit been created for each Group?"
            reqd = True
            rec = "In Caliber, Units are attached to Groups and Groups are attached to Clients.  To be functional a Group must have at least one Unit."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Data Hierarchy"
            b = sr.UnitsHaveCurrentUnitAccounts
            rule = "Do all Units have a Current Unit Account?"
            reqd = True
            rec = "The Unit Account is where all owner/occupant account information is maintained.  While there can be multiple unit accounts (for prior owners/occupants), there must be one (and only one) CURRENT unit account representing the current owners/occupants."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Data Hierarchy"
            b = sr.UnitAccountsHavePrimaryOwners
            rule = "Do all Unit Accounts have a Primary Owner?"
            reqd = True
            rec = "There can be multiple owners and occupants on a unit account, but one must be designated as the PRIMARY owner."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Data Hierarchy"
            b = sr.UnitAccountsHaveAcctNumbers
            rule = "Do all Unit Accounts have Account Numbers?"
            reqd = True
            rec = "An Account Number is integral to a number of accounting and reporting related features in Caliber.  Not only must each unit account have an account number, these account numbers must be unique within a client."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Data Hierarchy"
            b = sr.ContactsHaveMailingAddresses
            rule = "Do all Contacts have Mailing Addresses?"
            reqd = True
            rec = "A mailing address must be configured (or 'Same As Unit' selected) for each owner/occupant."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Data Hierarchy"
            b = sr.UnitsHaveAddresses
            rule = "Do all Units have Addresses?"
            reqd = True
            rec = "It is highly recommended that each unit have an address."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            ' Client Information rules read their flags from sr as returned by the database; the
            ' addresses painted on the panel are not consulted here.
            fa = "Client Information"
            b = sr.HasLegalName
            rule = "Has the Client Legal Name been entered?"
            reqd = True
            rec = "Client legal name is required on checks, coupons, and a variety of reports."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Client Information"
            b = sr.ClientHasOfficialAddress
            rule = "Has an Official Address been entered?"
            reqd = False
            rec = "Though not required, this information can be used on template letters and should be provided."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Client Information"
            b = sr.ClientHasBillingAddress
            rule = "Has a Billing Address been entered?"
            reqd = True
            rec = "The client billing address is required for printing checks, coupons, statements and a variety of reports."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Client Information"
            ' Unlike the AP and AR chart rules above, this rule is not wrapped in a basis check,
            ' so it appears whatever APBasis is.
            b = sr.IsAccrualAndHasAPGLAccount
            rule = "If accounting basis is accrual, has an AP GL Account been selected?"
            reqd = True
            rec = "This is required for posting AP invoices to the general ledger."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Client Information"
            b = sr.HasRetainedEarningsGLAccount
            rule = "Has a Retained Earnings GL Account been selected?"
            reqd = True
            rec = "This is required for Caliber to convert Net Income to Retained Earnings at the end of the fiscal year."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Client Information"
            b = sr.HasCostCentersIfForced
            rule = "If Cost Centers are required, are Cost Centers loaded?"
            reqd = True
            rec = "If the client is configured to require cost centers on all transactions, you will not be able to save or post transactions unless a cost center is provided."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Client Information"
            b = sr.HasNPComplianceID
            rule = "Has a Compliance Notification Process been selected?"
            reqd = True
            rec = "If using the compliance feature, there must be a default notification process selected for this client.  Otherwise all compliance letters will have to be selected manually."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Client Information"
            b = sr.HasCompliancePostingCode
            rule = "If assessing fines for Compliance, has a Fine Posting Code been selected?"
            reqd = True
            rec = "If you want Caliber to automatically post fines to owner accounts, you must select the appropriate posting code to be used for such fines."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Client Information"
            b = sr.HasComplianceTransactionAccount
            rule = "If assessing fines for Compliance, has a Fine Transaction Account been selected?"
            reqd = True
            rec = "If you want Caliber to automatically post fines to owner accounts, you must select the appropriate transaction account to be used for such fines."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            ' The Compliance group mixes optional and required rules: the template rule is
            ' optional, and the two notification process rules are required.
            fa = "Compliance"
            b = sr.HasViolationTemplatesForClient
            rule = "Is there at least one Violation Template assigned to this client?"
            reqd = False
            rec = "In order to use a violation template manually (outside of an automated notification process) the template must be assigned to this client."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Compliance"
            b = sr.HasNotificationProcess
            rule = "Is there at least one Violation Notification Process?"
            reqd = True
            rec = "In order to automate the sending of compliance letters there must be at least one Violation Notification Process."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            fa = "Compliance"
            b = sr.AllHaveNotificationStages
            rule = "Do all Notification Processes have at least one Stage?"
            reqd = True
            rec = "Each notification process can be comprised of multiple stages (first letter, second warning, fine letter, etc.) but there must be at least one stage."
            BuildHTML(html, fa, b, rule, reqd, rec, bShowAll, bSuppressOptional)

            ' Closing tags are appended after the last rule; if every rule was filtered out, the
            ' table holds only the title row.
            html = html & "      </table>" & crlf

            html = html & "   </div></body>" & vbCrLf
            html = html & "</html>" & vbCrLf

            ' Passes the finished page to the shared report viewer with the SetupReport type and
            ' its window title.
            ReportGenUtility.ShowReportViewer(html, AlmeVo.Enums.ReportTypes.SetupReport, "Setup Report")

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientInfo).GetMethod("GenerateSetupReport", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.SetupReport), GetType(Boolean), GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientInfo).GetMethod("GenerateSetupReport", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.SetupReport), GetType(Boolean), GetType(Boolean)}, Nothing), timer.ElapsedMilliseconds, "Client Dashboard.Client Info")

        End Try

    End Sub

    ''' <summary>
    ''' Appends one rule's rows to HTML, which is passed ByRef so the caller's string grows. The
    ''' remaining arguments describe the rule and carry the two filter choices.
    ''' </summary>
    Private Sub BuildHTML(ByRef HTML As String, ByVal fa As String, ByVal value As Boolean, ByVal rule As String, ByVal reqd As Boolean, ByVal rec As String, bShowAll As Boolean, bSuppressOptional As Boolean)
        ' The entry log receives HTML as it stood before this call.
        LoggingService.MethodTimeLogger.Enter(GetType(frmClientInfo).GetMethod("BuildHTML", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType(), GetType(String), GetType(Boolean), GetType(String), GetType(Boolean), GetType(String), GetType(Boolean), GetType(Boolean)}, Nothing), "Client Dashboard.Client Info", New Object() {HTML, fa, value, rule, reqd, rec, bShowAll, bSuppressOptional}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim crlf As String = vbCrLf
            ' The colour depends only on value: dark green for a true flag and dark red for a
            ' false one, whether or not the rule is required.
            Dim col As String = CStr(IIf(value, "DarkGreen", "DarkRed"))
            Dim stat As String = ""
            ' Required rules read Pass or Fail; optional rules read OK when the flag is true and
            ' Not Required when it is false.
            If reqd Then
                stat = CStr(IIf(value, "Pass", "Fail"))
            Else
                stat = CStr(IIf(value, "OK", "Not Required"))
            End If
            ' A rule is listed when it failed or bShowAll is set, and never when it is optional
            ' while bSuppressOptional is set. Examples: required and false with bShowAll False is
            ' listed as Fail; required and true with bShowAll False is omitted; optional and true
            ' with bShowAll True and no suppression is listed as OK; optional with
            ' bSuppressOptional True is always omitted.
            If (Not value Or bShowAll) And Not (bSuppressOptional And Not reqd) Then
                ' Each listed rule adds five label and value rows (Functional Area, Rule, Reason,
                ' Required, Status) followed by a blank spacer row.
                HTML = HTML & "         <tr>" & crlf
                HTML = HTML & "            <td style=""white-space: nowrap;"">" & crlf
                ' The label cell does not wrap, and the functional area value is drawn in blue
                ' bold to mark the start of each rule block.
                HTML = HTML & "               Functional Area:&nbsp;&nbsp;</td><td style=""color:Blue;""><b>" & fa & "</b></td>" & crlf
                HTML = HTML & "         </tr>" & crlf

                HTML = HTML & "         <tr>" & crlf
                HTML = HTML & "            <td width=""10px"">" & crlf
                HTML = HTML & "               Rule:&nbsp;&nbsp;</td><td><b>" & rule & "</b></td>" & crlf
                HTML = HTML & "         </tr>" & crlf

                HTML = HTML & "         <tr>" & crlf
                HTML = HTML & "            <td valign=""top"" width=""10px"">" & crlf
                HTML = HTML & "               Reason:&nbsp;&nbsp;</td><td valign=""top""><b>" & rec & "</b></td>" & crlf
                HTML = HTML & "         </tr>" & crlf

                HTML = HTML & "         <tr>" & crlf
                HTML = HTML & "            <td width=""10px"">" & crlf
                ' IIf returns Object; the & operator turns the chosen Yes or No into text.
                HTML = HTML & "               Required:&nbsp;&nbsp;</td><td><b>" & IIf(reqd, "Yes", "No") & "</b></td>" & crlf
                HTML = HTML & "         </tr>" & crlf

                HTML = HTML & "         <tr>" & crlf
                HTML = HTML & "            <td width=""10px"">" & crlf
                ' The Status cell applies the colour chosen above as an inline style, so the
                ' status text shows green or red.
                HTML = HTML & "               Status:&nbsp;&nbsp;</td><td style=""color:" & col & """><b>" & stat & "</b></td>" & crlf
                HTML = HTML & "         </tr>" & crlf
                HTML = HTML & "         <tr><td colspan=""2"">&nbsp;</td></tr>" & crlf
            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientInfo).GetMethod("BuildHTML", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType(), GetType(String), GetType(Boolean), GetType(String), GetType(Boolean), GetType(String), GetType(Boolean), GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientInfo).GetMethod("BuildHTML", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType(), GetType(String), GetType(Boolean), GetType(String), GetType(Boolean), GetType(String), GetType(Boolean), GetType(Boolean)}, Nothing), timer.ElapsedMilliseconds, "Client Dashboard.Client Info")

        End Try

    End Sub

End Class
