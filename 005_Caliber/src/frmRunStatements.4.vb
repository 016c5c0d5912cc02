' Fills the statement-run form's tree one level at a time as the user expands nodes, closes the
' form on cancel, and reads a parallelism setting. A node is filled only while its single child is
' a "DUMMYNODE" placeholder, which is cleared before loading. The node's lightweight
' DataItemObject tag is first replaced by a full Client, Division or Group object. Its type and ID
' then select the stored procedures that return its child divisions, clients and groups. New
' children are tagged with DataItemObject rows so that each is upgraded the same way when it is
' expanded.
Imports Caliber.Statements
Imports CaliberData
Imports Common_Objects
Imports DataCore.Extensions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports ExcelReports
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports UI_Tools.Tools
Imports Caliber.Statements.Printing

Partial Public Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Loads a node's children the first time it is expanded. A node without the placeholder child
    ''' is treated as already loaded and is left unchanged.
    ''' </summary>
    Private Sub tvMain_BeforeExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeExpandEventArgs) Handles tvMain.BeforeExpand
        Dim tmpDS As DataSet, tmpErrMsg As String, tmpCMD As String
        Try
            tmpDS = New DataSet
            tmpErrMsg = ""
            tmpCMD = ""
            If Not e.Node Is Nothing Then
                ' DoEvents lets the wait cursor appear before the blocking database calls start.
                Cursor = Cursors.WaitCursor : Cursor.Show() : Application.DoEvents()
                ' Clearing the placeholder means later expansions skip this block, so each node
                ' queries the database once unless the division load fails below.
                If e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).GetValue(0) = "DUMMYNODE" Then
                    e.Node.Nodes.Clear()
                    Dim bRemakeObject As Boolean = False
                    Dim itmDataObject As Common_Objects.DataItemObject = Nothing
                    ' bRemakeObject is True only for a DataItemObject tag, so a node that already
                    ' holds a full object keeps it.
                    If TypeOf e.Node.Tag Is Common_Objects.DataItemObject Then
                        bRemakeObject = True
                        itmDataObject = DirectCast(e.Node.Tag, Common_Objects.DataItemObject)
                    End If
                    If Not itmDataObject Is Nothing Then
                        If itmDataObject.DataItemType = Common_Objects.DataItemObject.DataItemTypes.Client Then
                            If bRemakeObject Then
                                ' Only the Client constructor also gets the connection string,
                                ' URL, connection type and the user's RefID, alongside the data
                                ' row.
                                e.Node.Tag = New Common_Objects.Client(itmDataObject.MyDataRow, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, False)
                            End If
                        ElseIf itmDataObject.DataItemType = Common_Objects.DataItemObject.DataItemTypes.Division Then
                            If bRemakeObject Then
                                e.Node.Tag = New Common_Objects.Division(itmDataObject.MyDataRow)
                            End If
                        ElseIf itmDataObject.DataItemType = Common_Objects.DataItemObject.DataItemTypes.Group Then
                            If bRemakeObject Then
                                e.Node.Tag = New Common_Objects.Group(itmDataObject.MyDataRow, False)
                            End If
                        End If
                    End If
                    ' If the tag is none of the three types, both values keep their zero defaults
                    ' and the non-division branch runs with them.
                    Dim tmpObjectType As Enums.ObjectTypes
                    Dim tmpObjectID As Integer
                    If TypeOf e.Node.Tag Is Common_Objects.Client Then
                        tmpObjectType = Enums.ObjectTypes.Client
                        tmpObjectID = DirectCast(e.Node.Tag, Common_Objects.Client).ClientID
                    ElseIf TypeOf e.Node.Tag Is Common_Objects.Division Then
                        tmpObjectType = Enums.ObjectTypes.Division
                        tmpObjectID = DirectCast(e.Node.Tag, Common_Objects.Division).DivisionID
                    ElseIf TypeOf e.Node.Tag Is Common_Objects.Group Then
                        tmpObjectType = Enums.ObjectTypes.Group
                        tmpObjectID = DirectCast(e.Node.Tag, Common_Objects.Group).ID
                    End If
                    Dim iClientCount As Integer = 0
                    ' Both division queries write into tmpDS2 as separate tables, "Clients" and
                    ' "Divisions", so a single dataset holds both result sets.
                    If tmpObjectType = Enums.ObjectTypes.Division Then
                        Dim tmpDS2 As New DataSet
                        tmpCMD = "EXEC LoadClients " & xNullFunctions.iNull(gUsr.RefID) & ", " & xNullFunctions.iNull(tmpObjectID)
                        ' A client-load failure only warns and loading continues; the "Clients"
                        ' table may then be absent, which the Nothing check further down handles.
                        If DT.SelectFill(tmpCMD, "Clients", tmpDS2, tmpErrMsg) = False Then
                            MsgBox(tmpErrMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Load Error")
                        End If
                        tmpCMD = "EXEC LoadDivisions " & xNullFunctions.iNull(gUsr.RefID) & ", " & xNullFunctions.iNull(tmpObjectID)
                        ' A division-load failure restores the placeholder and cancels the
                        ' expansion, so the next expansion tries again. The cursor is reset here
                        ' because the normal reset at the end is skipped by Exit Sub.
                        If DT.SelectFill(tmpCMD, "Divisions", tmpDS2, tmpErrMsg) = False Then
                            MsgBox(tmpErrMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Load Error")
                            tvMain.AppendNode("DUMMYNODE", e.Node.Id)
                            e.CanExpand = False
                            Cursor = Cursors.Default : Cursor.Show() : Application.DoEvents()
                            Exit Sub
                        End If
                        If Not tmpDS2.Tables("Divisions") Is Nothing Then
                            For Each drx As DataRow In tmpDS2.Tables("Divisions").Rows
                                Dim nodx As TreeListNode = Me.tvMain.AppendNode(xNullFunctions.sNull(drx("Name")), e.Node.Id)
                                ' Child divisions carry only their data row; the full Division
                                ' object is built when that child is expanded.
                                nodx.Tag = New Common_Objects.DataItemObject(drx, Common_Objects.DataItemObject.DataItemTypes.Division)
                                If xNullFunctions.iNull(drx("ChildCount")) > 0 Or xNullFunctions.iNull(drx("DivChildCount")) > 0 Then
                                End If
                                e.Node.Nodes.Add(nodx)
                            Next
                        End If
                        ' A user with no division (ID 0 or less) always sees clients. A user tied
                        ' to a division sees them under that division. Otherwise clients appear
                        ' only if the walk up the tree meets a Division node with the user's division ID
                        ' or reaches the company home node.
                        Dim bShowClients As Boolean = True
                        ' Example: a user with DivisionID 0 keeps True. A user in division 5
                        ' expanding division 5 gets True. A user in division 5 expanding division
                        ' 8 gets True only if an ancestor Division node has ID 5 or a
                        ' CompanyHomeObject node is reached first.
                        If gUsr.DivisionID > 0 Then bShowClients = False
                        If gUsr.DivisionID = tmpObjectID Then
                            bShowClients = True
                        Else
                            Dim tmpNode As TreeListNode = Nothing
                            If Not e.Node.ParentNode Is Nothing Then
                                tmpNode = e.Node.ParentNode
                                Do Until tmpNode Is Nothing
                                    If TypeOf tmpNode.Tag Is Common_Objects.Division Then
                                        If CType(tmpNode.Tag, Common_Objects.Division).DivisionID = gUsr.DivisionID Then
                                            bShowClients = True
                                            tmpNode = Nothing
                                        Else
                                            tmpNode = tmpNode.ParentNode
                                        End If
                                    ElseIf TypeOf tmpNode.Tag Is Common_Objects.CompanyHomeObject Then
                                        tmpNode = Nothing
                                        bShowClients = True
                                    End If
                                Loop
                            End If
                        End If
                        If bShowClients = True Then
                            If Not tmpDS2.Tables("Clients") Is Nothing Then
                                For Each drx As DataRow In tmpDS2.Tables("Clients").Rows
                                    Dim nodx As TreeListNode = tvMain.AppendNode(xNullFunctions.sNull(drx("ClientName")), e.Node.Id)
                                    If xNullFunctions.iNull(drx("Children")) > 0 Then
                                    End If
                                    nodx.Tag = New Common_Objects.DataItemObject(drx, Common_Objects.DataItemObject.DataItemTypes.Client)
                                    e.Node.Nodes.Add(nodx)
                                Next
                            End If
                        End If
                    Else
                        tmpDS = New DataSet
                        ' The object type is passed with the ID, so one procedure serves both
                        ' Client and Group nodes. Errors here use gBrandName as the caption
                        ' instead of "Load Error".
                        tmpCMD = "EXEC LoadChildClients " & xNullFunctions.iNull(tmpObjectType) & ", " & xNullFunctions.iNull(tmpObjectID)
                        If DT.SelectFill(tmpCMD, "Clients", tmpDS, tmpErrMsg) = False Then
                            MsgBox(tmpErrMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                        End If
                        If Not tmpDS.Tables("Clients") Is Nothing Then
                            For Each drx As DataRow In tmpDS.Tables("Clients").Rows
                                Dim nodx As TreeListNode = tvMain.AppendNode(xNullFunctions.sNull(drx("ClientName")), e.Node.Id)
                                If xNullFunctions.iNull(drx("Children")) > 0 Then
                                End If
                                nodx.Tag = New Common_Objects.DataItemObject(drx, Common_Objects.DataItemObject.DataItemTypes.Client)
                                e.Node.Nodes.Add(nodx)
                            Next
                        End If
                        ' Groups are loaded only when the form-level bShowGroups flag is True.
                        ' They are added to the same tmpDS as a "Groups" table.
                        If bShowGroups = True Then
                            tmpCMD = "EXEC LoadGroups " & xNullFunctions.iNull(tmpObjectType) & ", " & xNullFunctions.iNull(tmpObjectID)
                            If DT.SelectFill(tmpCMD, "Groups", tmpDS, tmpErrMsg) = False Then
                                MsgBox(tmpErrMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                            End If
                            If Not tmpDS.Tables("Groups") Is Nothing Then
                            For Each drx As DataRow In tmpDS.Tables("Groups").Rows
                                iClientCount += 1
                                Dim nodx As TreeListNode = tvMain.AppendNode(xNullFunctions.sNull(drx("GroupName")), e.Node.Id)
                                nodx.Tag = New Common_Objects.DataItemObject(drx, Common_Objects.DataItemObject.DataItemTypes.Group)
                                If xNullFunctions.iNull(drx("Children")) > 0 Then
                                End If
                                e.Node.Nodes.Add(nodx)
                                ' DoEvents after each group keeps the form repainting while a long
                                ' group list is appended.
                                System.Windows.Forms.Application.DoEvents()
                            Next
                            End If
                        End If
                    End If
                End If
                ' Restores the normal cursor after a successful load, or after an expansion that
                ' needed no load.
                Cursor = Cursors.Default : Cursor.Show() : Application.DoEvents()
            End If
            Exit Sub
            '-------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            ' Throw rethrows the same exception with its original stack trace, leaving handling to
            ' the caller.
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Returns at once; no mouse-down handling is done.
    ''' </summary>
    Private Sub tvMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvMain.MouseDown
        Try
            Exit Sub
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads the "Statements_maxDegreeOfParallelism" setting as a thread count, never below 1. For
    ''' example, "4" gives 4, while "", "abc", "0" and "-2" all give 1.
    ''' </summary>
    Private Shared Function LoadMaxThreads() As Integer
        Dim defMaxThreads As Integer = 1
        Try
            Dim sThreads As String = ""
            DT.GetSettingValue("Statements_maxDegreeOfParallelism", sThreads, "")
            ' TryParse sets defMaxThreads to 0 when parsing fails, overwriting the initial 1; the
            ' check on the next line brings it back to 1.
            Integer.TryParse(sThreads, defMaxThreads)
            If defMaxThreads < 1 Then defMaxThreads = 1
            Return defMaxThreads

        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
