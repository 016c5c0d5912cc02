' Edits one fee that belongs to a stage, in a dialog. The constructor stores the fee, stage,
' process and client id. The Load handler fills the fee-type combo and the submission-type tree,
' then LoadFee copies the fee's values into those controls. btnSave writes the controls back into
' the same fee object, marks it for add or edit and closes with OK, and the caller reads the
' result through the Fee property. Posting-code and transaction-account values are handled only
' when the client id is positive.
Imports DevExpress.XtraTreeList.Nodes
Imports SharedObjects
Imports AlmeVo

Public Class frmStageFee


    Private curFee As Fee
    Private curStage As Stage
    Private curProcess As ARCProcessX
    ''' <summary>
    ''' Set when the caller passes a fee whose FeeID is 0, so LoadFee still shows its values even
    ''' though the fee has not been stored.
    ''' </summary>
    Private bIsPending As Boolean = False
    Private ClientID As Integer
    ''' <summary>
    ''' Stays True until frmStageFee_Load has filled every control and loaded the fee.
    ''' </summary>
    Private bIsLoading As Boolean = True


#Region "Treelist View Variables"
    ''' <summary>
    ''' Column that AppendNode writes each node's display text into.
    ''' </summary>
    Private mColTextIndex As Integer = 0
    ''' <summary>
    ''' Root "Submission Types" node. SetSubmissionTypes and GetSubmissionTypes walk only its direct
    ''' children.
    ''' </summary>
    Private mHomeNode As TreeListNode = Nothing
#End Region
    Public ReadOnly Property Fee() As Fee
        Get
            Fee = curFee
        End Get
    End Property

    ''' <summary>
    ''' A Nothing fee is replaced by a new Fee, so btnSave always has an object to fill. The
    ''' "[Stage]" placeholder in the designer caption becomes the stage name, or "New Stage" when
    ''' there is no stage.
    ''' </summary>
    Public Sub New(ByRef f As Fee, ByRef s As Stage, ByRef p As ARCProcessX, clntID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        If Not s Is Nothing Then
            Me.Text = Me.Text.Replace("[Stage]", s.Name)
        Else
            Me.Text = Me.Text.Replace("[Stage]", "New Stage")
        End If
        curFee = f
        If curFee Is Nothing Then
            curFee = New Fee
        ElseIf curFee.FeeID = 0 Then
            bIsPending = True
        End If
        curStage = s

        curProcess = p
        ClientID = clntID
    End Sub

    Private Sub LoadFeeTypes()
        Dim ds As New DataSet
        Dim SQL As String = ""
        Dim sMsg As String = ""

        ' Each row becomes a ListItem whose Value is FeeTypeID, which is the value GetCBOListItem
        ' matches. If the query fails the combo stays empty, and btnSave then refuses to save.
        cboFeeTypes.Items.Clear()
        SQL = "SELECT * FROM ARC_FeeTypes ORDER BY FeeType"
        If Not Globals.DT.SelectFill(SQL, "FT", ds, sMsg) Then
            Exit Sub
        Else
            For Each rw As DataRow In ds.Tables("FT").Rows
                cboFeeTypes.Items.Add(New Common_Objects.ListItem(xNullFunctions.sNull(rw("FeeType")), xNullFunctions.iNull(rw("FeeTypeID"))))
            Next
        End If
    End Sub
    Private Sub LoadSubmissionTypes()
        Dim ds As New DataSet
        Dim sMsg As String = ""

        tvMain.ClearNodes()
        ' Each row becomes a child of this root, tagged with ComboObj(ID, Description). The
        ' checked-state helpers cast that tag back to read the id.
        mHomeNode = Me.AppendNode("Submission Types", Nothing, 0, True)
        tvMain.Nodes.Add(mHomeNode)

        Dim SQL As String = "EXEC ARC_LoadSubmissionTypes"
        If Not Globals.DT.SelectFill(SQL, "ST", ds, sMsg) Then
            Exit Sub
        Else
            For Each rw As DataRow In ds.Tables("ST").Rows
                Dim sSubType As String = xNullFunctions.sNull(rw("SubmissionType"))
                Dim sDesc As String = xNullFunctions.sNull(rw("Description"))
                Dim iID As Integer = xNullFunctions.iNull(rw("ID"))
                Dim oCO As ComboObj = New ComboObj(iID, sDesc)
                Dim node = AppendNode(sSubType, mHomeNode, oCO)
            Next
        End If
    End Sub
    Private Sub LoadPostingCodes()

    End Sub
    Private Sub LoadTransactionAccounts()

    End Sub

    Private Sub LoadFee()
        ' Values are shown only for a stored fee or a pending one, so a fresh Fee leaves the
        ' controls blank. An amount of zero or less shows an empty box.
        If curFee.FeeID > 0 Or bIsPending Then
            With curFee
                cboFeeTypes.SelectedItem = GetCBOListItem(cboFeeTypes, .FeeType)
                If .Amount > 0 Then
                    txtAmount.Text = Format(.Amount, "##.00")
                Else
                    txtAmount.Text = ""
                End If

                chkRefundableDeposit.Checked = .RefundableDeposit
                txtDescription.Text = .Description

                SetSubmissionTypes()

                ' The posting fields are enabled and selected only when there is both a stage and
                ' a positive client id.
                If Not curStage Is Nothing AndAlso ClientID > 0 Then
                    pnlClient.Enabled = True
                    cboPostingCodes.SelectedItem = GetCBOListItem(cboPostingCodes, .PostingCodeID)
                    cboTransactionAccounts.SelectedItem = GetCBOListItem(cboTransactionAccounts, .TAcctID)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' A child node is checked exactly when its ComboObj id is in the fee's listSubmissionTypes,
    ''' and unchecked otherwise.
    ''' </summary>
    Private Sub SetSubmissionTypes()
        Dim aryID As List(Of Integer) = curFee.listSubmissionTypes

        For Each node As TreeListNode In mHomeNode.Nodes
            Dim oSub = CType(node.Tag, ComboObj)
            node.Checked = aryID.Contains(oSub.ID)
        Next

    End Sub
    ''' <summary>
    ''' Joins the ids of checked nodes in tree order. For example, checked ids 3 and 7 give "3|7",
    ''' and no checked nodes give "".
    ''' </summary>
    Private Function GetSubmissionTypes() As String
        Dim sString As String = ""
        For Each node As TreeListNode In mHomeNode.Nodes
            If node.Checked Then
                Dim oSub = CType(node.Tag, ComboObj)
                If sString = "" Then
                    sString = oSub.ID.ToString
                Else
                    sString &= "|" & oSub.ID.ToString
                End If
            End If
        Next
        Return sString
    End Function
    ''' <summary>
    ''' Linear search by Value. When no item matches it returns Nothing, and assigning that clears
    ''' the combo's selection.
    ''' </summary>
    Private Function GetCBOListItem(cbo As ControlsLib.BMComboBox, ID As Integer) As Common_Objects.ListItem
        For Each li As Common_Objects.ListItem In cbo.Items
            If li.Value = ID Then
                GetCBOListItem = li
                Exit Function
            End If
        Next
        GetCBOListItem = Nothing
    End Function

    Private Function AppendNode(ByVal sNodeText As String, nParNode As TreeListNode,
                       ByVal oTag As Object, Optional bHasChildren As Boolean = False) As TreeListNode
        ' A Nothing parent passes id 0 to the tree, which is how the root node is appended.
        Dim nParID As Integer = 0
        If Not nParNode Is Nothing Then
            nParID = nParNode.Id
        End If
        Dim node = tvMain.AppendNode(sNodeText, nParID, oTag)
        node.HasChildren = bHasChildren
        node.SetValue(mColTextIndex, sNodeText)
        Return node
    End Function

    Private Sub frmStageFee_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combos and the tree must be filled before LoadFee, because it selects items by id
        ' and checks nodes that already exist.
        LoadFeeTypes()
        LoadSubmissionTypes()
        If ClientID > 0 Then
            LoadPostingCodes()
            LoadTransactionAccounts()
        End If
        LoadFee()
        bIsLoading = False
    End Sub
    Private Sub frmStageFee_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.GreyLine)
    End Sub


    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If cboFeeTypes.SelectedItem Is Nothing Then
            MsgBox("Please select a fee type.")
            Exit Sub
        End If

        With curFee
            ' Both the id and the display text of the chosen fee type are copied, so the caller
            ' can show the name without another lookup.
            .FeeType = CType(cboFeeTypes.SelectedItem, Common_Objects.ListItem).Value
            .FeeTypeString = CType(cboFeeTypes.SelectedItem, Common_Objects.ListItem).Text

            .Amount = xNullFunctions.decNull(txtAmount.Text)
            .RefundableDeposit = chkRefundableDeposit.Checked
            .Description = txtDescription.Text


            .SubmissionTypes = GetSubmissionTypes()

            If ClientID > 0 Then
                If cboPostingCodes.SelectedItem IsNot Nothing Then
                    .PostingCodeID = CType(cboPostingCodes.SelectedItem, Common_Objects.ListItem).Value
                End If
                If cboTransactionAccounts.SelectedItem IsNot Nothing Then
                    .TAcctID = CType(cboTransactionAccounts.SelectedItem, Common_Objects.ListItem).Value
                End If
            End If

            ' FeeID 0 means the fee is not stored yet, so a pending fee is flagged for add again
            ' on each save.
            If .FeeID = 0 Then
                .State = Enums.ObjectStates.csAdd
            Else
                .State = Enums.ObjectStates.csEdit
            End If

        End With

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub txtAmount_Leave(sender As Object, e As EventArgs) Handles txtAmount.Leave
        If txtAmount.Text <> "" Then
            ' Normalises the entry to two decimals; for example, "5" becomes "5.00".
            txtAmount.Text = Format(xNullFunctions.decNull(txtAmount.Text), "#0.00")
        End If
    End Sub
End Class
