' Compiled only when the Development symbol is not defined, this part of the unit list form runs
' two stored procedures for the current client and colors the unit grid's rows.
' RunGenerateAccountNumbers and UpdateDisplayNames each build one EXEC statement from global
' client and user state and hand it to Globals.DT.ExecuteSQL. RepaintUnitList sends every grid row
' through PaintThisRow, which picks a color from the form's mMode and mToggleState fields and the
' unit's bitmasks. Every method logs entry and elapsed time, logs any exception as a fault and
' rethrows it.
#If Not Development Then
Imports System.Reflection
Imports Common_Objects

Partial Public Class frmUnitList
    Inherits Common_Objects.ToolboxBase

#Region "Controlled Methods"

    ''' <summary>
    ''' Builds and runs the GenerateAccountNumbers call for the current client and user, tagged with Source.
    ''' </summary>
    Private Sub RunGenerateAccountNumbers(ByVal Source As String)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Unit List", New Object() {Source}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            ' The procedure receives the current client ID, the SingleFS cleanup type, the Source
            ' tag and the current user's RefID, with fixed literal values between them, all in one
            ' positional string.
            Dim strSQl As String = "EXEC GenerateAccountNumbers " &
                        AlmeVo.xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True) & ", 0, " &
                        AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.CleanUpTypes.SingleFS, 1, True) & ", 1, 1, 0, " &
                        AlmeVo.xNullFunctions.sNull(Source, 1, True) & ", " &
                        AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            Dim strError As String = ""
            ' No result set is used; the call is made only for its effect on the database.
            Globals.DT.ExecuteSQL(strSQl, strError, Nothing)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            ' A bare Throw rethrows the exception with its original stack trace, so callers still
            ' see the failure after the fault has been logged.
            Throw
        Finally
            stopwatch.Stop()
            ' Because it sits in Finally, the timing entry is written whether the call succeeds or
            ' fails.
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub UpdateDisplayNames()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Unit List", False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            Dim strError As String = ""
            Dim strSQL As String = ""

            ' This runs for the whole current client rather than for selected units.
            strSQL = "EXEC CreateDisplayNamesForClient " & _
                       AlmeVo.xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 0, True)
            'BC9-180
            Globals.DT.ExecuteSQL(strSQL, strError, Nothing)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

#End Region 'Controlled Methods

#Region "Details"

    ''' <summary>
    ''' Rows whose Tag is not a Unit skip the color logic and end up Transparent at the
    ''' SetCustomColor call.
    ''' </summary>
    Private Sub PaintThisRow(ByRef dgr As DataGridViewRow)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Unit List", New Object() {dgr}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            Dim ThisColor As Color = Color.Transparent
            If TypeOf dgr.Tag Is Unit Then
                Dim ThisUnit As Unit = dgr.Tag

                ' Only Obligation and Maintenance modes assign a color; in any other mode
                ' ThisColor stays Transparent, though strike-through and subgroup coloring below
                ' still apply.
                Select Case mMode
                    Case AlmeVo.Enums.PlatMapModes.Obligation
                        'BC9-192 obligation mode with toggles
                        Select Case mToggleState
                            Case AlmeVo.Enums.ToggleStates.ShowAllUnits
                                ' The checks run in priority order: bit 2 gives red whether or not
                                ' bit 1 is set, then bit 1 gives yellow, then bit 8 gives orange.
                                ' For example, a mask of 9 is yellow, not orange, because bit 1 is
                                ' tested before bit 8.
                                If (ThisUnit.ViolationBitmask And 3) = 3 Then
                                    ThisColor = Color.FromArgb(255, 0, 0)
                                ElseIf (ThisUnit.ViolationBitmask And 2) = 2 Then
                                    ThisColor = Color.FromArgb(255, 0, 0)
                                ElseIf (ThisUnit.ViolationBitmask And 1) = 1 Then
                                    ThisColor = Color.FromArgb(255, 255, 0)
                                ElseIf (ThisUnit.ViolationBitmask And 8) = 8 Then
                                    ThisColor = Color.FromArgb(255, 160, 0)
                                Else
                                    ThisColor = Color.Transparent
                                End If
                            ' Each single-category toggle tests only its own bit; any unit without
                            ' that bit stays Transparent.
                            Case AlmeVo.Enums.ToggleStates.Commitments
                                If (ThisUnit.ViolationBitmask And 2) = 2 Then
                                    ThisColor = Color.FromArgb(255, 0, 0)
                                End If
                            Case AlmeVo.Enums.ToggleStates.FixViolations
                                If (ThisUnit.ViolationBitmask And 1) = 1 Then
                                    ThisColor = Color.FromArgb(255, 255, 0)
                                End If
                            Case AlmeVo.Enums.ToggleStates.CheckViolations
                                If (ThisUnit.ViolationBitmask And 8) = 8 Then
                                    ThisColor = Color.FromArgb(255, 160, 0)
                                End If
                            ' In Obligation mode there is no ComplianceViolations branch, so that
                            ' toggle leaves every row Transparent here.
                            Case AlmeVo.Enums.ToggleStates.AllViolations
                                ThisColor = Color.Transparent
                        End Select
                    Case AlmeVo.Enums.PlatMapModes.Maintenance
                        'BC9-192 maintenance mode with toggles
                        Select Case mToggleState
                            Case AlmeVo.Enums.ToggleStates.ShowAllUnits
                                ' Same order as the obligation branch, plus bit 16 as the lowest
                                ' priority. A mask of 24 (8 + 16) shows orange, and only a mask
                                ' with 16 and none of bits 1, 2 or 8 shows MediumSlateBlue.
                                If (ThisUnit.MaintenanceBitmask And 3) = 3 Then
                                    ThisColor = Color.FromArgb(255, 0, 0)
                                ElseIf (ThisUnit.MaintenanceBitmask And 2) = 2 Then
                                    ThisColor = Color.FromArgb(255, 0, 0)
                                ElseIf (ThisUnit.MaintenanceBitmask And 1) = 1 Then
                                    ThisColor = Color.FromArgb(255, 255, 0)
                                ElseIf (ThisUnit.MaintenanceBitmask And 8) = 8 Then
                                    ThisColor = Color.FromArgb(255, 160, 0)
                                ElseIf (ThisUnit.MaintenanceBitmask And 16) = 16 Then
                                    ThisColor = Color.MediumSlateBlue
                                Else
                                    ThisColor = Color.Transparent
                                End If
                            Case AlmeVo.Enums.ToggleStates.Commitments
                                If (ThisUnit.MaintenanceBitmask And 2) = 2 Then
                                    ThisColor = Color.FromArgb(255, 0, 0)
                                End If
                            Case AlmeVo.Enums.ToggleStates.FixViolations
                                If (ThisUnit.MaintenanceBitmask And 1) = 1 Then
                                    ThisColor = Color.FromArgb(255, 255, 0)
                                End If
                            Case AlmeVo.Enums.ToggleStates.CheckViolations
                                If (ThisUnit.MaintenanceBitmask And 8) = 8 Then
                                    ThisColor = Color.FromArgb(255, 160, 0)
                                End If
                            Case AlmeVo.Enums.ToggleStates.ComplianceViolations
                                If (ThisUnit.MaintenanceBitmask And 16) = 16 Then
                                    ThisColor = Color.MediumSlateBlue
                                End If
                            Case AlmeVo.Enums.ToggleStates.AllViolations
                                ThisColor = Color.Transparent
                        End Select
                End Select

                ' Strike-through for inactive units is applied independently of the color chosen
                ' above.
                If ThisUnit.Inactive Then
                    dgMain.DrawAsStrikeThrough(dgr, True)
                End If

                ' The subgroup background is only a fallback. It applies only when no status color
                ' was chosen, the unit is in mARSG, the current group has subgroups and
                ' mSubGroupBC is not Transparent. AndAlso stops on a null mARSG before Contains is
                ' called. The inner And operators evaluate every condition.
                If mARSG IsNot Nothing AndAlso (mARSG.Contains(ThisUnit) And Globals.gCore.CurrentGroup.Groups.Count > 0 And mSubGroupBC <> Color.Transparent And ThisColor = Color.Transparent) Then
                    ThisColor = mSubGroupBC
                End If
            End If

            ' The color is set on every row, including Transparent, so a row that no longer
            ' matches a toggle loses any earlier color.
            dgMain.SetCustomColor(dgr, ThisColor)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the current mode and toggle coloring to every row, so it is the call to make after
    ''' mMode, mToggleState or the subgroup settings change.
    ''' </summary>
    Private Sub RepaintUnitList()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Unit List", False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            For Each dgr As DataGridViewRow In dgMain.AllRows
                PaintThisRow(dgr)
            Next

            ' Reset is called once after the whole loop rather than after each row.
            dgMain.Reset()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

#End Region 'Details

End Class
#End If
