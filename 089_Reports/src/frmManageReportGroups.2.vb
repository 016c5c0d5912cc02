' Lets a user arrange reports into named report groups, either the master groups (client ID 0) or
' the groups of one client. The constructors load the groups from stored procedures into cmbGroups
' as ReportGroup objects, then fill dgAllReports and rewrite each row's Tag into a ReportComboObj.
' Adding and removing move a report between dgAllReports and dgSelectedReports and change the
' selected ReportGroup's child list to match. Both end with SetOrder, so each child's DisplayOrder
' equals its row index in dgSelectedReports. ViolatesPostToWeb checks every group marked for web
' posting, and mNewCount supplies temporary IDs for children added in this session.
Imports Common_Objects
Imports CaliberData.Data
Imports AlmeVo
Imports SharedObjects
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports Logging_Service
Imports ControlsLib
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class frmManageReportGroups
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Client whose groups are edited. 0 selects the master groups; any value above 0 hides the
    ''' add, edit and delete links and also loads that client's report parameters.
    ''' </summary>
    Private mClientID As Integer = 0
    Private CustomerID As String = ""
    Private UseCaliberWeb2 As String = ""
    ''' <summary>
    ''' True only while LoadCoverSheets runs in the first constructor.
    ''' </summary>
    Private bIsLoading As Boolean = False
    Private mMainModule As Enums.CaliberMainModules = 0
    ''' <summary>
    ''' Source of temporary ReportGroupReportIDs: each added child takes mNewCount * -1 and the
    ''' counter then rises, so the children get -1, -2, -3 and so on, and no two share an ID.
    ''' </summary>
    Private mNewCount As Integer = 1

    ''' <summary>
    ''' Sets up the form for one client, or for the master groups when iClientID is 0. The module is
    ''' settled first, then groups, cover sheets and reports are loaded in that order.
    ''' </summary>
    Sub New(ByVal iClientID As Integer, ByVal clntName As String, ByVal bUseCaliberWeb2 As Boolean, ByVal sCustomerID As String, ByVal mm As Enums.CaliberMainModules)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = Favicon
        Me.UseCaliberWeb2 = bUseCaliberWeb2
        Me.CustomerID = sCustomerID
        mMainModule = mm
        ' A module of NONE means none was given, so it is read from the client's own row.
        If mm = Enums.CaliberMainModules.NONE Then
            Dim strSQL As String = "SELECT MainModule FROM Clients WHERE ClientID = " & xNullFunctions.iNull(iClientID, 1, True)
            DT.SelectScalarInteger(strSQL, mMainModule, "")
        End If
        Me.btnUp.Enabled = True
        Me.btnDown.Enabled = True
        'load the report groups
        mClientID = iClientID
        ' Sorting is switched on before any group is added, so groups are listed by their text as
        ' they arrive.
        Me.cmbGroups.Sorted = True
        LoadReportGroups()
        bIsLoading = True
        LoadCoverSheets()
        bIsLoading = False

        'load all available reports
        LoadReports()
        ' A client form only assigns reports to groups, so the links that create, rename or delete
        ' groups are hidden.
        If mClientID > 0 Then
            Me.llAdd.Visible = False
            Me.llEdit.Visible = False
            Me.llDelete.Visible = False
        End If
        ' The master form hides the Configure, Configured and Landscape columns; report parameters
        ' are only loaded for a client, in LoadReportGroups.
        If iClientID = 0 Then
            Me.Text = "Master Report Groups"
            colConfigure.Visible = False
            colConfigured.Visible = False
            colLandscape.Visible = False
        Else
            Me.Text = "Client Report Groups - " & clntName
        End If
    End Sub

    ''' <summary>
    ''' Takes a prepared report list instead of a module. It neither looks up the module nor loads
    ''' cover sheets, and it keeps the configure columns even for the master groups.
    ''' </summary>
    Sub New(ByVal iClientID As Integer, ByVal arReports As ArrayList, ByVal clntName As String, ByVal bUseCaliberWeb2 As Boolean, ByVal sCustomerID As String)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = Favicon
        Me.UseCaliberWeb2 = bUseCaliberWeb2
        Me.CustomerID = sCustomerID
        Me.btnUp.Enabled = True
        Me.btnDown.Enabled = True
        'set the report list
        mARReports = arReports
        mClientID = iClientID
        'load the report groups
        Me.cmbGroups.Sorted = True
        LoadReportGroups()

        'load all available reports
        LoadReports()
        If mClientID > 0 Then
            Me.llAdd.Visible = False
            Me.llEdit.Visible = False
            Me.llDelete.Visible = False
        End If
        If iClientID = 0 Then
            Me.Text = "Master Report Groups"
        Else
            Me.Text = "Client Report Groups - " & clntName
        End If
    End Sub

    ''' <summary>
    ''' Fills one DataSet with the tables RG and ReportGroup_Reports. For a client it also adds
    ''' MasterReportGroup_Reports, loaded with ID 0, and Params. Each ReportGroup is built from its
    ''' RG row plus the whole DataSet, so it can pick out its own children and parameters.
    ''' </summary>
    Private Sub LoadReportGroups()
        Try
            Dim strSQL As String = ""
            If mClientID > 0 Then
                strSQL = "EXEC [LoadClientReportGroups] " & xNullFunctions.iNull(mClientID, 1, True)
            Else
                strSQL = "EXEC [LoadReportGroups]"
            End If
            Dim ds As New DataSet
            Dim strErr As String = ""
            ' A failing query shows its error and leaves before any group is added, so cmbGroups
            ' stays empty rather than partly filled.
            If Not DT.SelectFill(strSQL, "RG", ds, strErr) Then
                MsgBox(strErr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            'load the report group reports
            strSQL = "EXEC [LoadReportGroupReports] " & xNullFunctions.iNull(mClientID, 1, True)
            If Not DT.SelectFill(strSQL, "ReportGroup_Reports", ds, strErr) Then
                MsgBox(strErr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            If mClientID > 0 Then
                strSQL = "EXEC [LoadReportGroupReports] " & xNullFunctions.iNull(0, 1, True)
                If Not DT.SelectFill(strSQL, "MasterReportGroup_Reports", ds, strErr) Then
                    MsgBox(strErr, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                'also load the report params
                strSQL = "EXEC [LoadReportParams] " & xNullFunctions.iNull(mClientID, 1, True)
                If Not DT.SelectFill(strSQL, "Params", ds, strErr) Then
                    MsgBox(strErr, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            End If
            For Each row As DataRow In ds.Tables("RG").Rows
                Dim rg As New ReportGroup(row, ds, mClientID)
                cmbGroups.Items.Add(rg)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Private Sub LoadCoverSheets()
        Try
            Dim strSQL As String = ""
            strSQL = "EXEC [LoadTemplates] " & xNullFunctions.iNull(Enums.TemplateUsageTypes.All, 1, True)
            Dim ds As New DataSet
            Dim strErr As String = ""
            If Not DT.SelectFill(strSQL, "Templates", ds, strErr) Then
                MsgBox(strErr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            ' The first entry, "NONE" with ID -1, lets a group have no cover sheet. Every template
            ' follows it in query order.
            Dim co As New ComboObj(-1, "NONE")
            cmbCoverSheet.Items.Add(co)
            For Each row As DataRow In ds.Tables("Templates").Rows
                co = New ComboObj(CInt(xNullFunctions.iNull(row("TemplateID"), 0, True)), xNullFunctions.sNull(row("Name"), 0, True))
                cmbCoverSheet.Items.Add(co)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' The grid itself is filled by Globals.LoadReportsDataGrid. The loop then gives every row a
    ''' ReportComboObj Tag, which the add and remove code relies on.
    ''' </summary>
    Private Sub LoadReports()
        Dim reports As New ArrayList
        Dim strSQL As String = "EXEC [LoadUserReportDefinitions]"
        Dim ds As New DataSet
        Dim strErr As String = ""

        DT.SelectFill(strSQL, "UDR", ds, strErr)

        Globals.LoadReportsDataGrid(Me, Nothing, Me.dgAllReports, Me.UseCaliberWeb2, Me.CustomerID, mClientID, True, False)

        For Each dr As DataGridViewRow In Me.dgAllReports.Rows
            ' A user-defined report keeps its own ID, and its BaseType becomes the ReportType.
            If TypeOf dr.Tag Is UserReportDefinition Then
                Dim rdo As UserReportDefinition = dr.Tag
                Dim cbo As New ReportComboObj(rdo.ID, rdo.ReportName, dr.Tag)
                cbo.ReportType = rdo.BaseType
                dr.Tag = cbo
            ElseIf TypeOf dr.Tag Is ComboObj Then
                Dim cbo As ComboObj = dr.Tag
                Dim rcbo As New ReportComboObj(cbo.ID * -1, cbo.ToString, cbo.Tag)
                rcbo.ReportType = cbo.ID
                dr.Tag = rcbo
            End If
            ' The third cell is blanked on every row, whatever the Tag type.
            dr.Cells(2).Value = ""
        Next

    End Sub

    ''' <summary>
    ''' Builds the cell values for one dgSelectedReports row in column order: name, configured flag,
    ''' configure image, landscape flag, description. A non-empty DisplayName on the child wins over
    ''' the report's own text.
    ''' </summary>
    Private Function GetDGRArray(ByVal cbo As ReportComboObj, ByVal crg As ChildReportGroup, ByVal desc As String) As Object()
        Dim ar As New ArrayList
        If crg.DisplayName <> "" Then
            ar.Add(crg.DisplayName)
        Else
            ar.Add(cbo.Text)
        End If
        Dim bN As Boolean
        ' Report types in this list take the configure path: the row counts as configured only
        ' when the child has at least one report parameter, and it shows the Configure column's
        ' image. Any other type is marked configured and shows image 2 of ImageList1.
        Select Case cbo.ReportType
            Case 24
                bN = True
            Case 111
                bN = True
            Case 7
                bN = True
            Case 180
                bN = True
            Case 181
                bN = True
            Case 30
                bN = True
            Case 1
                bN = True
            Case 0
                bN = True
            Case 132
                bN = True
            Case 155
                bN = True
            Case 152
                bN = True
            Case 153
                bN = True
            Case 73
                bN = True
            Case 154
                bN = True
            Case 20
                bN = True
            Case 112
                bN = True
            Case 2
                bN = True
            Case 3
                bN = True
            Case 98
                bN = True
            Case 85
                bN = True
            Case 124
                bN = True
            Case 134
                bN = True
            Case 123
                bN = True
            Case 14
                bN = True
            Case 121
                bN = True
            Case 18
                bN = True
            Case 148
                bN = True
            Case 29
                bN = True
            Case 65
                bN = True
            Case 122
                bN = True
            Case 130
                bN = True
            Case 156
                bN = True
            Case 88
                bN = True
            Case 161
                bN = True
            Case 17
                bN = True
            Case 100
                bN = True
            Case 11
                bN = True
            Case 67
                bN = True
            Case 68
                bN = True
            Case 45
                bN = True
            Case 25
                bN = True
            Case 56
                bN = True
            Case 50
                bN = True
            Case 150
                bN = True
            Case 137
                bN = True
            Case 151
                bN = True
            Case 28
                bN = True
            Case 4
                bN = True
            Case 171
                bN = True
            Case 37
                bN = True
            Case 128
                bN = True
            Case 139
                bN = True
            Case 119
                bN = True
            Case 173
                bN = True
            Case 175
                bN = True
            Case 177
                bN = True
            Case 10
                bN = True
            Case 19
                bN = True
            Case 72
                bN = True
            Case 185
                bN = True
            Case Else
                bN = False
        End Select
        If Not bN Then
            ar.Add(True)
            ar.Add(ImageList1.Images(2))
        Else
            If crg.ReportParams.Count > 0 Then
                ar.Add(True)
            Else
                ar.Add(False)
            End If
            ar.Add(colConfigure.Image)
        End If
        If crg.Landscape Then
            ar.Add(True)
        Else
            ar.Add(False)
        End If
        ar.Add(desc)
        Return ar.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Returns True at the first child whose type is in the report exceptions list, inside a group
    ''' marked PostToWeb. It first shows a message naming the group and the report and selects that
    ''' group. It returns False when no such child exists.
    ''' </summary>
    Private Function ViolatesPostToWeb() As Boolean
        For Each rgObj As ReportGroup In Me.cmbGroups.Items
            If rgObj.PostToWeb Then
                For Each child As ChildReportGroup In rgObj.ChildReports
                    ' Types are compared by their string form, so ReportExceptions holds the
                    ' type names as text.
                    If CommonFunctions.ReportExceptions.Contains(child.ReportType.ToString) Then
                        MsgBox("The report group '" & rgObj.ReportGroupName & "' cannot be posted to the web because it contains a report (" & child.Text & ") that is unauthorized for web access. Please remove this report from the report group or uncheck the 'Post to Web' option.", MsgBoxStyle.Exclamation, "Validation Error")
                        Me.cmbGroups.SelectedItem = rgObj
                        Return True
                    End If
                Next
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' For every child of the selected group, looks for the grid row whose Tag's child has the same
    ''' ReportGroupReportID and stores that row's index as DisplayOrder. A child with no matching
    ''' row keeps its old order. Every row Tag must be a ReportComboObj wrapping a ChildReportGroup.
    ''' </summary>
    Private Sub SetOrder()
        If Me.cmbGroups.SelectedItem Is Nothing Then
            Exit Sub
        End If
        For Each rpt As ChildReportGroup In CType(Me.cmbGroups.SelectedItem, ReportGroup).ChildReports
            For Each row As DataGridViewRow In Me.dgSelectedReports.Rows
                Dim obj As ReportComboObj = row.Tag
                Dim child As ChildReportGroup = obj.Tag
                If rpt.ReportGroupReportID = child.ReportGroupReportID Then
                    rpt.DisplayOrder = row.Index
                    Exit For
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Copies the selected report into the selected group and appends a row for it. Returns True
    ''' when it worked or when no group or no report row is selected; returns False, with the
    ''' exception text in erMsg, if anything throws.
    ''' </summary>
    Private Function AddReportToReportGroup(ByRef erMsg As String) As Boolean
        Try
            Dim crg As ChildReportGroup
            Dim rcbo As ReportComboObj
            If Me.cmbGroups.SelectedItem Is Nothing Then
                Return True
            End If
            If Me.dgAllReports.SelectedRows.Count <> 0 Then
                Dim row As DataGridViewRow
                ' The row index is kept so the same position can be made current again after the
                ' grid changes.
                Dim index As Integer = Me.dgAllReports.Rows.IndexOf(dgAllReports.SelectedRows(0))
                Dim cbo As ReportComboObj = Me.dgAllReports.SelectedRows(0).Tag
                Dim desc As String = xNullFunctions.sNull(Me.dgAllReports.SelectedRows(0).Cells(colDesc.Index).Value, 0, True)
                rcbo = New ReportComboObj(cbo.ID, cbo.Text)
                rcbo.ReportType = cbo.ReportType
                CType(Me.cmbGroups.SelectedItem, ReportGroup).AddChildReport(rcbo)
                ' The child AddChildReport just created is taken to be the last one in
                ' ChildReports.
                crg = CType(Me.cmbGroups.SelectedItem, ReportGroup).ChildReports(CType(Me.cmbGroups.SelectedItem, ReportGroup).ChildReports.Count - 1)
                ' The new row goes at the end, so its order is the current row count. With three
                ' rows, the new child gets 3.
                crg.DisplayOrder = Me.dgSelectedReports.Rows.Count
                crg.ReportGroupReportID = mNewCount * -1
                mNewCount += 1
                ' A negative ID marks a built-in report, whose type is the ID's absolute value: ID
                ' -12 gives ReportType 12.
                If rcbo.ID < 0 Then
                    crg.ReportType = Math.Abs(rcbo.ID)
                ElseIf rcbo.Tag IsNot Nothing Then

                    If TypeOf rcbo.Tag Is ChildReportGroup Then
                        Dim ch As ChildReportGroup = rcbo.Tag
                        crg.ReportType = ch.ReportID
                    Else
                        crg.ReportType = rcbo.ReportType
                    End If
                End If
                ' The wrapper holds the child from here on, so SetOrder and the grid row can reach
                ' the same ChildReportGroup.
                rcbo.Tag = crg
                row = New DataGridViewRow
                row.CreateCells(Me.dgSelectedReports, GetDGRArray(rcbo, crg, desc))
                row.Tag = rcbo
                Me.dgSelectedReports.Rows.Add(row)
                Try
                    ' Failure to restore the current cell is ignored, so it never turns a
                    ' successful add into an error.
                    Me.dgAllReports.CurrentCell = Me.dgAllReports.Rows(index).Cells(0)
                Catch
                End Try
            End If
            SetOrder()
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Removes the selected row from dgSelectedReports and the matching child from the selected
    ''' group. The return value and erMsg follow the same rules as AddReportToReportGroup.
    ''' </summary>
    Private Function RemoveReportFromGroup(ByRef erMsg As String) As Boolean
        Try
            If Me.cmbGroups.SelectedItem Is Nothing Then
                Return True
            End If
            If Me.dgSelectedReports.SelectedRows.Count <> 0 Then
                Dim index As Integer = Me.dgSelectedReports.Rows.IndexOf(dgSelectedReports.SelectedRows(0))
                Dim cbo As ReportComboObj = Me.dgSelectedReports.Rows(index).Tag
                Dim desc As String = xNullFunctions.sNull(Me.dgSelectedReports.Rows(index).Cells(colSelDesc.Index).Value, 0, True)
                Me.dgSelectedReports.Rows.RemoveAt(index)
                ' The first All Reports row with the same ID is made visible again. This cast
                ' expects every row Tag to be a ReportComboObj, as LoadReports sets them.
                For Each row As DataGridViewRow In Me.dgAllReports.Rows
                    Dim c As ReportComboObj = row.Tag
                    If c.ID = cbo.ID Then
                        row.Visible = True
                        Exit For
                    End If
                Next
                CType(Me.cmbGroups.SelectedItem, ReportGroup).RemoveChildReport(cbo)
                Try
                    ' After the removal, the saved index points at the row that followed. When the
                    ' last row was removed the index is out of range, and the empty Catch skips
                    ' the reselect.
                    Me.dgSelectedReports.CurrentCell = Me.dgSelectedReports.Rows(index).Cells(0)
                Catch
                End Try
            End If
            ' SetOrder renumbers the remaining children so their orders are again 0 to n-1 with no
            ' gap.
            SetOrder()
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

End Class
