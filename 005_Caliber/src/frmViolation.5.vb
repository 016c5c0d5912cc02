' Validates the violation's category and item before a save, and fills the required-action text
' and the next-stage list for the selected knowledge base item. Each method runs inside the same
' timing wrapper: it logs entry, times the body, logs and rethrows any fault, and logs the elapsed
' time in Finally. Changing the item drives LoadNextActions and LoadRequiredAction, with
' bIsLoading keeping stored values while the form fills. LoadNextActions reads the violation's
' actions and fines to find its current stage and fine, and moves escalating fines one step on for
' that stage. Tab changes load a page's data only while its loaded flag is false, and picking
' "[Manual Action]" saves a new violation before adding an action.
Imports System.Data.SqlClient
Imports APVBCheckPrinting
Imports System.Net.Mail
Imports Common_Objects
Imports Common_Functions
Imports Common_Functions.DT
Imports Common_Controls.Manual_Classes
Imports ControlsLib
Imports Caliber.CaliberData
Imports DevExpress.XtraEditors
Imports AlmeVo

Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Validation"
    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows its own message and returns
    ''' False; True comes back only when a category and an item are selected and the category has
    ''' items.
    ''' </summary>
    Private Function IsValidated() As Boolean
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Violation Viewer.Violation", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim bReturn As Boolean = False

            '///Check the Category
            If cboCategories.SelectedItem Is Nothing Then
                MsgBox("You must first select a Category before this violation can be saved. Please select a Category and try again.", MsgBoxStyle.Exclamation, "Validation Error")
            ElseIf cboItems.GetItems.Count = 0 Then
                MsgBox("This Knowledge Base Category has not been properly setup. Please go to the Client Dashboard and place checks next to the Violation Items under this Category that you would like to choose from.", MsgBoxStyle.Exclamation, "Knowledge Base Setup Error")
            ElseIf cboItems.SelectedItem Is Nothing Then
                MsgBox("You must first select a Violation item before this violation can be saved. Please select a Violation item and try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Else
                bReturn = True
            End If

            '///Return the results
            Return bReturn
        Catch ex As Exception
            ' Throw rethrows the same exception after it is logged, so callers still see the
            ' fault, and Finally still records the elapsed time.
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function

#End Region

#Region "Logic"

#Region "Items and Actions"
    Private Sub cboItems_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboItems.SelectedIndexChanged
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' While the form is loading, the next-action list is not rebuilt, because
            ' LoadNextActions clears it and would drop what the load put there.
            If Not bIsLoading Then
                'load the fines here
                LoadNextActions()
            End If

            'load the required action here
            If (Not curViolation Is Nothing) AndAlso (curViolation.RequiredAction = "" Or bIsLoading = False) Then
                LoadRequiredAction()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub LoadRequiredAction()
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Violation Viewer.Violation", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Repeats the caller's loading test and also needs a selected item, so any other
            ' caller gets the same rule and a call with no item selected does nothing.
            If ((bIsLoading = True And curViolation.RequiredAction = "") Or bIsLoading = False) And Not cboItems.SelectedItem Is Nothing Then
                Dim sError As String = ""
                Dim sReply As String = ""
                Dim strSQL As String = ""

                ' The database function receives the item ID first, then the client ID, and
                ' returns one text value.
                strSQL = "SELECT dbo.GetRequiredAction(" & xNullFunctions.iNull(CType(cboItems.SelectedItem, KBItem).KBItemID, , True) & ", " & xNullFunctions.iNull(curClient.ClientID, , True) & ")"

                ' When the query fails the text box keeps its previous text and sError is not
                ' shown.
                If DT.SelectScalarString(strSQL, sReply, sError) = True Then
                    txtRequiredAction.Text = sReply
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds cboNextActions with the stages for the selected item, then adds a manual entry; for
    ''' a saved violation, escalating fines of its current stage are moved one step past the fine
    ''' already charged.
    ''' </summary>
    Private Sub LoadNextActions()
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Violation Viewer.Violation", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'declare local variables
            Dim sError As String = ""
            Dim ds As New DataSet

            Dim currentFineTxt As String = ""
            Dim lastCurrentStageID As Integer = -1

            Dim strSql As String = ""

            '///Load this variable FIRST - before we wipe out the items listing
            If curViolation.ViolationID <> 0 Then
                If curViolation.Actions.Count = 0 Then curViolation.LoadActions()

                For Each curAction As ViolationAction In curViolation.Actions
                    If curAction.ActionType = Enums.ViolationActions.StageEntered And _
                        curAction.RefID > 0 Then

                        'get the current stage's fine
                        If curViolation.Fines.Count = 0 Then curViolation.LoadFines()
                        If curViolation.Fines.Count > 0 Then
                            ' The first fine in the list is taken as the current amount, and
                            ' "0.00" is used when the violation has no fines.
                            currentFineTxt = CType(curViolation.Fines.Item(0), Common_Objects.Fine).Amount.ToString
                        Else
                            currentFineTxt = "0.00"
                        End If

                        lastCurrentStageID = curAction.StageID

                        Exit For
                    End If
                Next
            End If

            ' The list is cleared before the item check, so it is left empty when no item is
            ' selected.
            cboNextActions.ClearItems()

            If cboItems.SelectedItem Is Nothing Then
                MsgBox("It appears that the violation item was deleted or moved.  You must select another violation item.", MsgBoxStyle.Exclamation, "Missing KnowledgeBase Item")
                Exit Sub
            End If

            '///Load the stages here
            strSql = "EXEC LoadStagesForViolationItem " & xNullFunctions.iNull(curClient.ClientID, , True) & ", " & xNullFunctions.iNull(CType(cboItems.SelectedItem, KBItem).KBItemID, , True)
            ' Rows land in table "VA" of ds; on failure the error is shown and the list stays
            ' empty, without the manual entry.
            If DT.SelectFill(strSql, "VA", ds, sError) = False Then
                MsgBox("The stages for this violation item could not be loaded: " & sError, MsgBoxStyle.Exclamation, "Load Error")
                Exit Sub
            End If

            For Each curR As DataRow In ds.Tables("VA").Rows
                Dim curStage As New ViolationActionShort(curR)

                Dim currentSaveString As String = ""
                ' The flag is reset for every row, so after the loop it reflects only the last
                ' stage row.
                bHasEscalatingFines = False
                '///Check to see if this stage has escalating fines
                If curStage.AssessFine AndAlso curStage.FineAmount.Contains(";") Then
                    Dim fines() As String = curStage.FineAmount.Split(";"c)
                    currentSaveString = fines(0)
                    '///Is the current stage the last stage
                    If curStage.StageID = lastCurrentStageID Then
                        ' Example with "50;100;200": a current fine of 100 gives 200, a current
                        ' fine of 200 stays 200 as the last step, and a current fine of 75 matches
                        ' nothing and leaves 50.
                        For i As Integer = 0 To fines.Length - 1
                            ' Both texts are converted to Decimal here, so a piece that cannot
                            ' convert throws and is logged by the Catch.
                            If CType(currentFineTxt, Decimal) = CType(fines(i), Decimal) Then
                                If i < fines.Length - 1 Then
                                    currentSaveString = fines(i + 1)
                                Else
                                    currentSaveString = fines(fines.Length - 1)
                                End If
                                Exit For
                            End If
                        Next
                    End If

                    ' The stage now carries a single amount, which
                    ' cboNextActions_SelectedIndexChanged formats as the pending fine.
                    curStage.FineAmount = currentSaveString
                    bHasEscalatingFines = True
                End If

                cboNextActions.AddItem(curStage)
            Next

            '///Add a manual action
            cboNextActions.AddItem("[Manual Action]")

            ' Count above 1 means at least one stage besides the manual entry, so a new violation
            ' starts with the first stage selected.
            If curViolation.ViolationID = 0 And cboNextActions.GetItems.Count > 1 Then
                cboNextActions.SelectedIndex = 0
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns 0 in every case; only the logging wrapper does any work.
    ''' </summary>
    Private Function GetLastStageID() As Integer
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Violation Viewer.Violation", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function

#Region "Tab Selection Logic"

    Private Sub TabControl1_SelectionChanged(sender As Object, e As EventArgs) Handles tabMain.SelectedPageChanged
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' Pages are matched by their Name text, so renaming a page stops its data from
            ' loading; the location page builds its image through CreatePlatImage.
            Select Case tabMain.SelectedTabPage.Name
                Case "tbActions"
                    If Not bActionsLoaded Then
                        LoadActions()
                    End If
                Case "tbHearings"
                    If Not bHearingsLoaded Then
                        LoadHearings()
                    End If
                Case "tbPictures"
                    If Not bPicturesLoaded Then
                        LoadPictures()
                    End If
                Case "tbVoiceRecordings"
                    If Not bVoiceRecordingsLoaded Then
                        LoadVoiceRecordings()
                    End If
                Case "tbLocation"
                    If Not bLocationLoaded Then
                        CreatePlatImage()
                    End If
                Case "tbNotes"
                    If Not bNotesLoaded Then
                        LoadNotes()
                    End If
                Case "tbFines"
                    If Not bFinesLoaded Then
                        LoadFines()
                    End If
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

#End Region

    Private Sub cboNextActions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNextActions.SelectedIndexChanged
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If cboNextActions.SelectedIndex >= 0 Then
                ' A stage shows its fine both as currency in the current culture and as plain
                ' two-decimal text, so "200" shows as a currency string and "200.00".
                If TypeOf (cboNextActions.SelectedItem) Is ViolationActionShort Then
                    Dim v As ViolationActionShort = cboNextActions.SelectedItem
                    lblPendingFine.Text = FormatCurrency(v.FineAmount)
                    txtNextFine.Text = Format(xNullFunctions.decNull(v.FineAmount), "0.00")
                ElseIf TypeOf (cboNextActions.SelectedItem) Is String And cboNextActions.Text = "[Manual Action]" Then
                    '///If the violation has no ID wait until it is saved - this prevents creating extra action records in between the save
                    '///Prompt the user here
                    If curViolation.ViolationID = 0 Then
                        If SaveViolation(False) <> True Then
                            LoadNextActions()
                        Else
                            AddAction()
                            ' After an action is added, the button returns to the default system
                            ' control colors.
                            btnActionNow.BackColor = System.Drawing.SystemColors.Control
                            btnActionNow.ForeColor = System.Drawing.SystemColors.ControlText
                        End If
                    Else
                        AddAction()
                        btnActionNow.BackColor = System.Drawing.SystemColors.Control
                        btnActionNow.ForeColor = System.Drawing.SystemColors.ControlText
                    End If
                End If
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

#End Region

End Class
