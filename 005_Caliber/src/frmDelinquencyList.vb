' Shows the delinquency items of a run as an owner-drawn, optionally paged list where the user
' ticks, edits and opens items, then posts the ticked ones or prints the list to PDF. The
' constructors flatten the items, measure shared column widths and split them into tab pages whose
' Tag holds each page's list; paint, click and print paths read that Tag when mMultiPage is set
' and the full list otherwise. PaintList sizes pnlList inside the scrolling pnlBack, with
' mbPainting, mbSized and mbProgramaticResize keeping layout and scroll tracking apart. btnPost
' archives the whole list, then passes the ticked items to PostDelinquencies.
Imports CommonClasses
Imports AlmeVo
Imports System.Data.OleDb
Imports Reports
Imports SharedObjects
Imports ToolTips
Imports DevExpress.XtraEditors
Imports DevExpress.Skins
Imports ThemeTools
Imports Delinquency

Partial Public Class frmDelinquencyList
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Every item from every client list, in arrival order; pages and painting index into this
    ''' list, and posting serializes all of it, ticked or not.
    ''' </summary>
    Private mArDelinquencyItems As List(Of DelinquencyUnitItems)
    ''' <summary>
    ''' Row background colors for even and odd rows; the constructors and PaintList overwrite these
    ''' with the current DevExpress grid skin colors.
    ''' </summary>
    Private mDIBackColor As Color = Color.White
    Private mDIAltBackColor As Color = Color.SeaShell
    Private delFont As New Font("Tahoma", 8.75, FontStyle.Regular)
    Private boldFont As New Font("Tahoma", 8.75, FontStyle.Bold)
    ''' <summary>
    ''' Text brushes for even and odd rows; PaintList changes their Color in place on each paint
    ''' instead of replacing them.
    ''' </summary>
    Private brEven As New SolidBrush(Color.Black)
    Private brOdd As New SolidBrush(Color.Black)
    ''' <summary>
    ''' Fill for the empty list area, also reskinned on each paint.
    ''' </summary>
    Private mBGColor As New SolidBrush(Color.White)
    ''' <summary>
    ''' Widest measured text per column across all items, set by SetMaxWids and passed to every draw
    ''' and print call so columns line up on every page.
    ''' </summary>
    Private mMaxAccountNumWid As Integer = 0
    Private mMaxHomeownerNameWid As Integer = 0
    Private mMaxGroupNameWid As Integer = 0
    Private mMaxStageLineWid As Integer = 0
    ''' <summary>
    ''' Width kept free on the right of pnlList when the list is taller than pnlBack and a vertical
    ''' scrollbar appears.
    ''' </summary>
    Private mScrollBarWidth As Integer = 18
    ''' <summary>
    ''' True while PaintList resizes pnlList itself, so pnlBack_Resize and UpdateDelinquencyList
    ''' ignore the events that the resize raises.
    ''' </summary>
    Private mbProgramaticResize As Boolean = False
    Private mDS As DataSet
    ''' <summary>
    ''' False until PaintList has sized pnlList to its content; page changes and resizes clear it to
    ''' force a new layout.
    ''' </summary>
    Private mbSized As Boolean = False
    Private mCheckBMP As Bitmap
    Private mUnCheckBMP As Bitmap
    ''' <summary>
    ''' Clickable checkboxes handed to each item's DrawRectangle; the click handlers search it by
    ''' position.
    ''' </summary>
    Private mARCheckBoxes As ArrayList
    ''' <summary>
    ''' Right edge of the rightmost checkbox, computed on a left click while still 0 and reused
    ''' after that; clicks right of it skip the checkbox search.
    ''' </summary>
    Private mMaxRight As Integer = 0
    Private mARFeeBoxes As ArrayList
    Private mDP As DelinquencyProcessing
    Private mDelinquencyDate As DateTime
    Private mFeePostingDate As DateTime
    Private mStatementStartDate As DateTime
    Private mUseLastZeroBalanceDate As Boolean
    Private mStatementDueDate As DateTime
    ''' <summary>
    ''' Distinct TAcctID values of ticked items that send statements, with the names at the same
    ''' index in mTacctName; rebuilt each time the DelinquencyUnitItems property is read.
    ''' </summary>
    Private mTAcctID As ArrayList
    Private mTacctName As ArrayList
    ''' <summary>
    ''' A page is closed only once its count exceeds this, so each full page holds mMaxPerPage + 1
    ''' items, that is 101.
    ''' </summary>
    Private mMaxPerPage As Integer = 100
    Private mCurTabPageNumber As Integer = 1
    ''' <summary>
    ''' Set when items span more than one tab page; it decides whether handlers read the selected
    ''' tab's Tag list or the full list.
    ''' </summary>
    Private mMultiPage As Boolean = False
    ''' <summary>
    ''' Cached template set for the last client right-clicked, keyed by the query text held in
    ''' mTemplatesSelect.
    ''' </summary>
    Private mdsTemplates As DataSet = Nothing
    Private mTemplatesSelect As String = ""
    Private mFormSettings As New DelinquencyListSettings
    ''' <summary>
    ''' Last known vertical scroll offset as AutoScrollPosition.Y reports it, so zero or negative;
    ''' it is restored after painting and after dialogs.
    ''' </summary>
    Private mCurrentScrollLoc1 As Integer = 0
    Private mbPostInterest As Boolean = False
    Private mPageBreakByClient As Boolean = False

    ''' <summary>
    ''' Builds the postable list: copies each client's items into one list, hooks their UpdateList
    ''' events for repainting, flags items whose most advanced stage is in arSuperAdvStageIDS, then
    ''' pages the list and restores the saved window bounds.
    ''' </summary>
    Public Sub New(arClientDPList As ArrayList, ByRef dp As DelinquencyProcessing, dDelinquencyDate As DateTime, dFeePostingDate As DateTime, dStatementStartDate As DateTime, dStatementDueDate As DateTime, arSuperAdvStageIDS As ArrayList, bPostInterest As Boolean, pageBreakByClient As Boolean, useLastZeroBalanceDate As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mPageBreakByClient = pageBreakByClient

        ' Add any initialization after the InitializeComponent() call.
        Dim curSkin As Skin = GridSkins.GetSkin(DevExpress.LookAndFeel.UserLookAndFeel.Default)
        ' Row colors come from the active DevExpress grid skin; the odd-row text color falls back
        ' to the normal row's when the skin leaves it transparent or with alpha 0.
        Dim rowElem As SkinElement = curSkin(DevExpress.Skins.GridSkins.SkinGridRow)
        mDIBackColor = rowElem.Color.GetBackColor()
        brEven = New SolidBrush(rowElem.Color.GetForeColor())
        Dim rowOddElem As SkinElement = curSkin(DevExpress.Skins.GridSkins.SkinGridOddRow)
        mDIAltBackColor = rowOddElem.Color.GetBackColor()
        If rowOddElem.Color.ForeColor <> Color.Transparent And rowOddElem.Color.ForeColor.A <> 0 Then
            brOdd = New SolidBrush(rowOddElem.Color.GetForeColor())
        Else
            brOdd = New SolidBrush(rowElem.Color.GetForeColor())
        End If

        Dim emptyAreaElem As SkinElement = curSkin(DevExpress.Skins.GridSkins.SkinGridEmptyArea)
        mBGColor = New SolidBrush(emptyAreaElem.Color.GetBackColor())

        mDP = dp
        mDelinquencyDate = dDelinquencyDate
        mFeePostingDate = dFeePostingDate
        mStatementStartDate = dStatementStartDate
        mUseLastZeroBalanceDate = useLastZeroBalanceDate
        mStatementDueDate = dStatementDueDate
        mbPostInterest = bPostInterest
        mCheckBMP = DirectCast(ImageList2.Images(0), System.Drawing.Bitmap)
        mUnCheckBMP = DirectCast(ImageList2.Images(1), System.Drawing.Bitmap)
        mArDelinquencyItems = New List(Of DelinquencyUnitItems)
        For Each clientList As ClientDelinquencyUnits In arClientDPList
            For Each item As DelinquencyUnitItems In clientList
                mArDelinquencyItems.Add(item)
                AddHandler item.UpdateList, AddressOf UpdateDelinquencyList
                ' Only items whose MostAdvancedDelStageID is listed get SuperAdvanceOption set;
                ' the others keep whatever value they already had.
                If arSuperAdvStageIDS.Contains(item.MostAdvancedDelStageID) Then
                    item.SuperAdvanceOption = True
                End If
            Next
        Next
        ' Widths must be measured before any paint, since PaintList and both print paths pass them
        ' to every item.
        SetMaxWids()
        pnlList.Width = pnlBack.Width

        Dim unitCounter As Integer = 1
        tbPages.TabPages.Clear()
        Dim curID As String
        Dim curCount As Integer = 0
        Dim ar As List(Of DelinquencyUnitItems)
        Dim tp As TabPage
        ' With page breaks by client, a new page starts on each client change as well as when the
        ' count passes mMaxPerPage; clients A with 3 items and B with 2 give Page 1 holding A's
        ' three and Page 2 holding B's two.
        If mPageBreakByClient Then
            curID = String.Empty
            For Each item As DelinquencyUnitItems In mArDelinquencyItems
                If curID <> item.ClientName OrElse curCount > mMaxPerPage Then
                    ' The first page is opened while curID is still empty, so only a second page
                    ' sets mMultiPage here.
                    If curID <> String.Empty Then
                        mMultiPage = True
                    End If
                    curID = item.ClientName
                    ar = New List(Of DelinquencyUnitItems)
                    tp = New TabPage("Page " & unitCounter.ToString())
                    tp.Tag = ar
                    tbPages.TabPages.Add(tp)
                    unitCounter += 1
                    curCount = 0
                End If
                ar.Add(item)
                curCount += 1
            Next
        Else
            ' Without client breaks, a page opens on the first item and whenever the count passes
            ' mMaxPerPage; 250 items give pages of 101, 101 and 48, leaving unitCounter at 4.
            For Each item As DelinquencyUnitItems In mArDelinquencyItems
                If curCount > mMaxPerPage OrElse curCount = 0 Then
                    ar = New List(Of DelinquencyUnitItems)
                    tp = New TabPage("Page " & unitCounter.ToString())
                    tp.Tag = ar
                    tbPages.TabPages.Add(tp)
                    unitCounter += 1
                    curCount = 0
                End If
                ar.Add(item)
                curCount += 1
            Next
        End If
        ' unitCounter ends one above the number of pages, so more than 2 means at least two pages;
        ' with one page or no items the tab strip and page buttons are hidden and pnlBack is made
        ' 28 taller and moved up 24.
        If unitCounter > 2 Then
            mMultiPage = True
            gbPageControls.Visible = True
        Else
            gbPageControls.Visible = False
            tbPages.Visible = False
            pnlBack.Height += 28
            pnlBack.Top -= 24
        End If

        '-------Load Saved Settings------------------
        mFormSettings.LoadFormSettings(mFormSettings)
        ' A saved location equal to Point.Empty counts as nothing saved; the current bounds are
        ' then stored so later opens restore them.
        If mFormSettings.FormLocation <> Point.Empty Then
            Me.Location = Me.mFormSettings.FormLocation
            Me.Size = Me.mFormSettings.FormSize
        Else
            SaveFormSettings()
        End If

    End Sub

    ''' <summary>
    ''' Read-only view of an existing List(Of DelinquencyUnitItems): the Post button is hidden,
    ''' items are not hooked for repainting and no super-advance flags are set; paging always uses
    ''' the count rule, never client breaks.
    ''' </summary>
    Public Sub New(arDelinquencyUnitItems As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        btnPost.Visible = False

        ' Add any initialization after the InitializeComponent() call.
        Me.mArDelinquencyItems = CType(arDelinquencyUnitItems, List(Of DelinquencyUnitItems))
        ' This constructor adds no UpdateList handler, so after this loop item events never
        ' invalidate this form's list.
        For Each item As DelinquencyUnitItems In Me.mArDelinquencyItems
            RemoveHandler item.UpdateList, AddressOf Me.UpdateDelinquencyList
        Next
        Dim curSkin As DevExpress.Skins.Skin = DevExpress.Skins.GridSkins.GetSkin(DevExpress.LookAndFeel.UserLookAndFeel.Default)
        Dim rowElem As SkinElement = curSkin(DevExpress.Skins.GridSkins.SkinGridRow)
        Me.mDIBackColor = rowElem.Color.GetBackColor()
        Me.brEven = New SolidBrush(rowElem.Color.GetForeColor())
        Dim rowOddElem As DevExpress.Skins.SkinElement = curSkin(DevExpress.Skins.GridSkins.SkinGridOddRow)
        Me.mDIAltBackColor = rowOddElem.Color.GetBackColor()
        If rowOddElem.Color.ForeColor <> System.Drawing.Color.Transparent And rowOddElem.Color.ForeColor.A <> 0 Then
            Me.brOdd = New SolidBrush(rowOddElem.Color.GetForeColor())
        Else
            Me.brOdd = New SolidBrush(rowElem.Color.GetForeColor())
        End If
        Dim emptyAreaElem As DevExpress.Skins.SkinElement = curSkin(DevExpress.Skins.GridSkins.SkinGridEmptyArea)
        Me.mBGColor = New SolidBrush(emptyAreaElem.Color.GetBackColor())
        Me.mCheckBMP = CType(Me.ImageList2.Images(0), System.Drawing.Bitmap)
        Me.mUnCheckBMP = CType(Me.ImageList2.Images(1), System.Drawing.Bitmap)

        SetMaxWids()
        pnlList.Width = pnlBack.Width

        Dim unitCounter As Integer = 1
        tbPages.TabPages.Clear()
        Dim ar As List(Of DelinquencyUnitItems)
        Dim tp As TabPage
        Dim curCount As Integer = 0
        For Each item As DelinquencyUnitItems In mArDelinquencyItems
            If curCount > mMaxPerPage OrElse curCount = 0 Then
                ar = New List(Of DelinquencyUnitItems)
                tp = New TabPage("Page " & unitCounter.ToString())
                tp.Tag = ar
                tbPages.TabPages.Add(tp)
                unitCounter += 1
                curCount = 0
            End If
            ar.Add(item)
            curCount += 1
        Next
        If unitCounter > 2 Then
            mMultiPage = True
            gbPageControls.Visible = True
        Else
            gbPageControls.Visible = False
            tbPages.Visible = False
            pnlBack.Height += 28
            pnlBack.Top -= 24
        End If
        '-------Load Saved Settings------------------
        mFormSettings.LoadFormSettings(mFormSettings)
        ' Unlike the main constructor, missing settings are not saved here; the designer bounds
        ' stay until the form closes and saves them.
        If mFormSettings.FormLocation <> Point.Empty Then
            Me.Location = Me.mFormSettings.FormLocation
            Me.Size = Me.mFormSettings.FormSize
        End If
    End Sub
    ''' <summary>
    ''' A new tab starts unscrolled; shrinking pnlList to 2 and clearing mbSized makes the next
    ''' PaintList size it to the new page's content.
    ''' </summary>
    Private Sub tbPages_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPages.SelectedIndexChanged
        mCurrentScrollLoc1 = 0
        mCurTabPageNumber = tbPages.SelectedIndex + 1
        pnlBack.Invalidate()
        pnlBack.Refresh()
        pnlList.Height = 2
        mbSized = False
        pnlList.Invalidate()
        pnlList.Refresh()
    End Sub
    Private Property CurrentScrollLoc() As Integer
        Get
            Return Me.mCurrentScrollLoc1
        End Get
        Set(ByVal Value As Integer)
            mCurrentScrollLoc1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the ticked items (ProcessCBValue) from every page and, as a side effect, rebuilds
    ''' mTAcctID and mTacctName; ticked items with TAcctIDs 5, 5 and 7 that all send statements
    ''' leave mTAcctID as {5, 7}.
    ''' </summary>
    Public ReadOnly Property DelinquencyUnitItems() As ArrayList
        Get
            Dim ar As New ArrayList

            mTAcctID = New ArrayList
            mTacctName = New ArrayList
            For Each item As DelinquencyUnitItems In mArDelinquencyItems
                If item.ProcessCBValue Then
                    ar.Add(item)
                    If item.SendStatement AndAlso Not mTAcctID.Contains(item.TAcctID) Then
                        mTAcctID.Add(item.TAcctID)
                        mTacctName.Add(item.TAcctName)
                    End If
                End If
            Next
            Return ar
        End Get
    End Property
    ''' <summary>
    ''' Handler for an item's UpdateList event: repaints just that item's rectangle, except while
    ''' PaintList is doing its own resize.
    ''' </summary>
    Private Sub UpdateDelinquencyList(ByVal rect As Rectangle)
        If Not mbProgramaticResize Then
            pnlList.Invalidate(rect)
        End If
    End Sub
    ''' <summary>
    ''' Measures with a throwaway 1x1 bitmap's Graphics; the maxima only grow from their starting
    ''' zero and are rounded by CInt. Account number and homeowner name use the bold font, group
    ''' name and stage lines the regular font, and stage lines cover both new and existing
    ''' delinquencies.
    ''' </summary>
    Private Sub SetMaxWids()
        Using measureBmp As New System.Drawing.Bitmap(1, 1), g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(measureBmp)
        For Each item As DelinquencyUnitItems In mArDelinquencyItems
            Me.mMaxAccountNumWid = CInt(Math.Max(mMaxAccountNumWid, g.MeasureString(item.UnitAccountNumber, Me.boldFont).Width))
            Me.mMaxHomeownerNameWid = CInt(Math.Max(mMaxHomeownerNameWid, g.MeasureString(item.HomeownerName, Me.boldFont).Width))
            Me.mMaxGroupNameWid = CInt(Math.Max(mMaxGroupNameWid, g.MeasureString(item.GroupName, Me.delFont).Width))
            For Each del As DelinquencyUnit In item.NewDelinquencyItems
                Me.mMaxStageLineWid = CInt(Math.Max(mMaxStageLineWid, g.MeasureString(del.StageMoveString, Me.delFont).Width))
            Next
            For Each del As ExistingDelinquencyUnitItem In item.ExistingDelinquencyItems
                Me.mMaxStageLineWid = CInt(Math.Max(mMaxStageLineWid, g.MeasureString(del.StageMoveString, Me.delFont).Width))
            Next
        Next
        End Using
    End Sub
    Private Sub pnlList_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlList.GotFocus

    End Sub
    ''' <summary>
    ''' True while PaintList runs and while a right-click options dialog is handled, so scroll
    ''' events during that time don't overwrite CurrentScrollLoc.
    ''' </summary>
    Private mbPainting As Boolean = False
    Private Sub pnlList_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlList.LocationChanged
        If mbPainting = False Then
            ' A jump back to the top (Y = 0) replaces the stored position only when that was
            ' already within 76 pixels of the top; a deeper stored position is kept for PaintList
            ' to restore.
            If pnlBack.AutoScrollPosition.Y = 0 Then
                If Math.Abs(CurrentScrollLoc) < 76 Then
                    CurrentScrollLoc = pnlBack.AutoScrollPosition.Y
                End If
            Else
                CurrentScrollLoc = pnlBack.AutoScrollPosition.Y
            End If
        End If

    End Sub
    ''' <summary>
    ''' Right click opens the options dialog for the item under the pointer; left click toggles a
    ''' checkbox or opens the item's existing delinquency when its open icon is hit.
    ''' </summary>
    Private Sub pnlList_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlList.MouseClick
        Dim TemplateSelect As String = ""
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The offset is remembered before the dialog so it can be put back once the list
            ' repaints.
            CurrentScrollLoc = pnlBack.AutoScrollPosition.Y
            Dim ar As List(Of DelinquencyUnitItems)
            If mMultiPage Then
                ar = CType(tbPages.SelectedTab.Tag, List(Of DelinquencyUnitItems))
            Else
                ar = mArDelinquencyItems
            End If
            For Each item As DelinquencyUnitItems In ar
                If item.FullRectangle.Contains(e.X, e.Y) Then
                    ' Templates are fetched for the client of the item right-clicked. The cached
                    ' set is reused while later items belong to the same client.
                    TemplateSelect = "EXEC LoadTemplatesForClientShort " & xNullFunctions.iNull(Enums.TemplateUsageTypes.EmailAndLetter) & ", " & xNullFunctions.iNull(item.ClientID)
                    ' A failed load shows its error text, and the options dialog still opens with
                    ' whatever mdsTemplates holds.
                    If mdsTemplates Is Nothing OrElse TemplateSelect <> mTemplatesSelect Then
                        mTemplatesSelect = TemplateSelect
                        mdsTemplates = New DataSet
                        Dim Err As String = ""

                        If Not Globals.DT.SelectFill(TemplateSelect, "Templates", mdsTemplates, Err) Then
                            MsgBox(Err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        End If
                    End If


                    ' Numbers the fees 1, 2, 3 and so on, so the dialog's fee entries can be
                    ' matched back to these by TemporaryID below.
                    Dim newTempID As Integer = 1
                    For Each pf As PostableDelinquencyFee In item.PostableDelinquencyFees
                        pf.TemporaryID = newTempID
                        newTempID += 1
                    Next
                    mbPainting = True
                    Dim dodForm As frmDelinquencyOptions = New frmDelinquencyOptions(item, mdsTemplates, item.UnitAccountNumber, item.HomeownerName)
                    dodForm.StartPosition = FormStartPosition.CenterParent

                    If dodForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' Manual flags are set only when a value actually changes, so confirming
                        ' the dialog unchanged leaves them as they were.
                        If item.SendStatement <> dodForm.SendStatement Then
                            item.SendStatement = dodForm.SendStatement
                            item.ManuallySetStatement = True
                        End If
                        If item.SendLetter <> dodForm.SendLetter Then
                            item.SendLetter = dodForm.SendLetter
                            item.ManuallySetLetter = True
                        End If
                        ' Adding any template the item didn't already have marks the letter as
                        ' manually set; removing templates alone does not.
                        For Each templateID As Integer In dodForm.TemplateIDS
                            If Not item.TemplateIDS.Contains(templateID) Then
                                item.ManuallySetLetter = True
                            End If
                        Next
                        item.TemplateIDS = dodForm.TemplateIDS
                        ' Copies Selected and FeeAmount back from the dialog's fee with the same
                        ' TemporaryID; fees without a match keep their values.
                        For Each pf As PostableDelinquencyFee In item.PostableDelinquencyFees
                            For Each pf2 As PostableDelinquencyFee In dodForm.PostableDelinquencyFees
                                If pf.TemporaryID = pf2.TemporaryID Then
                                    pf.Selected = pf2.Selected
                                    pf.FeeAmount = pf2.FeeAmount
                                End If
                            Next
                        Next
                        ' Update and DoEvents repaint the item before the scroll position is
                        ' restored below.
                        pnlList.Invalidate(item.FullRectangle)
                        pnlList.Update()
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    ' AutoScrollPosition reads back negative but is set with positive values, so a
                    ' stored -300 is restored as New Point(x, 300).
                    If CurrentScrollLoc() <> 0 And CurrentScrollLoc <> pnlBack.AutoScrollPosition.Y Then
                        pnlBack.AutoScrollPosition = New Point(pnlBack.AutoScrollPosition.X, CurrentScrollLoc() * -1)
                    End If
                End If
            Next
        Else
            Dim ar As List(Of DelinquencyUnitItems)
            If mMultiPage Then
                ar = CType(tbPages.SelectedTab.Tag, List(Of DelinquencyUnitItems))
            Else
                ar = mArDelinquencyItems
            End If
            ' In multi-page mode the open-icon test runs first and the checkbox search is limited
            ' to the current page's objects.
            If mMultiPage Then
                Dim ClickItems As New ArrayList
                Dim PaintItems As New ArrayList
                For Each item As DelinquencyUnitItems In ar
                    ClickItems.Add(item)
                    For Each unit As DelinquencyUnit In item.NewDelinquencyItems
                        ClickItems.Add(unit)
                    Next
                    For Each unit As ExistingDelinquencyUnitItem In item.ExistingDelinquencyItems
                        ClickItems.Add(unit)
                    Next
                    If item.SuperAdvanceCheckbox IsNot Nothing Then
                        ClickItems.Add(item.SuperAdvanceCheckbox)
                    End If
                    If item.OpenDelBox.Contains(e.X, e.Y) Then
                        If item.OpenDelBox.Contains(e.X, e.Y) Then
                            ' With exactly one existing delinquency it opens directly; with
                            ' several, the user first picks one from the list loaded for the unit
                            ' and unit account.
                            If item.ExistingDelinquencyItems.Count = 1 Then
                                Dim eduItem As ExistingDelinquencyUnitItem = CType(item.ExistingDelinquencyItems.Item(0), ExistingDelinquencyUnitItem)
                                Me.Cursor = Cursors.WaitCursor
                                Dim fDel As New frmDelinquency(eduItem.ExistingDelinquencyID, item.ClientID)
                                If fDel.ShowDialog() = DialogResult.OK Then
                                    Me.Cursor = Cursors.Default
                                    If item.ProcessCBValue Then
                                        ' After an edit is saved, a still-ticked item may be taken
                                        ' out of this posting run.
                                        If MsgBox("Would you like to remove this delinquency item from processing?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Caliber") = MsgBoxResult.Yes Then
                                            item.ProcessCBValue = False
                                        End If
                                    End If
                                End If
                                Me.Cursor = Cursors.Default
                            ElseIf item.ExistingDelinquencyItems.Count > 0 Then
                                ' sp(1) declares two elements, indexes 0 and 1, one for each
                                ' stored procedure parameter.
                                Dim sp(1) As OleDb.OleDbParameter
                                sp.SetValue(BuildParam.BuildParam(OleDb.OleDbType.Integer, item.UnitID, "@UnitID", ParameterDirection.Input), 0)
                                sp.SetValue(BuildParam.BuildParam(OleDb.OleDbType.Integer, item.UnitAccountID, "@UnitAccountID", ParameterDirection.Input), 1)
                                Dim ds As New DataSet
                                Dim sErrorText As String = ""
                                ' If the list can't be loaded the error is shown and the click
                                ' ends with no dialog.
                                If Not Globals.DT.ExecuteSPFill("[LoadDelinquenciesUnitAccount]", sp, "DELS", ds, sErrorText) Then
                                    MsgBox(sErrorText, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                                Me.Cursor = Cursors.WaitCursor
                                Dim fSel As New frmSelDelinquencyFromList(ds)
                                If fSel.ShowDialog() = DialogResult.OK Then
                                    Dim delID As Integer = fSel.DelinquencyID
                                    Me.Cursor = Cursors.WaitCursor
                                    Dim fDel As New frmDelinquency(delID, item.ClientID)
                                    If fDel.ShowDialog() = DialogResult.OK Then
                                        Me.Cursor = Cursors.Default
                                        If item.ProcessCBValue Then
                                            If MsgBox("Would you like to remove this delinquency item from processing?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Caliber") = MsgBoxResult.Yes Then
                                                item.ProcessCBValue = False
                                            End If
                                        End If
                                    End If
                                    Me.Cursor = Cursors.Default
                                Else
                                    Me.Cursor = Cursors.Default
                                End If
                            End If
                            ' A hit on the open icon ends the click even when the item has no
                            ' existing delinquencies, so no checkbox is toggled.
                            Exit Sub
                        End If
                    End If
                Next
                ' Keeps only checkboxes whose Parent is one of the current page's items, units or
                ' super-advance boxes.
                For Each cb As PaintableCheckBox In mARCheckBoxes
                    For Each p As Object In ClickItems
                        If cb.Parent Is p Then
                            PaintItems.Add(cb)
                            Exit For
                        End If
                    Next
                Next
                If mMaxRight = 0 Then
                    For Each pcb As PaintableCheckBox In PaintItems
                        mMaxRight = Math.Max(pcb.Location.X + pcb.Size.Width, mMaxRight)
                    Next
                End If
                ' Clicks left of x = 4 or right of mMaxRight can't hit a checkbox; inside that
                ' band the first checkbox containing the point flips, and only one per click.
                If e.X >= 4 And e.X <= mMaxRight Then
                    For Each pcb As PaintableCheckBox In PaintItems
                        If pcb.Contains(e.X, e.Y) Then
                            pcb.Checked = Not pcb.Checked
                            Exit For
                        End If
                    Next
                End If
            Else

                ' Single-page mode tests every checkbox in mARCheckBoxes first, then checks the
                ' open icons across the whole list.
                If mMaxRight = 0 Then
                    For Each pcb As PaintableCheckBox In mARCheckBoxes
                        mMaxRight = Math.Max(pcb.Location.X + pcb.Size.Width, mMaxRight)
                    Next
                End If
                If e.X >= 4 And e.X <= mMaxRight Then
                    For Each pcb As PaintableCheckBox In mARCheckBoxes
                        If pcb.Contains(e.X, e.Y) Then
                            pcb.Checked = Not pcb.Checked
                            Exit For
                        End If
                    Next
                End If

                For Each item As DelinquencyUnitItems In mArDelinquencyItems
                    If item.OpenDelBox.Contains(e.X, e.Y) Then
                        If item.ExistingDelinquencyItems.Count = 1 Then
                            Dim eduItem As ExistingDelinquencyUnitItem = CType(item.ExistingDelinquencyItems.Item(0), ExistingDelinquencyUnitItem)
                            Me.Cursor = Cursors.WaitCursor
                            Dim fDel As New frmDelinquency(eduItem.ExistingDelinquencyID, item.ClientID)
                            If fDel.ShowDialog() = DialogResult.OK Then
                                Me.Cursor = Cursors.Default
                                If item.ProcessCBValue Then
                                    If MsgBox("Would you like to remove this delinquency item from processing?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Caliber") = MsgBoxResult.Yes Then
                                        item.ProcessCBValue = False
                                    End If
                                End If
                            End If
                            Me.Cursor = Cursors.Default
                        ElseIf item.ExistingDelinquencyItems.Count > 0 Then
                            Dim sp(1) As OleDb.OleDbParameter
                            sp.SetValue(BuildParam.BuildParam(OleDb.OleDbType.Integer, item.UnitID, "@UnitID", ParameterDirection.Input), 0)
                            sp.SetValue(BuildParam.BuildParam(OleDb.OleDbType.Integer, item.UnitAccountID, "@UnitAccountID", ParameterDirection.Input), 1)
                            Dim ds As New DataSet
                            Dim sErrorText As String = ""
                            If Not Globals.DT.ExecuteSPFill("[LoadDelinquenciesUnitAccount]", sp, "DELS", ds, sErrorText) Then
                                MsgBox(sErrorText, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If
                            Me.Cursor = Cursors.WaitCursor
                            Dim fSel As New frmSelDelinquencyFromList(ds)
                            If fSel.ShowDialog() = DialogResult.OK Then
                                Dim delID As Integer = fSel.DelinquencyID
                                Me.Cursor = Cursors.WaitCursor
                                Dim fDel As New frmDelinquency(delID, item.ClientID)
                                If fDel.ShowDialog() = DialogResult.OK Then
                                    Me.Cursor = Cursors.Default
                                    If item.ProcessCBValue Then
                                        If MsgBox("Would you like to remove this delinquency item from processing?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Caliber") = MsgBoxResult.Yes Then
                                            item.ProcessCBValue = False
                                        End If
                                    End If
                                End If
                                Me.Cursor = Cursors.Default
                            Else
                                Me.Cursor = Cursors.Default
                            End If

                        End If
                        Exit Sub
                    End If
                Next

            End If
        End If
    End Sub
    Private mCurrentMousePos As Point
    Private mTTCount As Integer = 0
    ''' <summary>
    ''' Shows a hand cursor over an item's open-delinquency icon and the default cursor everywhere
    ''' else.
    ''' </summary>
    Private Sub pnlList_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlList.MouseMove
        mCurrentMousePos = New Point(e.X, e.Y)
        Dim ar As List(Of DelinquencyUnitItems)
        If mMultiPage Then
            ar = CType(tbPages.SelectedTab.Tag, List(Of DelinquencyUnitItems))
        Else
            ar = mArDelinquencyItems
        End If
        pnlList.Cursor = Cursors.Default
        For Each item As DelinquencyUnitItems In ar
            If item.OpenDelBox.Contains(e.X, e.Y) Then
                pnlList.Cursor = Cursors.Hand
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If
        Next

    End Sub
    Private Sub pnlList_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlList.MouseWheel

    End Sub
    Private bSuppressPaint As Boolean = False
    ''' <summary>
    ''' Skips exactly one paint when bSuppressPaint is set, clearing the flag; otherwise clears the
    ''' panel to the empty-area color and draws the list.
    ''' </summary>
    Private Sub pnlList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlList.Paint
        If bSuppressPaint Then
            bSuppressPaint = False
            Exit Sub
        End If
        e.Graphics.FillRectangle(mBGColor, pnlList.ClientRectangle)
        PaintList(e.Graphics)
    End Sub
    ''' <summary>
    ''' Re-reads the skin colors, draws every item of the current page top to bottom, and on the
    ''' first paint after a layout change sizes pnlList to fit, then restores the saved scroll
    ''' offset.
    ''' </summary>
    Private Sub PaintList(ByVal g As Graphics)
        Try
            Dim curSkin As Skin = GridSkins.GetSkin(DevExpress.LookAndFeel.UserLookAndFeel.Default)
            Dim rowElem As SkinElement = curSkin(DevExpress.Skins.GridSkins.SkinGridRow)
            mDIBackColor = rowElem.Color.GetBackColor()
            brEven.Color = rowElem.Color.GetForeColor()
            Dim rowOddElem As SkinElement = curSkin(DevExpress.Skins.GridSkins.SkinGridOddRow)
            mDIAltBackColor = rowOddElem.Color.GetBackColor()
            If rowOddElem.Color.ForeColor <> Color.Transparent And rowOddElem.Color.ForeColor.A <> 0 Then
                brOdd.Color = rowOddElem.Color.GetForeColor()
            Else
                brOdd.Color = rowElem.Color.GetForeColor()
            End If

            Dim emptyAreaElem As SkinElement = curSkin(DevExpress.Skins.GridSkins.SkinGridEmptyArea)
            mBGColor.Color = emptyAreaElem.Color.GetBackColor()
            mbPainting = True

            Dim top As Integer = 0
            Dim bgc As Color = mDIBackColor
            Dim brush As Brush = brEven
            Dim counter As Integer = 0
            Dim curClient As String = ""
            Dim pnlListWidth As Integer = pnlBack.Width
            Dim ar As List(Of DelinquencyUnitItems)
            If mMultiPage Then
                ar = CType(tbPages.SelectedTab.Tag, List(Of DelinquencyUnitItems))
            Else
                ar = mArDelinquencyItems
            End If
            For Each item As DelinquencyUnitItems In ar
                ' A 28-pixel client header is drawn before the first item and whenever the client
                ' name changes, and the next row starts 30 below it.
                If curClient <> item.ClientName Or curClient = "" Then
                    curClient = item.ClientName
                    Using hdrBrush As New SolidBrush(Color.White), hdrPen As New Pen(Brushes.Navy, 2), hdrFont As New Font("Tahoma", 11.25, FontStyle.Bold)
                        g.FillRectangle(hdrBrush, New Rectangle(1, top, pnlList.Width, 28))
                        g.DrawRectangle(hdrPen, New Rectangle(1, top, pnlList.Width, 28))
                        g.DrawString(curClient, hdrFont, Brushes.Navy, 4, top + 4)
                    End Using
                    top += 30
                End If
                If mARCheckBoxes Is Nothing Then
                    mARCheckBoxes = New ArrayList
                End If
                If mARFeeBoxes Is Nothing Then
                    mARFeeBoxes = New ArrayList
                End If
                ' The item draws itself at top with the shared column widths and this row's
                ' colors, and receives the checkbox and fee-box lists the click handlers search.
                item.DrawRectangle(g, Me.delFont, Me.boldFont, brush, pnlListWidth, top, Me.mMaxAccountNumWid, Me.mMaxHomeownerNameWid, Me.mMaxGroupNameWid, Me.mMaxStageLineWid, Me.pnlList, bgc, CType(Me.ImageList2.Images(0), System.Drawing.Bitmap), CType(Me.ImageList2.Images(1), System.Drawing.Bitmap), mARCheckBoxes, mARFeeBoxes, Me.pbOpenDelIcon.Image)
                ' Rows sit one pixel apart; after the loop top is the total content height.
                top += item.FullRectangle.Height + 1
                counter += 1
                ' counter Mod 2 converts to Boolean, so after the first item (1) the next row uses
                ' the odd colors and after the second (0) the even ones; the alternation carries
                ' on across client headers.
                If counter Mod 2 Then
                    bgc = mDIAltBackColor
                    brush = Me.brOdd
                Else
                    bgc = mDIBackColor
                    brush = Me.brEven
                End If
            Next

            ' AutoScroll is off and mbProgramaticResize set while sizing, so the panel resizes
            ' cause no recursive relayout or item repaints.
            If Not mbSized Then
                mbProgramaticResize = True
                pnlBack.AutoScroll = False
                Dim resized As Boolean = False
                ' Height becomes content height plus 1; content ending at top 1200 makes pnlList
                ' 1201 tall.
                If pnlList.Height <> top + 1 Then
                    pnlList.Height = top + 1
                    resized = True
                End If
                If pnlList.Width <> pnlListWidth Then
                    pnlList.Width = pnlListWidth
                    resized = True
                End If
                ' When the list is taller than pnlBack a vertical scrollbar appears, so the width
                ' is cut by mScrollBarWidth; with pnlBack 800 wide the list becomes 782.
                If pnlList.Height > pnlBack.Height Then
                    If pnlList.Width < pnlBack.Width Then
                        If pnlList.Width < pnlBack.Width - Me.mScrollBarWidth AndAlso pnlList.Width <> pnlBack.Width - Me.mScrollBarWidth Then
                            pnlList.Width = pnlBack.Width - Me.mScrollBarWidth
                            resized = True
                        End If
                    ElseIf pnlList.Width = pnlBack.Width AndAlso pnlList.Width >= pnlBack.Width - Me.mScrollBarWidth AndAlso pnlList.Width <> pnlBack.Width - Me.mScrollBarWidth Then
                        pnlList.Width = pnlBack.Width - Me.mScrollBarWidth
                        resized = True
                    End If
                End If
                ' Any size change clears every item's FullRectangle on all pages, and pnlList is
                ' invalidated below so the items are drawn again at the new size.
                If resized Then
                    For Each del As DelinquencyUnitItems In mArDelinquencyItems
                        del.FullRectangle = Rectangle.Empty
                    Next
                End If
                mbSized = True
                If pnlBack.Height < pnlList.Height Or pnlBack.Width > pnlList.Width Then
                    pnlBack.Invalidate()
                End If
                pnlList.Invalidate()
                pnlBack.AutoScroll = True
            End If

            mbProgramaticResize = False
            ' The remembered offset is restored when the panel has scrolled elsewhere, such as
            ' after being resized; zero means the top and needs no restore.
            If CurrentScrollLoc <> 0 And CurrentScrollLoc <> pnlBack.AutoScrollPosition.Y Then
                pnlBack.AutoScrollPosition = New Point(pnlBack.AutoScrollPosition.X, CurrentScrollLoc() * -1)
            End If
            mbPainting = False
        Catch ex As Exception
        End Try
    End Sub
    Private Sub pnlBack_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBack.MouseWheel

    End Sub
    ''' <summary>
    ''' The border is drawn at Width - 1 and Height - 1 so its right and bottom edges fall inside
    ''' the client area.
    ''' </summary>
    Private Sub pnlBack_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBack.Paint
        e.Graphics.FillRectangle(New SolidBrush(mDIBackColor), pnlBack.ClientRectangle)
        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(pnlBack.ClientRectangle.X, pnlBack.ClientRectangle.Y, pnlBack.ClientRectangle.Width - 1, pnlBack.ClientRectangle.Height - 1))
    End Sub
    ''' <summary>
    ''' A user or layout resize, not one from PaintList, forces a full relayout: cached rectangles
    ''' cleared, mbSized reset, list width matched to pnlBack.
    ''' </summary>
    Private Sub pnlBack_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBack.Resize
        If Not pnlList Is Nothing AndAlso Not mbProgramaticResize Then
            If Not mArDelinquencyItems Is Nothing Then
                For Each del As DelinquencyUnitItems In mArDelinquencyItems
                    del.FullRectangle = Rectangle.Empty
                Next
            End If
            mbSized = False
            pnlList.Width = pnlBack.Width
            pnlBack.Invalidate()
            pnlList.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Cancel posts nothing; the list is closed through Functions.KillDelinquencyList, which
    ''' FormClosed also calls.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Functions.KillDelinquencyList()
    End Sub

    ''' <summary>
    ''' Posts the ticked items: hides the form, archives the whole list as a serialized upload, runs
    ''' PostDelinquencies, reports problems and results, optionally shows a report, then closes the
    ''' list through Functions.KillDelinquencyList. Entry, faults and elapsed time are logged.
    ''' </summary>
    Private Sub btnPost_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPost.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process.Post", New Object() {sender, e}, True)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Me.Hide()
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            Dim sErrorText As String = ""
            ' Read before posting; this also rebuilds the statement account lists.
            Dim cDelinquencies As ArrayList = DelinquencyUnitItems()
            Dim iIDX As Integer
            Try
                ' Detaching first keeps the items' UpdateList delegates from referring to this
                ' form while the whole list, ticked or not, is serialized.
                For Each item As DelinquencyUnitItems In mArDelinquencyItems
                    RemoveHandler item.UpdateList, AddressOf Me.UpdateDelinquencyList

                Next
                Dim binFile As Runtime.Serialization.Formatters.Binary.BinaryFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                Dim memStrm As New IO.MemoryStream()
                binFile.Serialize(memStrm, mArDelinquencyItems)
                memStrm.Position = 0
                ' Copies the stream byte by byte into b for the upload call.
                Dim b(CInt(memStrm.Length)) As Byte
                For iIDX = 0 To CInt(memStrm.Length - 1)
                    b(iIDX) = CByte(memStrm.ReadByte())
                Next
                Dim upID As Integer = 0
                ' The upload returns the new PostID in upID, and the UPDATE then stamps that row
                ' with the current user as CreatedBy.
                Globals.DT.UploadObject(b, "DelinquencyPosts", "PostID", "Blob", upID, sErrorText)
                Globals.DT.ExecuteSQL("UPDATE DelinquencyPosts SET CreatedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID) & " WHERE PostID = " & xNullFunctions.iNull(upID), "")
                iIDX = upID
            Catch ex As Exception
                sErrorText = ex.Message
            End Try

            Dim alProblemFeeIDS As New ArrayList
            Dim PostedDelinquencies As Integer = 0
            ' Posting uses the later of the delinquency date and the fee posting date; a fee
            ' posting date two days after the delinquency date is the one used.
            Dim PostDate As DateTime = mDelinquencyDate
            If PostDate < mFeePostingDate Then
                PostDate = mFeePostingDate
            End If
            Dim emailAddresses As String = ""
            Dim ar As New List(Of Common_Objects.SendLetterResult)

            ' On failure the status bar is cleared, the returned error shown and the list closed
            ' without a summary.
            If Not mDP.PostDelinquencies(cDelinquencies, PostedDelinquencies, mFeePostingDate, mStatementStartDate, PostDate, _
            mStatementDueDate, mDelinquencyDate, alProblemFeeIDS, 0, False, False, emailAddresses, True, mbPostInterest, ar, sErrorText, False, mUseLastZeroBalanceDate) Then
                Globals.fMain.StatusText = ""
                Globals.fMain.StatusBarValue = 0
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                MsgBox(sErrorText, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Functions.KillDelinquencyList()
                Exit Sub
            End If

            Globals.fMain.StatusText = ""
            Globals.fMain.StatusBarValue = 0
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            ' Fee problems collected by PostDelinquencies are listed in a dialog before the
            ' summary message.
            If alProblemFeeIDS.Count > 0 Then
                Dim fEL As New SharedObjects.frmErrorList("The following problems were encountered during the delinquency process.", alProblemFeeIDS)
                fEL.ShowDialog()
            End If
            ' The count picks singular or plural wording: 1 gives "1 delinquency item has been
            ' successfully processed."
            If MsgBox(PostedDelinquencies & IIf(PostedDelinquencies = 1, " delinquency item has ", " delinquency items have ") & "been successfully processed." & vbCrLf & "Would you like to view a summary report?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, AlmeVo.Globals.gBrandName) = MsgBoxResult.Yes Then

                Dim drp As New DelinquencyPostReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), cDelinquencies, mDelinquencyDate)
                If Not drp.RunHTMLReport(sErrorText) Then
                    MsgBox(sErrorText, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    ' A report failure skips the viewer, and the toolbox reload and
                    ' KillDelinquencyList below still run.
                Else
                    ' The send-letter report runs only after the summary report was generated and
                    ' shown.
                    ReportGenUtility.Functions.ShowReportViewer(drp, False)

                    Functions.RunSendLetterReport(ar, "Mass Delinquency Posting")
                End If
            End If
            ' An open delinquency viewer is reloaded only when its toolbox menu item is checked.
            If Not Globals.fMain.uAdmin.fDV Is Nothing Then
                If Globals.fMain.mniDelinquencyToolbox.Checked Then
                    Globals.fMain.uAdmin.fDV.LoadViewer(True, True)
                End If

            End If
            Functions.KillDelinquencyList()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process.Post")
        End Try
    End Sub

    Private Sub btnCheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ChangeAll(True)

    End Sub

    Private Sub btnUncheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ChangeAll(False)

    End Sub

    Private Sub btnCheckAllPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeAllPage(True)
    End Sub

    Private Sub btnUncheckAllPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeAllPage(False)
    End Sub

#Region "Check buttons"
    ''' <summary>
    ''' Sets the tick on every item on every page, then repaints at once.
    ''' </summary>
    Private Sub ChangeAll(ByVal check As Boolean)
        For Each item As DelinquencyUnitItems In mArDelinquencyItems
            item.SetCheckbox(check)
        Next
        pnlList.Invalidate()
        pnlList.Update()
    End Sub
    ''' <summary>
    ''' Sets the tick only on the items of the visible page, or on all items when there is a single
    ''' page.
    ''' </summary>
    Private Sub ChangeAllPage(ByVal check As Boolean)
        Dim ar As List(Of DelinquencyUnitItems)
        If mMultiPage Then
            ar = CType(tbPages.SelectedTab.Tag, List(Of DelinquencyUnitItems))
        Else
            ar = mArDelinquencyItems
        End If
        For Each item As DelinquencyUnitItems In ar
            item.SetCheckbox(check)
        Next
        pnlList.Invalidate()
        pnlList.Update()
    End Sub
#End Region

#Region "Printing"
    ''' <summary>
    ''' Lays the list out on 750-wide, 1000-high bands: each client header is 28 high, a client
    ''' change bumps pageCounter when breaking by client, and a header that would end past
    ''' pageCounter * 1000 starts there instead; pageCounter 2 and yLoc 1990 give 2018 &gt; 2000, so
    ''' the header starts at 2000.
    ''' </summary>
    Private Sub PrintOutList(ByRef g As Graphics, ByVal printAll As Boolean)
        Dim yLoc As Integer = 0
        Dim bgc As Color = Color.White
        Dim curClient As String = ""
        Dim pnlxLength As Integer = 750
        Dim pageCounter As Integer = 1
        Dim ar As New List(Of DelinquencyUnitItems)
        If printAll Then
            ar = mArDelinquencyItems
        Else
            ar = CType(tbPages.SelectedTab.Tag, List(Of DelinquencyUnitItems))
        End If
        For Each item As DelinquencyUnitItems In ar
            If curClient <> item.ClientName Or curClient = "" Then
                If curClient <> String.Empty AndAlso mPageBreakByClient Then
                    pageCounter += 1
                End If
                If yLoc + 28 > pageCounter * 1000 Then
                    yLoc = pageCounter * 1000
                End If
                curClient = item.ClientName
                g.FillRectangle(New SolidBrush(Color.White), New RectangleF(0, yLoc, 750, 28))
                g.DrawRectangle(System.Drawing.Pens.Black, New Rectangle(0, yLoc, 749, 28))
                g.DrawString(curClient, New Font("Tahoma", 11.25, FontStyle.Bold), Brushes.Black, 4, yLoc + 4)
                yLoc = yLoc + 28
            End If
            ' The item draws its print form with pageCounter and the shared widths; its
            ' FullRectangle height then advances yLoc.
            item.DrawPrintRectangle(g, delFont, boldFont, Brushes.Black, pnlxLength, yLoc, pageCounter, mMaxAccountNumWid, mMaxHomeownerNameWid, mMaxGroupNameWid, mMaxStageLineWid)
            yLoc += +item.FullRectangle.Height

        Next
    End Sub

    ''' <summary>
    ''' Prints the visible page, or every item when there is a single page.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintListToPDF(False, True)
    End Sub
    ''' <summary>
    ''' Prints every item on every page.
    ''' </summary>
    Private Sub btnPrintAllPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintAllPage.Click
        PrintListToPDF(True, True)
    End Sub
    ''' <summary>
    ''' Bitmap holding the whole printed list, and the 1-based page that doc_PrintPage copies from
    ''' it.
    ''' </summary>
    Private mDocBMP As Bitmap
    Private mCurPageNumber As Integer = 0
    ''' <summary>
    ''' Copies the 1000-pixel band for mCurPageNumber onto the page at (25, 25); the last band is
    ''' shorter, so a 2400-high bitmap gives page 3 only its last 400 rows.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        e.Graphics.DrawImage(mDocBMP, New Rectangle(25, 25, 750, Math.Min(1000, mDocBMP.Height - (mCurPageNumber - 1) * 1000)), New Rectangle(0, (mCurPageNumber - 1) * 1000, 750, Math.Min(1000, mDocBMP.Height - (mCurPageNumber - 1) * 1000)), GraphicsUnit.Pixel)
    End Sub
    ''' <summary>
    ''' Zero printer margins, so the 25-pixel offset in doc_PrintPage is the only margin.
    ''' </summary>
    Private Sub doc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
        e.PageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
    End Sub
#End Region

    Private Sub frmDelinquencyList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Functions.KillDelinquencyList()
    End Sub
    ''' <summary>
    ''' Saved window bounds; an unsaved instance reports FormLocation (0, 0), which equals
    ''' Point.Empty, and the main constructor treats that as nothing saved.
    ''' </summary>
    <Serializable()> _
    Private Class DelinquencyListSettings
        Inherits CommonClasses.FormSettings
        Private mLeft As Integer = 0
        Private mTop As Integer = 0
        Private mHeight As Integer = 0
        Private mWidth As Integer = 0
        Public Property FormLocation() As Point
            Get
                Return New Point(mLeft, mTop)
            End Get
            Set(ByVal Value As Point)
                mLeft = Value.X
                mTop = Value.Y
            End Set
        End Property
        Public Property FormSize() As Size
            Get
                Return New Size(mWidth, mHeight)
            End Get
            Set(ByVal Value As Size)
                mWidth = Value.Width
                mHeight = Value.Height
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Bounds are saved on every close so the next open restores them.
    ''' </summary>
    Private Sub frmDelinquencyList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SaveFormSettings()
    End Sub
    Private Sub SaveFormSettings()
        mFormSettings.FormLocation = Me.Location
        mFormSettings.FormSize = Me.Size
        mFormSettings.SaveFormSettings(mFormSettings)
    End Sub
    ''' <summary>
    ''' Wheel input on the form selects pnlList so the list receives the scrolling.
    ''' </summary>
    Private Sub frmDelinquencyList_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        pnlList.Select()
    End Sub
    Private Sub frmDelinquencyList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    ''' <summary>
    ''' Keeps pnlBack 25 narrower than the form and right-aligns the buttons, Cancel 28 from the
    ''' right edge and Post 7 to its left; clearing mbSized before Refresh makes PaintList size the
    ''' list again.
    ''' </summary>
    Private Sub frmDelinquencyList_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        If pnlBack.Width <> Me.Width - 25 AndAlso pnlBack.Width <> Me.Width - 25 Then
            pnlBack.Width = Me.Width - 25
            btnCancel.Left = Me.Width - 28 - btnCancel.Width
            btnPost.Left = btnCancel.Left - 7 - btnPost.Width

            mbSized = False
            pnlList.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Renders items as bitmaps into a letter-size PDF in memory, writes it to the user's
    ''' delinquency folder, then prints it when printPdf is set or opens it otherwise. printAll
    ''' selects all items; otherwise the current page when there are several. Returns False after
    ''' showing the error on failure.
    ''' </summary>
    Public Function PrintListToPDF(ByVal printAll As Boolean, ByVal printPdf As Boolean) As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()
            Dim pdfDocument As iTextSharp.text.Document
            Dim pdfWriter As iTextSharp.text.pdf.PdfWriter
            Dim fileStream As New System.IO.MemoryStream
            Dim curYLoc As Integer = 725
            Dim ar As List(Of DelinquencyUnitItems) = mArDelinquencyItems
            If mMultiPage And Not printAll Then
                ar = CType(tbPages.SelectedTab.Tag, List(Of DelinquencyUnitItems))
            End If
            pdfDocument = New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
            pdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(pdfDocument, fileStream)
            pdfDocument.Open()

            Dim pdfContentByte As iTextSharp.text.pdf.PdfContentByte = pdfWriter.DirectContent
            Dim curLine As Integer = 0
            pdfContentByte.BeginText()
            ' Margins of 12 on each side make the usable area the letter page (612 by 792 points)
            ' less 24 each way, 588 by 768.
            pdfDocument.SetMargins(12, 12, 12, 12)
            Dim top As Single = pdfDocument.TopMargin
            Dim bottom As Single = pdfDocument.BottomMargin
            Dim left As Single = pdfDocument.LeftMargin
            Dim right As Single = pdfDocument.RightMargin
            Dim height As Integer = CInt(pdfDocument.PageSize.Height - pdfDocument.TopMargin - pdfDocument.BottomMargin)
            Dim width As Integer = CInt(pdfDocument.PageSize.Width - pdfDocument.LeftMargin - pdfDocument.RightMargin)
            ' curLine counts down from the top of the usable height; each image is placed with its
            ' bottom at curLine minus its scaled height.
            curLine = height
            Dim curClient As String = ""
            For Each item As DelinquencyUnitItems In ar
                Dim dummyX As Integer = 0
                ' Each item is drawn to a bitmap and scaled to the usable width; an image 1176
                ' pixels wide is scaled to 50%.
                Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(item.DrawPrintRectangleImage(delFont, boldFont, Brushes.Black, curYLoc, mMaxAccountNumWid, mMaxHomeownerNameWid, mMaxGroupNameWid, mMaxStageLineWid, dummyX))
                img.ScalePercent((width / img.Width) * 100)
                ' Before a new client's items, a page break is forced when breaking by client,
                ' never before the first client; then a light gray header, width by 28, is drawn
                ' and placed.
                If curClient <> item.ClientName Or curClient = "" Then
                    If curClient <> String.Empty AndAlso mPageBreakByClient Then
                        pdfContentByte.EndText()
                        pdfDocument.NewPage()
                        pdfDocument.SetPageSize(iTextSharp.text.PageSize.LETTER)
                        pdfContentByte.BeginText()
                        curLine = height
                    End If
                    curClient = item.ClientName
                    Dim headerBmp As New Bitmap(width, 28)
                    Dim g As Graphics = Graphics.FromImage(headerBmp)
                    g.FillRectangle(Brushes.LightGray, New Rectangle(0, 0, headerBmp.Width, headerBmp.Height))
                    g.DrawRectangle(System.Drawing.Pens.Black, New Rectangle(0, 0, headerBmp.Width - 1, headerBmp.Height - 1))
                    Using hdrFont As New Font("Tahoma", 11.25, FontStyle.Bold)
                        g.DrawString(curClient, hdrFont, Brushes.Black, 4, 4)
                    End Using
                    g.Dispose()
                    Dim img2Bytes() As Byte = Nothing
                    Try
                        Dim ms As New System.IO.MemoryStream()
                        headerBmp.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
                        img2Bytes = ms.ToArray
                        headerBmp.Dispose()
                        headerBmp = Nothing
                    Catch Ex As Exception
                        MsgBox(Ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End Try
                    If img2Bytes IsNot Nothing Then
                        Dim headerImage As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(img2Bytes)
                        headerImage.SetAbsolutePosition(left, curLine - headerImage.ScaledHeight)
                        curLine = CInt(curLine - headerImage.ScaledHeight)
                        pdfContentByte.AddImage(headerImage)
                    End If
                End If
                ' When an item would go below 0 on this page, a fresh page is started and the item
                ' goes at its top.
                If curLine - img.ScaledHeight < 0 Then
                    pdfContentByte.EndText()
                    pdfDocument.NewPage()
                    pdfDocument.SetPageSize(iTextSharp.text.PageSize.LETTER)
                    pdfContentByte.BeginText()
                    curLine = height
                End If
                img.SetAbsolutePosition(left, curLine - img.ScaledHeight)
                curLine = CInt(curLine - img.ScaledHeight)
                pdfContentByte.AddImage(img)
                pdfDocument.SetMargins(left, right, top, bottom)
            Next
            pdfContentByte.EndText()

            Dim fileBytes() As Byte
            Try


                ' The document must close before ToArray so the stream holds the finished PDF.
                pdfDocument.Close()
                fileBytes = fileStream.ToArray
                pdfWriter.Close()

                fileStream.Close()
                fileStream.Dispose()
                pdfDocument = Nothing
                pdfWriter = Nothing
                fileStream = Nothing

                Dim delList As String = ""
                ' Files already in the folder are deleted first; any that can't be deleted are
                ' skipped.
                If Not IO.Directory.Exists(Globals.gUserSettingsPath & "delinquency") Then
                    IO.Directory.CreateDirectory(Globals.gUserSettingsPath & "delinquency")
                Else
                    Dim dirToDel As New IO.DirectoryInfo(Globals.gUserSettingsPath & "delinquency")
                    For Each fiDel As IO.FileInfo In dirToDel.GetFiles
                        Try
                            IO.File.Delete(fiDel.FullName)
                        Catch
                        End Try
                    Next
                End If
                ' The name joins day, month, year, hour, minute and second as numbers with no
                ' separators or padding.
                delList = Globals.gUserSettingsPath & "delinquency\delList" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & System.DateTime.Now.Hour & System.DateTime.Now.Minute & System.DateTime.Now.Second & ".pdf"
                Dim fs1 As New IO.FileStream(delList, IO.FileMode.CreateNew)
                fs1.Write(fileBytes, 0, fileBytes.Length)
                fs1.Flush()
                fs1.Close()
                fs1.Dispose()
                ' Printing goes through a DevExpress PdfViewer that is disposed after Print;
                ' otherwise Process.Start opens the file with the program the system associates
                ' with PDF files.
                If printPdf Then
                    Using pv1 As New DevExpress.XtraPdfViewer.PdfViewer()
                        pv1.LoadDocument(delList)
                        pv1.Print()
                    End Using
                Else
                    System.Diagnostics.Process.Start(delList)
                End If
            Catch ioe As IO.IOException
                If ioe.Message.ToLower.IndexOf("document has no pages") > -1 Then  'This error is being generated, although it can't be reproduced (only seems to happen with first page in printing)
                    fileBytes = Nothing
                Else
                    Throw ioe
                End If
            End Try

        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return False
        Finally
            ' Runs on success and failure alike, resetting the cursor.
            Me.Cursor = Cursors.Default
            Cursor.Show()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Opens, rather than prints, a PDF of the visible page, or of all items when there is a single
    ''' page.
    ''' </summary>
    Private Sub btnPDFPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPDFPrintPage.Click
        PrintListToPDF(False, False)
    End Sub

    ''' <summary>
    ''' User scrolling is recorded unless PaintList is running, so its own scroll restore isn't
    ''' taken as the user's position.
    ''' </summary>
    Private Sub pnlBack_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pnlBack.Scroll
        If mbPainting = False Then
            CurrentScrollLoc = pnlBack.AutoScrollPosition.Y
        End If
    End Sub
    Private Sub pnlList_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pnlList.Scroll
    End Sub

    Private Sub pnlBack_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBack.SizeChanged

    End Sub

    Private Sub pnlList_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlList.SizeChanged
    End Sub

    ''' <summary>
    ''' Pins the box checked so it always looks the same and acts as a button; the Click handler
    ''' does the work.
    ''' </summary>
    Private Sub chkAllProcesses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllProcesses.CheckedChanged
        chkAllProcesses.Checked = True
    End Sub

    ''' <summary>
    ''' Pins this box unchecked, so it acts as a button whose Click handler does the work.
    ''' </summary>
    Private Sub chkUncheckAllProcesses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUncheckAllProcesses.CheckedChanged
        chkUncheckAllProcesses.Checked = False
    End Sub

    Private Sub chkAllProcesses_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllProcesses.Click
        ChangeAll(True)
    End Sub

    Private Sub chkUncheckAllProcesses_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUncheckAllProcesses.Click
        ChangeAll(False)
    End Sub
    ''' <summary>
    ''' Page-level counterpart of the all-items boxes: held checked, with ChangeAllPage run from
    ''' Click.
    ''' </summary>
    Private Sub chkChkAllPage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkChkAllPage.CheckedChanged
        chkChkAllPage.Checked = True
    End Sub

    ''' <summary>
    ''' Held unchecked, with ChangeAllPage(False) run from Click.
    ''' </summary>
    Private Sub chkUnchkAllPage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUnchkAllPage.CheckedChanged
        chkUnchkAllPage.Checked = False
    End Sub
    Private Sub chkChkAllPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkChkAllPage.Click
        ChangeAllPage(True)
    End Sub

    Private Sub chkUnchkAllPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUnchkAllPage.Click
        ChangeAllPage(False)
    End Sub

    Private Sub pbHelpEmailSettings_Click(sender As Object, e As EventArgs) Handles pbHelpEmailSettings.Click
        ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    ''' <summary>
    ''' Opens, rather than prints, a PDF of every item on every page.
    ''' </summary>
    Private Sub btnPDFPrint_Click(sender As Object, e As EventArgs) Handles btnPDFPrint.Click
        PrintListToPDF(True, False)
    End Sub
End Class
