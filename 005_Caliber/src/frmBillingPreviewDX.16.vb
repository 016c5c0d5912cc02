' Provides the billing preview form's row sorting, tree navigation, check handling and printing.
' GridSorter orders grid rows by three column values, and ClientPCSorter orders ARTransaction
' objects by client, posting code, date and cost center. Checking or unchecking a billing record
' node in tvMain raises AddRows or RemoveRows, and mManualPostDate can override the posting date
' of the next record checked. The hierarchy toggle saves its state as a user setting, rebuilds the
' tree and raises RemoveAllBillingRecordRows. The print handler turns the contents of dgMain into
' a DataGridReport and shows it in a viewer.
#Region "Imports"

Imports CaliberData
Imports Common_Objects
Imports DevExpress.XtraTreeList.Nodes
Imports Reports
Imports ToolTips

#End Region

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Classes"

    Private Class PostRowSnapshot
        Public Tag As Object
        Public AddToDepositSlip As Object
        Public OwnerName As Object
    End Class

    ''' <summary>
    ''' Holds a posting date, a BRID and a client id, with both ids defaulting to 0 until they are
    ''' set.
    ''' </summary>
    Private Class BillRun
        Private mPostDate As Date
        Private mBRID As Integer = 0
        Private mClientID As Integer = 0

        Public Property PostingDate As Date
            Get
                Return mPostDate
            End Get
            Set(value As Date)
                mPostDate = value
            End Set
        End Property

        Public Property BRID As Integer
            Get
                Return mBRID
            End Get
            Set(value As Integer)
                mBRID = value
            End Set
        End Property

        Public Property ClientId As Integer
            Get
                Return mClientID
            End Get
            Set(value As Integer)
                mClientID = value
            End Set
        End Property


    End Class

#End Region

#Region "Private classes"

    ''' <summary>
    ''' Orders DataGridViewRow objects by three column positions supplied to the constructor. A
    ''' later column is compared only when every earlier column is equal.
    ''' </summary>
    Private Class GridSorter
        Implements IComparer

        Private mClientIndex As Integer
        Private mPostingCodeIndex As Integer
        Private mGroupIndex As Integer


        Public Sub New(clientIndex As Integer, PCIndex As Integer, groupIndex As Integer)
            mClientIndex = clientIndex
            mPostingCodeIndex = PCIndex
            mGroupIndex = groupIndex

        End Sub

        ''' <summary>
        ''' Any exception, such as an argument that is not a row or an index outside the row, makes
        ''' the pair compare as equal instead of stopping the sort. SecondClientId is reused to hold
        ''' the second row's posting code and group values.
        ''' </summary>
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare

            Try

                Dim VarOne As DataGridViewRow = x
                Dim VarTwo As DataGridViewRow = y
                Dim result As Integer


                Dim ClientId As String = VarOne.Cells(mClientIndex).Value
                Dim SecondClientId As String = VarTwo.Cells(mClientIndex).Value

                ' Cell values are compared as strings, not numbers, so client "10" sorts before
                ' client "9", and a Nothing value sorts before any text.
                Dim clientResult As Integer = String.Compare(ClientId, SecondClientId)

                If clientResult = 0 Then
                    Dim PC As String = VarOne.Cells(mPostingCodeIndex).Value
                    SecondClientId = VarTwo.Cells(mPostingCodeIndex).Value
                    Dim PCResult As Integer = String.Compare(PC, SecondClientId)

                    If PCResult = 0 Then
                        Dim GroupKey As String = VarOne.Cells(mGroupIndex).Value
                        SecondClientId = VarTwo.Cells(mGroupIndex).Value
                        result = String.Compare(GroupKey, SecondClientId)

                    Else
                        result = PCResult

                    End If

                Else
                    result = clientResult

                End If
                Return result
            Catch ex As Exception
                Return 0
            End Try

        End Function
    End Class

    ''' <summary>
    ''' Sorts by ClientID ascending, then PostingCodeID descending, then PostingDate and
    ''' CostCenterID ascending. For example, within one client, posting codes 3 and 5 compare as 1,
    ''' so the code 5 transaction comes first.
    ''' </summary>
    Private Class ClientPCSorter
        Implements IComparer


        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            ' There is no Try here, unlike GridSorter, so an argument that is not an ARTransaction
            ' raises a cast exception to the caller of the sort.
            Dim VarOne As ARTransaction = x
            Dim VarTwo As ARTransaction = y

            If VarOne.ClientID > VarTwo.ClientID Then
                Return 1

            ElseIf VarOne.ClientID < VarTwo.ClientID Then
                Return -1

            Else
                If VarOne.PostingCodeID < VarTwo.PostingCodeID Then
                    Return 1

                ElseIf VarOne.PostingCodeID > VarTwo.PostingCodeID Then
                    Return -1

                End If

                If VarOne.PostingDate > VarTwo.PostingDate Then
                    Return 1

                ElseIf VarOne.PostingDate < VarTwo.PostingDate Then
                    Return -1

                End If

                If VarOne.CostCenterID > VarTwo.CostCenterID Then
                    Return 1

                ElseIf VarOne.CostCenterID < VarTwo.CostCenterID Then
                    Return -1

                End If
                Return 0

            End If

        End Function

    End Class

#End Region

#Region "Members"



#End Region

#Region "Paint"


    ''' <summary>
    ''' Shared by both pages. sender is late bound to read the ClientRectangle of whichever page is
    ''' painting.
    ''' </summary>
    Private Sub pgBillingRecords_Paint(sender As Object, e As PaintEventArgs) Handles pgImports.Paint, pgBillingRecords.Paint

        ThemeTools.Functions.PaintGradient(sender.ClientRectangle, e)

    End Sub


#End Region

#Region " Help Menus "


    Private Sub pbHelpBillingSources_Click(sender As Object, e As EventArgs) Handles pbHelpBillingSources.Click

        ToolTipFunctions.GetNaviToolTip(sender)

    End Sub

#End Region

#Region " Event Handlers and Functions "


#Region "Tree events"

    Private Sub tsbExpandAll_Click(sender As Object, e As EventArgs) Handles bbIExpandALl.ItemClick

        Cursor = Cursors.WaitCursor

        tvMain.ExpandAll()

        Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' After collapsing everything, the first root node is expanded again, so its children stay
    ''' visible. The Count check guards against an empty tree.
    ''' </summary>
    Private Sub tsbCollapseAll_Click(sender As Object, e As EventArgs) Handles bbiCollapseAll.ItemClick

        Cursor = Cursors.WaitCursor

        tvMain.CollapseAll()

        If tvMain.Nodes.Count > 0 Then
            tvMain.Nodes(0).Expanded = True

        End If
        Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Flips mbHideDivisions and saves the new value before reloading, so the stored setting
    ''' matches the tree that LoadTreeview builds.
    ''' </summary>
    Private Sub tsbShowHideHierarchicalView_Click(sender As Object, e As EventArgs) Handles bbiHierarchy.ItemClick

        Cursor = Cursors.WaitCursor

        mbHideDivisions = Not mbHideDivisions

        Globals.DT.SaveUserSetting(0, mbHideDivisions.ToString, "")

        LoadTreeview()

        ' The tree has just been rebuilt, so all billing record rows are cleared through this
        ' event to keep the preview rows from outliving their nodes.
        RaiseEvent RemoveAllBillingRecordRows()

        Cursor = Cursors.Default

        ' Down mirrors the hidden state, and the caption names what the next click will do.
        If mbHideDivisions = True Then
            bbiHierarchy.Down = True


            bbiHierarchy.Caption = "Show Divisions"

        Else
            bbiHierarchy.Down = False

            bbiHierarchy.Caption = "Show Client List Only"

        End If


    End Sub

#End Region


#Region "Checking logic"


    ''' <summary>
    ''' Reacts only to User1 change notifications, so other node changes such as expanding pass
    ''' through without effect. A node that reports a change is expanded first.
    ''' </summary>
    Private Sub tvMain_NodeChanged(sender As Object, e As DevExpress.XtraTreeList.NodeChangedEventArgs) Handles tvMain.NodeChanged

        Dim node As TreeListNode
        Dim tmpBr As BillingRecord

        Try


            If e.ChangeType = DevExpress.XtraTreeList.NodeChangeTypeEnum.User1 Then
                node = e.Node

                If Not node.Expanded Then
                    node.Expanded = True

                End If

                If TypeOf (node.Tag) Is BillingRecord Then
                    tmpBr = CType(node.Tag, BillingRecord)

                    ' The manual posting date is a one-shot value. It is applied to the first
                    ' billing record processed here and the flag is then cleared, so later nodes
                    ' keep their own dates.
                    If mBManualPostDate = True Then
                        tmpBr.NextPostingDate = mManualPostDate
                        mBManualPostDate = False

                    End If

                    If node.Checked = True Then

                        ' When mUseNewLoading is True, checking a node loads and adds nothing
                        ' here. Unchecking still raises RemoveRows by BillingRecordID in either
                        ' mode.
                        If Not mUseNewLoading Then
                            tmpBr.LoadTransactionItems(False)
                            RaiseEvent AddRows(tmpBr)

                            ' DoEvents lets the form process pending messages after the rows are
                            ' added, before the handler returns.
                            Application.DoEvents()

                        End If

                    Else
                        RaiseEvent RemoveRows(tmpBr.BillingRecordID)

                    End If

                End If

            End If
        Catch ex As Exception
            ' Errors are shown to the user with the brand name as the caption, and the check state
            ' is left as it is.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

        End Try

    End Sub


#End Region

#Region "Reports"

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

        Try

            Dim title As String = "Billing Preview Report"
            Dim errMsg As String = ""

            ' The report is built straight from the rows currently in dgMain, using the same
            ' connection details and user as the rest of the application.
            Dim rpt As New DataGridReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, title, "", 2, 0)

            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()


            ' When RunReport returns False, errMsg is shown and no viewer opens. The cursor is
            ' reset first so the message box does not appear under a wait cursor.
            If Not rpt.RunReport(errMsg) Then
                Cursor.Current = Cursors.Default

                Application.DoEvents()

                MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return
            End If

            Cursor.Current = Cursors.Default

            Application.DoEvents()


            ' The viewer is opened only after RunReport succeeds, with the cursor already
            ' restored.
            ReportGenUtility.Functions.ShowReportViewer(rpt, False)


        Catch ex As Exception
            ' The cursor is restored on the exception path as well, since it may still be the wait
            ' cursor at this point.
            Cursor.Current = Cursors.Default

            Application.DoEvents()

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

        End Try

    End Sub


#End Region


    Private Sub btnPost_DragDrop(sender As Object, e As DragEventArgs) Handles btnPost.DragDrop

    End Sub

#End Region

#Region " Posting "

    Private Sub llOnce_Click(sender As Object, e As EventArgs) Handles llOnce.Click

    End Sub

#End Region


End Class
