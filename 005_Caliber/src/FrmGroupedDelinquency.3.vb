' Fills the pages of a grouped-delinquency viewer form when the user switches backstage tabs, and
' fills a combo of process stages. The tab handler picks a loader by the selected page. Most
' loaders first check their own loaded flag, so a page is built once and later visits reuse it.
' Actions, letters and fees are built in memory from the actions of every delinquency in
' mARDelinquencies, documents come from a stored procedure, and the info fields come from
' mSummaryDR. Each method wraps its work in the same timing log: an entry record, a fault record
' with rethrow, and the elapsed time logged in Finally.
Imports System.Reflection
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

Partial Public Class FrmGroupedDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Flags"
#End Region

    Private Sub FrmGroupedDelinquency_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' A single handler is attached to the paint event of all five main page panels.
    ''' </summary>
    Private Sub pnlActionsMain_Paint(sender As Object, e As PaintEventArgs) Handles pnlActionsMain.Paint,
                                                                           pnlFeesMain.Paint,
                                                                           pnlDocsMain.Paint,
                                                                           pnlInfoMain.Paint,
                                                                           pnlNotesMain.Paint

    End Sub

    Private Sub RadButton1_Click(sender As Object, e As EventArgs)
        ' The method is logged under the viewer's category, followed by a stopwatch whose elapsed
        ' time is logged in Finally, so it is recorded even when the call throws.
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim Timer As Stopwatch = Stopwatch.StartNew()

        Try
            Refresh()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), Timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Each page is loaded lazily, only when its tab is first selected, rather than all at once
    ''' when the form opens.
    ''' </summary>
    Private Sub pvDelinquency_SelectedTabChanged(sender As Object, e As DevExpress.XtraBars.Ribbon.BackstageViewItemEventArgs) Handles pvDelinquency.SelectedTabChanged
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim Timer As Stopwatch = Stopwatch.StartNew()

        Try
            ' The clicked item is cast to a tab item so its ContentControl can be compared by
            ' reference with each page.
            If CType(e.Item, DevExpress.XtraBars.Ribbon.BackstageViewTabItem).ContentControl Is pgActions Then
                ' False keeps the cached grids when the tab is revisited; only a caller passing
                ' True rebuilds them.
                LoadActions(False)
            ElseIf CType(e.Item, DevExpress.XtraBars.Ribbon.BackstageViewTabItem).ContentControl Is pgDocuments Then
                LoadDocuments()
            ElseIf CType(e.Item, DevExpress.XtraBars.Ribbon.BackstageViewTabItem).ContentControl Is pgFees Then
                LoadFees()
            ElseIf CType(e.Item, DevExpress.XtraBars.Ribbon.BackstageViewTabItem).ContentControl Is pgInfo Then
                ' The info page needs both the header fields from LoadInfo and the output of
                ' LoadSummary.
                LoadInfo()
                LoadSummary()
            ElseIf CType(e.Item, DevExpress.XtraBars.Ribbon.BackstageViewTabItem).ContentControl Is pgNotes Then
                LoadNotes()
            ElseIf CType(e.Item, DevExpress.XtraBars.Ribbon.BackstageViewTabItem).ContentControl Is pgCharges Then
                LoadCharges()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), Timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the actions, letters and fees grids in one pass over the combined actions of all
    ''' grouped delinquencies. ForceReload clears the loaded flag first, so the grids are rebuilt.
    ''' </summary>
    Private Sub LoadActions(ForceReload As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {ForceReload}, False)
        Dim Timer As Stopwatch = Stopwatch.StartNew()

        Try
            ' The inner Catch shows the error in a message box and does not rethrow it, so the
            ' outer fault log is skipped for these errors. mbActionsLoaded stays False, so the
            ' next visit to the tab tries again.
            Try
                Dim dt As DataTable
                Dim dtl As DataTable
                Dim dtf As DataTable

                If ForceReload Then mbActionsLoaded = False

                ' Exit Sub inside Try still runs Finally, so early exits are timed and logged too.
                If mbActionsLoaded Then Exit Sub
                ' Without a summary row nothing is built and the flag stays False, so a later call
                ' can still load the page.
                If mSummaryDR Is Nothing Then Exit Sub

                ' The three tables share ActionID and Action Date columns. Every action goes into
                ' dt, and only letter, statement or fee actions also go into dtl or dtf.
                Dim ds As New DataSet
                dt = New DataTable
                dtl = New DataTable
                dtf = New DataTable
                dt.Columns.Add("ActionID", GetType(Integer))
                dt.Columns.Add("Action Date", GetType(Date))
                dt.Columns.Add("Action", GetType(String))

                dtl.Columns.Add("ActionID", GetType(Integer))
                dtl.Columns.Add("Action Date", GetType(Date))
                dtl.Columns.Add("Letter", GetType(String))

                dtf.Columns.Add("ActionID", GetType(Integer))
                dtf.Columns.Add("Action Date", GetType(Date))
                dtf.Columns.Add("Fee Amount", GetType(Decimal))
                Dim da As List(Of DelinquencyAction) = New List(Of DelinquencyAction)
                ' Actions from every delinquency are merged into one list so the group shows a
                ' single timeline. DelinquencyActionSorter then sets the display order.
                For Each d As Delinquency.Delinquency In mARDelinquencies
                    For Each a As DelinquencyAction In d.Actions
                        da.Add(a)
                    Next
                Next
                da.Sort(New DelinquencyActionSorter)
                Dim TotalFine As Decimal = 0
                For Each a As DelinquencyAction In da
                    Dim drt As DataRow
                    drt = dt.NewRow()

                    drt.Item("ActionID") = a.DelinquencyActionID
                    drt.Item("Action Date") = a.ActionDate
                    drt.Item("Action") = a.Action

                    dt.Rows.Add(drt)

                    Dim drtl As DataRow
                    ' IIf evaluates all of its arguments, so a.Action.Contains is called for every
                    ' letter row, not just resends. For example, template "Notice" resent with
                    ' "from archive" in its text becomes "Notice (resent from archive)", and an
                    ' archived add becomes just "Notice".
                    If a.ActionType = Enums.DelinquencyActions.AddToArchive Or a.ActionType = Enums.DelinquencyActions.ResendLetter Then
                        drtl = dtl.NewRow()

                        drtl.Item("ActionID") = a.DelinquencyActionID
                        drtl.Item("Action Date") = a.ActionDate
                        drtl.Item("Letter") = a.TemplateName & IIf(a.ActionType = Enums.DelinquencyActions.ResendLetter, " (resent" & IIf(a.Action.Contains("from archive"), " from archive", "") & ")", "")
                        dtl.Rows.Add(drtl)
                    ElseIf a.ActionType = Enums.DelinquencyActions.StatementDue Or a.ActionType = Enums.DelinquencyActions.ReprintStatement Or a.ActionType = Enums.DelinquencyActions.StatementPaid Then
                        drtl = dtl.NewRow()

                        drtl.Item("ActionID") = a.DelinquencyActionID
                        drtl.Item("Action Date") = a.ActionDate
                        drtl.Item("Letter") = "Account Statement" & IIf(a.ActionType = Enums.DelinquencyActions.ReprintStatement, " (reprinted" & IIf(a.Action.Contains("from archive"), " from archive", "") & ")", "")
                        dtl.Rows.Add(drtl)
                    ElseIf a.ActionType = Enums.DelinquencyActions.FeeAssessed Then
                        Dim drtf As DataRow
                        drtf = dtf.NewRow()
                        drtf.Item("ActionID") = a.DelinquencyActionID
                        drtf.Item("Action Date") = a.ActionDate
                        drtf.Item("Fee Amount") = a.FeeAmount
                        dtf.Rows.Add(drtf)
                        ' Only FeeAssessed actions add to the total. For example, fees of 25 and
                        ' 10 give TotalFine 35, formatted with 2 decimals and a "$" symbol.
                        TotalFine += a.FeeAmount
                    End If
                Next
                txtTotalFine.Text = Functions.FormatCurrency(TotalFine, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                If Not dt Is Nothing Then
                    ' Binding creates the grid columns from the table, so the column loop below
                    ' has to run after this assignment.
                    dgActions.DataSource = dt
                    For Each column As DevExpress.XtraGrid.Columns.GridColumn In gvActions.Columns
                        If column.FieldName = "ActionID" Then
                            column.Visible = False
                            ' ActionID is kept in the row but hidden, and it is also taken out of
                            ' the customization form, so users cannot bring it back.
                            column.OptionsColumn.ShowInCustomizationForm = False
                        End If
                    Next
                End If
                If Not dtf Is Nothing Then
                    dgFines.DataSource = dtf
                    For Each column As DevExpress.XtraGrid.Columns.GridColumn In gvFees.Columns
                        If column.FieldName = "ActionID" Then
                            column.Visible = False
                            column.OptionsColumn.ShowInCustomizationForm = False
                        ElseIf column.FieldName = "Action Date" Then
                            column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                            ' "d" is the short date pattern, and "c2" below is currency with two
                            ' decimals, both under the current culture.
                            column.DisplayFormat.FormatString = "d"
                        ElseIf column.FieldName = "Fee Amount" Then
                            column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            column.DisplayFormat.FormatString = "c2"
                        End If
                    Next
                End If
                If Not dtl Is Nothing Then
                    dgLetters.DataSource = dtl
                    For Each column As DevExpress.XtraGrid.Columns.GridColumn In gvLetters.Columns
                        If column.FieldName = "ActionID" Then
                            column.Visible = False
                            column.OptionsColumn.ShowInCustomizationForm = False
                        End If
                    Next
                End If

                SetProperties(gvActions, dgActions)
                SetProperties(gvFees, dgFines)
                SetProperties(gvLetters, dgLetters)


                ' The flag is set only after all three grids are bound, so a failure part way
                ' leaves the page ready to rebuild.
                mbActionsLoaded = True
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), Timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the documents of all grouped delinquencies through one stored procedure call. The call
    ''' is made once per form unless mbDocsLoaded is reset.
    ''' </summary>
    Private Sub LoadDocuments()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", False)
        Dim Timer As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                If mbDocsLoaded Then Exit Sub
                Dim ds As New DataSet
                Dim DelinquenciesString As String = ""
                ' This builds a parenthesised OR filter, e.g. IDs 4 and 9 give "(d.DelinquencyID =
                ' 4 OR d.DelinquencyID = 9)". With no delinquencies the string is just ")".
                For Each d As Delinquency.Delinquency In mARDelinquencies
                    If DelinquenciesString = "" Then
                        DelinquenciesString = "(d.DelinquencyID = " & d.DelinquencyID.ToString
                    Else
                        DelinquenciesString &= " OR d.DelinquencyID = " & d.DelinquencyID.ToString
                    End If
                Next
                DelinquenciesString &= ")"
                ' The filter text is passed through sNull and appended to the EXEC text, and the
                ' result set is stored as table "Docs" in ds.
                DT.SelectFill("EXEC [LoadDelinquencySummaryDocuments] " & xNullFunctions.sNull(DelinquenciesString, 1, True), "Docs", ds, "")
                dgDocuments.DataSource = ds.Tables("Docs")
                For Each column As DevExpress.XtraGrid.Columns.GridColumn In gvDocuments.Columns
                    ' PDocID stays in the bound data but is hidden, and it is kept out of the
                    ' customization form.
                    If column.FieldName = "PDocID" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    End If
                Next
                SetProperties(gvDocuments, dgDocuments)

                mbDocsLoaded = True
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), Timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the fees flag only. The fee grid itself is filled by LoadActions.
    ''' </summary>
    Private Sub LoadFees()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", False)
        Dim Timer As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                If mbFeesLoaded Then Exit Sub

                mbFeesLoaded = True
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), Timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub
    ''' <summary>
    ''' Copies header fields from the summary row into the info page labels and the follow-up date
    ''' picker. The fields are set once per load.
    ''' </summary>
    Private Sub LoadInfo()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", False)
        Dim Timer As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                If mbInfoLoaded Then Exit Sub

                If mSummaryDR Is Nothing Then Exit Sub

                txtProcessName.Text = xNullFunctions.sNull(mSummaryDR.Item("Delinquency Process"), 0, True)
                lblCurrentStage.Text = xNullFunctions.sNull(mSummaryDR.Item("Stage Name"), 0, True)
                ' dNull's result is converted with CDate and shown as a short date, using the
                ' current culture.
                lblDelinquencyDate.Text = CDate(xNullFunctions.dNull(mSummaryDR.Item("Delinquency Date"), 0, True)).ToShortDateString
                lblFollowUpDate.Text = CDate(xNullFunctions.dNull(mSummaryDR.Item("Next Action Date"), 0, True)).ToShortDateString
                ' The date picker starts at the same next action date that the label shows, so it
                ' can be edited from there.
                dpNextFollowUpDate.Value = CDate(xNullFunctions.dNull(mSummaryDR.Item("Next Action Date"), 0, True))

                mbInfoLoaded = True
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), Timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the next-action combo with the stages of the primary delinquency's process for its
    ''' client, and preselects the stage after the current one. This method has no loaded flag, so
    ''' the combo is cleared and rebuilt on every call.
    ''' </summary>
    Private Sub LoadNextActions()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", False)
        Dim Timer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet
            Dim process As New Common_Objects.DelinquencyProcess
            process.ProcessID = mPrimaryDelinquency.ProcessID

            process.LoadClientStages(mPrimaryDelinquency.ClientID, False)
            cboNextActions.Items.Clear()

            ' cbo ends as the current stage, and cboSelect as the first stage listed after it.
            Dim cbo As ComboObj = Nothing
            Dim cboSelect As ComboObj = Nothing

            For Each stage As DelinquencyStage In process.Stages
                Dim obj As New ComboObj(stage.StageID, stage.StageName)
                obj.Tag = stage
                cboNextActions.Items.Add(obj)
                ' This test runs before cbo is set on the same pass, so the current stage itself
                ' is never chosen. For stages A(1), B(2), C(3) with current stage 2, cbo is B and
                ' cboSelect is C.
                If Not cbo Is Nothing AndAlso cboSelect Is Nothing Then
                    cboSelect = obj
                End If

                If obj.ID = mPrimaryDelinquency.CurrentStageID Then
                    cbo = obj
                End If
            Next

            ' When the combo is empty but the process has stages, the last stage is added alone
            ' and selected.
            If cboNextActions.Items.Count = 0 And process.Stages.Count > 0 Then
                Dim stage As DelinquencyStage = process.Stages(process.Stages.Count - 1)
                Dim obj2 As New ComboObj(stage.StageID, stage.StageName)
                obj2.Tag = stage
                cboNextActions.Items.Add(obj2)
                cboNextActions.SelectedItem = obj2
            End If

            If Not cbo Is Nothing Then
                lblCurrentStage.Text = cbo.ToString
            End If
            ' If the current stage is last, or does not match any stage, cboSelect stays Nothing
            ' and this block makes no selection.
            If Not cboSelect Is Nothing Then
                cboNextActions.SelectedItem = cboSelect
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), Timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

End Class
