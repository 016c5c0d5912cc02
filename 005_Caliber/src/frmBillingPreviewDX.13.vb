' Gathers billing record IDs from a tree, handles the import links drawn on the main panel,
' reloads the preview, ticks a given client's billing record in the tree, and caches posting codes
' read from the database. Each method uses the same wrapper: it logs entry with its arguments,
' starts a stopwatch, logs and rethrows any fault, and logs the elapsed time in Finally. State
' shared across calls includes the mARPostingCodes cache, the manual post date fields, and the
' bLoading and mbDataLoaded flags. FindBillingRecord relies on FindClientNode to locate the
' client, then calls the tree's node-changed handler directly.
#Region "Imports"

Imports DevExpress.Utils.Win.Hook
Imports System.Reflection
Imports System.Data.OleDb
Imports Common_Objects
Imports CaliberData
#End Region

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Function"

    ''' <summary>
    ''' Walks every descendant of nod depth first and adds each BillingRecordID found in a
    ''' BillingRecord tag to ar. For example, children A (record 5) and B (untyped) with B's child C
    ''' (record 5) leave ar holding 5 once. Returns True when the walk completes.
    ''' </summary>
    Private Function RecurseChildren(ByRef ar As ArrayList, ByVal nod As DevExpress.XtraTreeList.Nodes.TreeListNode) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Preview", New Object() {ar, nod}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            ' Any failure in the walk becomes a False result instead of a logged fault, and IDs
            ' already added stay in ar.
            Try

                For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In nod.Nodes
                    ' ArrayList.Contains compares boxed integers by value, so an ID already in ar
                    ' is skipped, including one passed in from an earlier call.
                    If (TypeOf n.Tag Is BillingRecord AndAlso Not ar.Contains(CType(n.Tag, BillingRecord).BillingRecordID)) Then
                        ar.Add(CType(n.Tag, Common_Objects.BillingRecord).BillingRecordID)
                    End If


                    If (n.Nodes.Count > 0) Then

                        ' A False from any depth stops the loop and is passed straight up to the
                        ' first caller.
                        If Not RecurseChildren(ar, n) Then

                            Return False
                        End If
                    End If
                Next

                Return True

            Catch ex As Exception

                Return False
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")

        End Try

    End Function

    ''' <summary>
    ''' Tests the click point against each rectangle separately, so a point inside both would run
    ''' CreateNewImport and then EditImport.
    ''' </summary>
    Private Sub pnlMain_MouseClick(sender As Object, e As MouseEventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If rectNewImport.Contains(e.X, e.Y) Then
                Call CreateNewImport()
            End If

            If rectEdit.Contains(e.X, e.Y) Then
                Call EditImport()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")

        End Try

    End Sub

    ''' <summary>
    ''' Opens the record import mapper modally with gCore, False and mbMultiple. The dialog result
    ''' is ignored, and the import list is reloaded however the dialog closed.
    ''' </summary>
    Private Sub CreateNewImport()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Preview", False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim frm As New DataImport.frmDataMapperBillingRecord(gCore, False, mbMultiple)
            frm.ShowDialog()

            Call LoadBillingRecordImports()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")

        End Try

    End Sub

    ''' <summary>
    ''' Shows a hand cursor over either link rectangle.
    ''' </summary>
    Private Sub pnlMain_MouseMove(sender As Object, e As MouseEventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If rectNewImport.Contains(e.X, e.Y) Then
                Me.Cursor = Cursors.Hand
                System.Windows.Forms.Cursor.Show()

            ElseIf rectEdit.Contains(e.X, e.Y) Then
                Me.Cursor = Cursors.Hand
                System.Windows.Forms.Cursor.Show()
            Else
                ' Outside the rectangles the cursor is reset only if it is the hand, so any other
                ' cursor set elsewhere is left alone.
                If Me.Cursor = Cursors.Hand Then
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Cursor.Show()
                End If

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")

        End Try

    End Sub

    ''' <summary>
    ''' Handles both radio buttons, so a single change raises this once per button that changes.
    ''' </summary>
    Private Sub rEligible_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rEligible.CheckedChanged, rAll.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            ' Nothing changes while bLoading is set, so setting the radios during setup leaves the
            ' panel as it is.
            If bLoading Then Exit Sub

            ' The limit panel is shown only while rEligible is checked.
            pnlLimit.Visible = rEligible.Checked

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the tree after clearing mbDataLoaded. Raises RemoveAllBillingRecordRows so
    ''' subscribers can drop rows tied to ticks in the old tree, then reloads the import list.
    ''' </summary>
    Private Sub btnReload_Click(sender As Object, e As EventArgs) Handles btnReload.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            mbDataLoaded = False

            Call LoadTreeview()

            RaiseEvent RemoveAllBillingRecordRows()

            Call LoadBillingRecordImports()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")

        End Try

    End Sub

    ''' <summary>
    ''' Ticks billing record brID under client clntID and adds its rows as a user tick would.
    ''' Nothing happens if the client is not found or has no direct child with that ID.
    ''' </summary>
    Public Sub FindBillingRecord(clntID As Integer, brID As Integer, ManualPostDate As Date, bManualPostDate As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Preview", New Object() {clntID, brID, ManualPostDate, bManualPostDate}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim ClientNode As DevExpress.XtraTreeList.Nodes.TreeListNode

            ' Both post date values are stored before the node handler is called, so they are
            ' already set when it runs.
            mManualPostDate = ManualPostDate
            mBManualPostDate = bManualPostDate

            ' The search starts at the first root node, so the tree must have at least one root.
            ClientNode = FindClientNode(clntID, tvMain.Nodes(0))
            If ClientNode IsNot Nothing Then
                ClientNode.Expanded = True
                ' Only the client node's direct children are checked, and the first match ends the
                ' loop.
                For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In ClientNode.Nodes
                    If TypeOf node.Tag Is BillingRecord Then
                        If CType(node.Tag, BillingRecord).BillingRecordID = brID Then
                            node.Checked = True
                            ' A tick set in code raises no user change, so the record's rows are added as a user's tick adds them.
                            tvMain_NodeChanged(tvMain, New DevExpress.XtraTreeList.NodeChangedEventArgs(node, DevExpress.XtraTreeList.NodeChangeTypeEnum.User1))
                            Exit For
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")

        End Try

    End Sub

    ''' <summary>
    ''' Searches depth first for the client node whose row has ClientID equal to cID. Each node it
    ''' enters is expanded and is collapsed again if nothing is found below it, so only the path to
    ''' a match stays open. For example, with root &gt; group &gt; client 7, a search for 7 leaves
    ''' root and group expanded. A search for 9 collapses both and returns Nothing.
    ''' </summary>
    Private Function FindClientNode(cID As Integer, ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Preview", New Object() {cID, pn}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            pn.Expanded = True

            For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In pn.Nodes
                If TypeOf n.Tag Is DataItemObject Then
                    ' The search does not go below client nodes. Other DataItemObject nodes are
                    ' searched recursively, and nodes with any other tag are skipped along with
                    ' their subtrees.
                    If CType(n.Tag, DataItemObject).DataItemType = DataItemObject.DataItemTypes.Client Then
                        If CType(n.Tag, DataItemObject).MyDataRow("ClientID") = cID Then
                            Return n
                        End If
                    Else
                        Dim ret As DevExpress.XtraTreeList.Nodes.TreeListNode = FindClientNode(cID, n)
                        If ret IsNot Nothing Then Return ret
                    End If
                End If
            Next

            pn.Expanded = False

            Return Nothing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")

        End Try

    End Function

    ''' <summary>
    ''' Returns the posting code with the given ID, looking first in the mARPostingCodes list and
    ''' loading from the database on a miss. Any failure inside returns Nothing.
    ''' </summary>
    Private Function GetPostingCode(ByVal PostingCodeID As Integer) As PostingCode
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Preview", New Object() {PostingCodeID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim ret As PostingCode = Nothing

            Try

                ' The cache is created on first use, and the lookup is a linear scan.
                If mARPostingCodes Is Nothing Then mARPostingCodes = New List(Of PostingCode)

                For Each pc As PostingCode In mARPostingCodes
                    If pc.ID = PostingCodeID Then
                        ret = pc
                        Exit For
                    End If
                Next

                If ret Is Nothing Then
                    ret = LoadNewPostingCode(PostingCodeID)
                    ' Only found codes are cached, so an unknown ID queries the database again on
                    ' every call.
                    If ret IsNot Nothing Then mARPostingCodes.Add(ret)
                End If

            Catch ex As Exception
                Return Nothing
            End Try

            Return ret

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")

        End Try

    End Function

    ''' <summary>
    ''' Runs the LoadPostingCode stored procedure with the ID as its only parameter, then builds a
    ''' PostingCode from the first row of table PC. Returns Nothing when no row comes back.
    ''' </summary>
    Private Function LoadNewPostingCode(PostingCodeID As Integer) As PostingCode
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Preview", New Object() {PostingCodeID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim ds As New DataSet
            Dim oleParamArray() As System.Data.OleDb.OleDbParameter
            Dim errstring As String

            ' The ArrayList is converted with ToArray(Type) because the fill call takes a typed
            ' OleDbParameter array.
            oleParamArray = New ArrayList() From {
                AlmeVo.BuildParam.BuildParam(OleDbType.Integer, PostingCodeID, "@PostingCodeID", ParameterDirection.Input, 0)
            }.ToArray(GetType(OleDbParameter))
            errstring = ""

            ' A failed fill shows errstring to the user, and execution continues to read the PC
            ' table.
            If DT.ExecuteSPFill("[LoadPostingCode]", oleParamArray, "PC", ds, errstring) = False Then
                MsgBox(errstring)
            End If

            For Each dr As DataRow In ds.Tables("PC").Rows

                Return New PostingCode(dr)
            Next

            Return Nothing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")

        End Try

    End Function
#End Region
End Class
