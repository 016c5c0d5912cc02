' Lets a user give one client its own version of an architectural stage: the auto-advance,
' auto-approve and auto-reject flags, the stage length, and which fees, documents, required items
' and templates apply. The constructor fills the controls and four grids from the stage's existing
' override when there is one, and from the master stage otherwise, then makes sure an override
' object exists for the client. Each grid row keeps its business object in Tag, and the add, edit,
' delete and checkbox handlers change those objects and the override's lists in memory. Apart from
' deletions of records that already have an override, nothing is written until btnSave_Click saves
' the override, then fees, documents, templates and required items, and closes the form with OK.
Imports ControlsLib
Imports Common_Objects.Template
Imports Common_Objects
Imports ArcClasses
Imports AlmeVo

''' <summary>
''' Callers pass the master stage and a client ID, show the form as a dialog, and on OK read
''' ArcStageOverride. The stage object passed in is also changed: btnSave_Click links a newly saved
''' override to it.
''' </summary>
Public Class frmConfigArchitecturalStageOverride

    ''' <summary>
    ''' Client whose override is being edited; copied onto every item the form adds or marks as
    ''' excluded.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Master stage given to the constructor. Its template list is the baseline that save compares
    ''' the template checkboxes against, and it supplies StageID and ProcessID for every item.
    ''' </summary>
    Private mOrigArcStage As ArcClasses.ArchitecturalStage
    ''' <summary>
    ''' Override being edited. It is taken from the stage when the stage already has one, otherwise
    ''' it is created at the end of the constructor, so the handlers can add to its lists without
    ''' null checks.
    ''' </summary>
    Private mClientArcStageOverride As ArcClasses.ArchitecturalStageOverride
    ''' <summary>
    ''' Process of the master stage, stamped onto each fee, document and required item when it is
    ''' saved.
    ''' </summary>
    Private mProcessID As Integer = 0
    ''' <summary>
    ''' Display order of the override when one exists, otherwise that of the master stage.
    ''' </summary>
    Private mDisplayOrder As Integer = 0
    ''' <summary>
    ''' Approval and rejection flags copied from the master stage in the constructor.
    ''' </summary>
    Private mbApprovalStage As Boolean = False
    Private mbRejectionStage As Boolean = False
    ''' <summary>
    ''' True while the constructor fills the controls and grids, so the CellValueChanged handlers do
    ''' not treat those assignments as user edits that change Excluded, OverrideID or ClientID.
    ''' </summary>
    Private mbIsLoading As Boolean = False

    ''' <summary>
    ''' Returns the override held by the form; after a save it carries the flags and stage length
    ''' taken from the controls.
    ''' </summary>
    Public ReadOnly Property ArcStageOverride As ArcClasses.ArchitecturalStageOverride
        Get
            Return mClientArcStageOverride
        End Get
    End Property

    ''' <summary>
    ''' arcstg must not be Nothing, because every branch below reads it. The order of steps matters:
    ''' the loading flag is set first, then the controls, the three item grids, the templates, and
    ''' finally the override if none existed.
    ''' </summary>
    Public Sub New(ByVal arcstg As ArcClasses.ArchitecturalStage, ByVal iClientID As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' Set before any control or grid is filled and cleared as the last step.
        mbIsLoading = True

        'Add any initialization after the InitializeComponent() call
        mClientID = iClientID
        mOrigArcStage = arcstg
        If mOrigArcStage.ArchitecturalOverride IsNot Nothing Then
            mClientArcStageOverride = mOrigArcStage.ArchitecturalOverride
        End If
        mProcessID = mOrigArcStage.ProcessID
        mbApprovalStage = mOrigArcStage.ApprovalStage
        mbRejectionStage = mOrigArcStage.RejectionStage
        'If this is an override already then 
        'set the override values as opposed to the original values
        If mClientArcStageOverride Is Nothing Then
            chkAutoAdvance.Checked = mOrigArcStage.AutoAdvance
            chkAutoApprove.Checked = mOrigArcStage.AutoApprove
            chkAutoReject.Checked = mOrigArcStage.AutoReject
            nudStageLength.Value = mOrigArcStage.NumberOfDays
            txtStageCode.Text = mOrigArcStage.StageCode
            txtStageName.Text = mOrigArcStage.StageName
        Else
            chkAutoAdvance.Checked = mClientArcStageOverride.AutoAdvance
            chkAutoApprove.Checked = mClientArcStageOverride.AutoApprove
            chkAutoReject.Checked = mClientArcStageOverride.AutoReject
            ' Stage length from an override is raised to at least 1, so an override stored with 0
            ' days shows as 1. Code and name are read from the master stage in both branches.
            nudStageLength.Value = Math.Max(1, mClientArcStageOverride.NumberOfDays)
            txtStageCode.Text = mOrigArcStage.StageCode
            txtStageName.Text = mOrigArcStage.StageName
        End If
        ' Approval and rejection stages hide the automation checkboxes and the duration. Their
        ' values are still loaded, and save still copies them into the override.
        If (mOrigArcStage.ApprovalStage = True) Or (mOrigArcStage.RejectionStage = True) Then
            chkAutoAdvance.Visible = False
            chkAutoApprove.Visible = False
            chkAutoReject.Visible = False
            lblDuration.Visible = False
            nudStageLength.Visible = False
        End If

        If mClientArcStageOverride Is Nothing Then
            mDisplayOrder = mOrigArcStage.DisplayOrder
        Else
            mDisplayOrder = mClientArcStageOverride.DisplayOrder
        End If

        'Load any fees
        dgFees.ClearDG()

        ' Rows come from the override's lists when one exists, otherwise from the master stage's
        ' lists. In that second case the row objects are not in the newly created override's
        ' lists, which is why EditFee adds the fee when its lookup misses.
        If mClientArcStageOverride Is Nothing Then
            For Each af As ArcClasses.ArchitecturalFee In mOrigArcStage.Fees
                Dim row As New DJDataGridViewRow()
                ' The row's Tag keeps the fee object itself, so edits and checkbox toggles change
                ' that object directly and btnSave_Click saves it from the grid.
                row.CreateCells(dgFees, LoadFeeInDG(af))
                row.Tag = af
            Next
        Else
            For Each af As ArcClasses.ArchitecturalFee In mClientArcStageOverride.Fees
                Dim row As New DJDataGridViewRow()
                row.CreateCells(dgFees, LoadFeeInDG(af))
                row.Tag = af
            Next
        End If

        dgFees.SetProperties()

        'Load any architectural documents
        dgArcDocs.ClearDG()

        If mClientArcStageOverride Is Nothing Then
            For Each ad As ArcClasses.ArchitecturalDocument In mOrigArcStage.ArchitecturalDocs
                Dim row As New DJDataGridViewRow()
                row.CreateCells(dgArcDocs, LoadDocInDG(ad))
                row.Tag = ad
            Next
        Else
            For Each ad As ArcClasses.ArchitecturalDocument In mClientArcStageOverride.ArchitecturalDocs
                Dim row As New DJDataGridViewRow()
                row.CreateCells(dgArcDocs, LoadDocInDG(ad))
                row.Tag = ad
            Next
        End If

        dgArcDocs.SetProperties()

        'Load any required items
        dgReqItems.ClearDG()

        If mClientArcStageOverride Is Nothing Then
            For Each ari As ArcClasses.ArchitecturalRequiredItem In mOrigArcStage.RequiredItems
                Dim row As New DJDataGridViewRow()
                row.CreateCells(dgReqItems, LoadRIInDG(ari))
                row.Tag = ari
            Next
        Else
            For Each ari As ArcClasses.ArchitecturalRequiredItem In mClientArcStageOverride.RequiredItems
                Dim row As New DJDataGridViewRow()
                row.CreateCells(dgReqItems, LoadRIInDG(ari))
                row.Tag = ari
            Next
        End If

        dgReqItems.SetProperties()

        'Load ALL templates
        LoadAllTemplates()

        'Go through the architectural stage templates and check those that are included in that stage
        If mClientArcStageOverride Is Nothing Then
            ' Template rows carry their TemplateID in Tag, and each ID in the stage's list checks
            ' the matching row's first column. Example: TemplateIDs {4, 9} check the rows tagged 4
            ' and 9 and leave the rest unchecked. Exit For stops scanning IDs once a row has
            ' matched.
            For Each dr As DataGridViewRow In dgTemplates.AllRows
                For Each i As Integer In mOrigArcStage.TemplateIDs
                    If dr.Tag = i Then
                        dgTemplates.SetCellValue(dr, 0, True)
                        Exit For
                    End If
                Next
            Next
        Else
            For Each dr As DataGridViewRow In dgTemplates.AllRows
                For Each i As Integer In mClientArcStageOverride.TemplateIDS
                    If dr.Tag = i Then
                        dgTemplates.SetCellValue(dr, 0, True)
                        Exit For
                    End If
                Next
            Next
        End If

        ' Created only after the grids are filled from the master stage. From here on the form
        ' always holds an override, keyed by the client and the stage's StageID.
        If mClientArcStageOverride Is Nothing Then
            mClientArcStageOverride = New ArchitecturalStageOverride(mClientID, mOrigArcStage.StageID)
        End If

        ' Cleared last so that only changes made after construction reach the CellValueChanged
        ' handlers.
        mbIsLoading = False
    End Sub

    ''' <summary>
    ''' Enables Save. Called after each in-memory edit and by the handler for the stage code, name
    ''' and length.
    ''' </summary>
    Private Sub ChangeState()
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds a fee row's cell values in column order: included flag (the inverse of Excluded), fee
    ''' type name, formatted amount, description. EditFee writes the same four indices, so the order
    ''' must match there.
    ''' </summary>
    Private Function LoadFeeInDG(ByVal af As ArcClasses.ArchitecturalFee) As Object()
        Dim alFee As New ArrayList
        alFee.Add(Not af.Excluded)
        alFee.Add(af.FeeTypeName)
        alFee.Add(Functions.FormatCurrency(af.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
        alFee.Add(af.Description)
        Return alFee.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Cell values for a document row: included flag, document type, description. EditDoc writes
    ''' columns 0 to 2 in this order.
    ''' </summary>
    Private Function LoadDocInDG(ByVal ad As ArcClasses.ArchitecturalDocument) As Object()
        Dim alDoc As New ArrayList
        alDoc.Add(Not ad.Excluded)
        alDoc.Add(ad.DocumentType)
        alDoc.Add(ad.Description)
        Return alDoc.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Cell values for a required-item row: included flag and text, matching EditReqItem's columns
    ''' 0 and 1.
    ''' </summary>
    Private Function LoadRIInDG(ByVal ari As ArcClasses.ArchitecturalRequiredItem) As Object()
        Dim alRI As New ArrayList
        alRI.Add(Not ari.Excluded)
        alRI.Add(ari.Text)
        Return alRI.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Fills dgTemplates with the architectural templates returned by the LoadTemplates procedure.
    ''' Each row starts unchecked, with the name in column 1 and the TemplateID in Tag. On a query
    ''' error or exception it shows the message and returns without raising, so construction goes on
    ''' with whatever rows were loaded, possibly none.
    ''' </summary>
    Private Sub LoadAllTemplates()
        Try
            Dim ds As New DataSet
            Dim strSQL As String = ""
            Dim erMsg As String = ""
            strSQL = "EXEC LoadTemplates " & xNullFunctions.iNull(TemplateTypes.Architectural, 1, True)
            If Not Globals.DT.SelectFill(strSQL, "Templates", ds, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            dgTemplates.ClearDG()

            For Each dr As DataRow In ds.Tables("Templates").Rows
                Dim dgr As New DJDataGridViewRow()
                dgr.CreateCells(dgTemplates, New Object() {False, xNullFunctions.sNull(dr("Name"), 0, True)})
                ' Tag holds the integer TemplateID. The constructor compares it to the stage's
                ' IDs, and btnSave_Click reads it back with CInt.
                dgr.Tag = xNullFunctions.iNull(dr("TemplateID"), 0, True)
            Next
            dgTemplates.SetProperties()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Function SaveTemplates(ByRef erMsg As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Opens the fee editor empty and, on OK, turns the result into a new client-level fee for this
    ''' stage. FeeID 0 keeps it deletable by DeleteFee, and the remaining IDs come from the client
    ''' and the master stage. The fee goes only into the override's Fees list and the grid;
    ''' btnSave_Click saves it through its ClientID &gt; 0 branch.
    ''' </summary>
    Private Sub AddFee()
        Dim frm As New Architectural.frmArchitecturalFee(Nothing)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim af As ArcClasses.ArchitecturalFee = frm.ArchitecturalFee
            af.FeeID = 0
            af.ClientID = mClientID
            af.StageID = mOrigArcStage.StageID
            af.ProcessID = mOrigArcStage.ProcessID
            'We always want an override to be added, regardless of the settings...
            af.OverrideID = -1
            Dim dgr As New DJDataGridViewRow()
            mClientArcStageOverride.Fees.Add(af)
            dgr.Tag = af
            dgr.CreateCells(dgFees, LoadFeeInDG(af))
            dgFees.SetProperties()
            ChangeState()
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor on the selected row's fee. On OK the returned fee replaces the old object
    ''' in the override's Fees list and in the row's Tag, and all four cells are rewritten. An
    ''' OverrideID of 0 becomes -1, the same marker AddFee and the checkbox handler use, while a
    ''' positive OverrideID is kept.
    ''' </summary>
    Private Sub EditFee()
        If dgFees.SelectedRows.Count = 0 Then Exit Sub
        Dim dgr As DataGridViewRow = dgFees.SelectedRows(0)
        Dim af As ArcClasses.ArchitecturalFee = CType(dgFees.SelectedRows(0).Tag, ArcClasses.ArchitecturalFee)
        Dim frm As New Architectural.frmArchitecturalFee(af)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            af = frm.ArchitecturalFee
            af.ClientID = mClientID
            If af.OverrideID = 0 Then
                'If we modified an override fee then first, set flag for OV
                af.OverrideID = -1
            End If
            ' The edit form may return a different object, so the old object (still in dgr.Tag) is
            ' looked up in the list and replaced, or added when it is not in the list, before the
            ' Tag is reassigned.
            Dim iFeeIndex As Integer = mClientArcStageOverride.Fees.IndexOf(dgr.Tag)
            If iFeeIndex < 0 Then
                mClientArcStageOverride.Fees.Add(af)
            Else
                mClientArcStageOverride.Fees(iFeeIndex) = af
            End If
            dgr.Tag = af
            dgFees.SetCellValue(dgr, 0, Not af.Excluded)
            dgFees.SetCellValue(dgr, 1, af.FeeTypeName)
            dgFees.SetCellValue(dgr, 2, Functions.FormatCurrency(af.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
            dgFees.SetCellValue(dgr, 3, af.Description)
            ChangeState()
        End If
    End Sub

    ''' <summary>
    ''' Refuses fees with a FeeID above zero and shows a message instead. After confirmation, a fee
    ''' with a positive OverrideID is removed from the override's list and saved with IsDeleted set
    ''' straight away. Its grid row is removed only when that save succeeds.
    ''' </summary>
    Private Sub DeleteFee()
        If dgFees.SelectedRows.Count = 0 Then Exit Sub

        Dim dgr As DataGridViewRow = dgFees.SelectedRows(0)
        Dim erMsg As String = ""
        Dim afDel As ArcClasses.ArchitecturalFee = CType(dgr.Tag, ArcClasses.ArchitecturalFee)
        If afDel.FeeID > 0 Then
            MsgBox("This fee cannot be deleted, only client level fees can be deleted here.  You may simply exclude this fee from the process for this client or remove the fee at the master level.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        If MsgBox("Are you sure you wish to delete this fee?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
            afDel.IsDeleted = True

            If afDel.OverrideID > 0 Then
                mClientArcStageOverride.Fees.Remove(afDel)
                If Not afDel.Save(erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    dgFees.RemoveRow(dgr)
                End If
                ChangeState()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as AddFee, for documents. It also marks the new document as included and
    ''' ClientBased, which EditDoc and DeleteDoc require before they act.
    ''' </summary>
    Private Sub AddDoc()
        Try
            Dim frm As New frmArchitecturalDocs
            If frm.ShowDialog = DialogResult.OK Then
                Dim ad As ArchitecturalDocument = frm.ArcDoc
                ad.DocumentID = 0
                ad.ClientID = mClientID
                ad.StageID = mOrigArcStage.StageID
                ad.ProcessID = mOrigArcStage.ProcessID
                ad.OverrideID = -1
                ad.Excluded = False
                ad.ClientBased = True
                Dim r As New DJDataGridViewRow()
                mClientArcStageOverride.ArchitecturalDocs.Add(ad)
                r.Tag = ad
                r.CreateCells(dgArcDocs, LoadDocInDG(ad))
                dgArcDocs.SetProperties()
                ChangeState()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Only ClientBased documents can be edited here. On OK the returned document replaces the old
    ''' one at the old object's position in the override's ArchitecturalDocs list and in Tag, and
    ''' columns 0 to 2 are refreshed. Exceptions are shown in a message box rather than raised.
    ''' </summary>
    Private Sub EditDoc()
        Try
            If dgArcDocs.SelectedRows.Count <= 0 Then Exit Sub
            Dim dgr As DataGridViewRow = dgArcDocs.SelectedRows(0)
            Dim ad As ArcClasses.ArchitecturalDocument = CType(dgArcDocs.SelectedRows(0).Tag, ArcClasses.ArchitecturalDocument)
            If Not ad.ClientBased Then
                MsgBox("Only client based documents can be edited from this location, you can either exclude this document and add another or remove from the master level process.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            Dim frm As New frmArchitecturalDocs(ad)

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ad = frm.ArcDoc
                ad.ClientID = mClientID
                If ad.OverrideID = 0 Then
                    'If we modified an override fee then first, set flag for OV
                    ad.OverrideID = -1
                End If
                mClientArcStageOverride.ArchitecturalDocs(mClientArcStageOverride.ArchitecturalDocs.IndexOf(dgr.Tag)) = ad
                dgr.Tag = ad
                dgArcDocs.SetCellValue(dgr, 0, Not ad.Excluded)
                dgArcDocs.SetCellValue(dgr, 1, ad.DocumentType)
                dgArcDocs.SetCellValue(dgr, 2, ad.Description)
                ChangeState()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes ClientBased documents only. It follows the same order as DeleteFee: the document
    ''' leaves the override's list before Save, and the grid row is removed only when Save reports
    ''' success.
    ''' </summary>
    Private Sub DeleteDoc()
        Try
            If dgArcDocs.SelectedRows.Count <= 0 Then Exit Sub

            Dim dgr As DataGridViewRow = dgArcDocs.SelectedRows(0)
            Dim iIndex As Integer = dgArcDocs.AllRows.IndexOf(dgArcDocs.SelectedRows(0))

            Dim ad As ArcClasses.ArchitecturalDocument = CType(dgArcDocs.SelectedRows(0).Tag, ArcClasses.ArchitecturalDocument)
            If Not ad.ClientBased Then
                MsgBox("Only client based documents can be deleted from this location, you can either exclude this document or remove it from the master level process.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            If MsgBox("Are you sure you wish to delete this document?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                Exit Sub
            End If
            ad.IsDeleted = True

            Dim erMsg As String = ""

            If ad.OverrideID > 0 Then
                mClientArcStageOverride.ArchitecturalDocs.Remove(ad)
                If Not ad.Save(erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    dgArcDocs.RemoveRow(dgr)
                End If
                ChangeState()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Adds an included, ClientBased required item for this client and stage with OverrideID -1, in
    ''' the same way as AddDoc. It is kept in memory until btnSave_Click.
    ''' </summary>
    Private Sub AddReqItem()
        Try
            Dim frm As New Architectural.frmRequiredItem
            If frm.ShowDialog = DialogResult.OK Then
                Dim ri As ArchitecturalRequiredItem = frm.RequiredItem
                ri.ClientID = mClientID
                ri.StageID = mOrigArcStage.StageID
                ri.ProcessID = mOrigArcStage.ProcessID
                ri.OverrideID = -1
                ri.Excluded = False
                ri.ClientBased = True
                Dim r As New DJDataGridViewRow()
                mClientArcStageOverride.RequiredItems.Add(ri)
                r.Tag = ri
                r.CreateCells(dgReqItems, LoadRIInDG(ri))
                dgReqItems.SetProperties()
                ChangeState()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Only ClientBased required items can be edited here. On OK the returned item is stored in the
    ''' row's Tag, and columns 0 and 1 are refreshed from it.
    ''' </summary>
    Private Sub EditReqItem()
        If dgReqItems.SelectedRows.Count <= 0 Then Exit Sub
        Dim dgr As DataGridViewRow = dgReqItems.SelectedRows(0)
        Dim ri As ArcClasses.ArchitecturalRequiredItem = CType(dgr.Tag, ArcClasses.ArchitecturalRequiredItem)

        If Not ri.ClientBased Then
            MsgBox("You can only edit client based required items at this level, you may edit this item at a master level or uncheck it as included and add another client based item.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Dim frm As New Architectural.frmRequiredItem(ri)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ri = frm.RequiredItem
            dgr.Tag = ri
            dgReqItems.SetCellValue(dgr, 0, Not ri.Excluded)
            dgReqItems.SetCellValue(dgr, 1, ri.Text)
        End If

    End Sub

    ''' <summary>
    ''' Deletes a ClientBased required item by saving it with IsDeleted set. If the save fails, the
    ''' flag is set back to False so the object in the row stays as it was. If it succeeds, both the
    ''' row and the override's list entry are removed.
    ''' </summary>
    Private Sub DeleteReqItem()
        If dgReqItems.SelectedRows.Count <= 0 Then Exit Sub
        Dim dgr As DataGridViewRow = dgReqItems.SelectedRows(0)
        Dim ri As ArcClasses.ArchitecturalRequiredItem = CType(dgr.Tag, ArcClasses.ArchitecturalRequiredItem)

        If Not ri.ClientBased Then
            MsgBox("You can only delete client based required items at this level.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        If MsgBox("Are you sure that you wish to permanently delete this required item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
            ri.IsDeleted = True
            Dim erMsg As String = ""
            If Not ri.Save(erMsg) Then
                ri.IsDeleted = False
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                dgReqItems.RemoveRow(dgr)
                mClientArcStageOverride.RequiredItems.Remove(ri)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the controls into the override, saves the override when needed, and then saves fees,
    ''' documents, templates and required items in that order. A failed Save in any of these steps
    ''' except templates shows the message and exits without setting DialogResult, so the form stays
    ''' open. Saves completed before that point are kept.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sEr As String = ""
        Dim bval As Boolean = False
        ' bval decides whether the override record itself is saved. It is true when an override
        ' object exists, or when any of the four controls differs from the master stage.
        If mClientArcStageOverride IsNot Nothing Then bval = True


        If Not bval Then
            If chkAutoAdvance.Checked <> mOrigArcStage.AutoAdvance Then bval = True
            If chkAutoApprove.Checked <> mOrigArcStage.AutoApprove Then bval = True
            If chkAutoReject.Checked <> mOrigArcStage.AutoReject Then bval = True
            If nudStageLength.Value <> mOrigArcStage.NumberOfDays Then bval = True
        End If
        ' Control values are copied into the override whether or not it is saved, so
        ' ArcStageOverride reflects them either way.
        mClientArcStageOverride.AutoAdvance = chkAutoAdvance.Checked
        mClientArcStageOverride.AutoApprove = chkAutoApprove.Checked
        mClientArcStageOverride.AutoReject = chkAutoReject.Checked
        mClientArcStageOverride.NumberOfDays = nudStageLength.Value


        If bval Then
            If Not mClientArcStageOverride.Save(sEr) Then
                MsgBox(sEr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            'Link the override of the original architectural stage
            If mOrigArcStage.ArchitecturalOverride Is Nothing Then
                mOrigArcStage.ArchitecturalOverride = mClientArcStageOverride
            End If
        End If
        'Save fees...
        For Each dgr As DataGridViewRow In dgFees.AllRows
            Dim af As ArcClasses.ArchitecturalFee = CType(dgr.Tag, ArcClasses.ArchitecturalFee)
            ' Items with a ClientID above zero are client-level or have been touched by this form
            ' (AddFee and the checkbox handler set it), and they are always saved. Items without
            ' one are master items; only excluded ones are saved, stamped with the client's ID.
            ' Example: a master fee unchecked in the grid already had its ClientID set by
            ' dgFees_CellValueChanged, so it is saved in the first branch, while a master fee left
            ' checked is skipped.
            If af.ClientID > 0 Then
                af.ProcessID = mProcessID
                af.StageID = mOrigArcStage.StageID
                If Not af.Save(sEr) Then
                    MsgBox(sEr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            Else
                If af.Excluded Then
                    'Need to create an override
                    af.ProcessID = mProcessID
                    af.StageID = mOrigArcStage.StageID
                    af.ClientID = mClientID
                    If Not af.Save(sEr) Then
                        MsgBox(sEr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                End If
            End If
        Next

        'Save docs...
        For Each dgr As DataGridViewRow In dgArcDocs.AllRows
            ' Same ClientID and Excluded rule as the fee loop, applied to documents.
            Dim ad As ArcClasses.ArchitecturalDocument = CType(dgr.Tag, ArcClasses.ArchitecturalDocument)
            If ad.ClientID > 0 Then
                ad.ProcessID = mProcessID
                ad.StageID = mOrigArcStage.StageID
                If Not ad.Save(sEr) Then
                    MsgBox(sEr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            Else
                If ad.Excluded Then
                    'Need to create an override
                    ad.ProcessID = mProcessID
                    ad.StageID = mOrigArcStage.StageID
                    ad.ClientID = mClientID
                    If Not ad.Save(sEr) Then
                        MsgBox(sEr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                End If
            End If
        Next

        'Save templates...
        Dim al As New ArrayList
        ' Rebuilds the override's TemplateIDS from the checked rows and collects in al only the
        ' templates whose state differs from the master stage. Example: master IDs {3, 5} with
        ' rows 5 and 7 checked give TemplateIDS {5, 7}, an inclusion record (Excluded False) for 7
        ' and an exclusion record (Excluded True) for 3. Template 5 matches the master and gets no
        ' record.
        mClientArcStageOverride.TemplateIDS.Clear()
        For Each dgr As DataGridViewRow In dgTemplates.AllRows
            Dim iTempID As Integer = CInt(dgr.Tag)
            If xNullFunctions.bNull(dgTemplates.GetCellValue(dgr, 0), 0, True) = True Then
                mClientArcStageOverride.TemplateIDS.Add(iTempID)
                If Not mOrigArcStage.TemplateIDs.Contains(iTempID) Then
                    'Then this is just an override
                    Dim ov As New ArcClasses.ArchitecturalTemplate
                    ov.ClientBased = True
                    ov.ClientID = mClientID
                    ov.Excluded = False
                    ov.OverrideID = -1
                    ov.ProcessID = mProcessID
                    ov.StageID = mOrigArcStage.StageID
                    ov.TemplateID = iTempID
                    al.Add(ov)
                End If
            Else
                If mOrigArcStage.TemplateIDs.Contains(iTempID) Then
                    Dim ov As New ArcClasses.ArchitecturalTemplate
                    ov.ClientBased = True
                    ov.ClientID = mClientID
                    ov.Excluded = True
                    ov.OverrideID = -1
                    ov.ProcessID = mProcessID
                    ov.StageID = mOrigArcStage.StageID
                    ov.TemplateID = iTempID
                    al.Add(ov)
                End If
            End If
        Next
        ' A failed template save shows the message but does not exit. Required items are still
        ' saved and the dialog still closes with OK.
        If Not mClientArcStageOverride.SaveTemplates(al, sEr) Then
            MsgBox(sEr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If

        'Save required items...
        For Each dgr As DataGridViewRow In dgReqItems.AllRows
            ' Same ClientID and Excluded rule as fees and documents, applied to required items.
            Dim ri As ArcClasses.ArchitecturalRequiredItem = CType(dgr.Tag, ArcClasses.ArchitecturalRequiredItem)
            If ri.ClientID > 0 Then
                ri.ProcessID = mProcessID
                ri.StageID = mOrigArcStage.StageID
                If Not ri.Save(sEr) Then
                    MsgBox(sEr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            Else
                If ri.Excluded Then
                    'Need to create an override
                    ri.ProcessID = mProcessID
                    ri.StageID = mOrigArcStage.StageID
                    ri.ClientID = mClientID
                    If Not ri.Save(sEr) Then
                        MsgBox(sEr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' Reached only when every early exit above was avoided. Setting DialogResult closes the
        ' modal form and tells the caller it can read ArcStageOverride.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Any change to the stage code, the name or the length, including a key press in the length
    ''' box, enables Save.
    ''' </summary>
    Private Sub txtStageName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStageCode.TextChanged, txtStageName.TextChanged, nudStageLength.KeyPress, nudStageLength.ValueChanged
        ChangeState()
    End Sub

    ''' <summary>
    ''' Closes without saving. This handler does not undo objects already changed in memory or
    ''' deletions already saved.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub AddFeeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddFeeToolStripMenuItem.Click
        AddFee()
    End Sub

    Private Sub EditFeeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditFeeToolStripMenuItem.Click
        EditFee()
    End Sub

    Private Sub DeleteFeeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFeeToolStripMenuItem.Click
        DeleteFee()
    End Sub

    ''' <summary>
    ''' Edit and Delete are enabled only when a row is selected. The methods still check the
    ''' selection themselves, because the toolbar buttons call them directly.
    ''' </summary>
    Private Sub cmFees_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmFees.Opening
        If dgFees.SelectedRows.Count = 0 Then
            EditFeeToolStripMenuItem.Enabled = False
            DeleteFeeToolStripMenuItem.Enabled = False
        Else
            EditFeeToolStripMenuItem.Enabled = True
            DeleteFeeToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub AddDocumentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddDocumentToolStripMenuItem.Click
        AddDoc()
    End Sub

    Private Sub EditDocumentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditDocumentToolStripMenuItem.Click
        EditDoc()
    End Sub

    Private Sub DeleteDocumentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteDocumentToolStripMenuItem.Click
        DeleteDoc()
    End Sub

    ''' <summary>
    ''' Same selection rule as the fee menu, applied to the document menu.
    ''' </summary>
    Private Sub cmDocs_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmDocs.Opening
        If dgArcDocs.SelectedRows.Count = 0 Then
            DeleteDocumentToolStripMenuItem.Enabled = False
            EditDocumentToolStripMenuItem.Enabled = False
        Else
            DeleteDocumentToolStripMenuItem.Enabled = True
            EditDocumentToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub AddItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddItemToolStripMenuItem.Click
        AddReqItem()
    End Sub

    Private Sub EditItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditItemToolStripMenuItem.Click
        EditReqItem()
    End Sub

    Private Sub DeleteItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteItemToolStripMenuItem.Click
        DeleteReqItem()
    End Sub

    ''' <summary>
    ''' Same selection rule, applied to the required-item menu.
    ''' </summary>
    Private Sub cmReqItems_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmReqItems.Opening
        If dgReqItems.SelectedRows.Count = 0 Then
            EditItemToolStripMenuItem.Enabled = False
            DeleteItemToolStripMenuItem.Enabled = False
        Else
            EditItemToolStripMenuItem.Enabled = True
            DeleteItemToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A click in the first column flips the row's included checkbox; RowIndex -1 is the header and
    ''' is ignored. The resulting value change is handled by dgFees_CellValueChanged.
    ''' </summary>
    Private Sub dgFees_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgFees.CellMouseClick
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            Dim bVal As Boolean = False
            bVal = dgFees.GetCellValue(dgFees.AllRows(e.RowIndex), 0)
            dgFees.SetCellValue(dgFees.AllRows(e.RowIndex), 0, Not bVal)
        End If
    End Sub

    ''' <summary>
    ''' Maps the included checkbox back to the fee, with Excluded as its inverse. An excluded fee
    ''' whose OverrideID is not positive gets -1 and the client's ID; a fee with a positive
    ''' OverrideID takes the client's ID. Example: a master fee with OverrideID 0, once unchecked,
    ''' becomes Excluded True, OverrideID -1 with the client's ID set. Checking it again sets
    ''' Excluded False but keeps the -1 and the client ID, so btnSave_Click still saves it.
    ''' </summary>
    Private Sub dgFees_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFees.CellValueChanged
        If Not mbIsLoading Then
            If e.ColumnIndex = 0 And e.RowIndex > -1 Then
                Dim af As ArcClasses.ArchitecturalFee = CType(dgFees.AllRows(e.RowIndex).Tag, ArcClasses.ArchitecturalFee)
                af.Excluded = Not dgFees.GetCellValue(dgFees.AllRows(e.RowIndex), 0)
                If af.OverrideID <= 0 And af.Excluded Then
                    af.OverrideID = -1
                    af.ClientID = mClientID
                ElseIf af.OverrideID > 0 Then
                    af.ClientID = mClientID
                End If
            End If
        End If
    End Sub

    Private Sub dgArcDocs_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgArcDocs.CellMouseClick
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            Dim bVal As Boolean = False
            bVal = dgArcDocs.GetCellValue(dgArcDocs.AllRows(e.RowIndex), 0)
            dgArcDocs.SetCellValue(dgArcDocs.AllRows(e.RowIndex), 0, Not bVal)
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as dgFees_CellValueChanged, applied to documents.
    ''' </summary>
    Private Sub dgArcDocs_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgArcDocs.CellValueChanged
        If Not mbIsLoading Then
            If e.ColumnIndex = 0 And e.RowIndex > -1 Then
                Dim af As ArcClasses.ArchitecturalDocument = CType(dgArcDocs.AllRows(e.RowIndex).Tag, ArcClasses.ArchitecturalDocument)
                af.Excluded = Not dgArcDocs.GetCellValue(dgArcDocs.AllRows(e.RowIndex), 0)
                If af.OverrideID <= 0 And af.Excluded Then
                    af.OverrideID = -1
                    af.ClientID = mClientID
                ElseIf af.OverrideID > 0 Then
                    af.ClientID = mClientID
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Template toggles change only the cell, since this grid has no value-changed handler.
    ''' btnSave_Click reads the checked state of every row.
    ''' </summary>
    Private Sub dgTemplates_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgTemplates.CellMouseClick
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            Dim bVal As Boolean = False
            bVal = dgTemplates.GetCellValue(dgTemplates.AllRows(e.RowIndex), 0)
            dgTemplates.SetCellValue(dgTemplates.AllRows(e.RowIndex), 0, Not bVal)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the included checkbox in the same way as the fee grid; dgReqItems_CellValueChanged
    ''' then updates the item.
    ''' </summary>
    Private Sub dgReqItems_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgReqItems.CellMouseClick
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            Dim bVal As Boolean = False
            bVal = dgReqItems.GetCellValue(dgReqItems.AllRows(e.RowIndex), 0)
            dgReqItems.SetCellValue(dgReqItems.AllRows(e.RowIndex), 0, Not bVal)
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as dgFees_CellValueChanged, applied to required items.
    ''' </summary>
    Private Sub dgReqItems_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgReqItems.CellValueChanged
        If Not mbIsLoading Then
            If e.ColumnIndex = 0 And e.RowIndex > -1 Then
                Dim af As ArcClasses.ArchitecturalRequiredItem = CType(dgReqItems.AllRows(e.RowIndex).Tag, ArcClasses.ArchitecturalRequiredItem)
                af.Excluded = Not dgReqItems.GetCellValue(dgReqItems.AllRows(e.RowIndex), 0)
                If af.OverrideID <= 0 And af.Excluded Then
                    af.OverrideID = -1
                    af.ClientID = mClientID
                ElseIf af.OverrideID > 0 Then
                    af.ClientID = mClientID
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints the theme gradient across the client area on each repaint.
    ''' </summary>
    Private Sub frmConfigArchitecturalStageOverride_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(MyBase.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' The DevExpress toolbar items call the same methods as the context menus, so both paths share
    ''' the selection and ClientBased checks inside those methods.
    ''' </summary>
    Private Sub tsFeesAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFeesAdd.ItemClick
        AddFee()
    End Sub

    Private Sub tsFeesEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFeesEdit.ItemClick
        EditFee()
    End Sub

    Private Sub tsFeesDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFeesDelete.ItemClick
        DeleteFee()
    End Sub

    Private Sub tsArcDocsAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsArcDocsAdd.ItemClick
        AddDoc()
    End Sub

    Private Sub tsArcDocsEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsArcDocsEdit.ItemClick
        EditDoc()
    End Sub

    Private Sub tsArcDocsDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsArcDocsDelete.ItemClick
        DeleteDoc()
    End Sub

    Private Sub tsReqItemsAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsReqItemsAdd.ItemClick
        AddReqItem()
    End Sub

    Private Sub tsReqItemsEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsReqItemsEdit.ItemClick
        EditReqItem()
    End Sub

    Private Sub tsReqItemsDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsReqItemsDelete.ItemClick
        DeleteReqItem()
    End Sub
End Class
