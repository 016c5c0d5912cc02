' Helper routines for the maintenance problem form: picking a company template, turning an account
' term's text into a due date, generating the next maintenance company invoice number, and
' handling events for the estimated cost, template grid, locations, invoices and recurring
' schedule controls. Database access goes through the shared DT helper. The invoice viewer and the
' schedule dialog both work from the form's curProblem object. Every routine follows the same
' pattern: it logs entry with its arguments, logs a fault and rethrows on any exception, and
' always logs its elapsed time in Finally.
Imports System.Reflection
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Company Templates "
    ''' <summary>
    ''' Returns True with TemplateID and TemplateName set when a template is resolved. One row is
    ''' taken without asking, and more than one row lets the user choose from a dialog. With no
    ''' rows, or if the dialog is cancelled, the ByRef values keep whatever the caller passed in.
    ''' The result then depends only on whether TemplateID is still positive.
    ''' </summary>
    Private Function GetMaintenanceCompanyTemplate(ByRef TemplateID As Integer,
                                                   ByRef TemplateName As String,
                                                   ByRef FullPath As String,
                                                   ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem",
                     {TemplateID, TemplateName, FullPath, eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim rowTemplate As DataRow
            Dim tmpDS As New DataSet
            Dim folderPath As String = ""
            Dim query As String = ""
            ' The argument 5 is passed unchanged to the LoadTemplates procedure; the result set is
            ' expected to carry Name and TemplateID columns.
            query = "EXEC LoadTemplates 5"
            DT.SelectFill(query, "Templates", tmpDS, eMsg)
            If tmpDS.Tables("Templates") IsNot Nothing Then
                ' Only more than one row needs user input; the single-row case below skips the
                ' dialog.
                If tmpDS.Tables("Templates").Rows.Count > 1 Then
                    Dim templateForm As New frmSelectTemplate
                    templateForm.cboTemplates.Items.Clear()

                    For Each rowTemplate In tmpDS.Tables("Templates").Rows
                        templateForm.cboTemplates.Items.Add(New ListItem(xNullFunctions.sNull(rowTemplate("Name"), 0, True),
                                                                         xNullFunctions.iNull(rowTemplate("TemplateID"), 0, True)))
                    Next

                    If templateForm.ShowDialog = DialogResult.OK Then
                        ' An OK result without a selection leaves TemplateID unchanged, so the
                        ' check below decides the outcome.
                        If templateForm.cboTemplates.SelectedItem IsNot Nothing Then
                            TemplateID = DirectCast(templateForm.cboTemplates.SelectedItem, ListItem).Value
                            TemplateName = DirectCast(templateForm.cboTemplates.SelectedItem, ListItem).Text
                        End If
                    End If
                    templateForm.Dispose()
                ElseIf tmpDS.Tables("Templates").Rows.Count = 1 Then
                    TemplateID = xNullFunctions.iNull(tmpDS.Tables("Templates").Rows(0).Item("TemplateID"), 0, True)
                    TemplateName = xNullFunctions.sNull(tmpDS.Tables("Templates").Rows(0).Item("Name"), 0, True)
                End If
            End If

            ' Zero or negative means no template was resolved. A caller that passed a positive
            ' TemplateID still gets True when nothing was picked here.
            If TemplateID <= 0 Then
                eMsg = "Template not selected."
                Return False
            Else
                FullPath = folderPath
                Return True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' Finally runs on every exit, including the Return statements and a rethrown
            ' exception, so the timing entry is always written.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

#End Region

#Region " Common Functions "
    ''' <summary>
    ''' Converts the text of an account term into a number of days after ReceivedDate. A numeric
    ''' last word is tried first, then a numeric first word. "Due on receipt", an empty term or any
    ''' other text yields ReceivedDate unchanged.
    ''' </summary>
    Private Function GetDueDate(ByVal AcctTermID As Integer, ByVal ReceivedDate As Date) As Date
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem",
                     {AcctTermID, ReceivedDate}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim eMsg As String = ""
            Dim func As String = ""
            Dim query As String = ""

            query = "SELECT AcctTerm FROM AcctTerms WHERE AcctTermID = " & xNullFunctions.iNull(AcctTermID, 1, True)
            ' func starts empty, so a lookup that leaves it unset falls into the empty-term branch
            ' below.
            DT.SelectScalarString(query, func, eMsg)

            If func.ToLower = "due on receipt" Or func = "" Then
                Return ReceivedDate
            Else
                ' For "Net 30", LastIndexOf finds the space, the substring is "30", and the result
                ' is ReceivedDate plus 30 days. For a single word with no space, LastIndexOf
                ' returns -1, so the whole string is tested.
                Dim temp As String = func.Substring(func.LastIndexOf(" ") + 1).Trim
                If IsNumeric(temp) Then
                    Return DateAdd(DateInterval.Day, CInt(temp), ReceivedDate)
                Else
                    ' Used when the last word is not a number, e.g. "30 days", where the first
                    ' word "30" gives 30 days. Math.Max turns a missing space (-1) into 0, so a
                    ' single word such as "COD" yields an empty string, fails IsNumeric, and
                    ' returns ReceivedDate.
                    temp = func.Substring(0, Math.Max(func.IndexOf(" "), 0)).Trim
                    If IsNumeric(temp) Then
                        Return DateAdd(DateInterval.Day, CInt(temp), ReceivedDate)
                    Else
                        Return ReceivedDate
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

    ''' <summary>
    ''' Builds the next invoice number in the form clientCode-year-NNNN. Without a client code it is
    ''' year-NNNN, since the hyphen after the code is added only when the code is non-empty. The
    ''' numeric part is one more than the largest suffix already stored for the same prefix.
    ''' </summary>
    Private Function GetMaintenanceCompanyInvoiceNumber(ByVal clientCode As String, ByVal invDate As Date) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem",
                     {clientCode, invDate}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim id As String = "0001"
            Dim eMsg As String = ""
            Dim tmpLong As Integer = 1
            Dim len As Integer = 1
            Dim lead As String = ""
            Dim sSQL As String = ""


            ' For each invoice matching the prefix, the query strips the prefix, converts the
            ' remainder to int and takes MAX + 1. ISNULL makes it 0 + 1 = 1 when none exist. With
            ' "ABC-<year>-0007" and "ABC-<year>-0012" stored, the result is 13. Single quotes in
            ' the client code are doubled so it stays inside the SQL string literal.
            sSQL = "SELECT ISNULL(MAX(CONVERT(int, REPLACE(InvoiceNumber, '" & Replace(clientCode, "'", "''") &
                     IIf(clientCode <> "", "-", "") & invDate.Year & "-" & "', ''))), 0) + 1 " &
                     "FROM MaintenanceCompanyInvoices " &
                     "WHERE InvoiceNumber LIKE '" & Replace(clientCode, "'", "''") &
                     IIf(clientCode <> "", "-", "") & invDate.Year & "-" & "%'"
            DT.SelectScalarInteger(sSQL, tmpLong, eMsg)
            ' A database error is raised as an exception, so it goes through the Catch below, is
            ' logged as a fault and reaches the caller instead of producing a number.
            If eMsg <> "" Then
                Throw New Exception(eMsg)
            End If

            len = tmpLong.ToString.Length
            id = tmpLong.ToString

            ' Pads to four digits: the loop runs 4 - len times, so 13 (len 2) gets "00" and
            ' becomes "0013". Values of 10000 or more are used at their full length with no
            ' padding.
            If len < 4 Then
                For i As Integer = 0 To 3 - len
                    lead = lead & "0"
                Next
            End If

            ' The prefix here is built the same way as in the query, so the next call's LIKE
            ' pattern matches the number returned now.
            Return clientCode & IIf(clientCode <> "", "-", "") & invDate.Year & "-" & lead & id

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

#End Region

#Region " Estimated Cost "

    Private Sub txtEstimatedCost_Leave(sender As Object, e As EventArgs) Handles txtEstimatedCost.Leave
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem",
                     {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The field is rewritten as currency with a "$" symbol each time focus leaves it, so
            ' typed values are shown in formatted form after editing.
            txtEstimatedCost.Text = Functions.FormatCurrency(txtEstimatedCost.Text, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub


#End Region

#Region " Template Grid "

    Private Sub dgTM_DoubleClick(sender As Object, e As EventArgs) Handles dgTM.DoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem",
                     {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' A double-click runs the same handler as the toolbar edit button, but only when a row
            ' is selected.
            If dgTM.SelectedRows.Count > 0 Then
                tsbTMEdit.PerformClick()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    Private Sub dgTM_SelectionChanged(sender As Object, e As EventArgs) Handles dgTM.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem",
                     {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Edit and delete are enabled only while at least one grid row is selected, matching
            ' the guard in the double-click handler.
            tsbTMEdit.Enabled = dgTM.SelectedRows.Count > 0
            tsbTMDelete.Enabled = dgTM.SelectedRows.Count > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

#End Region

#Region "Locations"

    Private Sub cboLocations_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLocations.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem",
                     {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim eMsg As String = ""
            ' Any selected item that is not a TaxType is treated as the request to add a location.
            ' Selecting an existing location therefore does nothing here.
            If cboLocations.SelectedItem IsNot Nothing AndAlso Not TypeOf cboLocations.SelectedItem Is TaxType Then
                ' InputBox returns an empty string on cancel or blank input, which skips the whole
                ' add.
                Dim newloc = InputBox("Please enter the new location", "Enter New Location")
                Dim newlocname = ""
                If newloc <> "" Then
                    ' The scan stops before the last item in the list. It compares the trimmed
                    ' input with each existing TaxType's Location exactly, so names that differ
                    ' only in case are not reported as duplicates.
                    For i = 0 To cboLocations.Items.Count - 2
                        If TypeOf cboLocations.Items(i) Is TaxType Then
                            If newloc.Trim = DirectCast(cboLocations.Items(i), TaxType).Location Then
                                MsgBox("This location already exists.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Location")
                                Exit Sub
                            End If
                        End If
                    Next
                    newlocname = newloc.Trim
                    Dim taxrate = InputBox("Please enter the Sales Tax rate for this new location", "Enter Sales Tax Rate")
                    ' A non-numeric rate, including an empty one from a cancelled prompt, stops
                    ' the add before anything is saved, so the location name entered earlier is
                    ' dropped.
                    If Not IsNumeric(taxrate.Trim) Then
                        MsgBox("Please enter a numeric Sales Tax rate.", MsgBoxStyle.Exclamation, "Invalid Sales Tax Rate")
                        Exit Sub
                    End If
                    Dim myTaxType As New TaxType
                    myTaxType.Location = newlocname
                    myTaxType.SalesTax = CDec(taxrate.Trim)
                    myTaxType.Save(eMsg)

                    ' The new name is passed to LoadLocations after saving so the list is rebuilt
                    ' with the new location in it.
                    LoadLocations(newlocname)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub
#End Region

#Region " Invoices "

    Private Sub tsbViewInvoices_Click(sender As Object, e As EventArgs) Handles tsbViewInvoices.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem",
                     {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The viewer is opened modally for the current problem's ID, and Using disposes it
            ' once it closes.
            Using v = New frmViewMCInvoices(curProblem.ProblemID, 0)
                v.ShowDialog()
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

#End Region


#Region "Schedule"

    Private Sub chkRecurring_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecurring.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem",
                     {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The recurring-schedule panel can be edited only while the recurring box is checked.
            Panel14.Enabled = chkRecurring.Checked
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    Private Sub LoadRecCategories()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim eMsg As String = ""
            Dim ds As DataSet
            Dim Sqlstr As String
            Dim curListItem As ListItem
            ds = New DataSet

            Sqlstr = ""

            cboRecCategories.Items.Clear()

            curListItem = New ListItem("<add new>", -1)
            cboRecCategories.Items.Add(curListItem)

            curListItem = New ListItem("<none>", 0)
            cboRecCategories.Items.Add(curListItem)

            Sqlstr = "EXEC LoadRecurringWOCategories"

            ' If the procedure call fails, the list keeps only the two fixed entries.
            If DT.SelectFill(Sqlstr, "C", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("C").Rows
                    curListItem = New ListItem(xNullFunctions.sNull(dr("Category"), 0, True),
                                               xNullFunctions.iNull(dr("CategoryID"), 0, True))
                    cboRecCategories.Items.Add(curListItem)
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the four schedule fields of curProblem into the dialog and copies them back only when
    ''' the dialog returns OK, so Cancel leaves the problem unchanged. The values are updated on
    ''' curProblem in memory only; nothing is saved here.
    ''' </summary>
    Private Sub btnSchedule_Click(sender As Object, e As EventArgs) Handles btnSchedule.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem",
                     {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim f = New frmSetSchedule
            f.Frequency = curProblem.SchFrequency
            f.StartDate = curProblem.SchStartDate
            f.EndType = curProblem.SchEndType
            f.EndDate = curProblem.SchEndDate

            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                With f
                    curProblem.SchFrequency = .Frequency
                    curProblem.SchStartDate = .StartDate
                    curProblem.SchEndType = .EndType
                    curProblem.SchEndDate = .EndDate
                End With
            End If
            f.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                sw.ElapsedMilliseconds,
                                                "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

#End Region

End Class
