' Loads the template editor's data into its controls. The usage checklist and the template tree
' are built from the enabled features (`gCaliberExpress`, `gMgmtCO`) and from database queries,
' and saved window and highlight settings are restored from `fSettings`. `LoadThisTemplate` copies
' one template into the editor, and `LoadDemoData` swaps each field code in the template RTF for
' sample data, highlighted with the colour that `LoadFormSettings` stored in `highlightColor`.
' `LoadBlankTemplate` starts a new Word document for the current template. `curTemplate` and
' `bIsLoading` are the shared state that ties loading and editing together.
Imports AlmeVo
Imports Microsoft.Office.Interop

Partial Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Each checklist item carries its `TemplateUsageTypes` value, which `LoadThisTemplate` passes
    ''' to `GetUsage`. Delinquency, maintenance invoice and escrow items appear only when their
    ''' feature is on. The list is then resized, and the controls below it are moved relative to its
    ''' new bottom, so the height must be set before those Top values are computed.
    ''' </summary>
    Private Sub LoadUsageTypes()
        clstUsage.Items.Clear()
        clstUsage.Items.Add(New Common_Objects.ListItem("Violation Letter", AlmeVo.Enums.TemplateUsageTypes.ViolationLetter))
        clstUsage.Items.Add(New Common_Objects.ListItem("Work Order", AlmeVo.Enums.TemplateUsageTypes.WorkOrder))
        If Not gCaliberExpress Then
            clstUsage.Items.Add(New Common_Objects.ListItem("Delinquency Letter", AlmeVo.Enums.TemplateUsageTypes.DelinquencyLetter))
        End If
        clstUsage.Items.Add(New Common_Objects.ListItem("Miscellaneous Letter", AlmeVo.Enums.TemplateUsageTypes.MiscellaneousLetter))
        clstUsage.Items.Add(New Common_Objects.ListItem("Architectural Letter", AlmeVo.Enums.TemplateUsageTypes.ArchitecturalLetter))
        If gMgmtCO.MaintenanceCompany = True Then
            clstUsage.Items.Add(New Common_Objects.ListItem("Maintenance Company Invoice", AlmeVo.Enums.TemplateUsageTypes.MaintenanceCompanyInvoice))
        End If
        If gMgmtCO.UseResaleDocs = True Then
            clstUsage.Items.Add(New Common_Objects.ListItem("Escrow Document", AlmeVo.Enums.TemplateUsageTypes.EscrowDocument))
        End If
        clstUsage.Items.Add(New Common_Objects.ListItem("Report Cover Sheet", AlmeVo.Enums.TemplateUsageTypes.ReportCoverSheet))
        ' About 17 pixels per row plus 21 for the first, e.g. all 8 items gives 21 + 7 * 17 = 140;
        ' Express with both company options off gives 5 items and 21 + 4 * 17 = 89.
        clstUsage.Height = 21 + (clstUsage.Items.Count - 1) * 17
        chkMailingMatrix.Top = clstUsage.Bottom + 20
        btnGlobalMailMatrixOverride.Top = clstUsage.Bottom + 43
        chkDefaultWorkOrderTemplate.Top = btnGlobalMailMatrixOverride.Top + 48
    End Sub

    Private Sub LoadFormSettings()
        fSettings.LoadFormSettings(fSettings)
        tsbGroupByUsageNew.Checked = IIf(fSettings.GroupByUsage, True, False)

        ' Every highlight button is unchecked first so that only the one matching the saved option
        ' ends up checked.
        tsbHighlightNone.Checked = False
        tsbHighlightBlue.Checked = False
        tsbHighlightCyan.Checked = False
        tsbHighlightGreen.Checked = False
        tsbHighlightMagenta.Checked = False
        tsbHighlightRed.Checked = False
        tsbHighlightYellow.Checked = False

        Select Case fSettings.DemoDataColorOption
            Case 0
                tsbHighlightNone.Checked = True
                tsbTemplateDemoDataHighlightColor.Glyph = tsbHighlightNone.Glyph
            ' Option 1, and any value outside 0 to 7, matches no button, so every highlight button
            ' stays unchecked and the toolbar glyph keeps its current image.
            Case 1
            Case 2
                tsbHighlightBlue.Checked = True
                tsbTemplateDemoDataHighlightColor.Glyph = tsbHighlightBlue.Glyph
            Case 3
                tsbHighlightCyan.Checked = True
                tsbTemplateDemoDataHighlightColor.Glyph = tsbHighlightCyan.Glyph
            Case 4
                tsbHighlightGreen.Checked = True
                tsbTemplateDemoDataHighlightColor.Glyph = tsbHighlightGreen.Glyph
            Case 5
                tsbHighlightMagenta.Checked = True
                tsbTemplateDemoDataHighlightColor.Glyph = tsbHighlightMagenta.Glyph
            Case 6
                tsbHighlightRed.Checked = True
                tsbTemplateDemoDataHighlightColor.Glyph = tsbHighlightRed.Glyph
            Case 7
                tsbHighlightYellow.Checked = True
                tsbTemplateDemoDataHighlightColor.Glyph = tsbHighlightYellow.Glyph
        End Select

        ' The raw option number is kept and later written directly after the RTF `\highlight`
        ' control word in `LoadDemoData`.
        highlightColor = fSettings.DemoDataColorOption

        ' The form is moved onto the saved screen's working area before maximizing so it maximizes
        ' on that monitor; if no device name matches, it maximizes wherever it already is.
        If fSettings.Maximized Then
            For iScreen = 0 To Screen.AllScreens.Count - 1
                If Screen.AllScreens(iScreen).DeviceName = fSettings.Screen Then
                    Location = New Point(Screen.AllScreens(iScreen).WorkingArea.Left, Screen.AllScreens(iScreen).WorkingArea.Top)
                    Exit For
                End If
            Next
            WindowState = FormWindowState.Maximized
        Else
            ' A zero size means nothing was saved, so the default 808 x 612 is used.
            If Me.fSettings.Size.Height = 0 And Me.fSettings.Size.Width = 0 Then
                Size = New Size(808, 612)
            Else
                Size = Me.fSettings.Size
            End If

            ' Only when both coordinates are zero or negative is the position treated as unsaved
            ' and the form centred on the primary screen, e.g. a 1920 x 1080 working area and a
            ' 808 x 612 form gives Left 556 and Top 234.
            If Me.fSettings.Location.X <= 0 And Me.fSettings.Location.Y <= 0 Then
                Top = (Screen.PrimaryScreen.WorkingArea.Height - Height) / 2
                Left = (Screen.PrimaryScreen.WorkingArea.Width - Width) / 2
            Else
                Location = Me.fSettings.Location
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the tree either as one node per usage type with template counts, or as a flat
    ''' alphabetical list of templates. Every exit path calls `EndUnboundLoad` to close the
    ''' `BeginUnboundLoad` batch.
    ''' </summary>
    Private Sub LoadTemplateTypes()
        Dim sMessage As String = ""
        ' The position of a name in this full array is its usage number and bit position. The
        ' Express list is a subset, so indexes are always looked up in `sUsageTypes`.
        Dim sUsageTypes() As String = {"Violation Letters", "Work Orders", "Delinquency Letters", "Miscellaneous Letters", "Architectural Letters", "Maintenance Company Invoices", "Escrow Documents", "Report Cover Sheet"}
        Dim sUsageTypesCaliberExpress() As String = {"Violation Letters", "Work Orders", "Miscellaneous Letters", "Architectural Letters", "Report Cover Sheet"}
        Dim sSelectedUsageTypes() As String

        Dim ds As New DataSet
        Dim sUsageValues As String = String.Empty

        tvMain.ClearNodes()

        tvMain.BeginUnboundLoad()

        ' The root node is tagged -1 and marked as having children.
        mHomeNodeMain = AppendNode(tvMain, "LETTER TEMPLATES", Nothing, -1, True)

        tvMain.Nodes.Add(mHomeNodeMain)

        If gCaliberExpress Then
            sSelectedUsageTypes = sUsageTypesCaliberExpress
        Else
            sSelectedUsageTypes = sUsageTypes
        End If

        If tsbGroupByUsageNew.Checked Then

            For Each sUsage In sSelectedUsageTypes
                ' Maintenance invoices and escrow documents are kept only when the company uses
                ' those features. Violation Letters always passes, so `sUsageValues` is never
                ' empty.
                If (sUsage <> "Maintenance Company Invoices" Or gMgmtCO.MaintenanceCompany) AndAlso (sUsage <> "Escrow Documents" Or gMgmtCO.UseResaleDocs) Then
                    If sUsageValues = String.Empty Then
                        ' Builds a SQL VALUES list of usage indexes, e.g. for Express:
                        ' (0),(1),(3),(4),(7).
                        sUsageValues = "(" & Array.IndexOf(sUsageTypes, sUsage) & ")"
                    Else
                        sUsageValues = sUsageValues & ",(" & Array.IndexOf(sUsageTypes, sUsage) & ")"
                    End If
                End If
            Next

            ' Each listed usage is paired with 2^usage, and a template is counted under every
            ' usage whose bit is set in `t.Usage`. For example, Usage 10 (binary 1010) counts
            ' under Work Orders (1) and Miscellaneous Letters (3). The inner join returns no row
            ' for a usage with no live templates, so that usage gets no node.
            Dim sSql As String = "SELECT COUNT(TemplateID) Count, tu.Usage FROM dbo.Templates t INNER JOIN (SELECT Usage, POWER(2,Usage) AS UsageValue FROM (VALUES[usagevalues]) u(Usage)) tu ON t.Usage & tu.UsageValue = tu.UsageValue WHERE	t.IsDeleted = 0 GROUP BY tu.Usage"
            sSql = sSql.Replace("[usagevalues]", sUsageValues)
            Dim iTemplateCount As Integer = 0
            Dim iUsageType As Integer
            ' If the query fails, no message is shown and the tree holds only the root node.
            If DT.SelectFillDataset(sSql, "TemplateStats", ds, sMessage) Then
                For Each dr As DataRow In ds.Tables("TemplateStats").Rows
                    iUsageType = CInt(dr("Usage"))
                    ' The returned `Usage` is an index into the full `sUsageTypes` array, and it
                    ' becomes the node's tag. Because rows exist only for counts of at least one,
                    ' each node added here is marked as having children.
                    Dim sUsage As String = sUsageTypes(iUsageType)

                    iTemplateCount = CInt(dr("Count"))
                    AppendNode(tvMain, sUsage, mHomeNodeMain, iUsageType, iTemplateCount > 0)
                Next
            End If
        Else
            Dim sql As String = "SELECT TemplateID, Name FROM Templates WHERE IsDeleted = 0 ORDER BY Name"
            If Not DT.SelectFill(sql, "T", ds, sMessage) Then
                MsgBox(sMessage, MsgBoxStyle.Exclamation, gBrandName)
                tvMain.EndUnboundLoad()
                Exit Sub
            End If
            For Each dr As DataRow In ds.Tables("T").Rows
                Dim sName As String = xNullFunctions.sNull(dr("Name"))
                Dim bIsDefault As Boolean = False
                ' The default status is looked up once per template. The first failure shows the
                ' message and stops, leaving the tree with only the rows added so far.
                If Not IsThisADefault(xNullFunctions.iNull(dr("TemplateID")), bIsDefault, sMessage) Then
                    MsgBox(sMessage, MsgBoxStyle.Exclamation, gBrandName)
                    tvMain.EndUnboundLoad()
                    Exit Sub
                Else
                    If bIsDefault = True Then
                        ' Default templates are marked with a leading asterisk.
                        sName = "*" + sName
                    End If
                End If

                ' In this mode the node tag is the TemplateID, whereas in grouped mode it is the
                ' usage index and on the root it is -1.
                AppendNode(tvMain, sName, mHomeNodeMain, xNullFunctions.iNull(dr("TemplateID")), False)
            Next
        End If

        mHomeNodeMain.Expanded = True

        tvMain.EndUnboundLoad()

    End Sub

    ''' <summary>
    ''' Appends a node under `nParNode`, or at the top level with parent id 0 when `nParNode` is
    ''' Nothing. The text is also written to the `mColTextIndex` column. `HasChildren` is set
    ''' explicitly so a node can show an expand button before any children are added.
    ''' </summary>
    Private Function AppendNode(ByVal tv As ControlsLib.DJTreeView, ByVal sNodeText As String, ByVal nParNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal oTag As Object, Optional ByVal bHasChildren As Boolean = False) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim iParentNodeId As Integer = 0

        If nParNode IsNot Nothing Then
            iParentNodeId = nParNode.Id
        End If

        Dim nNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tv.AppendNode(sNodeText, iParentNodeId, oTag)
        nNode.HasChildren = bHasChildren
        nNode.SetValue(mColTextIndex, sNodeText)
        Return nNode
    End Function

    ''' <summary>
    ''' `bIsLoading` stays True while the controls are filled and is reset on both exit paths.
    ''' Passing Nothing leaves the form cleared and hides the ID labels.
    ''' </summary>
    Public Sub LoadThisTemplate(t As Common_Objects.Template)
        Dim sErrMsg As String = ""

        bIsLoading = True
        curTemplate = t
        ClearForm()
        If curTemplate IsNot Nothing Then
            txtName.Text = t.Name
            If t.AssignType = Common_Objects.Template.AssignmentTypes.AssignAll Then
                rAssignAll.Checked = True
            Else
                rAssignSelected.Checked = True
            End If
            For i As Integer = 0 To clstUsage.Items.Count - 1
                ' Each checklist item is checked from the template's usage flag for that item's
                ' enum value. Usages not present in the list, such as Delinquency in Express, are
                ' neither shown nor changed.
                clstUsage.SetItemChecked(i, t.GetUsage(CInt(CType(clstUsage.Items(i), Common_Objects.ListItem).Value)))
            Next

            Dim bWorkOrderSelected As Boolean = False

            ' The Work Order item is found by its display text, so this must match the text added
            ' in `LoadUsageTypes`.
            For iUsage As Integer = 0 To clstUsage.Items.Count - 1
                Dim sUsageText As String = CType(clstUsage.Items(iUsage), Common_Objects.ListItem).Text
                If sUsageText = "Work Order" Then
                    Dim bIsChecked As Boolean = clstUsage.GetItemChecked(iUsage)
                    If bIsChecked Then
                        bWorkOrderSelected = True
                    End If
                    Exit For
                End If
            Next

            chkDefaultWorkOrderTemplate.Visible = bWorkOrderSelected

            If bWorkOrderSelected = True Then
                Dim bIsDefault As Boolean = False
                ' The default status is queried only when Work Order is checked. On failure the
                ' method returns early, so the mailing matrix, parameters, stats and ID labels are
                ' not filled, and `curTemplate.ObjectState` is not reset, although the form State
                ' is.
                If Not IsThisADefault(curTemplate.TemplateID, bIsDefault, sErrMsg) Then
                    MsgBox(sErrMsg, MsgBoxStyle.Exclamation, gBrandName)
                    bIsLoading = False
                    State = AlmeVo.Enums.ObjectStates.Unstable_Unchanged
                    Exit Sub
                Else
                    chkDefaultWorkOrderTemplate.Checked = bIsDefault
                End If
            End If

            clstUsage.SelectedItem = Nothing
            chkMailingMatrix.Checked = t.InMailingMatrix
            ' Parameters and stats are loaded only for the tab currently shown.
            If tabMain.SelectedTabPage Is tpParametersNew Then
                LoadFieldCodeParameters()
            End If
            If tabMain.SelectedTabPage Is tpStatsNew Then
                UpdateStats()
            End If
            curTemplate.ObjectState = AlmeVo.Enums.ObjectStates.Unstable_Unchanged

            lblTemplateIDLabel.Visible = True

            lblTemplateID.Visible = True
            lblTemplateID.Text = t.TemplateID
        Else
            lblTemplateIDLabel.Visible = False
            lblTemplateID.Visible = False
            ' The integer 0 is converted implicitly to the text "0".
            lblTemplateID.Text = 0
        End If
        bIsLoading = False
        State = AlmeVo.Enums.ObjectStates.Unstable_Unchanged
    End Sub

    Private Function IsThisADefault(ByVal iTemplateID As Integer, ByRef bDefault As Boolean, ByRef erMsg As String) As Boolean
        Dim oDefault As Object = Nothing

        Try
            ' The ArrayList is converted to a typed `OleDbParameter` array for the stored
            ' procedure call.
            Dim parms As OleDb.OleDbParameter() = New ArrayList From {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@ClientID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, iTemplateID, "@TemplateID", ParameterDirection.Input, 0)
            }.ToArray(GetType(OleDb.OleDbParameter))

            If DT.ExecuteSPScalarObject("[GetTemplateDefaultStatus]", parms, oDefault, erMsg) = False Then
                IsThisADefault = False
                Exit Function
            End If

            bDefault = xNullFunctions.bNull(oDefault)
        Catch ex As Exception
            erMsg = ex.Message
            IsThisADefault = False
            Exit Function
        End Try
        IsThisADefault = True
    End Function

    ''' <summary>
    ''' `ShowDialog` is modal, so the list is filled from `curTemplate.FieldCodes` only after the
    ''' status dialog closes. With no current template, nothing happens and the list is not cleared.
    ''' </summary>
    Private Sub LoadFieldCodeParameters()
        If curTemplate IsNot Nothing Then
            lstTemplateFieldCodes.Items.Clear()
            bwLoadFieldCodeParameters = New System.ComponentModel.BackgroundWorker
            bwLoadFieldCodeParameters.RunWorkerAsync()
            fStatus = New Common_Objects.frmStatus("Loading Field Code Parameters.", True, False, False)
            fStatus.ShowDialog()

            For Each fieldCode As Common_Objects.TemplateFieldCode In curTemplate.FieldCodes
                lstTemplateFieldCodes.Items.Add(fieldCode)
            Next
            lstTemplateFieldCodes.SelectedItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns through `template` a copy of the current RTF with each field code replaced by
    ''' highlighted demo data. Rewriting "\v0 ]" as "\v0]" and removing line breaks lets the hidden
    ''' markers match exactly: a code "[Name]" with ID 5 is searched as "[Name\v fc:5\v0]". A code
    ''' whose query fails or returns no match is left as it is.
    ''' </summary>
    Private Sub LoadDemoData(ByRef template As String, ByVal fieldCodes As System.Collections.Generic.List(Of Common_Objects.TemplateFieldCode))
        Dim sSQL As String = ""

        template = curTemplate.RTF.Replace("\v0 ]", "\v0]").Replace(ControlChars.NewLine, "").Trim
        For Each fieldCode As Common_Objects.TemplateFieldCode In fieldCodes
            Dim oData As Object = Nothing
            Dim sErrMsg As String = ""

            ' An ID of 0 means the code has no hidden marker, so the plain code text is replaced
            ' and highlight index 7 is always used.
            If fieldCode.ID = 0 Then
                sSQL = "SELECT DemoData FROM FieldCodes WHERE Code = " & xNullFunctions.sNull(fieldCode.Code, 1)
                If DT.SelectScalarObject(sSQL, oData, "s", sErrMsg) Then
                    template = template.Replace(fieldCode.Code, "{\highlight7 " & CleanedAndParameterizedFieldCodeData(oData.ToString, fieldCode) & "}")
                End If
            ElseIf fieldCode.ID < 0 Then
                sSQL = "SELECT DemoData FROM FieldCodes WHERE Code = " & xNullFunctions.sNull(fieldCode.Code, 1)
                If DT.SelectScalarObject(sSQL, oData, "s", sErrMsg) Then
                    template = template.Replace(fieldCode.Code.Insert(fieldCode.Code.Length - 1, "\v fc:" & fieldCode.ID & "\v0"), "{\highlight" & highlightColor & " " & CleanedAndParameterizedFieldCodeData(oData.ToString, fieldCode) & "}")
                End If
            ElseIf fieldCode.IsImage = True Then
                Dim ds As New DataSet
                sSQL = "SELECT DemoData, DemoImage FROM FieldCodes WHERE Code = " & xNullFunctions.sNull(fieldCode.Code, 1)
                If DT.SelectFill(sSQL, "FC", ds, sErrMsg) Then
                    ' Only the first returned row is used.
                    For Each dr As DataRow In ds.Tables("FC").Rows
                        If IsDBNull(dr("DemoImage")) = False Then
                            Dim imgData() As Byte = CType(dr("DemoImage"), Byte())
                            Dim sb As New System.Text.StringBuilder
                            Dim msImage As New System.IO.MemoryStream
                            Dim img As Image
                            Dim sStartPortion As String
                            Dim sEndPortion As String
                            Dim iImageWidthTwips As Integer
                            Dim iImageHeightTwips As Integer
                            Dim sImageHelpText As String = ""
                            Dim sDemoData As String = xNullFunctions.sNull(dr("DemoData"), 0, True)
                            Dim bIsInsideATable As Boolean = IsFieldCodeInsideATable(template, fieldCode)
                            msImage.Write(imgData, 0, imgData.Length)
                            img = Image.FromStream(msImage)
                            ' The longer side is set to the field code's maximum and the other is
                            ' scaled in proportion, e.g. a 400 x 200 image with MaxWidth 2000
                            ' gives height 200 / 400 * 2000 = 1000. RTF sizes are these values
                            ' times 15, so 15000 here.
                            If img.Width > img.Height Then
                                iImageWidthTwips = fieldCode.MaxWidth
                                iImageHeightTwips = img.Height / img.Width * iImageWidthTwips
                            Else
                                iImageHeightTwips = fieldCode.MaxHeight
                                iImageWidthTwips = img.Width / img.Height * iImageHeightTwips
                            End If
                            img.Dispose()
                            msImage.Dispose()

                            ' With caption text, the picture and a small-font caption are placed
                            ' in a nested table. An outer single-cell row is added only when the
                            ' field code is not already inside a table, so the nesting levels stay
                            ' consistent.
                            If sDemoData <> "" Then
                                sStartPortion = "{" & IIf(bIsInsideATable = False, "\trowd\trql\cellx" & iImageWidthTwips * 15 & "\intbl\itap1", "") & "\intbl\itap2{\pict\picscalex100\picscaley100" & "\picw" & iImageWidthTwips * 15 & "\pich" & iImageHeightTwips * 15 & "\picwgoal" & iImageWidthTwips * 15 & "\pichgoal" & iImageHeightTwips * 15 & "\jpegblip"
                                sEndPortion = "}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & iImageWidthTwips * 15 & "\nestrow}\intbl\itap2\qc{\fs12{" & sDemoData & "}}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & iImageWidthTwips * 15 & "\nestrow}" & IIf(bIsInsideATable = False, "\intbl\itap1\cell\row\pard\itap0", "") & "}"
                            Else
                                sStartPortion = "{\pict\picscalex100\picscaley100" & "\picw" & iImageWidthTwips * 15 & "\pich" & iImageHeightTwips * 15 & "\picwgoal" & iImageWidthTwips * 15 & "\pichgoal" & iImageHeightTwips * 15 & "\jpegblip"
                                sEndPortion = "}"
                            End If

                            ' The image bytes become lowercase hex, two digits per byte, with a
                            ' line break before every 64th byte, starting with the first; RTF
                            ' ignores line breaks inside hex picture data.
                            For x As Integer = 0 To imgData.Length - 1
                                If x Mod 64 = 0 Then
                                    sb.Append(Environment.NewLine)
                                End If
                                sb.AppendFormat("{0:x2}", imgData(x))
                            Next
                            oData = sb.ToString()
                            sImageHelpText = sStartPortion & oData.ToString & sEndPortion
                            template = template.Replace(fieldCode.Code.Insert(fieldCode.Code.Length - 1, "\v fc:" & fieldCode.ID & "\v0"), sImageHelpText)
                        Else
                            ' With no stored image, the text demo data is used, as for an ordinary
                            ' field code.
                            oData = xNullFunctions.sNull(dr("DemoData"))
                            template = template.Replace(fieldCode.Code.Insert(fieldCode.Code.Length - 1, "\v fc:" & fieldCode.ID & "\v0"), "{\highlight" & highlightColor & " " & CleanedAndParameterizedFieldCodeData(oData.ToString, fieldCode) & "}")
                        End If
                        Exit For
                    Next
                End If
            Else
                ' Positive non-image codes are looked up by `FieldCodeID` rather than by code
                ' text.
                sSQL = "SELECT DemoData FROM FieldCodes WHERE ID = " & xNullFunctions.sNull(fieldCode.FieldCodeID, 1)
                If DT.SelectScalarObject(sSQL, oData, "s", sErrMsg) Then
                    template = template.Replace(fieldCode.Code.Insert(fieldCode.Code.Length - 1, "\v fc:" & fieldCode.ID & "\v0"), "{\highlight" & highlightColor & " " & CleanedAndParameterizedFieldCodeData(oData.ToString, fieldCode) & "}")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' `tLoadType` is set to Blank even when there is no current template. Otherwise the template's
    ''' existing file is cleared, and an empty Word document is saved as RTF under the user's
    ''' Templates folder with the template's file name. The template version is then updated, and
    ''' Word is shown with Save enabled.
    ''' </summary>
    Private Sub LoadBlankTemplate()
        tLoadType = TemplateLoadTypes.Blank

        If curTemplate IsNot Nothing Then
            curTemplate.ClearExistingFile()
            Initialize_OfficeApplication()
            officeApplication.WindowState = Word.WdWindowState.wdWindowStateNormal
            Dim doc As Word.Document = officeApplication.Documents.Add
            doc.SaveAs(FileName:=gUserSettingsPath & "Templates\" & curTemplate.FileName, FileFormat:=Word.WdSaveFormat.wdFormatRTF)
            curTemplate.UpdateTemplateVersion(False)
            officeApplication.Visible = True
            btnSave.Enabled = True
            BringWordToFront()
        End If
    End Sub
End Class
