' Manages the Word-backed letter template editor form: it shows a template's statistics and resets
' the form, asks about unsaved Word edits before the user moves away, builds an HTML field code
' listing for the report viewer, and escapes and decorates field code values as RTF. Long template
' work runs on BackgroundWorker instances. Their DoWork handlers pass results back through form
' fields such as mSaveSucceeded, bLoadFailed and threadError. One shared completion handler closes
' the fStatus dialog that was shown while the work ran.
Imports System.Runtime.InteropServices
Imports AlmeVo
Imports SharedObjects
Imports Reports

Partial Public Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Declarations "

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Does nothing when no template is selected, so the labels keep whatever ClearForm or the
    ''' previous template left in them.
    ''' </summary>
    Private Sub UpdateStats()
        If curTemplate Is Nothing Then Exit Sub
        Dim DateFormat As String = "MM/dd/yyyy"
        lblDateCreated.Text = curTemplate.DateCreated.ToString(DateFormat)
        lblCreatedBy.Text = curTemplate.CreatedBy
        lblLastModified.Text = curTemplate.LastModified.ToString(DateFormat)
        lblModifiedBy.Text = curTemplate.ModifiedBy
        ' The value xNullFunctions.dNull returns for Nothing marks a template that has never been
        ' used, and that case is shown as "Never" instead of a date.
        lblLastUsed.Text = IIf(curTemplate.LastUsed = xNullFunctions.dNull(Nothing, 0, True), "Never", curTemplate.LastUsed.ToString(DateFormat))
        lblNumLetters.Text = curTemplate.NumLetters
        lblSystemFilename.Text = curTemplate.FileName
        lblVersion.Text = curTemplate.Version
    End Sub

    ''' <summary>
    ''' Maps enum member names to labels with spaces for display. Any name not listed, including
    ''' "Violation", comes back unchanged.
    ''' </summary>
    Private Function GetTemplateTypeDisplayName(ByVal enumName As String) As String
        Select Case enumName
            Case "Violation"
                Return "Violation"
            Case "WorkOrder"
                Return "Work Order"
            Case "MaintenanceCompany"
                Return "Maintenance Company"
            Case "EscrowDocuments"
                Return "Escrow Documents"
            Case Else
                Return enumName
        End Select
    End Function

    Private Function GetNodeColor(ByVal nType As Common_Objects.DataItemObject.DataItemTypes, ByVal nID As Integer, Optional ByRef AssignType As Integer = 0) As Color
        'AssignType - 0 = Unassigned; 1 = Assigned; 2 = Partial Assigned
        If Not curTemplate Is Nothing Then
            For Each DIO As Common_Objects.DataItemObject In curTemplate.Assignments
                If DIO.DataItemType = nType And DIO.ID = nID Then
                    If xNullFunctions.bNull(DIO.Tag, 0, True) Then
                        AssignType = 2
                    Else
                        AssignType = 1
                    End If
                End If
            Next
        End If
        AssignType = 0
        Return Color.DimGray
    End Function

    ''' <summary>
    ''' Returns True only when the user cancels, and also sets bCancel then, so the caller can
    ''' abandon the node change. Every other path returns False.
    ''' </summary>
    Private Function UnsavedChanges(ByVal selTN As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef bCancel As Boolean) As Boolean
        UnsavedChanges = False
        Dim bUnsaved As Boolean = False
        Dim sErrorMessage As String = ""

        ' Word is initialized first so its open document can be checked for edits the form's own
        ' State does not yet reflect.
        Initialize_OfficeApplication()
        If officeApplication IsNot Nothing Then
            Try
                If officeApplication.Documents.Count > 0 Then
                    ' If a COM call fails here, bUnsaved stays False and only the form's State
                    ' decides whether to prompt.
                    bUnsaved = Not officeApplication.ActiveDocument.Saved
                End If
            Catch ex As COMException
                ' ignore COM exceptions thrown whilst enumerating application objects
            End Try
        End If


        ' A new template keeps its New_ state so that saving it still creates it, while an
        ' existing one is promoted to Modified.
        If bUnsaved And State <> AlmeVo.Enums.ObjectStates.New_ Then State = AlmeVo.Enums.ObjectStates.Modified
        ' The prompt appears only when the user may edit. Otherwise the else branch discards any
        ' open document without asking.
        If (State <> AlmeVo.Enums.ObjectStates.None) And bCanEdit Then
            Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel, "Save Changes")
                Case MsgBoxResult.Yes
                    ' Yes saves through the Save button's own click handler, so the same save path
                    ' and validation run as a manual save.
                    btnSave.PerformClick()
                    UnsavedChanges = False
                Case MsgBoxResult.No
                    ' No discards everything. The state is reset, Save is disabled and the current
                    ' node's Tag is set back to the template's ID before Word's document is closed
                    ' unsaved and Word is minimized.
                    State = AlmeVo.Enums.ObjectStates.None
                    btnSave.Enabled = False
                    If Not curTemplate Is Nothing And Not curNode Is Nothing Then curNode.Tag = curTemplate.TemplateID
                    Try
                        If officeApplication IsNot Nothing Then
                            officeApplication.ActiveDocument.Close(SaveChanges:=Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
                            officeApplication.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateMinimize
                        End If
                    Catch ex As COMException
                        ' ignore COM exceptions thrown whilst enumerating application objects
                    End Try
                    UnsavedChanges = False
                Case MsgBoxResult.Cancel
                    bCancel = True
                    UnsavedChanges = True
            End Select
        Else
            ' With nothing to save or no edit rights, the open document is closed without saving.
            ' The error text it returns is not examined.
            CloseActiveDocumentWithoutSaving(sErrorMessage)
            UnsavedChanges = False
        End If
    End Function

    ''' <summary>
    ''' Clears the displayed template details, disables the toolbar and menu commands that need a
    ''' template, and unchecks every usage item. Setting State to None means UnsavedChanges will not
    ''' prompt afterwards.
    ''' </summary>
    Private Sub ClearForm()
        txtName.Text = ""
        lblDateCreated.Text = ""
        lblCreatedBy.Text = ""
        lblLastModified.Text = ""
        lblModifiedBy.Text = ""
        lblLastUsed.Text = ""
        lblNumLetters.Text = ""
        lblSystemFilename.Text = ""
        lblVersion.Text = ""
        tsbDeleteTemplate.Enabled = False
        tsbTemplateDemoData.Enabled = False
        tsbTemplateDemoDataHighlightColor.Enabled = False
        popEditDeleteTemplate.Enabled = False
        For i As Integer = 0 To clstUsage.Items.Count - 1
            clstUsage.SetItemChecked(i, False)
        Next
        State = AlmeVo.Enums.ObjectStates.None
    End Sub

    ''' <summary>
    ''' The type parameter -1 lists codes for all template types, with an extra "Use" column (five
    ''' columns). Values 0 to 4 choose a single type's title and give three columns. Billing
    ''' parameters are added only for -1 and 3 (Miscellaneous).
    ''' </summary>
    Private Sub PrintFieldCodeList(ByVal type As Integer)
        Dim errorMessage As String = ""
        Dim ds As New DataSet
        Dim s As String = ""
        Dim nRecords As Integer = 0
        Dim sSQL As String = ""
        sSQL = "EXEC LoadFieldCodes " & xNullFunctions.iNull(type, 1, True)
        ' Both queries fill the same DataSet, as tables "FC" and "BP", and share one errorMessage.
        ' The HTML is built only if that message is still empty.
        DT.SelectFill(sSQL, "FC", ds, errorMessage)
        sSQL = "EXEC LoadUnitBillingParameters"
        DT.SelectFill(sSQL, "BP", ds, errorMessage)

        If errorMessage = "" Then
            s &= "<body style=""font-family:Arial;"">" & "<table cellspacing=""0"">" & vbCrLf
            ' Choose is 1-based, so type 0 gives "Violation" and type 4 gives "Architectural". For
            ' -1, Choose(0) returns Nothing and the title has no type word.
            s &= "<tr><td colspan=""" & IIf(type > -1, 3, 5) & """ align=""center"" valign=""bottom"">" & "<h1>Caliber " & Choose(type + 1, "Violation", "Maintenance", "Delinquency", "Miscellaneous", "Architectural") & " Field Code List</h1></td></tr>" & vbCrLf
            s &= "<tr><td colspan=""" & IIf(type > -1, 3, 5) & """ align=""center"" valign=""top"">(" & Now.ToShortDateString & ")<br /><br /></td></tr>" & vbCrLf
            s &= "<tr><td style=""background-color: #003399; color: #FFFFFF"">" & "Field Code" & "</td>"
            s &= "<td style=""width:10px; background-color: #003399"">&nbsp;</td>"
            If type = -1 Then
                s &= "<td style=""background-color: #003399; color: #FFFFFF"">" & "Use" & "</td>"
                s &= "<td style=""width:10px; background-color: #003399"">&nbsp;</td>"
            End If
            s &= "<td style=""background-color: #003399; color: #FFFFFF"">" & "Description" & "</td></tr>" & vbCrLf

            For Each dr As DataRow In ds.Tables("FC").Rows
                If type > -1 Then
                    ' Rows are striped by the running count. Even counts get MintCream, so rows 0,
                    ' 1, 2 come out MintCream, White, MintCream.
                    s &= "<tr style=""background-color:" & IIf(nRecords Mod 2 = 0, "MintCream", "White") & """>"
                    s &= "<td valign=""top"">" & xNullFunctions.sNull(dr("Code"), 0, True) & "</td>"
                    s &= "<td nowrap style=""width:10px"">&nbsp;</td>"
                    s &= "<td valign=""top"">" & xNullFunctions.sNull(dr("Description"), 0, True) & "</td>"
                    s &= "</tr>" & vbCrLf
                Else
                    Dim sUse As String = ""
                    ' The "Use" text joins the flagged types with ", ". A comma goes in only once
                    ' sUse already holds something, so a code flagged for Violation and Statement
                    ' reads "Violation, Statement".
                    If xNullFunctions.bNull(dr("Violation"), 0, True) Then sUse &= IIf(sUse = "", "", ", ") & "Violation"
                    If xNullFunctions.bNull(dr("WorkOrder"), 0, True) Then sUse &= IIf(sUse = "", "", ", ") & "Work Order"
                    If xNullFunctions.bNull(dr("Statement"), 0, True) Then sUse &= IIf(sUse = "", "", ", ") & "Statement"
                    If xNullFunctions.bNull(dr("Delinquency"), 0, True) Then sUse &= IIf(sUse = "", "", ", ") & "Delinquency"
                    If xNullFunctions.bNull(dr("Architectural"), 0, True) Then sUse &= IIf(sUse = "", "", ", ") & "Architectural"
                    If xNullFunctions.bNull(dr("Miscellaneous"), 0, True) Then sUse &= IIf(sUse = "", "", ", ") & "Miscellaneous"
                    ' Escrow documents are listed only when the code is flagged, the management
                    ' company uses resale docs and the user has the escrow template role.
                    If xNullFunctions.bNull(dr("EscrowDocs"), 0, True) And gMgmtCO.UseResaleDocs And gUsr.CheckRoleProperty("Manage Escrow Document Templates") Then sUse &= IIf(sUse = "", "", ", ") & "Escrow Docs"

                    s &= "<tr style=""background-color:" & IIf(nRecords Mod 2 = 0, "MintCream", "White") & """><td valign=""top"">" & xNullFunctions.sNull(dr("Code"), 0, True) & "</td>"
                    s &= "<td nowrap style=""width:10px"">&nbsp;</td>"
                    s &= "<td valign=""top"">" & sUse & "</td>"
                    s &= "<td style=""width:10px"">&nbsp;</td>"
                    s &= "<td valign=""top"">" & xNullFunctions.sNull(dr("Description"), 0, True) & "</td></tr>" & vbCrLf
                End If
                nRecords += 1
            Next

            'Billing Parameters
            If type = -1 Or type = 3 Then
                For Each dr As DataRow In ds.Tables("BP").Rows
                    Dim sUsage As String = ""
                    ' This loop advances the counter before it picks the row colour, unlike the
                    ' field code loop, which advances it afterwards.
                    nRecords = nRecords + 1
                    sUsage = "Miscellaneous"

                    If type = -1 Then
                        ' Billing parameters appear as pseudo field codes of the form [BP_name]
                        ' and are always tagged as Miscellaneous.
                        s &= "<tr style=""background-color:" & IIf(nRecords Mod 2 = 0, "MintCream", "White") & """><td valign=""top"">" & "[BP_" & xNullFunctions.sNull(dr("Parameter"), 0, True) & "]</td>"
                        s &= "<td nowrap style=""width:10px"">&nbsp;</td>"
                        s &= "<td valign=""top"">" & sUsage & "</td>"
                        s &= "<td style=""width:10px"">&nbsp;</td>"
                        s &= "<td valign=""top"">" & "Value of billing parameter: " & xNullFunctions.sNull(dr("Parameter"), 0, True) & "</td></tr>" & vbCrLf
                    Else
                        s &= "<tr style=""background-color:" & IIf(nRecords Mod 2 = 0, "MintCream", "White") & """>"
                        s &= "<td valign=""top"">" & "[BP_" & xNullFunctions.sNull(dr("Parameter"), 0, True) & "]</td>"
                        s &= "<td style=""width:10px"">&nbsp;</td>" & "<td valign=""top"">" & "Value of billing parameter: " & xNullFunctions.sNull(dr("Parameter"), 0, True) & "</td>"
                        s &= "</tr>" & vbCrLf
                    End If
                Next
            End If
            s &= "</table>" & vbCrLf

            ' The finished HTML is shown through a ReconciliationReport instance, which the report
            ' viewer displays under the name "Field Code Listing".
            Dim rr As New Reports.ReconciliationReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
            rr.ReportHTML = s
            rr.SetReportName = "Field Code Listing"
            ReportGenUtility.Functions.ShowReportViewer(rr, False)
        End If
    End Sub

    ''' <summary>
    ''' Braces are escaped first so that literal text cannot open or close RTF groups. After that
    ''' the highlighted prefix and suffix groups and \par breaks are added around the value.
    ''' </summary>
    Private Function CleanedAndParameterizedFieldCodeData(ByVal data As String, ByVal tfc As Common_Objects.TemplateFieldCode) As String
        'Clean the data
        Dim nChars() As String = {"{", "}"}

        For i As Integer = 0 To nChars.Length - 1
            data = data.Replace(nChars(i), "\" & nChars(i))
        Next

        '***** Fix the prefix/suffix info while we're at it
        Dim prefix As String = ""
        ' A field code with ID 0 gets only the brace escaping, with no prefix, suffix or blank
        ' text.
        If tfc.ID <> 0 Then
            If data <> "" Then
                If tfc.CRBeforePrefix Then prefix &= "\par"
                If tfc.Prefix <> "" Then prefix &= "{\highlight" & highlightColor & " " & tfc.Prefix & "}"
                If tfc.CRAfterPrefix Then prefix &= "\par"

                ' The value itself is wrapped in a highlight group only when a prefix was built.
                ' For example, prefix "P", no breaks and no suffix turn "x" into {\highlightN
                ' P}{\highlightN x}, where N is highlightColor.
                If prefix <> "" Then data = prefix & "{\highlight" & highlightColor & " " & data & "}"
                If tfc.CRBeforeSuffix Then data &= "\par"
                If tfc.Suffix <> "" Then data &= "{\highlight" & highlightColor & " " & tfc.Suffix & "}"
                If tfc.CRAfterSuffix Then data &= "\par"
            Else
                ' An empty value is replaced by the field code's BlankText. That text does not get
                ' the brace escaping applied above.
                data = tfc.BlankText
            End If
        End If

        Return data
    End Function

    Private Function GetImageData(ByVal tpc As Common_Objects.TemplateFieldCode) As String
        Dim sSQL As String = "'"

        Select Case tpc.Code
            Case "[Pictures]"
                sSQL = "SELECT DemoData, ImageBLOB FROM FieldCodes WHERE Code = " & xNullFunctions.sNull(tpc.Code, 0, True)
        End Select

        Return ""
    End Function

    Private Sub bwConvertTemplate_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwConvertTemplate.DoWork
        Dim oError As String = ""
        ' Runs on the worker thread, converting the file chosen in ofd into the current template's
        ' RTF. A failure is reported with the converter's own error text.
        If Not curTemplate.ConvertNewWordDocumentOrTemplateToRTF(ofd.FileName, oError) Then
            MsgBox("An error occurred while converting this document.  The exact error was:  " & oError, MsgBoxStyle.Exclamation, "Document Conversion Error")
        End If
    End Sub

    ''' <summary>
    ''' One handler serves five workers. Whichever of them finishes closes the status dialog that
    ''' was shown while it ran.
    ''' </summary>
    Private Sub bwConvertTemplate_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadRTF.RunWorkerCompleted, bwConvertTemplate.RunWorkerCompleted, bwLoadFieldCodeParameters.RunWorkerCompleted, bwSavingTemplate.RunWorkerCompleted, bwLoadDemoData.RunWorkerCompleted
        fStatus.Close()
    End Sub

    Private Sub bwLoadFieldCodeParameters_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadFieldCodeParameters.DoWork
        Dim sError As String = ""
        If curTemplate IsNot Nothing Then
            If Not curTemplate.LoadRTFDocument(sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, "Template Load Error")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub bwLoadDemoData_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadDemoData.DoWork
        ' templateRTF is emptied before LoadDemoData is handed it together with the template's
        ' field codes.
        templateRTF = ""

        LoadDemoData(templateRTF, curTemplate.FieldCodes)
    End Sub

    Private Sub bwSavingTemplate_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwSavingTemplate.DoWork
        Dim errorMessage As String = ""
        ' The result fields are reset at the start, so a failure from an earlier save cannot be
        ' mistaken for this one. The completion side reads them after the worker ends.
        mSaveSucceeded = True
        mSaveErrorMessage = ""
        ' The argument is True when the editor's content is being saved. The document is then
        ' normalized, reloaded, stamped with the current time as its version and its version
        ' record updated, before the template itself is saved.
        If CBool(e.Argument) Then
            'The rich edit control adds extra formatting info to the document that can cause problems later
            'So clean it up by calling save on it before the template is saved
            curTemplate.CleanUpTheShitThatMicrosoftPutsIn()
            curTemplate.FileExists = True
            curTemplate.LoadRTFDocument(errorMessage)  'Have to do this so it gets rid of all the extra formatting info
            curTemplate.Version = Now
            curTemplate.UpdateTemplateVersion(False)
        End If
        If Not curTemplate.Save(errorMessage) Then
            mSaveSucceeded = False
            mSaveErrorMessage = errorMessage
        End If
    End Sub

    Private Sub bwLoadRTF_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadRTF.DoWork
        Dim errorMessage As String = ""
        threadError = ""
        ' The handler is attached only for the length of the load, so the template's status
        ' messages reach the status dialog as progress reports and are not delivered after the
        ' load ends.
        AddHandler curTemplate.LoadStatusChanged, AddressOf Template_LoadStatusChanged
        bLoadFailed = Not curTemplate.LoadRTFDocument(errorMessage)
        threadError = errorMessage
        RemoveHandler curTemplate.LoadStatusChanged, AddressOf Template_LoadStatusChanged
    End Sub

    Private Sub bwLoadRTF_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLoadRTF.ProgressChanged
        ' Shows the message text that Template_LoadStatusChanged put in UserState.
        fStatus.lblMessage.Text = e.UserState.ToString()
    End Sub

    Private Sub Template_LoadStatusChanged(msg As String)
        ' The percentage is always 0 because only the message is shown. ReportProgress needs
        ' bwLoadRTF to have WorkerReportsProgress enabled.
        bwLoadRTF.ReportProgress(0, msg & vbCrLf & vbCrLf & "Please wait...")
    End Sub

    Private Function StartFixProcess(ByRef erMsg As String) As Boolean
        Try
            ' The whole tree is expanded before the top-level child collection is handed to
            ' bwFixTemplates, and then the modal status dialog blocks until it is closed.
            tvMain.ExpandAll()
            If mHomeNodeMain IsNot Nothing Then
                Dim tnsTemp As DevExpress.XtraTreeList.Nodes.TreeListNodes = mHomeNodeMain.Nodes
                bwFixTemplates.RunWorkerAsync(tnsTemp)
                fStatus = New Common_Objects.frmStatus("ARE YOU READY FOR THIS?!", True, False, False)
                fStatus.ShowDialog()
            Else
                ' Returns False and puts the reason in erMsg. Any exception while starting is
                ' reported the same way.
                erMsg = "mHomeNodeMain is null."
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.ToString()
            Return False
        End Try

        Return True
    End Function

#End Region

#Region " PDF Letter Editing "

#End Region

    ''' <summary>
    ''' Counts only the direct children of each given node, not the nodes themselves or deeper
    ''' levels. Two nodes with 3 and 4 children give 7, and an empty collection gives 0.
    ''' </summary>
    Private Function GetFullNodeCount(ByVal nodesHome As DevExpress.XtraTreeList.Nodes.TreeListNodes) As Integer
        Dim nCount As Integer = 0
        If nodesHome.Count > 0 Then
            For Each nodeHome As DevExpress.XtraTreeList.Nodes.TreeListNode In nodesHome
                nCount += nodeHome.Nodes.Count
            Next
        End If
        Return nCount
    End Function

End Class
