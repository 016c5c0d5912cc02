' Handles the vendor tree's right-click menu, the printing of a pipe-delimited vendor report,
' single-value lookups and the toolbar and menu commands of the vendor management form. The tree
' tvMain, the editor uVend, the current vendor mCurVendor and the cached lists arAllVendors and
' arActiveVendors are shared between these methods. Each command handler changes that state or
' fSettings and ends by rebuilding the tree through LoadVendorList or LoadVendors. Printing reads
' rows from streamToPrint, and when a page overflows it refills that stream with the rows still to
' print before asking for another page. Every method logs its entry, any fault and its elapsed
' time through MethodTimeLogger, and rethrows any exception after logging it.
Imports ControlsLib
Imports APClasses
Imports SharedObjects
Imports xNulls = AlmeVo.xNullFunctions
Imports System.IO
Imports System.Reflection
Imports DevExpress.Utils
Imports APInvoiceEntry
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports LoggingService

Partial Public Class frmDXMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shows the context menu on a plain right-click over a tree cell. The click must use the right
    ''' button with no modifier key held, and the tree must be in its Regular state, so right-clicks
    ''' in any other tree state are ignored.
    ''' </summary>
    Private Sub tvMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvMain.MouseUp
        Const METHOD_NAME As String = "tvMain_MouseUp"
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Manage Vendors", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try

            Dim uTvw As TreeList
            uTvw = TryCast(sender, TreeList)
            If e.Button = MouseButtons.Right AndAlso Control.ModifierKeys = 0 AndAlso uTvw.State = TreeListState.Regular Then
                Dim p As Point
                ' The event's own coordinates are not used. The current screen cursor position is
                ' converted to tree-client coordinates for the hit test, while the popup is placed
                ' at the screen position.
                p = uTvw.PointToClient(Control.MousePosition)
                Dim Hit As TreeListHitInfo
                Hit = uTvw.CalcHitInfo(p)

                If Hit.HitInfoType = HitInfoType.Cell Then
                    Dim idx As Integer = uTvw.TopVisibleNodeIndex
                    ' Focusing the clicked node first makes the right-clicked row the focused row
                    ' before the menu opens.
                    uTvw.FocusedNode = Hit.Node
                    PopupMenu1.ShowPopup(Control.MousePosition)
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub
    ''' <summary>
    ''' Prints one page of a pipe-delimited report held in streamToPrint. The first line is a
    ''' centred title, the second a column header and each later line a data row; the header and
    ''' data rows need five fields. Each call reads every remaining line, sizes the columns from
    ''' them and prints as many lines as fit. If rows are left over, it rebuilds streamToPrint for
    ''' the next call.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Const METHOD_NAME As String = "pd_PrintPage"
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Manage Vendors", New Object() {sender, ev}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            ' Margins are copied from PageSetupDialog1 on every page, and the left and top values
            ' then anchor all text positions.
            ev.PageSettings.Margins = PageSetupDialog1.PageSettings.Margins

            Dim iCurLineTop As Decimal
            Dim iLine As Decimal
            Dim iLnNum As Integer
            Dim y As Decimal = ev.PageSettings.Margins.Top
            Dim l As Decimal = ev.PageSettings.Margins.Left
            Dim sLine As String = Nothing
            Dim bFirst As Boolean = True
            Dim bNewLine As Boolean = False
            ' Each column width starts at the left margin plus 10 and only grows, so no column is
            ' narrower than that even when its text is short.
            Dim x0 As Integer = CInt(l + 10)
            Dim x1 As Integer = CInt(l + 10)
            Dim x2 As Integer = CInt(l + 10)
            Dim x3 As Integer = CInt(l + 10)
            Dim ar As New ArrayList
            Dim iCount As Integer = 0
            Dim margine As Rectangle = ev.MarginBounds

            ' iLine is the number of print-font lines that fit in the margin height, kept
            ' fractional. With 905 units of height and an 18-unit font it is 50.27, so iCount 0 to
            ' 50 pass the check and 51 lines are printed. The title uses one of these slots even
            ' though it is drawn in titleFont.
            iLine = margine.Height _
                / printFont.GetHeight(ev.Graphics)

            ' All remaining lines are read into ar in one pass, and the widest measured text plus
            ' 5 is kept for each of the first four fields. The title line is measured too, so its
            ' text can widen column 0. The fifth field is not measured because nothing is drawn to
            ' its right.
            Do
                sLine = streamToPrint.ReadLine()
                If sLine Is Nothing Then Exit Do
                Dim TextSplit As String() = sLine.Split("|"c)
                x0 = CInt(Math.Max(x0, ev.Graphics.MeasureString(TextSplit(0), printFont, 0).Width + 5))
                If TextSplit.Length > 1 Then x1 = CInt(Math.Max(x1, ev.Graphics.MeasureString(TextSplit(1), printFont, 0).Width + 5))
                If TextSplit.Length > 2 Then x2 = CInt(Math.Max(x2, ev.Graphics.MeasureString(TextSplit(2), printFont, 0).Width + 5))
                If TextSplit.Length > 3 Then x3 = CInt(Math.Max(x3, ev.Graphics.MeasureString(TextSplit(3), printFont, 0).Width + 5))
                ar.Add(sLine)
                If streamToPrint.EndOfStream Then Exit Do
            Loop

            ' Widths become absolute x positions by running sums from the left margin. With l = 50
            ' the minimum width is 60, so widths of 120 and 60 for the first two fields give x0 =
            ' 170 and x1 = 230, where the second and third fields start.
            x0 = CInt(l + x0)
            x1 = x0 + x1
            x2 = x1 + x2
            x3 = x2 + x3

            While Decimal.Compare(iCount, iLine) < 0 And iCount < ar.Count
                sLine = CType(ar(iCount), String)
                If sLine Is Nothing Then
                    Exit While
                End If
                Dim TextSplit As String() = sLine.Split("|"c)
                ' Each row sits below the title height plus one print line per row already
                ' counted. The header (iCount 1) therefore starts two print lines under the title
                ' area.
                iCurLineTop = CSng(y) + Me.titleFont.GetHeight(ev.Graphics) + (iCount + 1) * Me.printFont.GetHeight(ev.Graphics)

                ' The first line of each page is the title, centred between the left margin and
                ' the right edge of MarginBounds. Because bFirst and bNewLine are locals, every
                ' page starts again with the title and then the header.
                If bFirst Then
                    bFirst = False
                    bNewLine = True
                    ev.Graphics.DrawString(TextSplit(0), New Font(titleFont, FontStyle.Underline), Brushes.Blue, CSng(l) + (CSng(CSng(ev.MarginBounds.Right - l) - ev.Graphics.MeasureString(TextSplit(0), titleFont, 0).Width) / 2.0F), CSng(y), New StringFormat())
                ElseIf bNewLine Then
                    ' The second line is the column header, drawn underlined with each field at
                    ' its column position.
                    bNewLine = False
                    ev.Graphics.DrawString(TextSplit(0), New Font(printFont, FontStyle.Underline), Brushes.Black, CSng(l), CSng(iCurLineTop), New StringFormat())
                    ev.Graphics.DrawString(TextSplit(1), New Font(printFont, FontStyle.Underline), Brushes.Black, CSng(x0), CSng(iCurLineTop), New StringFormat())
                    ev.Graphics.DrawString(TextSplit(2), New Font(printFont, FontStyle.Underline), Brushes.Black, CSng(x1), CSng(iCurLineTop), New StringFormat())
                    ev.Graphics.DrawString(TextSplit(3), New Font(printFont, FontStyle.Underline), Brushes.Black, CSng(x2), CSng(iCurLineTop), New StringFormat())
                    ev.Graphics.DrawString(TextSplit(4), New Font(printFont, FontStyle.Underline), Brushes.Black, CSng(x3), CSng(iCurLineTop), New StringFormat())
                Else
                    ' iLnNum counts rows whose first field is not blank. A row with a blank first
                    ' field keeps the previous count, so it gets the same shading as the row above
                    ' and no separator line. Counts 1, 3, 5 and so on are shaded, and the count
                    ' restarts at zero on each page.
                    If TextSplit(0) <> "" Then
                        iLnNum += 1
                    End If
                    If iLnNum Mod 2 = 1 Then
                        ev.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(240, 248, 255)), New Rectangle(CInt(l), CInt(iCurLineTop), CInt(ev.MarginBounds.Right - l), CInt(Me.printFont.GetHeight(ev.Graphics))))
                    End If
                    ' A rule is drawn along the top edge of each row that starts a new group.
                    If TextSplit(0) <> "" Then
                        ev.Graphics.DrawLine(New Pen(Color.FromArgb(0, 0, 0)), CSng(l), CSng(iCurLineTop), CSng(ev.MarginBounds.Right), CSng(iCurLineTop))
                    End If
                    ev.Graphics.DrawString(TextSplit(0), Me.printFont, Brushes.Black, CSng(l), CSng(iCurLineTop), New StringFormat())
                    ev.Graphics.DrawString(TextSplit(1), Me.printFont, Brushes.Black, CSng(x0), CSng(iCurLineTop), New StringFormat())
                    ev.Graphics.DrawString(TextSplit(2), Me.printFont, Brushes.Black, CSng(x1), CSng(iCurLineTop), New StringFormat())
                    ev.Graphics.DrawString(TextSplit(3), Me.printFont, Brushes.Black, CSng(x2), CSng(iCurLineTop), New StringFormat())
                    ev.Graphics.DrawString(TextSplit(4), Me.printFont, Brushes.Black, CSng(x3), CSng(iCurLineTop), New StringFormat())
                End If
                iCount += 1
            End While

            ' Rows left over are requested as another page, and put back in streamToPrint behind the
            ' title and header, which head that page too. The closing rule below is drawn only once
            ' every row has been printed.
            If iCount < ar.Count Then
                streamToPrint = New StreamReader(New MemoryStream(System.Text.Encoding.UTF8.GetBytes(String.Join(vbCrLf, ar.GetRange(0, 2).ToArray().Concat(ar.GetRange(iCount, ar.Count - iCount).ToArray())))))
                ev.HasMorePages = True
                Return
            End If

            ' This is reached only when every row has been printed. The closing rule runs along
            ' the bottom of the last row, one print-line height under its top.
            ev.Graphics.DrawLine(New Pen(Color.Black), CSng(l), CSng(iCurLineTop) + CSng(Me.printFont.GetHeight(ev.Graphics)), CSng(ev.MarginBounds.Right), CSng(iCurLineTop) + CSng(Me.printFont.GetHeight(ev.Graphics)))
            ev.HasMorePages = False

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub
    ''' <summary>
    ''' Reads NoInsuranceIsExpired from the row that TOP 1 returns from MgmtCoSettings.
    ''' </summary>
    Private Function GetMgmtCoNoInsuranceIsExpired() As Boolean
        Const METHOD_NAME As String = "GetMgmtCoNoInsuranceIsExpired"
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Manage Vendors", False)

        Dim timer = Stopwatch.StartNew()

        Try
            Dim sSQL As String = ""
            ' bIsExpired starts as True, and CBool returns that starting value unless
            ' DT.SelectScalarObject replaces it.
            Dim bIsExpired As Boolean = True
            Dim sError As String = ""

            sSQL = "SELECT TOP 1 NoInsuranceIsExpired FROM MgmtCoSettings"
            DT.SelectScalarObject(sSQL, bIsExpired, "b", sError)

            Return CBool(bIsExpired)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Function
    ''' <summary>
    ''' Loads one vendor by id through the LoadVendor procedure and builds a Vendor from the first
    ''' row of the "V" table, passing in the connection details and the current user's RefID.
    ''' Returns Nothing when no rows come back; any further rows are ignored.
    ''' </summary>
    Private Function GetVendor(ByVal vID As Integer) As Vendor
        Const METHOD_NAME As String = "GetVendor"
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Manage Vendors", New Object() {vID}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            Dim sSQL As String = ""
            Dim mVend As Vendor = Nothing

            Dim ds As DataSet
            Dim sError As String

            ds = New DataSet
            sError = ""

            sSQL = "EXEC LoadVendor " & xNulls.iNull(vID, 1, True)
            DT.SelectFill(sSQL, "V", ds, sError)
            For Each r As DataRow In ds.Tables("V").Rows
                mVend = New Vendor(r, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                Exit For
            Next

            Return mVend

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Function
    Private Sub InvoiceAdded()
        Const METHOD_NAME As String = "InvoiceAdded"
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Manage Vendors", False)

        Dim timer = Stopwatch.StartNew()

        Try
            If Not Me.mCurVendor Is Nothing Then
                ' The current vendor's invoice collection is emptied. The focused-node handler is
                ' then replayed with the focused node as both new and old node, so its work runs
                ' again for the vendor already shown without moving focus.
                Me.mCurVendor.Invoices.Clear()
            End If
            tvMain_FocusedNodeChanged(tvMain, New FocusedNodeChangedEventArgs(tvMain.FocusedNode, tvMain.FocusedNode))
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the vendor list after the show or hide setting changes. When inactive vendors
    ''' become hidden and the focused vendor is inactive, it first takes that vendor out of the
    ''' editor.
    ''' </summary>
    Private Sub ShowHideInactiveVendors(ByVal bShow As Boolean)
        Const METHOD_NAME As String = "ShowHideInactiveVendors"
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Manage Vendors", New Object() {bShow}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            ' This applies only when inactive vendors are hidden and the focused row is an
            ' inactive vendor, because that row is about to leave the list.
            If Not mShowInactiveNodes AndAlso tvMain.FocusedNode IsNot Nothing AndAlso TypeOf tvMain.FocusedNode.Tag Is Vendor AndAlso Not CType(tvMain.FocusedNode.Tag, Vendor).IsActive Then
                Dim fOldState As Global.AlmeVo.Enums.FormStates
                ' The save prompt appears only when uVend is not browsing and the user has the
                ' Manage Vendors role property. Answering Yes clicks the editor's own save button.
                If uVend.State <> Global.AlmeVo.Enums.FormStates.fsBrowse Then
                    If gUsr.CheckRoleProperty("Manage Vendors") Then
                        If MsgBox("Do you want to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save Changes") = MsgBoxResult.Yes Then
                            Me.uVend.btnSave.PerformClick()
                        End If
                    End If
                End If
                mCurVendor = Nothing
                Me.tvMain.FocusedNode = Nothing
                ' The editor's state is captured before ClearForm and restored after it, so
                ' whatever ClearForm does to State, the editor keeps the state it had.
                fOldState = Me.uVend.State
                Me.uVend.ClearForm()
                Me.uVend.State = fOldState
            End If

            ' The list is rebuilt in every case, whether inactive vendors are being shown or
            ' hidden.
            Me.LoadVendorList(Nothing)
            Return
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the vendor data mapper as a modal dialog with a Nothing core and the Vendors import
    ''' type, then reloads vendors after it closes, whatever the dialog's outcome. The toolbar, main
    ''' menu and context menu import items all use this handler.
    ''' </summary>
    Private Sub tsbImport_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbImport.ItemClick, mnuImport.ItemClick, cmnuImport.ItemClick
        Const METHOD_NAME As String = "tsbImport_ItemClick"
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Manage Vendors", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            BarManager1.CloseMenus()
            Dim d As DataCore.Core = Nothing
            Dim dataMapper = New DataImport.frmDataMapperStandard(d, DataImport.Globals.ImportTypes.Vendors)
            dataMapper.ShowDialog()
            LoadVendors()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    Private Sub tsbGroupByName_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbGroupByName.ItemClick, cmnuGroupByVendorName.ItemClick
        Const METHOD_NAME As String = "tsbGroupByName_ItemClick"
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Manage Vendors", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            BarManager1.CloseMenus()
            ' The toolbar button and the context menu item mirror each other: the Checked value of
            ' the clicked one is copied to the other.
            If e.Item.Name = "tsbGroupByName" Then
                cmnuGroupByVendorName.Checked = tsbGroupByName.Checked
            Else
                tsbGroupByName.Checked = cmnuGroupByVendorName.Checked
            End If

            ' The toolbar button's value is stored in fSettings and applied, and the tree is
            ' regrouped by rebuilding the list.
            fSettings.GroupVendors = tsbGroupByName.Checked
            LoadVendorList(Nothing)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub
    ''' <summary>
    ''' Toggles whether inactive vendors are shown, updates the button's caption and image to match,
    ''' and passes the new state to ShowHideInactiveVendors.
    ''' </summary>
    Private Sub tsbShowHideInactiveVendors_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbShowHideInactiveVendors.ItemClick
        Const METHOD_NAME As String = "tsbShowHideInactiveVendors_ItemClick"
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Manage Vendors", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            BarManager1.CloseMenus()
            ' The caption holds the toggle state. While it reads "Show Inactive Vendors" a click
            ' turns showing on, and the caption then flips to "Hide Inactive Vendors" with the
            ' Show image; any other caption turns showing off.
            mShowInactiveNodes = tsbShowHideInactiveVendors.Caption = "Show Inactive Vendors"
            ' While bIsLoading is set, the new value is applied but not written to fSettings.
            If Not bIsLoading Then
                fSettings.ShowInactive = mShowInactiveNodes
            End If

            If mShowInactiveNodes Then
                tsbShowHideInactiveVendors.Caption = "Hide Inactive Vendors"
                tsbShowHideInactiveVendors.ImageUri = New DxImageUri("Show")
            Else
                tsbShowHideInactiveVendors.Caption = "Show Inactive Vendors"
                tsbShowHideInactiveVendors.ImageUri = New DxImageUri("Hide")
            End If
            ShowHideInactiveVendors(mShowInactiveNodes)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a vendor named through an input box and saves it. It then places the vendor in both
    ''' cached lists in name order, rebuilds the tree and focuses a node for it.
    ''' </summary>
    Private Sub tsbNew_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick, mnuNewVendor.ItemClick, cmnuNewVendor.ItemClick
        Const METHOD_NAME As String = "tsbNew_ItemClick"
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Manage Vendors", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            BarManager1.CloseMenus()
            Dim sSQL As String = ""
            Dim sVndrName As String = InputBox("What is the name of the new vendor?", "Add New Vendor")

            ' An empty answer, which is also what InputBox returns on Cancel, adds nothing.
            If sVndrName = "" Then Exit Sub
            Dim v As New Vendor(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            Dim sError As String = ""
            Dim bInserted As Boolean = False
            v.CompanyName = sVndrName
            ' Only vendors not flagged as deleted count as duplicates, and the whole CompanyName
            ' value is compared.
            sSQL = "SELECT COUNT(*) FROM Vendors WHERE IsDeleted = 0 AND CompanyName = " & xNulls.sNull(v.CompanyName, 1, True)
            Dim iCount As Integer = 0
            DT.SelectScalarInteger(sSQL, iCount, "")
            ' A duplicate name only asks for confirmation. Answering No exits before anything is
            ' saved.
            If iCount > 0 Then
                If MsgBox("A vendor with this name already exists in the system, do you wish to continue adding this new vendor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            v.Save(sError)
            ' The vendor is inserted before the first entry whose lowercased name is greater,
            ' which keeps a name-sorted list sorted. With "acme" and "delta" in the list, a new
            ' "Beta" goes in at index 1; if no name is greater, it is appended.
            For vx As Integer = 0 To Me.arAllVendors.Count - 1
                If Me.arAllVendors(vx).CompanyName.ToLower > sVndrName.ToLower Then
                    Me.arAllVendors.Insert(vx, v)
                    bInserted = True
                    Exit For
                End If
            Next
            If Not bInserted Then
                Me.arAllVendors.Add(v)
            End If
            bInserted = False
            ' The same placement is repeated for the active list, with bInserted reset first, so
            ' the new vendor appears there too.
            For vx As Integer = 0 To Me.arActiveVendors.Count - 1
                If Me.arActiveVendors(vx).CompanyName.ToLower > sVndrName.ToLower Then
                    Me.arActiveVendors.Insert(vx, v)
                    bInserted = True
                    Exit For
                End If
            Next
            If Not bInserted Then
                Me.arActiveVendors.Add(v)
            End If
            ' Listeners are notified after both lists hold the vendor and before the tree is
            ' rebuilt.
            EventFactory.Factory.RaiseAddedNewVendorEvent()

            Me.mCurVendor = v
            LoadVendorList(Nothing)
            Dim node As TreeListNode = Nothing
            ' With a flat List(Of Vendor) data source the node is found by name. When grouped, the
            ' group node holding this vendor is found and its first child is taken.
            If TypeOf Me.tvMain.DataSource Is List(Of Vendor) Then
                node = Me.tvMain.FindNodeByFieldValue("CompanyName", v.ToString)
            Else
                node = Me.tvMain.Nodes.FirstOrDefault(Function(x) x.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Any(Function(c) c.Tag Is v)).FirstNode
            End If
            If Not node Is Nothing Then
                Me.tvMain.FocusedNode = node
            End If
            bReload = True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub
End Class
