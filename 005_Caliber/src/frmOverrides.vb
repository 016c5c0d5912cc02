''' <summary>
''' Shows a dialog for overriding one stage of a notification process: the stage can be skipped,
''' changed or inserted, with a template, follow-up days and a fine. The constructor stores the
''' process, client ID and an optional existing override. Load first fills the stage list, loading
''' stages if the list is empty, then loads the templates and selects the first stage. Selecting a
''' stage copies that stage's defaults into the controls. When an override was passed, its values
''' are applied after that, so they replace the defaults. Save and Cancel only set DialogResult, and
''' the caller reads the choices back through the read-only properties.
''' </summary>
Public Class frmOverrides
    Public Sub New(ByRef np As Common_Objects.NotificationProcess, ByVal cID As Integer, ByVal kbID As Integer, Optional ByRef kbovr As Common_Objects.KBItemProcessOverride = Nothing)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        curProcess = np
        ClientID = cID
        KBItemID = kbID
        kbOverride = kbovr
    End Sub

    Private curProcess As Common_Objects.NotificationProcess
    Private ClientID As Integer
    Private KBItemID As Integer
    ''' <summary>
    ''' Nothing means a new override is being added, and a value means an existing one is being
    ''' edited.
    ''' </summary>
    Private kbOverride As Common_Objects.KBItemProcessOverride

    Private Sub frmOverrides_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' If the process or its Stages collection is Nothing, the form stays unfilled.
        If Not curProcess Is Nothing Then
            If Not curProcess.Stages Is Nothing Then
                If curProcess.Stages.Count = 0 Then
                    curProcess.LoadStages()
                End If

                cboStages.Items.Clear()

                For Each ns As Common_Objects.NotificationStage In curProcess.Stages
                    cboStages.Items.Add(ns)
                Next

                ' Templates must be loaded before a stage is selected, because the selection
                ' handler looks up the stage's template in cboTemplates.
                LoadTemplates()

                If cboStages.Items.Count > 0 Then
                    cboStages.SelectedIndex = 0
                End If

                If Not kbOverride Is Nothing Then
                    'Load the override data into the form.  This is typically when the user wants to edit rather than add
                    For i As Integer = 0 To cboStages.Items.Count - 1
                        ' Stages are matched by StageID, and if none matches, the first stage
                        ' stays selected.
                        If CType(cboStages.Items(i), Common_Objects.NotificationStage).StageID = kbOverride.StageID Then
                            cboStages.SelectedIndex = i
                            Exit For
                        End If
                    Next

                    ' If ActionType is none of these three values, no radio button is set here.
                    Select Case kbOverride.ActionType
                        Case Common_Objects.KBItemProcessOverride.OverrideActions.Skip
                            rSkip.Checked = True
                        Case Common_Objects.KBItemProcessOverride.OverrideActions.Change
                            rChange.Checked = True
                        Case Common_Objects.KBItemProcessOverride.OverrideActions.Insert
                            rInsert.Checked = True
                    End Select

                    ' The stored InsertWhere is used directly as a list index, which matches the
                    ' InsertWhere property returning SelectedIndex.
                    cboInsertWhere.SelectedIndex = kbOverride.InsertWhere


                    ' If the override's template is not in the list, the template chosen by the
                    ' stage handler stays selected.
                    For i As Integer = 0 To cboTemplates.Items.Count - 1
                        If CType(cboTemplates.Items(i), Common_Objects.ListItem).Value = kbOverride.TemplateID Then
                            cboTemplates.SelectedIndex = i
                            Exit For
                        End If
                    Next

                    nudFollowUp.Value = kbOverride.FollowUpDays
                    ' Unlike the stage handler, this assigns the amount without two-decimal
                    ' formatting.
                    txtFine.Text = kbOverride.FineAmount
                    chkAssess.Checked = kbOverride.AssessFine
                End If
            End If
        End If
    End Sub

    Private Sub ResetForm()
        ClearForm()
    End Sub

    ''' <summary>
    ''' Restores the defaults: Change, the first insert position, the first template entry (the
    ''' blank placeholder once templates are loaded), zero days, an empty fine and an unchecked
    ''' assess box.
    ''' </summary>
    Private Sub ClearForm()
        rChange.Checked = True
        cboInsertWhere.SelectedIndex = 0
        If cboTemplates.Items.Count > 0 Then
            cboTemplates.SelectedIndex = 0
        End If

        nudFollowUp.Value = 0
        txtFine.Text = ""
        chkAssess.Checked = False
    End Sub

    Private Sub LoadTemplates()
        Dim ds As DataSet = New DataSet()
        Dim strErr As String = ""
        Dim sql As String = ""


        ' The first argument of LoadTemplatesForClient is fixed at 0, and the second is the client
        ' ID passed through iNull with 1 as its default argument.
        sql = "EXEC LoadTemplatesForClient 0, " & CInt(AlmeVo.xNullFunctions.iNull(ClientID, 1, True))

        Globals.DT.SelectFill(sql, "Templates", ds, strErr)

        cboTemplates.Items.Clear()
        ' The blank entry with value 0 is added before the error check, so index 0 is always this
        ' placeholder, and TemplateID treats it as "use the stage's template".
        cboTemplates.Items.Add(New Common_Objects.ListItem("", 0))

        ' On error, only the placeholder remains after the message.
        If strErr <> "" Then
            MsgBox(strErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        For Each dr As DataRow In ds.Tables("Templates").Rows
            Dim li As Common_Objects.ListItem = New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(dr("Name"), , True), AlmeVo.xNullFunctions.iNull(dr("TemplateID"), , True))

            cboTemplates.Items.Add(li)
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cboStages_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStages.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, so the cast below would have no stage to
        ' read.
        If cboStages.SelectedIndex >= 0 Then
            Dim curStage As Common_Objects.NotificationStage = CType(cboStages.SelectedItem, Common_Objects.NotificationStage)

            For i As Integer = 0 To cboTemplates.Items.Count - 1
                If CType(cboTemplates.Items(i), Common_Objects.ListItem).Value = curStage.TemplateID Then
                    cboTemplates.SelectedIndex = i
                    Exit For
                End If
            Next

            nudFollowUp.Value = curStage.FollowUpDays
            ' Shows the fine with two decimals, so an amount of 5 appears as "5.00".
            txtFine.Text = Format(curStage.FineAmount, "0.00")
            chkAssess.Checked = curStage.AssessFine
        End If
    End Sub

    ''' <summary>
    ''' All three radio buttons share this handler. Skip disables the detail group, and the insert
    ''' position is enabled only for Insert.
    ''' </summary>
    Private Sub rSkip_CheckedChanged(sender As Object, e As EventArgs) Handles rSkip.CheckedChanged, rInsert.CheckedChanged, rChange.CheckedChanged
        GroupBox1.Enabled = Not rSkip.Checked
        cboInsertWhere.Enabled = rInsert.Checked
    End Sub

    Public ReadOnly Property Change As Boolean
        Get
            Return rChange.Checked
        End Get
    End Property

    Public ReadOnly Property Skip As Boolean
        Get
            Return rSkip.Checked
        End Get
    End Property

    Public ReadOnly Property Insert As Boolean
        Get
            Return rInsert.Checked
        End Get
    End Property

    Public ReadOnly Property AssessFine As Boolean
        Get
            Return chkAssess.Checked
        End Get
    End Property

    Public ReadOnly Property InsertWhere As Integer
        Get
            ' Returns -1 when no insert position is selected.
            Return cboInsertWhere.SelectedIndex
        End Get
    End Property

    Public ReadOnly Property FineText As String
        Get
            ' Returns the raw text, which is not parsed or validated here.
            Return txtFine.Text
        End Get
    End Property

    Public ReadOnly Property FollowUpDays As Integer
        Get
            ' The control's Decimal value is converted to Integer, which rounds any fraction.
            Return nudFollowUp.Value
        End Get
    End Property

    Public ReadOnly Property NotifStage As Common_Objects.NotificationStage
        Get
            If Not cboStages.SelectedItem Is Nothing Then
                Return TryCast(cboStages.SelectedItem, Common_Objects.NotificationStage)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SelTemplate As Common_Objects.ListItem
        Get
            Return TryCast(cboTemplates.SelectedItem, Common_Objects.ListItem)
        End Get
    End Property

    Public ReadOnly Property TemplateID As Integer
        Get
            ' Index 0 is the blank placeholder, so the stage's own template is used instead. For
            ' example, with the blank entry chosen and a stage whose TemplateID is 12, the result
            ' is 12. A stage must be selected for this fallback.
            If cboTemplates.SelectedIndex > 0 Then
                Return CType(cboTemplates.SelectedItem, Common_Objects.ListItem).Value
            Else
                Return CType(cboStages.SelectedItem, Common_Objects.NotificationStage).TemplateID
            End If
        End Get
    End Property

    Public ReadOnly Property TemplateText As String
        Get
            ' Uses the same fallback as TemplateID, returning the stage's TemplateName when the
            ' placeholder is chosen.
            If cboTemplates.SelectedIndex > 0 Then
                Return CType(cboTemplates.SelectedItem, Common_Objects.ListItem).Text
            Else
                Return CType(cboStages.SelectedItem, Common_Objects.NotificationStage).TemplateName
            End If
        End Get
    End Property

    Private Sub frmOverrides_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Repaints the gradient background across the whole client area on each paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
