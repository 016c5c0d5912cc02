' Runs a modal dialog that shows one delinquency stage's options (fees, letter, statement, coupon,
' manual-only flag) and lets the user confirm or cancel them before the stage is posted. The
' constructor checks the stored manual status, stores the stage and calls LoadForm, which fills
' the template list, the check boxes and the fee rows from the stage. Check-box and grid handlers
' keep the controls in step with each other while the dialog is open. btnPost_Click writes the
' chosen settings and the checked fees back into the stage and closes with OK; callers then read
' ManualDelinqStage and ManualOnly.
Imports ControlsLib
Imports CaliberData
Imports SharedObjects
Imports System.Windows.Forms

Public Class frmManualDelinquencyOptions
    ''' <summary>
    ''' Stage being edited; read by LoadForm and overwritten by btnPost_Click, so it must be
    ''' assigned before LoadForm runs.
    ''' </summary>
    Private mds As Common_Objects.DelinquencyStage
    ''' <summary>
    ''' Client whose letter templates are listed; set in the constructor before LoadForm so
    ''' LoadTemplates can use it.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Set while dgFees_CellEndEdit recalculates chkAssessFees from the grid, so
    ''' chkAssessFees_CheckedChanged does not push the new state back onto every row.
    ''' </summary>
    Private bLoadingFees As Boolean = False

    Public Sub New(ds As Common_Objects.DelinquencyStage, manualCheckbox As Boolean, iClientID As Integer)

        ' This call is required by the designer.
        InitializeComponent()


        Me.Icon = SharedObjects.Globals.Favicon
        dgFees.AllowUserToEditRows = True
        mClientID = iClientID

        ' The manual-only box is shown only when the caller asks for it; it starts checked and
        ' keeps that value if the stored status cannot be read.
        If manualCheckbox Then
            chkManualOnly.Visible = True
            chkManualOnly.Checked = True
            Dim tempManualID As Boolean = True
            Dim tempMessage As String = ""
            If Me.getDelinquencyManualStatus(ds.StageID, iClientID, tempManualID, tempMessage) Then
                chkManualOnly.Checked = tempManualID
            End If
        Else
            chkManualOnly.Visible = False
        End If

        ' Add any initialization after the InitializeComponent() call.
        mds = ds
        ' LoadForm reads mds, so this call has to come after the assignment above.
        LoadForm()
        dgFees.SetProperties()
    End Sub

    Private Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Templates are loaded first because the matching template is selected from the
            ' combo's items further down.
            LoadTemplates()

            ' Setting these boxes raises their CheckedChanged handlers when the value actually
            ' changes, so the coupon box and the template combo are enabled or disabled to match
            ' the stage.
            chkAssessFees.Checked = mds.AssessFine
            chkPrintLetter.Checked = mds.SendLetter
            chkPrintStatement.Checked = mds.SendStatement
            chkIncludeCoupon.Checked = mds.IncludeCoupon

            dgFees.Rows.Clear()
            Dim df As Common_Objects.DelinquencyFee
            ' Only fees flagged Included get a grid row; each row's Tag holds its fee object,
            ' which btnPost_Click and the amount-cell handler read back.
            For Each df In mds.DelinquencyFees
                If df.Included Then
                    Dim rw As New DJDataGridViewRow
                    rw.CreateCells(dgFees, LoadFeeInDG(df))
                    rw.Tag = df
                End If
            Next

            ' The stage's AssessFine value is replaced here by whether the grid has any rows.
            ' bLoadingFees is False, so the change also sets every row's include cell and the
            ' column header tag through chkAssessFees_CheckedChanged.
            If dgFees.AllRows.Count > 0 Then
                chkAssessFees.Checked = True
            Else
                chkAssessFees.Checked = False
            End If
            ' Selects the template whose ID matches the stage. If none matches, nothing is
            ' selected, and posting with Print Letter checked will ask whether to continue without
            ' a letter.
            For Each cbo As ComboObj In cmbTemplates.Items
                If cbo.ID = mds.TemplateID Then
                    cmbTemplates.SelectedItem = cbo
                    Exit For
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored manual-only flag for a stage and client through the
    ''' LoadDelinquencyStageManualStatus procedure. Returns True and sets bIsManual only when the
    ''' call succeeds; otherwise bIsManual keeps its incoming value.
    ''' </summary>
    Private Function getDelinquencyManualStatus(ByVal iStageID As Integer, ByVal iClientID As Integer, ByRef bIsManual As Boolean, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", New Object() {iStageID, iClientID, bIsManual, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim params As New ArrayList
                params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iStageID, "@StageID", ParameterDirection.Input, 0))
                params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0))

                Dim iStatus As Boolean = False
                Dim oParams() As OleDb.OleDbParameter = DirectCast(params.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
                ' On a False result, erMsg carries the reason and no message is shown.
                If Not Globals.DT.ExecuteSPScalarInteger("[LoadDelinquencyStageManualStatus]", oParams, iStatus, erMsg) Then
                    Return False
                End If
                bIsManual = iStatus
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Function

    ''' <summary>
    ''' Value of the manual-only box; it is meant to be read after the dialog closes.
    ''' </summary>
    Public ReadOnly Property ManualOnly() As Boolean
        Get
            Return chkManualOnly.Checked
        End Get
    End Property
    ''' <summary>
    ''' Fills cmbTemplates with a ComboObj for each row returned by LoadTemplatesForClientShort. The
    ''' first argument, 2, is passed as is and the client ID follows it.
    ''' </summary>
    Private Sub LoadTemplates()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim ds As New DataSet
                Dim erMsg As String = ""
                Dim sql As String = ""
                sql = "EXEC [LoadTemplatesForClientShort] 2, " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True)
                ' If the query fails, the message is shown and the combo stays empty; the form
                ' still opens.
                If Not Globals.DT.SelectFill(sql, "Templates", ds, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If

                For Each row As DataRow In ds.Tables("Templates").Rows
                    ' Null TemplateID or Name values go through iNull and sNull before the item is
                    ' built.
                    Dim cbo As New ComboObj(AlmeVo.xNullFunctions.iNull(row("TemplateID"), 0, True), AlmeVo.xNullFunctions.sNull(row("Name"), 0, True))
                    cmbTemplates.Items.Add(cbo)
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the cell values for one fee row in grid-column order: include flag (always True), fee
    ''' type name, amount text, description. Column 2 is the one that btnPost_Click and the
    ''' amount-cell handler read.
    ''' </summary>
    Private Function LoadFeeInDG(df As Common_Objects.DelinquencyFee) As Object()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", New Object() {df}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim a As New ArrayList
            a.Add(True)
            a.Add(df.FeeTypeName)

            ' Amounts are kept as whole percentages and divided by 100 for FormatPercent. For
            ' example, a percentage fee with Amount 5 shows as 5.00%, and a flat fee of 25 with
            ' PercentageAmount 10 shows as $25.00|10.00%.
            If df.Percentage Then
                a.Add(FormatPercent(Decimal.Divide(df.Amount, 100), 2))
            Else
                If df.PercentageAmount > 0 Then 'if percent amount is greater than zero, there is also a flat amount set and both should be shown
                    a.Add(Functions.FormatCurrency(df.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "|" & FormatPercent(Decimal.Divide(df.PercentageAmount, 100), 2))
                Else
                    a.Add(Functions.FormatCurrency(df.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                End If
            End If

            a.Add(df.Description)

            Return DirectCast(a.ToArray(GetType(Object)), Object())
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Function
    ''' <summary>
    ''' Copies the dialog's choices into mds and closes the dialog with OK. If the user declines to
    ''' continue without a template, the method leaves early with no DialogResult, so the form stays
    ''' open. By then AssessFine and SendLetter have already been written to mds.
    ''' </summary>
    Private Sub btnPost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPost.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            mds.AssessFine = chkAssessFees.Checked
            mds.SendLetter = chkPrintLetter.Checked
            If mds.SendLetter Then
                If cmbTemplates.SelectedItem IsNot Nothing Then
                    mds.TemplateID = CType(cmbTemplates.SelectedItem, ComboObj).ID
                    mds.TemplateName = CType(cmbTemplates.SelectedItem, ComboObj).Text
                Else
                    If MsgBox("Send letter is checked, however no letter template is specified.  Do you wish to continue advancing this process without printing a letter?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                        Exit Try
                    Else
                        mds.SendLetter = False 'override send letter setting if we want to advance without a letter
                    End If
                End If
            Else
                ' With no letter, the template ID is cleared but the template name is left as it
                ' was.
                mds.TemplateID = 0
            End If
            mds.SendStatement = chkPrintStatement.Checked
            mds.IncludeCoupon = chkIncludeCoupon.Checked
            ' The fee list is rebuilt from the grid, so fees that are unchecked or have no row
            ' drop out of the stage.
            mds.DelinquencyFees.Clear()

            Dim ro As DataGridViewRow
            For Each ro In dgFees.AllRows
                'If this is to be processed
                If xNullFunctions.bNull(dgFees.GetCellValue(ro, 0), 0, True) = True Then
                    Dim df As Common_Objects.DelinquencyFee = DirectCast(ro.Tag, Common_Objects.DelinquencyFee)
                    ' Percentage and combined fees are added unchanged, because their column 2
                    ' text is not a single currency value. Flat fees take the edited column 2
                    ' value and are kept only when it is above zero.
                    If df.Percentage Or df.PercentageAmount > 0 Then ' percent can be added to a flat amount
                        mds.DelinquencyFees.Add(df)
                    Else
                        Dim dec As Decimal = xNullFunctions.decNull(dgFees.GetCellValue(ro, 2), 0, True)
                        ' The tagged fee's Amount is updated even when the fee is then left out
                        ' because its value is zero.
                        df.Amount = dec
                        If dec > 0 Then
                            'Add
                            mds.DelinquencyFees.Add(df)
                        End If
                    End If
                End If
            Next
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    Public ReadOnly Property ManualDelinqStage As Common_Objects.DelinquencyStage
        Get
            Return mds
        End Get
    End Property

    ''' <summary>
    ''' Runs on CellValueChanged. For column 2 it turns the text into a formatted currency value;
    ''' for column 0 it sets chkAssessFees to whether any row is still checked.
    ''' </summary>
    Private Sub dgFees_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgFees.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If e.ColumnIndex = 2 Then
                Dim dec As Decimal
                Dim s As String = ""
                s = dgFees.GetCellValue(dgFees.AllRows.Item(e.RowIndex), e.ColumnIndex)
                Try
                    ' Text that cannot be parsed, including an empty cell, falls into the catch.
                    ' The cell is then reset to the tagged fee's stored Amount.
                    dec = Decimal.Parse(s.Replace("$", ""))
                Catch ex As Exception
                    dgFees.SetCellValue(dgFees.AllRows.Item(e.RowIndex), e.ColumnIndex, Functions.FormatCurrency(DirectCast(dgFees.AllRows.Item(e.RowIndex).Tag, Common_Objects.DelinquencyFee).Amount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                    dec = DirectCast(dgFees.AllRows.Item(e.RowIndex).Tag, Common_Objects.DelinquencyFee).Amount
                End Try
                ' The cell is written only when its text differs from the formatted value. Writing
                ' it raises this event again, and the second pass finds the texts equal and stops;
                ' without the check, the handler would keep calling itself.
                If dgFees.GetCellValue(dgFees.AllRows.Item(e.RowIndex), e.ColumnIndex) <> Functions.FormatCurrency(dec, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") Then
                    dgFees.SetCellValue(dgFees.AllRows.Item(e.RowIndex), e.ColumnIndex, Functions.FormatCurrency(dec, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                End If
            ElseIf e.ColumnIndex = 0 Then
                ' The flag stops the Checked changes below from running
                ' chkAssessFees_CheckedChanged, which would overwrite every row's include cell.
                bLoadingFees = True
                chkAssessFees.Checked = False
                For Each ro As DataGridViewRow In dgFees.AllRows
                    If xNullFunctions.bNull(dgFees.GetCellValue(ro, 0), 0, True) = True Then
                        chkAssessFees.Checked = True
                    End If
                Next
                bLoadingFees = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    Private Sub chkPrintStatement_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintStatement.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' A coupon is only possible with a statement, so unchecking the statement also clears
            ' and locks the coupon box.
            If chkPrintStatement.Checked Then
                chkIncludeCoupon.Enabled = True
            Else
                chkIncludeCoupon.Checked = False
                chkIncludeCoupon.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    Private Sub chkPrintLetter_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintLetter.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The template combo can be used only while Print Letter is checked; its selection is
            ' kept while it is disabled.
            If chkPrintLetter.Checked Then
                cmbTemplates.Enabled = True
            Else
                cmbTemplates.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    Private Sub dgFees_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgFees.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    Private Sub chkAssessFees_CheckedChanged(sender As Object, e As EventArgs) Handles chkAssessFees.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Unless the change comes from the grid handler, checking or unchecking Assess Fees
            ' applies the same state to every row's include cell and to the column 0 header tag.
            If Not bLoadingFees Then
                If chkAssessFees.Checked Then
                    For Each ro In dgFees.AllRows
                        dgFees.SetCellValue(ro, 0, True)
                    Next
                Else
                    For Each ro In dgFees.AllRows
                        dgFees.SetCellValue(ro, 0, False)
                    Next
                End If
                dgFees.SetColHeaderTag(0, chkAssessFees.Checked)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    Private Sub frmManualDelinquencyOptions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, 0)
    End Sub
End Class
