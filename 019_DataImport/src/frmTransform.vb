' Lets the user define, for one destination column, how each of its source columns is transformed,
' then store the result back on that column. The constructor fills the input list and builds a
' working list of transform copies. Each selection change saves the controls into the current
' transform (mTR), clears the form and loads or creates the transform for the newly selected
' source column. The test buttons push the controls into mTR before opening a preview over mDT.
' Only Save writes the working list and the complete-output format back to mCol.
Imports CommonClasses
Imports SharedObjects
Public Class frmTransform
    ''' <summary>
    ''' The destination column being edited, and the value the Col property returns.
    ''' </summary>
    Private mCol As Column
    ''' <summary>
    ''' Transform bound to the controls right now; Nothing until the first selection, and swapped on
    ''' each selection change.
    ''' </summary>
    Private mTR As Transform
    ''' <summary>
    ''' Table handed to the test dialogs as sample data.
    ''' </summary>
    Private mDT As DataTable
    ''' <summary>
    ''' Working list of transforms, at most one per input column, edited in place until Save.
    ''' </summary>
    Private mTransforms As New ArrayList

    ''' <summary>
    ''' Expects col to have at least one source column, since the SelectedIndex = 0 step below needs
    ''' an item to select.
    ''' </summary>
    Public Sub New(ByVal col As Column, ByVal dt As DataTable)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        mCol = col
        Dim c As Column
        For Each c In mCol.SourceCols
            Me.lstInputColumns.Items.Add(c)
        Next
        mDT = dt
        mTransforms = New ArrayList
        Me.lstInputColumns.SelectedIndex = -1
        ' The form edits Copy results, so Cancel leaves col.DestinationTransforms as it was.
        For Each t As Transform In col.DestinationTransforms
            mTransforms.Add(t.Copy)
        Next
        ' Keeps only the first transform found for each input column, in list order, matching by
        ' reference. Transforms whose source is not in the list are dropped. For example, two
        ' transforms on column A and none on B leave a list holding just the first A transform.
        Dim a As New ArrayList
        For Each c In Me.lstInputColumns.Items
            For Each t As Transform In mTransforms
                If t.SourceCol Is c Then
                    a.Add(t)
                    Exit For
                End If
            Next
        Next
        mTransforms = a
        ' This change fires lstInputColumns_SelectedIndexChanged, which loads the first column's
        ' transform. mTransforms must already be filtered here, because the handler searches it.
        Me.lstInputColumns.SelectedIndex = 0
    End Sub

    Private Sub ndSectionCount_KeyPress(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles ndCharacterCount.KeyPress, ndSectionCount.KeyPress, _
                ndSelectionNumber.KeyPress, ndStartIndex.KeyPress
        ' Non-digit keys are swallowed, so the numeric boxes accept only digits typed in.
        If IsNumeric(e.KeyChar) Then
            Dim nd As ControlsLib.DJNumericUpDown = CType(sender, ControlsLib.DJNumericUpDown)
            Dim i As Integer = AlmeVo.xNullFunctions.iNull(e.KeyChar, 0, True)
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the chosen section within the section count: lowering ndSectionCount to 3 caps
    ''' ndSelectionNumber at 3.
    ''' </summary>
    Private Sub ndSectionCount_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ndSectionCount.ValueChanged
        'modify ndSelectionNumber max value based on ndSectionCount.value
        Me.ndSelectionNumber.Minimum = 1
        Me.ndSelectionNumber.Maximum = ndSectionCount.Value
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim f As New frmRegExHelp
        f.ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim f As New frmOutPutHelp
        f.ShowDialog()
    End Sub

    Public ReadOnly Property Col() As Column
        Get
            Return mCol
        End Get
    End Property

    ''' <summary>
    ''' Order matters here: save the old transform, clear, find or create the new one, then load it
    ''' into the controls.
    ''' </summary>
    Private Sub lstInputColumns_SelectedIndexChanged(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles lstInputColumns.SelectedIndexChanged
        If mTR IsNot Nothing Then
            'save the values
            SetTransformProperties()
        End If
        ' Cleared so that a fresh transform is made when no match exists for the selected column.
        mTR = Nothing
        ClearForm()
        If Me.lstInputColumns.SelectedItem IsNot Nothing Then
            'then try and load what's there
            For Each t As Transform In mTransforms
                If t.SourceCol Is Me.lstInputColumns.SelectedItem And
                    t.DestCol Is mCol Then
                    mTR = t
                    Exit For
                End If
            Next
            If mTR Is Nothing Then 'Then There's Nothing There, Create New
                mTR = New Transform
                mTR.SourceCol = CType(Me.lstInputColumns.SelectedItem, Column)
                mTR.DestCol = mCol
            End If
            ' A transform created here joins the working list at once, so Save stores one for
            ' every column the user visited.
            If Not mTransforms.Contains(mTR) Then mTransforms.Add(mTR)
        End If

        LoadTransform()
        ' With no stored format, the default joins each input column's text plus "_Output" with no
        ' separator: columns A and B give "A_OutputB_Output".
        If txtCompletedOutput.Text = "" Then
            If mCol.TransformCompleteOutput = "" Then
                'Then Enter it
                For Each c As Column In lstInputColumns.Items
                    txtCompletedOutput.Text &= c.ToString & "_Output"
                Next
            Else
                txtCompletedOutput.Text = mCol.TransformCompleteOutput
            End If
        End If
    End Sub

    ''' <summary>
    ''' Relies on ClearForm having reset every control first, since each case only sets the fields
    ''' its type uses.
    ''' </summary>
    Private Sub LoadTransform()
        Try
            If mTR IsNot Nothing Then
                'load the properties of the transform
                Select Case mTR.TransformType
                    Case Globals.TransformTypes.NoTransform
                        Me.rdoComplete.Checked = True
                    Case Globals.TransformTypes.SplitByDelimiter
                        Me.rdoPartialByDelimiter.Checked = True
                        Me.txtDelimiter.Text = mTR.Delimiter
                        ' Section count is set before the selection number so the
                        ' ndSectionCount_ValueChanged handler raises the maximum first. With a
                        ' stored count of 5 and section 4, the reverse order would assign 4 while
                        ' the maximum could still be 1.
                        Me.ndSectionCount.Value = mTR.SectionCount
                        Me.ndSelectionNumber.Value = mTR.UseSectionNumber
                    Case Globals.TransformTypes.SplitByPosition
                        Me.rdoSplitDataByPosition.Checked = True
                        Me.ndStartIndex.Value = mTR.StartIndex
                        Me.ndCharacterCount.Value = mTR.CharacterCount
                    Case Globals.TransformTypes.Regex
                        Me.rdoSplitAsRegex.Checked = True
                        Me.txtRegEx.Text = mTR.RegExExpression
                        Me.txtOutput.Text = mTR.OutputFormat
                    Case Globals.TransformTypes.SplitAsDate
                        Me.rdoDate.Checked = True
                        ' A stored index outside the control's range makes the Value assignment
                        ' throw. The control then falls back to its minimum instead of abandoning
                        ' the load.
                        Try
                            Me.ndMonthIndex.Value = mTR.MonthIndex
                        Catch ex As Exception
                            Me.ndMonthIndex.Value = Me.ndMonthIndex.Minimum
                        End Try
                        Try
                            Me.ndDayIndex.Value = mTR.DayIndex
                        Catch ex As Exception
                            Me.ndDayIndex.Value = Me.ndDayIndex.Minimum
                        End Try
                        Try
                            Me.ndYearIndex.Value = mTR.YearIndex
                        Catch ex As Exception
                            Me.ndYearIndex.Value = Me.ndYearIndex.Minimum
                        End Try
                        Me.chkFourDigitYear.Checked = mTR.FourDigitYear
                End Select
                ' When InsertDecimals is false the decimal controls keep the values ClearForm gave
                ' them.
                If mTR.InsertDecimals = True Then
                    Me.chkAddDecimals.Checked = True
                    Me.ndDecimalPlaces.Value = mTR.DecimalPlaces
                End If
            End If
            ' A stored complete-output format fills the box only while the box is empty.
            If mCol.TransformCompleteOutput <> "" AndAlso Me.txtCompletedOutput.Text = "" Then
                Me.txtCompletedOutput.Text = mCol.TransformCompleteOutput
            End If

            If Me.txtCompletedOutput.Text = "" Then
                If mCol.TransformCompleteOutput = "" Then
                    'Then Enter it
                    For Each c As Column In lstInputColumns.Items
                        txtCompletedOutput.Text &= c.ToString & "_Output"
                    Next
                Else
                    txtCompletedOutput.Text = mCol.TransformCompleteOutput
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the button losing the check and the one gaining it. Only the
    ''' checked sender acts: it disables every option control, then enables the set its transform
    ''' type uses. The decimal controls are not touched here.
    ''' </summary>
    Private Sub rdoComplete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSplitAsRegex.CheckedChanged, _
    rdoSplitDataByPosition.CheckedChanged, rdoPartialByDelimiter.CheckedChanged, rdoComplete.CheckedChanged, rdoDate.CheckedChanged
        Dim rdo As RadioButton = CType(sender, RadioButton)
        If rdo.Checked = True Then
            'disable everything 
            Me.txtDelimiter.Enabled = False
            Me.txtOutput.Enabled = False
            Me.txtRegEx.Enabled = False
            Me.ndCharacterCount.Enabled = False
            Me.ndSectionCount.Enabled = False
            Me.ndSelectionNumber.Enabled = False
            Me.ndStartIndex.Enabled = False
            Me.ndMonthIndex.Enabled = False
            Me.ndDayIndex.Enabled = False
            Me.ndYearIndex.Enabled = False
            Me.chkFourDigitYear.Enabled = False
            If rdo Is Me.rdoComplete Then
                'Then we know it's transform not to be performed, leave data as is
            ElseIf rdo Is Me.rdoPartialByDelimiter Then
                Me.txtDelimiter.Enabled = True
                Me.ndSectionCount.Enabled = True
                Me.ndSelectionNumber.Enabled = True
            ElseIf rdo Is Me.rdoSplitAsRegex Then
                Me.txtRegEx.Enabled = True
                Me.txtOutput.Enabled = True
            ElseIf rdo Is Me.rdoSplitDataByPosition Then
                Me.ndStartIndex.Enabled = True
                Me.ndCharacterCount.Enabled = True
            ElseIf rdo Is Me.rdoDate Then
                Me.ndMonthIndex.Enabled = True
                Me.ndDayIndex.Enabled = True
                Me.ndYearIndex.Enabled = True
                Me.chkFourDigitYear.Enabled = True
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            'need to gather all the info
            'need to create a transform part
            'and once done then add the transform to mCol.Transform
            If mTR Is Nothing Then
                MsgBox("Critical Error.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
            ' Captures the on-screen values into the current transform before the list is handed
            ' over.
            SetTransformProperties()
            'std things
            mTR.DestCol = mCol
            mTR.SourceCol = CType(lstInputColumns.SelectedItem, Column)
            'now save that back in mCol.Transform
            mCol.DestinationTransforms = mTransforms
            mCol.TransformCompleteOutput = Me.txtCompletedOutput.Text
            ' Setting DialogResult closes the modal form and reports OK to the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every control into mTR whatever type is selected, so fields of other types keep the
    ''' form's cleared or loaded values. The type is assigned after Reset. When no radio button is
    ''' checked, TransformType keeps its previous value.
    ''' </summary>
    Private Sub SetTransformProperties()
        mTR.CharacterCount = Convert.ToInt32(ndCharacterCount.Value)
        mTR.Delimiter = txtDelimiter.Text
        mTR.OutputFormat = txtOutput.Text
        mTR.RegExExpression = txtRegEx.Text
        mTR.SectionCount = Convert.ToInt32(ndSectionCount.Value)
        mTR.StartIndex = Convert.ToInt32(ndStartIndex.Value)
        mTR.UseSectionNumber = Convert.ToInt32(ndSelectionNumber.Value)
        mTR.MonthIndex = Convert.ToInt32(ndMonthIndex.Value)
        mTR.DayIndex = Convert.ToInt32(ndDayIndex.Value)
        mTR.YearIndex = Convert.ToInt32(ndYearIndex.Value)
        mTR.FourDigitYear = Me.chkFourDigitYear.Checked
        mTR.InsertDecimals = Me.chkAddDecimals.Checked
        mTR.DecimalPlaces = Convert.ToInt32(Me.ndDecimalPlaces.Value)
        mTR.Reset()
        'figure out which option they picked
        If rdoComplete.Checked Then
            mTR.TransformType = Globals.TransformTypes.NoTransform
        ElseIf rdoPartialByDelimiter.Checked Then
            mTR.TransformType = Globals.TransformTypes.SplitByDelimiter
        ElseIf rdoSplitAsRegex.Checked Then
            mTR.TransformType = Globals.TransformTypes.Regex
        ElseIf rdoSplitDataByPosition.Checked Then
            mTR.TransformType = Globals.TransformTypes.SplitByPosition
        ElseIf rdoDate.Checked Then
            mTR.TransformType = Globals.TransformTypes.SplitAsDate
        End If
    End Sub

    ''' <summary>
    ''' Section count is reset before the selection number: its ValueChanged handler lowers the
    ''' selection maximum, and DoEvents lets pending messages run before the dependent values are
    ''' set.
    ''' </summary>
    Private Sub ClearForm()
        'start with things that will change min values
        Me.ndCharacterCount.Value = Me.ndCharacterCount.Minimum
        Me.txtDelimiter.Text = ""
        Me.txtOutput.Text = ""
        Me.txtRegEx.Text = ""
        Me.ndSectionCount.Value = Me.ndSectionCount.Minimum
        Me.ndStartIndex.Value = Me.ndStartIndex.Minimum
        Application.DoEvents()

        Me.ndSelectionNumber.Value = Me.ndSelectionNumber.Minimum
        Me.ndMonthIndex.Value = Me.ndMonthIndex.Minimum
        Me.ndDayIndex.Value = Me.ndDayIndex.Minimum
        Me.ndYearIndex.Value = Me.ndYearIndex.Minimum
        Me.chkFourDigitYear.Checked = False
        ' Unchecking also fires chkAddDecimals_CheckedChanged, which disables ndDecimalPlaces and
        ' returns it to its minimum.
        Me.chkAddDecimals.Checked = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Leaves mCol untouched, since edits went only to the working list.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Previews just the current transform against its own source column in mDT, after saving the
    ''' controls into it.
    ''' </summary>
    Private Sub btnTestTransform_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestTransform.Click
        Try
            If mTR IsNot Nothing Then
                'save the values
                SetTransformProperties()
                Dim f As New frmTestTransform(Me.mDT, Me.mTR.SourceCol.SystemColName, mTR)
                f.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Previews the combined result: every working transform with its source column name, both
    ''' lists built in the same order, plus the complete-output format text.
    ''' </summary>
    Private Sub btnTestComplete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestComplete.Click
        Try
            If mTR IsNot Nothing Then
                'save the values
                SetTransformProperties()
                'trying to test entire thing
                Dim sArr As New ArrayList
                Dim aTrans As New ArrayList
                For Each t As Transform In mTransforms
                    sArr.Add(t.SourceCol.SystemColName)
                    aTrans.Add(t)
                Next
                Dim d As New frmTestTransform(Me.mDT, sArr, aTrans, txtCompletedOutput.Text)
                d.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Turning decimals off also returns the place count to its minimum, so SetTransformProperties
    ''' stores that minimum.
    ''' </summary>
    Private Sub chkAddDecimals_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddDecimals.CheckedChanged
        If Me.chkAddDecimals.Checked Then
            Me.ndDecimalPlaces.Enabled = True
        Else
            Me.ndDecimalPlaces.Enabled = False
            Me.ndDecimalPlaces.Value = Me.ndDecimalPlaces.Minimum
        End If
    End Sub

    ''' <summary>
    ''' Repaints the gradient over the whole client area on every Paint event.
    ''' </summary>
    Private Sub frmTransform_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
