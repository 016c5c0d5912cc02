' Provides a modal dialog for editing one architectural workflow step held in an ArcStep object.
' The constructor fills the template, fee type, document and board-approval lists from the
' database first, then LoadForm copies the step's values into the controls and picks the matching
' list entries, so the lists must be loaded before LoadForm runs. Choosing a step type shows the
' one panel that type needs. On save, the input is checked per type, the controls are written back
' onto the same ArcStep, and the step is saved for the client unless saving was skipped; the
' caller then reads the result from ConfiguredStep.
Imports ArcClasses
Imports Common_Objects
Imports AlmeVo

Public Class frmCheckedlistItem
    ''' <summary>
    ''' The step being edited; LoadForm reads it and btnSave_Click writes back onto this same
    ''' instance.
    ''' </summary>
    Private mStep As ArcStep
    ''' <summary>
    ''' When True, btnSave_Click only updates mStep in memory and never calls its Save.
    ''' </summary>
    Private mSkipSave As Boolean = False
    ''' <summary>
    ''' Client passed to ArcStep.Save when the step is saved.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Read by LoadForm to disable the controls, so it must be set before LoadForm is called.
    ''' </summary>
    Private mReadOnly As Boolean = False
    Public Sub New(ByVal asStep As ArcStep, ByVal iClientID As Integer, ByVal bSkipSave As Boolean, ByVal bReadOnly As Boolean)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        mClientID = iClientID
        mStep = asStep
        ' Lookup lists are filled before LoadForm so that LoadForm can select the entries matching
        ' the step's stored IDs.
        LoadTemplates()
        LoadFeeTypes()
        LoadDocuments()
        LoadBoardApprovalOptions()
        mReadOnly = bReadOnly
        LoadForm()
        ' Only btnSave_Click reads this flag, so setting it after LoadForm is harmless.
        mSkipSave = bSkipSave

    End Sub
    Private Sub LoadTypes()
        ' Each entry pairs an ARC_StepTypes value with its label; LoadForm and the save code match
        ' and read the step type through ComboObj.ID.
        cmbStepTypes.Items.Add(New SharedObjects.ComboObj(ARC_StepTypes.Checklist, "Checklist Step"))
        cmbStepTypes.Items.Add(New SharedObjects.ComboObj(ARC_StepTypes.AssessFee, "Assess Fee"))
        cmbStepTypes.Items.Add(New SharedObjects.ComboObj(ARC_StepTypes.BoardApproval, "Board Approval"))
        cmbStepTypes.Items.Add(New SharedObjects.ComboObj(ARC_StepTypes.SendDocument, "Send Document"))
        cmbStepTypes.Items.Add(New SharedObjects.ComboObj(ARC_StepTypes.SendLetter, "Send Letter"))
        cmbStepTypes.Items.Add(New SharedObjects.ComboObj(ARC_StepTypes.SubmitDocument, "Homeowner Document Upload"))
    End Sub
    Private Sub LoadBoardApprovalOptions()
        cmbBoardApprovalOptions.Items.Add(New SharedObjects.ComboObj(ARC_BoardApprovalOptions.AnyBoardMember, "Any Board Member"))
        cmbBoardApprovalOptions.Items.Add(New SharedObjects.ComboObj(ARC_BoardApprovalOptions.ArchitecturalGroupMember, "Architectural Group Member"))
    End Sub
    ''' <summary>
    ''' Fills cmbTemplates with architectural templates as ComboObj(TemplateID, Name). On a query
    ''' error it shows a message and leaves the list empty, so LoadForm then selects no template.
    ''' </summary>
    Private Sub LoadTemplates()
        Try
            Dim ds As New DataSet
            Dim sErr As String = ""
            Dim sSQL As String = ""
            sSQL = "EXEC LoadTemplates " & xNullFunctions.iNull(Common_Objects.Template.TemplateTypes.Architectural)
            If Not Globals.DT.SelectFill(sSQL, "Templates", ds, sErr) Then
                MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            For Each dR As DataRow In ds.Tables("Templates").Rows
                ' A null TemplateID becomes 0.
                Dim oT As New SharedObjects.ComboObj(xNullFunctions.iNull(dR("TemplateID"), 0), xNullFunctions.sNull(dR("Name")))
                cmbTemplates.Items.Add(oT)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Fills cmbDocuments with ArchitecturalDocument objects built from each returned row. On
    ''' failure the list stays empty.
    ''' </summary>
    Private Sub LoadDocuments()
        Try
            Dim ds As New DataSet
            Dim sErr As String = ""
            Dim sSQL As String = ""
            sSQL = "EXEC [Load_ArchitecturalDocs]"
            If Not Globals.DT.SelectFill(sSQL, "Docs", ds, sErr) Then
                MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            For Each dR As DataRow In ds.Tables("Docs").Rows
                Dim oT As New ArchitecturalDocument(dR)
                cmbDocuments.Items.Add(oT)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Fills cmbFeeTypes and reports success, but the constructor goes on with the form either way.
    ''' </summary>
    Private Function LoadFeeTypes() As Boolean
        Try
            Dim ds As New DataSet
            Dim sErr As String = ""

            If Not Globals.DT.SelectFill("EXEC [LoadArchitecturalFeeTypes]", "FT", ds, sErr) Then
                MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If
            For Each dR As DataRow In ds.Tables("FT").Rows
                Dim oT As New ArchitecturalFeeType(dR)
                cmbFeeTypes.Items.Add(oT)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Puts the step's stored values into the controls. The order matters: the step type is
    ''' selected first, and only after that is the stored responsible party applied.
    ''' </summary>
    Private Sub LoadForm()
        ' All five type panels share this one position and overlap;
        ' cmbStepTypes_SelectedIndexChanged makes just one of them visible.
        Dim iLeft As Integer = 12
        Dim iTop As Integer = 340

        pnlBoard.Location = New Point(iLeft, iTop)
        pnlDocument.Location = New Point(iLeft, iTop)
        pnlFees.Location = New Point(iLeft, iTop)
        pnlSubmitDoc.Location = New Point(iLeft, iTop)
        pnlTemplate.Location = New Point(iLeft, iTop)

        LoadTypes()
        ' Setting SelectedItem raises cmbStepTypes_SelectedIndexChanged, which shows the right
        ' panel and resets rgStepResponsibility. If no entry matches, nothing is selected and no
        ' panel is shown.
        For Each oT As SharedObjects.ComboObj In cmbStepTypes.Items
            If oT.ID = mStep.StepType Then
                cmbStepTypes.SelectedItem = oT
                Exit For
            End If
        Next

        txtStepName.Text = mStep.StepText
        txtLongDescription.Text = mStep.StepLongText
        chkNotifyHO.Checked = mStep.NotifyOwner
        chkNotifyBoard.Checked = mStep.NotifyBoard
        chkNotifyMgmtCo.Checked = mStep.NotifyMgmtCo
        chkPriorRequired.Checked = mStep.RequiresPrior
        ' Applied after the type selection, so the stored value replaces the default that the type
        ' handler set.
        rgStepResponsibility.SelectedIndex = mStep.ResponsibleParty
        txtRequirement.Text = mStep.ReqDesc
        ' Only the list selections for the step's own type are restored; the other panels keep
        ' their blank defaults.
        Select Case mStep.StepType
            Case ARC_StepTypes.BoardApproval
                nudApproverCount.Value = mStep.ApprovalCount
                For Each oT As SharedObjects.ComboObj In cmbBoardApprovalOptions.Items
                    If oT.ID = mStep.BoardApprovalOption Then
                        cmbBoardApprovalOptions.SelectedItem = oT
                        Exit For
                    End If
                Next
            Case ARC_StepTypes.AssessFee
                txtFeeAmount.Text = mStep.FeeAmount
                For Each oT As ArchitecturalFeeType In cmbFeeTypes.Items
                    If oT.FeeTypeID = mStep.FeeType Then
                        cmbFeeTypes.SelectedItem = oT
                        Exit For
                    End If
                Next
            Case ARC_StepTypes.SendDocument
                For Each oT As ArchitecturalDocument In cmbDocuments.Items
                    If oT.DocumentID = mStep.DocumentID Then
                        cmbDocuments.SelectedItem = oT
                        Exit For
                    End If
                Next
            Case ARC_StepTypes.SendLetter
                For Each oT As SharedObjects.ComboObj In cmbTemplates.Items
                    If oT.ID = mStep.TemplateID Then
                        cmbTemplates.SelectedItem = oT
                        Exit For
                    End If
                Next
        End Select

        LoadArchitecturalFieldCodes()

        ' Each message tab can be edited only when its notify box is checked. The CheckedChanged
        ' handlers below keep this true after load.
        tabHomeHowner.Enabled = chkNotifyHO.Checked
        tabArchCommittee.Enabled = chkNotifyBoard.Checked

        rchArchitecturalNoteCommittee.EditControl.Rtf = mStep.BoardTemplate
        rchArchitecturalNoteHomeOwner.EditControl.Rtf = mStep.OwnerTemplate

        ' Only the form's direct child controls are disabled, and the one named btnCancel is
        ' skipped. Disabling a container also disables everything inside it.
        If mReadOnly Then
            For Each ctl As Control In Controls
                If ctl.Name <> "btnCancel" Then
                    ctl.Enabled = False
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Loads the architectural field codes and adds each code to both the homeowner list and the
    ''' committee list, so the two lists always hold the same entries.
    ''' </summary>
    Private Function LoadArchitecturalFieldCodes()
        Dim sErr As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""
        '4 is for architectural
        sSQL = "EXEC LoadFieldCodes 4"
        If Not Globals.DT.SelectFill(sSQL, "FC", ds, sErr) Then
            MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Function
        End If
        For Each dR As DataRow In ds.Tables("FC").Rows
            lstArchFieldCodesHomeOwner.Items.Add(xNullFunctions.sNull(dR("Code")))
            lstArchFieldCodesCommittee.Items.Add(xNullFunctions.sNull(dR("Code")))
        Next
    End Function

    ''' <summary>
    ''' Checks the step name, then the fields the selected type needs. It stops at the first
    ''' problem, focuses that control and returns False.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        Try
            If txtStepName.Text.Trim = "" Then
                MsgBox("A step name must be entered before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                txtStepName.Focus()
                Return False
            End If

            ' If no step type is selected, reading .ID throws; the Catch shows the message and
            ' returns False.
            Select Case CType(cmbStepTypes.SelectedItem, SharedObjects.ComboObj).ID
                Case ARC_StepTypes.BoardApproval
                    If nudApproverCount.Value <= 0 Then
                        MsgBox("A positive value must be entered for number of board approvals before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        nudApproverCount.Focus()
                        Return False
                    End If
                    If cmbBoardApprovalOptions.SelectedItem Is Nothing Then
                        MsgBox("An approval type must be specified before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        cmbBoardApprovalOptions.Focus()
                        Return False
                    End If
                Case ARC_StepTypes.AssessFee
                    ' A fee amount that evaluates to zero or below is rejected.
                    If xNullFunctions.decNull(txtFeeAmount.Text) <= 0 Then
                        MsgBox("A numeric fee amount must be entered before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        txtFeeAmount.Focus()
                        Return False
                    End If
                    If cmbFeeTypes.SelectedItem Is Nothing Then
                        MsgBox("A fee type must be specified before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        cmbFeeTypes.Focus()
                        Return False
                    End If
                Case ARC_StepTypes.SendDocument
                    If cmbDocuments.SelectedItem Is Nothing Then
                        MsgBox("A document must be specified before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        cmbDocuments.Focus()
                        Return False
                    End If
                Case ARC_StepTypes.SendLetter
                    If cmbTemplates.SelectedItem Is Nothing Then
                        MsgBox("A template must be specified before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        cmbTemplates.Focus()
                        Return False
                    End If
                Case ARC_StepTypes.SubmitDocument
                    If txtRequirement.Text.Trim = "" Then
                        MsgBox("A requirement description must be entered before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        txtRequirement.Focus()
                        Return False
                    End If
                ' A checklist step needs nothing beyond the name.
                Case Else

            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Hides every panel and sets the responsibility back to index 0, then shows the one panel for
    ''' the new type. Board approval sets responsibility to index 1 and homeowner upload sets it to
    ''' index 2, so picking a type in the form overrides any manual choice.
    ''' </summary>
    Private Sub cmbStepTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStepTypes.SelectedIndexChanged
        pnlDocument.Visible = False
        pnlFees.Visible = False
        pnlSubmitDoc.Visible = False
        pnlTemplate.Visible = False
        pnlBoard.Visible = False
        rgStepResponsibility.SelectedIndex = 0
        Select Case CType(cmbStepTypes.SelectedItem, SharedObjects.ComboObj).ID
            Case ARC_StepTypes.BoardApproval
                pnlBoard.Visible = True
                rgStepResponsibility.SelectedIndex = 1
            Case ARC_StepTypes.AssessFee
                pnlFees.Visible = True
            Case ARC_StepTypes.SendDocument
                pnlDocument.Visible = True
            Case ARC_StepTypes.SendLetter
                pnlTemplate.Visible = True
            Case ARC_StepTypes.SubmitDocument
                pnlSubmitDoc.Visible = True
                rgStepResponsibility.SelectedIndex = 2
        End Select
    End Sub
    ''' <summary>
    ''' Returns 0 when no document is selected, so saving clears the step's document link.
    ''' </summary>
    Private Function GetDocumentID() As Integer
        If cmbDocuments.SelectedItem IsNot Nothing Then
            Return CType(cmbDocuments.SelectedItem, ArchitecturalDocument).DocumentID
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Returns 0 when no template is selected; GetTemplateName likewise returns an empty string.
    ''' </summary>
    Private Function GetTemplateID() As Integer
        If cmbTemplates.SelectedItem IsNot Nothing Then
            Return CType(cmbTemplates.SelectedItem, SharedObjects.ComboObj).ID
        End If
        Return 0
    End Function
    Private Function GetTemplateName() As String
        If cmbTemplates.SelectedItem IsNot Nothing Then
            Return CType(cmbTemplates.SelectedItem, SharedObjects.ComboObj).Text
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Writes every field back whatever the step type, so fields for other types get their current
    ''' control values or 0 and empty when nothing is selected. Validation runs first, and mStep is
    ''' changed before the save is tried.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If Not ValidateInput() Then Exit Sub
        mStep.ApprovalCount = nudApproverCount.Value
        ' The board option is only overwritten when one is chosen; otherwise the step keeps its
        ' earlier value.
        If cmbBoardApprovalOptions.SelectedItem IsNot Nothing Then
            mStep.BoardApprovalOption = CType(cmbBoardApprovalOptions.SelectedItem, SharedObjects.ComboObj).ID
        End If
        mStep.DocumentID = GetDocumentID()
        mStep.NotifyBoard = chkNotifyBoard.Checked
        mStep.NotifyMgmtCo = chkNotifyMgmtCo.Checked
        mStep.NotifyOwner = chkNotifyHO.Checked
        mStep.RequiresPrior = chkPriorRequired.Checked
        mStep.StepLongText = txtLongDescription.Text
        mStep.StepText = txtStepName.Text
        mStep.StepType = CType(cmbStepTypes.SelectedItem, SharedObjects.ComboObj).ID
        mStep.TemplateID = GetTemplateID()
        mStep.TemplateName = GetTemplateName()
        mStep.ResponsibleParty = rgStepResponsibility.SelectedIndex
        mStep.ReqDesc = txtRequirement.Text
        mStep.OwnerTemplate = rchArchitecturalNoteHomeOwner.EditControl.Rtf
        mStep.BoardTemplate = rchArchitecturalNoteCommittee.EditControl.Rtf

        ' The fee type and amount are written only when a fee type is chosen, so a step whose type
        ' has no selection keeps its old fee values.
        If cmbFeeTypes.SelectedItem IsNot Nothing Then
            mStep.FeeType = xNullFunctions.iNull(CType(cmbFeeTypes.SelectedItem, ArchitecturalFeeType).FeeTypeID)
            mStep.FeeAmount = txtFeeAmount.DecimalText
        End If
        mStep.ApprovalCount = nudApproverCount.Value
        ' For a send-document step this also copies the document's description into DocumentName,
        ' which GetDocumentID does not set.
        If mStep.StepType = ARC_StepTypes.SendDocument Then
            If cmbDocuments.SelectedItem Is Nothing Then
                MsgBox("You must select a document before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                cmbDocuments.Focus()
                Exit Sub
            End If
            mStep.DocumentName = CType(cmbDocuments.SelectedItem, ArchitecturalDocument).Description
            mStep.DocumentID = CType(cmbDocuments.SelectedItem, ArchitecturalDocument).DocumentID
        End If
        Dim sErr As String = ""
        ' If the save fails, the message is shown and the dialog stays open. mStep already holds
        ' the edited values at that point.
        If Not mSkipSave Then
            If Not mStep.Save(mClientID, sErr) Then
                MsgBox(sErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        End If
        ' Setting DialogResult on a modal form closes it and hands OK back to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    ''' <summary>
    ''' Gives back the same ArcStep object passed to the constructor, with any edits applied to it.
    ''' </summary>
    Public ReadOnly Property ConfiguredStep() As ArcStep
        Get
            Return mStep
        End Get
    End Property
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Lets the user pick a local file and enter a description for it, saves it as a new
    ''' ArchitecturalDocument, then adds it to the list and selects it. If the description comes
    ''' back empty, because the box was cancelled or cleared, the file name is used instead.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        'Load the doc - select from File Open
        Dim dOpen As New OpenFileDialog
        If dOpen.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim oDoc As New ArchitecturalDocument
        oDoc.LocalPath = dOpen.FileName
        Dim fInfo As New IO.FileInfo(dOpen.FileName)
        oDoc.Description = InputBox("Enter Description For this Document", "Description", fInfo.Name)
        If oDoc.Description = "" Then
            oDoc.Description = fInfo.Name
        End If
        Dim sErr As String = ""
        ' The document is added to the list only after it saves, so an unsaved document can never
        ' be selected.
        If Not oDoc.Save(sErr) Then
            MsgBox(sErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        cmbDocuments.Items.Add(oDoc)
        cmbDocuments.SelectedItem = oDoc

    End Sub

    ''' <summary>
    ''' Opens frmSelecttypes over the current step. The Using block disposes that form once it
    ''' closes.
    ''' </summary>
    Private Sub btnConfigureTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigureTypes.Click
        Try
            Using frm As New frmSelecttypes(mStep)
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Puts the selected field code at the caret in the homeowner message, replacing any selected
    ''' text.
    ''' </summary>
    Private Sub lstArchFieldCodesHomeOwner_DoubleClick(sender As Object, e As EventArgs) Handles lstArchFieldCodesHomeOwner.DoubleClick
        rchArchitecturalNoteHomeOwner.EditControl.SelectedText = lstArchFieldCodesHomeOwner.SelectedValue
    End Sub

    ''' <summary>
    ''' Keeps the homeowner message tab usable only while homeowner notification is checked.
    ''' </summary>
    Private Sub chkNotifyHO_CheckedChanged(sender As Object, e As EventArgs) Handles chkNotifyHO.CheckedChanged
        tabHomeHowner.Enabled = chkNotifyHO.Checked
    End Sub

    ''' <summary>
    ''' Keeps the committee message tab usable only while board notification is checked.
    ''' </summary>
    Private Sub chkNotifyBoard_CheckedChanged(sender As Object, e As EventArgs) Handles chkNotifyBoard.CheckedChanged
        tabArchCommittee.Enabled = chkNotifyBoard.Checked
    End Sub

    ''' <summary>
    ''' Puts the selected field code at the caret in the committee message, replacing any selected
    ''' text.
    ''' </summary>
    Private Sub lstArchFieldCodesCommittee_DoubleClick(sender As Object, e As EventArgs) Handles lstArchFieldCodesCommittee.DoubleClick
        rchArchitecturalNoteCommittee.EditControl.SelectedText = lstArchFieldCodesCommittee.SelectedValue
    End Sub
End Class
