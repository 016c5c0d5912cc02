' Builds comma-separated rows for statement export files and supports the form that picks which
' clients get statements. OOAddAdvancedHeaderLine writes the column names, ending with five
' columns per transaction slot. OOAddAdvancedItemLine fills the statement object's ARFileItems in
' that same five-per-slot pattern and writes them as one row. OOAddItemLine and BACAddItemLine do
' the same for their own layouts. GetNextCheckedClient walks the tree with the shared curNode
' field as a cursor, so repeated calls return successive checked clients. The bank combo reloads
' the tree, and the remaining handlers keep the filter controls and tree display in step.
Imports Serilog

Imports System.IO
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Reflection
Imports ControlsLib.TGCorners
Imports ControlsLib.Utils
Imports ControlsLib.Utils.NumberHelper
Imports ControlsLib.Utils.GeneralHelper
Imports ControlsLib.Utils.ExceptionHelper
Imports ControlsLib.Utils.MenuDecorator
Imports TG
Imports ZalnoTia
Imports Common_Objects
Imports DevExpress.XtraBars
Imports Caliber.BelteLin
Imports Caliber.BelteLin.CustomerStatement

Partial Public Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm

    Private bIsPainting As Boolean = False
    Private bIsLoading As Boolean = True
    Private bShowGroups As Boolean = False
    ''' <summary>
    ''' Public so callers can read or set the form's edit state; it starts as Clean.
    ''' </summary>
    Public State As AlmeVo.Enums.ObjectStates = AlmeVo.Enums.ObjectStates.Clean

    Private mbCheckedAll As Boolean = False

    Private bUseOldThirdPartyProcess As Boolean = False

    Private _syncLock As Object = New Object()
    ''' <summary>
    ''' Keyed on Me.GetType(), so log entries carry the runtime type of the form.
    ''' </summary>
    Private _logger As ILogger = LoggingService.LogService.GetLogger(Me.GetType(), Nothing)

    ''' <summary>
    ''' Writes the header row of the advanced layout. The trailing T Date/T Desc/T DBT/T CRT/T BAL
    ''' groups mirror the five cells per slot that OOAddAdvancedItemLine emits for the same slot
    ''' count.
    ''' </summary>
    Private Sub OOAddAdvancedHeaderLine(ByRef sw As StreamWriter, maxTrans As Integer, Optional supportQRCodeURL As Boolean = False)
        Using trace As LoggingService.MethodTimeLogger = LoggingService.MethodTimeLogger.Create()
            Try
                Dim mystring2 As String = ""

                Dim MySResult As New ArrayList()
                MySResult.Add("Invoice date")
                MySResult.Add("Bill Start Date")
                MySResult.Add("Bill End Date")
                MySResult.Add("Bill Period Description")
                MySResult.Add("Lockbox ID Number")
                MySResult.Add("Association Number")
                MySResult.Add("Owner Main Account Number")
                MySResult.Add("Property Account #")
                MySResult.Add("Property Unit/Lot #")
                MySResult.Add("Property Record #")
                MySResult.Add("Management ID")
                MySResult.Add("Current Balance")
                MySResult.Add("Amount Due")
                MySResult.Add("Late Amount Due")
                MySResult.Add("Late Fee")
                MySResult.Add("Amount Due Date")
                MySResult.Add("Late Due Date")
                MySResult.Add("First Name1 ")
                MySResult.Add("Last Name1")
                MySResult.Add("First Name2")
                MySResult.Add("Last Name2")
                MySResult.Add("Unit Address")
                MySResult.Add("Homeowner Address1")
                MySResult.Add("Homeowner Address2")

                MySResult.Add("Homeowner City")
                MySResult.Add("Homeowner State")
                MySResult.Add("Homeowner Zip")

                ' The optional column sits between Homeowner Zip and Association Name, so every
                ' later column moves one place right when it is included.
                If (supportQRCodeURL) Then
                    MySResult.Add("QRCodeURL")
                End If
                MySResult.Add("Association Name")
                MySResult.Add("Remit(Bank) Address 1")
                MySResult.Add("Remit(Bank) Address 2")
                MySResult.Add("Remit(Bank) City")
                MySResult.Add("Remit(Bank) State")
                MySResult.Add("Remit(Bank) Zip")
                MySResult.Add("Future Charge Description")
                MySResult.Add("Message 1")
                MySResult.Add("Message 2")
                MySResult.Add("Message 3")
                MySResult.Add("Message 4")
                MySResult.Add("Begin Balance Date")
                MySResult.Add("Beginning Balance Description")
                MySResult.Add("Beginning Balance Amount")
                ' There are 41 fixed columns, or 42 with QRCodeURL, then five per slot. For
                ' example, maxTrans = 3 adds T Date1 through T BAL3 for 56 columns in all. A
                ' maxTrans of zero or less adds none.
                Dim itemCount As Integer = 0
                For itemCount = 0 To maxTrans - 1
                    MySResult.Add("T Date" & (itemCount + 1).ToString)
                    MySResult.Add("T Desc" & (itemCount + 1).ToString)
                    MySResult.Add("T DBT" & (itemCount + 1).ToString)
                    MySResult.Add("T CRT" & (itemCount + 1).ToString)
                    MySResult.Add("T BAL" & (itemCount + 1).ToString)
                Next

                itemCount = 0
                ' A comma goes after every name except the last, so the row has no trailing
                ' separator: "A,B,C".
                For Each item As String In MySResult
                    mystring2 = mystring2 & item & CStr(IIf(itemCount < (MySResult.Count - 1), ",", ""))
                    itemCount += 1
                Next
                sw.WriteLine(mystring2)
            Catch ex As Exception
                ' The failure is logged and rethrown. Because WriteLine is the last step, nothing
                ' reaches the stream for a failed header.
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Adds padded message and transaction cells to oos.ARFileItems after whatever the caller
    ''' already put there, then writes the whole list as one row. The list is appended to, not
    ''' cleared, so a second call on the same object repeats the earlier cells.
    ''' </summary>
    Private Function OOAddItemLine(oos As OptimalOutsourceStatementObject, ByRef sw As StreamWriter, maxmessage As Integer, maxTransCount As Integer, ByRef erMsg As String) As Boolean
        Using trace As LoggingService.MethodTimeLogger = LoggingService.MethodTimeLogger.Create(oos, sw, maxmessage, maxTransCount, erMsg)
            Try

                Dim mystring As String = ""

                Dim messageitemcount As Integer = 0
                ' Each message slot takes two cells, the message and an empty cell, or two empty
                ' cells once the messages run out. The row width therefore depends on maxmessage,
                ' not on how many messages exist.
                For messageitemcount = 0 To maxmessage - 1
                    If oos.ARMessages.Count > messageitemcount Then
                        Dim temp As Object = oos.ARMessages.Item(messageitemcount)
                        oos.ARFileItems.Add(temp)
                        oos.ARFileItems.Add("")
                    Else
                        oos.ARFileItems.Add("")
                        oos.ARFileItems.Add("")
                    End If
                Next

                ' for each trans  we need the date, the type, the amount and the running balance up to maxlimit
                Dim transitemcount As Integer = 0
                ' Unlike the advanced layout, this one writes the line type and the signed Amount
                ' as they are, with no debit/credit split.
                For transitemcount = 0 To maxTransCount - 1
                    If oos.ARTransactionItems.Count > transitemcount Then
                        Dim myor As TransactionItem = oos.ARTransactionItems.Item(transitemcount)
                        oos.ARFileItems.Add((myor.TransactionDate.ToShortDateString))
                        oos.ARFileItems.Add(myor.LineType)
                        oos.ARFileItems.Add(myor.Description)
                        oos.ARFileItems.Add(myor.Amount)
                        oos.ARFileItems.Add(myor.RunningBalance)
                    Else
                        oos.ARFileItems.Add("")
                        oos.ARFileItems.Add("")
                        oos.ARFileItems.Add("")
                        oos.ARFileItems.Add("")
                        oos.ARFileItems.Add("")
                    End If
                Next

                ' Items are read back as String, so numeric entries are converted when enumerated.
                ' The separator test uses values that do not change inside this loop: with
                ' maxmessage + maxTransCount above zero, every item, including the last, gets a
                ' comma.
                For Each item As String In oos.ARFileItems
                    mystring &= BelteLin.ClientCouponOutput.appendItem(item, False)
                    If (transitemcount < oos.ARFileItems.Count - 1 Or (maxmessage + maxTransCount > 0)) Then
                        mystring += ","
                    End If
                Next

                sw.WriteLine(mystring)
            Catch ex As Exception
                ' Errors are returned through erMsg and a False result rather than thrown. A
                ' failure before WriteLine leaves the stream untouched, but ARFileItems may
                ' already hold the cells added so far.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Writes one row in the layout of OOAddAdvancedHeaderLine. Each transaction slot gives a first
    ''' cell, a description, and debit, credit and balance cells chosen by LineType. Slots past the
    ''' object's transactions become five empty cells.
    ''' </summary>
    Private Function OOAddAdvancedItemLine(oos As OptimalOutsourceStatementObject, ByRef sw As StreamWriter, maxTransCount As Integer, ByRef erMsg As String) As Boolean
        Using trace As LoggingService.MethodTimeLogger = LoggingService.MethodTimeLogger.Create(oos, sw, maxTransCount, erMsg)
            Try

                Dim mystring As String = ""

                ' for each trans  we need the date, the type, the amount and the running balance up to maxlimit
                Dim transitemcount As Integer = 0
                For transitemcount = 0 To maxTransCount - 1
                    If oos.ARTransactionItems.Count > transitemcount Then
                        Dim myor As TransactionItem = oos.ARTransactionItems.Item(transitemcount)

                        ' The first cell holds the date for ordinary lines. It is blank for future
                        ' charges and holds the literal type name for the two summary kinds.
                        If myor.LineType = "FUTURE CHARGE" Then
                            oos.ARFileItems.Add("")
                        ElseIf myor.LineType = "SUMMARY-OO" Then
                            oos.ARFileItems.Add("SUMMARY-OO")
                        ElseIf myor.LineType = "SUMM TOTAL" Then
                            oos.ARFileItems.Add("SUMM TOTAL")
                        Else
                            oos.ARFileItems.Add((myor.TransactionDate.ToShortDateString))
                        End If

                        oos.ARFileItems.Add(myor.Description)

                        ' Amounts are written as absolute values and their side is chosen by line
                        ' type: charges and future charges in debit, payments in credit. A line
                        ' type not handled below adds only its first and description cells for
                        ' that slot.
                        If myor.LineType = "CHARGE" Then
                            oos.ARFileItems.Add(Math.Abs(myor.Amount))
                            oos.ARFileItems.Add("")
                            oos.ARFileItems.Add(myor.RunningBalance)
                        ElseIf myor.LineType = "PAYMENT" Then
                            oos.ARFileItems.Add("")
                            oos.ARFileItems.Add(Math.Abs(myor.Amount))
                            oos.ARFileItems.Add(myor.RunningBalance)
                        ElseIf myor.LineType = "FUTURE CHARGE" Then
                            oos.ARFileItems.Add(Math.Abs(myor.Amount))
                            oos.ARFileItems.Add("")
                            oos.ARFileItems.Add(myor.RunningBalance)
                        ElseIf myor.LineType = "SUMMARY-OO" Then
                            ' transaction amount
                            If myor.Amount > 0 Then
                                oos.ARFileItems.Add(Math.Abs(myor.Amount))
                                oos.ARFileItems.Add("")
                            Else
                                oos.ARFileItems.Add("")
                                oos.ARFileItems.Add(Math.Abs(myor.Amount))
                            End If

                            oos.ARFileItems.Add("")
                        ElseIf myor.LineType = "SUMM TOTAL" Then
                            ' For a summary total, the running balance goes in the debit position
                            ' and the other two cells stay empty.
                            oos.ARFileItems.Add(myor.RunningBalance)
                            oos.ARFileItems.Add("")
                            oos.ARFileItems.Add("")
                        End If

                    Else
                        oos.ARFileItems.Add("")
                        oos.ARFileItems.Add("")
                        oos.ARFileItems.Add("")
                        oos.ARFileItems.Add("")
                        oos.ARFileItems.Add("")
                    End If
                Next

                ' The counter is reused here as the item index, so only the last item skips the
                ' comma.
                transitemcount = 0
                For Each item As String In oos.ARFileItems
                    mystring &= BelteLin.ClientCouponOutput.appendItem(item, False)
                    If transitemcount < oos.ARFileItems.Count - 1 Then
                        mystring += ","
                    End If
                    transitemcount += 1
                Next

                sw.WriteLine(mystring)
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function
    ''' <summary>
    ''' Serializes the cells already in bacso.ARFileItems as one comma-joined row. Errors are
    ''' reported through erMsg and a False result.
    ''' </summary>
    Private Function BACAddItemLine(bacso As BankACountStatementObject, ByRef sw As StreamWriter, maxmessage As Integer, ByRef erMsg As String) As Boolean
        Using trace As LoggingService.MethodTimeLogger = LoggingService.MethodTimeLogger.Create(bacso, sw, maxmessage, erMsg)
            Try

                Dim mystring As String = ""
                Dim messageitemcount As Integer = 0
                For Each item As String In bacso.ARFileItems
                    mystring = mystring & BelteLin.ClientCouponOutput.appendItem(item, False)
                    If messageitemcount < bacso.ARFileItems.Count - 1 Then
                        mystring += ","
                    End If
                    messageitemcount += 1
                Next

                sw.WriteLine(mystring)
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Returns the next checked client node's client, resuming after curNode, or Nothing when no
    ''' sibling further down qualifies. Only NextNode siblings are visited, not child nodes. Setting
    ''' curNode to Nothing restarts from the first root node.
    ''' </summary>
    Private Function GetNextCheckedClient() As Common_Objects.Client
        Using trace As LoggingService.MethodTimeLogger = LoggingService.MethodTimeLogger.Create()
            Try
                Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
                Dim hitbottom As Boolean = False
                Dim bHaveClient As Boolean = False
                ' With a saved cursor the first pass steps past it, so the client returned last
                ' time is not returned again. On a fresh start the first node itself is tested.
                Dim bAdvance As Boolean = (curNode IsNot Nothing)
                node = tvMain.Nodes(0)
                If (Not curNode Is Nothing) Then
                    node = curNode
                End If

                Do
                    If bAdvance AndAlso Not (node Is Nothing) Then
                        node = node.NextNode
                    End If
                    bAdvance = True
                    If node Is Nothing Then
                        hitbottom = True
                    Else
                        node.Expanded = True
                        ' A node counts as a client if its Tag is a Client, or a DataItemObject
                        ' whose DataItemType is Client.
                        bHaveClient = TypeOf node.Tag Is Common_Objects.Client
                        If TypeOf node.Tag Is Common_Objects.DataItemObject Then
                            bHaveClient = (CType(node.Tag, Common_Objects.DataItemObject).DataItemType = Common_Objects.DataItemObject.DataItemTypes.Client)
                        End If
                    End If
                Loop Until hitbottom OrElse (node.Checked And bHaveClient)
                If hitbottom = False Then
                    ' curNode is only moved on success. After the end is reached it keeps the last
                    ' match, so later calls keep returning Nothing until it is reset.
                    curNode = node
                    If TypeOf node.Tag Is Common_Objects.DataItemObject Then
                        Dim sBank As Common_Objects.DataItemObject = CType(node.Tag, Common_Objects.DataItemObject)
                        ' Data-item nodes get a new Client built from the row and DT's connection
                        ' settings for the current user, so each call returns a fresh instance.
                        ' Nodes that already hold a Client return that same object.
                        Return (New Common_Objects.Client(sBank.MyDataRow, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, False))

                    Else
                        If TypeOf node.Tag Is Common_Objects.Client Then
                            Return CType(node.Tag, Common_Objects.Client)
                        End If
                    End If

                End If
                Return Nothing
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Sets Checked on the root-level nodes of tvMain only; child nodes are not visited here.
    ''' </summary>
    Private Function CheckUncheckAll(bCheck As Boolean, ByRef erMsg As String) As Boolean
        Using trace As LoggingService.MethodTimeLogger = LoggingService.MethodTimeLogger.Create(bCheck, erMsg)
            Try

                For Each trade In tvMain.Nodes
                    trade.Checked = bCheck
                Next

            Catch ex As Exception
                ' Stores the full exception text, stack included, unlike the item writers, which
                ' keep only the message.
                erMsg = ex.ToString
                Return False
            End Try
            Return True
        End Using
    End Function
    Private Sub cmbBanks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBanks.SelectedIndexChanged
        Using trace As LoggingService.MethodTimeLogger = LoggingService.MethodTimeLogger.Create(sender, e)
            Try
                ' The tree is cleared first, so an empty selection leaves it empty rather than
                ' showing the previous bank's nodes.
                tvMain.Nodes.Clear()
                If cmbBanks.SelectedItem IsNot Nothing Then
                    LoadTreeView(CType(cmbBanks.SelectedItem, SharedObjects.ComboObj).ID, Nothing)
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    Private Sub chkOnlyInclude_CheckedChanged(sender As Object, e As EventArgs) Handles chkOnlyInclude.CheckedChanged
        Using trace As LoggingService.MethodTimeLogger = LoggingService.MethodTimeLogger.Create(sender, e)
            Try
                ' The min, max and zero controls only take effect with chkOnlyInclude checked.
                ' Unchecking blanks and disables them, so no stale limits remain.
                If chkOnlyInclude.Checked Then
                    txtMin.Enabled = True
                    txtMax.Enabled = True
                    chkZero.Enabled = True
                Else
                    txtMin.Text = ""
                    txtMax.Text = ""
                    chkZero.Checked = False
                    txtMin.Enabled = False
                    txtMax.Enabled = False
                    chkZero.Enabled = False
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The icon is set after InitializeComponent so it replaces whatever the designer assigned.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub
    ''' <summary>
    ''' Repaints the gradient over the whole client area on every Paint event.
    ''' </summary>
    Private Sub frmRunStatements_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Using trace As LoggingService.MethodTimeLogger = LoggingService.MethodTimeLogger.Create(sender, e)
            Try
                ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

#Region " --- Bar Button Handlers"


    ''' <summary>
    ''' Expands every node in tvMain.
    ''' </summary>
    Private Sub bbiExpandAll_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiExpandAll.ItemClick
        Using trace As LoggingService.MethodTimeLogger = LoggingService.MethodTimeLogger.Create(sender, e)
            Try
                tvMain.ExpandAll()
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

#End Region


End Class
