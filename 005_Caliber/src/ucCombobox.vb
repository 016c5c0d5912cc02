Public Class ucCombobox
    Inherits System.Windows.Forms.UserControl
    Private bButtonIsDown As Boolean = False, bClickingButton As Boolean = False
    Private mItems As New cboxItemsCollection  'holds our list of items
    Private searchText As String = ""
    Private curCI As cboxItem = Nothing

    Private rh As Integer = 18  'row height
    Private maxRows As Integer = 10     'only show 10 rows at a time
    ''' <summary>
    ''' This must be set before the popup opens. The popup is added to this panel's Controls and
    ''' positioned in its coordinates.
    ''' </summary>
    Private mParentPanel As System.Windows.Forms.Panel   'pointer to our parent panel's scrollable region
    Public WithEvents curPopUp As Popup
    Public Event ButtonClicked()
    Public Event ControlClicked(ByVal sender As Object)
    Public Event NewEntryClicked()
    Public Event TextboxLostFocus()

    Public Property ButtonIsDown() As Boolean
        Get
            Return bButtonIsDown
        End Get
        Set(ByVal val As Boolean)
            ' The image changes only on a real change of value, so setting the current value again
            ' does nothing.
            If bButtonIsDown <> val Then
                If bButtonIsDown Then   'button is currently down, so we want to pop it up
                    btn.BackgroundImage = ImageList1.Images(0)
                    bButtonIsDown = False
                Else    'button is currently up, so we want to push it down
                    btn.BackgroundImage = ImageList1.Images(1)
                    bButtonIsDown = True
                End If
                bButtonIsDown = val
            End If
        End Set
    End Property
    Public Property Items() As cboxItemsCollection
        Get
            Return mItems
        End Get
        Set(ByVal val As cboxItemsCollection)
            mItems = val
        End Set
    End Property
    Public Property SelectedItem() As cboxItem
        Get
            Return curCI
        End Get
        Set(ByVal ci As cboxItem)
            curCI = ci
        End Set
    End Property

    Public Property ParentPanel() As System.Windows.Forms.Panel
        Get
            Return mParentPanel
        End Get
        Set(ByVal val As Panel)
            mParentPanel = val
        End Set
    End Property

    Private Sub ucCombobox_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        tbox.BackColor = Me.BackColor
    End Sub

    Private Sub ucCombobox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The 22 pixels leave room for the 18-pixel button plus gaps. For example, a width of 150
        ' gives a textbox of 128 and a button at x 132.
        tbox.Width = Me.Width - 22
        btn.Left = Me.Width - btn.Width
    End Sub

    ''' <summary>
    ''' Whatever row the popup last pointed at, including one reached only with the arrow keys,
    ''' becomes the selection when focus leaves. The popup is detached but kept for reuse.
    ''' </summary>
    Private Sub ucCombobox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles tbox.LostFocus
        If Not curPopUp Is Nothing Then
            curCI = curPopUp.curCI
            RemoveHandler curPopUp.PopUpRowClicked, AddressOf PopUpRowItemClicked
            mParentPanel.Controls.Remove(curPopUp)
        End If
        Me.ButtonIsDown = False
        searchText = ""
        RaiseEvent TextboxLostFocus()
    End Sub

    Private Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn.Click
        'we want to bring down the panel that lets the user scroll thru the items under the combobox as well as make
        'the button look pressed in
        bClickingButton = True
        ' bClickingButton is True only while tbox.Focus runs. This keeps tbox_GotFocus from
        ' forcing ButtonIsDown to False before the toggle on the next lines reads it.
        tbox.Focus()
        bClickingButton = False
        ' This toggles the button. Opening shows the current item, otherwise the item whose text
        ' exactly matches the textbox, and otherwise nothing.
        Me.ButtonIsDown = Not bButtonIsDown
        If Me.ButtonIsDown Then
            If Not curCI Is Nothing Then
                PopupSelectionPanel(curCI.ItemID)
            Else
                If tbox.Text <> "" Then 'no selected item, so let's quickly search for a match
                    curCI = GetCIFromText(tbox.Text)
                    If Not curCI Is Nothing Then PopupSelectionPanel(curCI.ItemID) Else PopupSelectionPanel(0)
                Else    'the whole text is empty, so nothing selected
                    PopupSelectionPanel(0)
                End If
            End If
        ElseIf Not curPopUp Is Nothing Then
            RemoveHandler curPopUp.PopUpRowClicked, AddressOf PopUpRowItemClicked
            mParentPanel.Controls.Remove(curPopUp)
        End If
        RaiseEvent ControlClicked(Me)
        RaiseEvent ButtonClicked()

    End Sub

    ''' <summary>
    ''' This also handles clicks on the control itself, and each click restarts the type-ahead
    ''' search.
    ''' </summary>
    Private Sub tbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbox.Click, Me.Click
        searchText = ""
        RaiseEvent ControlClicked(Me)
    End Sub

    Private Sub tbox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbox.GotFocus
        If Not bClickingButton Then
            ButtonIsDown = False
        End If
    End Sub

    Private Sub tbox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbox.KeyDown
        'if the up arrown is selected and the button is not down,
        'then bring up the previous combobox entry based on the current displayed string
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            If bButtonIsDown Then
                Dim temp As cboxItem
                If (e.KeyCode = Keys.Up) Then
                    temp = curPopUp.MoveUp
                    If Not temp Is Nothing Then
                        tbox.Text = temp.ToString
                        searchText = ""

                    End If
                Else
                    ' Last is checked first, so pressing Down on the final list item does not move
                    ' the selection.
                    If Not curPopUp.Last Then
                        temp = curPopUp.MoveDown
                        If Not temp Is Nothing Then
                            tbox.Text = temp.ToString
                            searchText = ""
                        End If
                    End If
                End If
            Else
                btn_Click(sender, New System.EventArgs)
            End If
            ' Arrow keys with the popup closed open it through btn_Click instead of moving the
            ' selection.
            e.SuppressKeyPress = True   'we needed to add this so that the cursor does not automatically jump all the way to left or right
        ElseIf e.KeyCode = Keys.Right And tbox.SelectionStart = tbox.TextLength Then 'jump to next control
            ' Tab is sent only when the caret is at the end, so Right still moves the caret inside
            ' the text.
            SendKeys.Send("{TAB}")
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Left And tbox.SelectionStart = 0 And tbox.SelectionLength = 0 Then  'jump to prev. control
            SendKeys.Send("+{TAB}")
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub tbox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbox.KeyUp
        Dim sSrcText As String = "", i As Integer = tbox.SelectionStart
        If e.KeyCode = Keys.Enter Then
            tbox.SelectionStart = tbox.Text.Length
        ElseIf Not (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right) Then
            Dim thisText As String = tbox.Text
            If tbox.Text = "" Then
                searchText = ""
            End If
            ' On backspace, one more trailing character is dropped from the text passed to the
            ' search.
            If tbox.Text <> "" And e.KeyCode = Keys.Back Then
                thisText = tbox.Text.Substring(0, tbox.Text.Length - 1)
            End If
            ' SearchForString updates i (caret position), searchText and curCI through ByRef.
            sSrcText = mItems.SearchForString(thisText, i, searchText, curCI)

            tbox.Text = sSrcText
            tbox.SelectionStart = i
            ' Selecting from the caret to the end marks the auto-completed part, so the next typed
            ' character replaces it.
            tbox.SelectionLength = tbox.Text.Length - tbox.SelectionStart
            Dim ItemID As Integer
            If curCI Is Nothing Then ItemID = 0 Else ItemID = curCI.ItemID
            If Not bButtonIsDown Then
                PopupSelectionPanel(ItemID)
                bButtonIsDown = False
                ' PopupSelectionPanel sets bButtonIsDown directly and never swaps the button
                ' image. The field is therefore put back to False first, so the setter sees a
                ' change and shows the pressed image.
                ButtonIsDown = True
            Else    'we want to show which item is currently selected
                curPopUp.SelectItem(ItemID)
                curPopUp.BringToFront()
            End If
            If curCI Is Nothing Then curPopUp.curCI = Nothing
        End If
    End Sub

    Private Sub tbox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles tbox.KeyPress
        Dim ascCode As Integer = Asc(e.KeyChar)
        If ascCode = Keys.Enter Then    'enter key, so go to next tag only if user selected something
            e.Handled = True    'matches tbox_keyup where we handled the enter key
            If Me.ButtonIsDown AndAlso curPopUp.curCI IsNot Nothing Then
                tbox.Text = curPopUp.curCI.ToString
                PopUpRowItemClicked(curPopUp.curCI)
                searchText = ""
            Else
                searchText = ""
            End If
            Exit Sub
        End If
        ' Characters are appended only once a search is already running. The first character of a
        ' search is stored by SearchForString on KeyUp.
        If searchText <> "" Then
            If ascCode = Keys.Back Then 'backspace
                searchText = searchText.Substring(0, searchText.Length - 1)
                ' Removing the last search character also empties the textbox.
                If searchText = "" Then tbox.Text = ""
            Else
                searchText &= Chr(ascCode)
            End If
        End If
    End Sub

    Public Sub CreateNewPopup()
        curPopUp = New Popup
        ' Same sizing as PopupSelectionPanel. The size must be set before Items, because assigning
        ' Items lays out the rows from the current Width and Height.
        curPopUp.Size = New Size(Me.Width + 2, System.Math.Min(maxRows * rh, (Items.Count + 2) * rh) + 2)
        curPopUp.Items = Items
    End Sub

    Private Sub PopupSelectionPanel(ByVal ItemID As Integer)
        'first we want to create a new CBox panel and pass it our item list and set its location right below our combobox
        If curPopUp Is Nothing Then
            ' The popup is built and loaded only once and then reused, so later changes to Items
            ' are not shown. CreateNewPopup builds a fresh one.
            curPopUp = New Popup
            ' Height is min(10 rows, item count + 2 rows) * 18 + 2. The 2 extra rows are <Clear>
            ' and <New Entry>. For example, 3 items give 5 * 18 + 2 = 92, and 20 items are capped
            ' at 180 + 2 = 182.
            curPopUp.Size = New Size(Me.Width + 2, System.Math.Min(maxRows * rh, (Items.Count + 2) * rh) + 2)
            curPopUp.Items = Items
        End If
        bButtonIsDown = True
        ' ItemID 0 means no selection. The <Clear> and <New Entry> rows also carry ID 0, so they
        ' are never highlighted this way.
        If ItemID > 0 Then  'currently selected item
            curPopUp.SelectItem(ItemID)
        Else
            curPopUp.ClearSelected()
        End If
        'before we pop up, we want to make sure that there is enough room for it on the panel.  if not, then we want to pop
        'up the panel above the combobox to ensure that it gets seen
        Dim popUpLoc = mParentPanel.PointToClient(Me.PointToScreen(New Point(Me.Left - 154, Me.Bottom - Me.Top)))
        ' The default y of Me.Bottom - Me.Top equals the control height, which places the popup
        ' directly below the control. When the popup's bottom edge would pass the parent panel's
        ' height, it is moved above instead.
        If mParentPanel.PointToClient(Me.PointToScreen(New Point(Me.Left - 154, Me.Bottom - Me.Top))).Y + curPopUp.Height > mParentPanel.Height Then
            ' Me.Top + Me.Height - Me.Bottom is always 0, because Bottom is Top + Height. The y
            ' offset therefore reduces to -curPopUp.Height, and the popup's bottom edge meets the
            ' control's top.
            popUpLoc = mParentPanel.PointToClient(Me.PointToScreen(New Point(Me.Left - 154, Me.Top + Me.Height - Me.Bottom - curPopUp.Height)))
        End If
        curPopUp.Location = popUpLoc
        ' A handler is added every time the popup is shown. Each close path removes exactly one,
        ' so every show must be paired with a close, or a row click runs PopUpRowItemClicked more
        ' than once.
        AddHandler curPopUp.PopUpRowClicked, AddressOf PopUpRowItemClicked
        mParentPanel.Controls.Add(curPopUp)
        curPopUp.BringToFront()
    End Sub

    Private Sub PopUpRowItemClicked(ByRef ci As cboxItem)
        If ci.Columns.Count > 0 Then
            ' These literals must match the row texts built in Popup.LoadItems. A real item whose
            ' first column has the same text would be treated the same way.
            If CType(ci.Columns.Item(0), cboxColumn).Text = "<New Entry>" Then
                RaiseEvent NewEntryClicked()
                'after the window pops up, curCI is updated.  so, if the user creates an identical item, we want it to be
                'selected in the popup window that gets redisplayed.
                'set curCI = to the value of curPopUp.curCI after the event is raised
                curCI = curPopUp.curCI
                ' A synthetic Enter key-up only moves the caret to the end of the text.
                tbox_KeyUp(Me, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
                bButtonIsDown = True
                'we want to write the new value of curCI into the combobox textbox - we don't always get an event
                'where curPopUp.curCI is updated.
                If Not curCI Is Nothing Then
                    tbox.Text = curCI.ToString
                End If
            ElseIf CType(ci.Columns.Item(0), cboxColumn).Text = "<Clear>" Then  'user wants a null item chosen
                ' Choosing <Clear> leaves no selection in the textbox, the popup or this control.
                tbox.Text = ""
                curPopUp.ClearSelected()
                curPopUp.curCI = Nothing
                curCI = Nothing
            Else
                tbox.Text = ci.ToString
                curPopUp.curCI = ci
                curCI = ci
            End If
            btn_Click(curPopUp, New System.EventArgs)
        End If
    End Sub

    Private Function GetCIFromText(ByVal txt As String) As cboxItem
        'this function scans the collection to look for a matching item.  if we find a match, then return that cboxitem as our
        'currently selected item.  this is called if the current popup window is a nothing pop up window and the textbox
        'contains text.
        For Each ci As cboxItem In mItems
            ' The first item whose full string equals the text exactly wins. With no match,
            ' Nothing is returned.
            If txt = ci.ToString Then
                Return ci
            End If
        Next
        Return Nothing
    End Function

    Public Sub ClosePopUp()
        If Not curPopUp Is Nothing Then
            RemoveHandler curPopUp.PopUpRowClicked, AddressOf PopUpRowItemClicked
            mParentPanel.Controls.Remove(curPopUp)
        End If
        Me.ButtonIsDown = False
        searchText = ""
    End Sub

#Region "Other classes"
    'we use our own collection class here just so we can make an indexor to search values within this collecion.
    'this allows this control to be more versatile and easily expanded/contracted as any values can be added/removed
    'from this.  also, more values can be added to this inside a single cboxItem class, it just gets a bit more difficult
    'to display. we prefer to use the present design because we can display a fair amount of info in a very small area
    Public Class cboxItemsCollection
        Inherits CollectionBase

        'Here we get or set a cboxItem value within the collection 
        Public Default Property Item(ByVal index As Integer) As cboxItem
            Get
                ' An out-of-range read returns Nothing instead of throwing. The setter passes the
                ' index straight to the list.
                If index > -1 And index < List.Count Then
                    Return CType(List.Item(index), cboxItem)
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As cboxItem)
                List.Item(index) = value
            End Set
        End Property

        Public Sub Add(ByVal ci As cboxItem)
            List.Add(ci)
        End Sub
        Public Sub Add(ByVal id As Integer, ByVal aType As String, ByVal cCols() As cboxColumn, Optional ByVal isSub As Boolean = False)
            Add(New cboxItem(id, aType, cCols, isSub))
        End Sub
        Public Sub Remove(ByVal ci As cboxItem)
            List.Remove(ci)
        End Sub
        Public Function SearchForString(ByVal txt As String, ByRef index As Integer, ByRef srcText As String, ByRef curCI As cboxItem) As String
            'given a text string, go thru the entire list and search for a match.  we return the account that partial
            'matches the text given all of the columns.  also, in searching, we attempt to save the last-found item
            'to make searching faster.  So, if we have 8 'apples' and we are looking for 'apple six', then as soon as
            'we type 'apple', we find our item.  then, to search for 'apple six', we just need to go to the item after
            'the first 'apple' item instead of looking back at the begining of the list.  both functions should be identical.
            'srcText function holds what was originally typed in the textbox in case we backspace over the cimsbox, that
            'way we do not have to go thru a search query to find a value.
            Dim temptext As String = srcText
            ' An empty srcText means this is the first keystroke of a search. Column prefixes of
            ' the current item are stripped from txt. For example, with columns "202" + " - " and
            ' a typed "202 - h", only "h" is searched. When a whole column plus its separator is
            ' all that is left, that column's text becomes the search.
            If srcText = "" Then
                If txt <> "" And Not curCI Is Nothing Then
                    Dim thisText = txt
                    'now let's start looking thru the curCI column and see if anything matches.  if so, remove it and look
                    'at the next column
                    For Each cc As cboxColumn In curCI.Columns
                        If thisText.Contains(cc.Text & cc.Separator) Then
                            If thisText.Replace(cc.Text & cc.Separator, "").Trim = "" Then
                                thisText = cc.Text
                                Exit For
                            Else
                                thisText = thisText.Replace(cc.Text & cc.Separator, "")
                            End If
                        End If
                    Next
                    temptext = thisText
                Else
                    temptext = txt
                End If
            Else
                'we always want to check to see if this is the first search since it is quite possible that a selected
                'item already has a type in it.  for example, the user types in 'ho' for an acct_type that is numeric and
                'finds 202 (hosting expense).  now the user wants to go to 'u' to find 302 - utilities.  in this case,
                '"ho" matches "hosting expense" so that will be selected instead of 302-utilities.  so, our intial search
                'does not care about the first one, only searches for "ho" the second time typed which will find the first
                'item again.
                'find if any given column has data.  if so, then let's get rid of that data and start searching thru the
                'rest of the columns.  that is, if we have accts 101 thru 105, and now we want to look for the first
                'one in the list 'after' 102, we do not want to look starting at 101 as it would take the same amount
                'of time as going thru the whole list again
                If curCI Is Nothing Then
                    'no item selected yet
                    For Each lCI As cboxItem In List
                        ' With srcText set, txt is ignored and the search runs on srcText, which
                        ' tbox_KeyPress has already extended with the typed character. With no
                        ' current item, the first item whose full string starts with srcText
                        ' (case-sensitive) becomes the start point.
                        If lCI.ToString.StartsWith(temptext) Then
                            curCI = lCI
                            Dim thisText = temptext
                            'now let's start looking thru the curCI column and see if anything matches.  if so, remove it and look
                            'at the next column
                            For Each cc As cboxColumn In curCI.Columns
                                If thisText.Contains(cc.Text & cc.Separator) Then
                                    If thisText.Replace(cc.Text & cc.Separator, "").Trim = "" Then
                                        thisText = cc.Text
                                        Exit For
                                    Else
                                        thisText = thisText.Replace(cc.Text & cc.Separator, "")
                                    End If
                                End If
                            Next
                            temptext = thisText
                            Exit For
                        End If
                    Next
                End If
            End If
            'now search thru the list and find which item contains 'temptext' beginning the string
            If temptext <> "" Then
                For Each ci As cboxItem In List
                    'all columns do not need to be searchable, so let's look at using some other way to denote which column is
                    'searchable and which is not.  then we can look thru the cboxColumn and see if it is searchable or not
                    For Each col As cboxColumn In ci.Columns
                        ' The match is case-insensitive and prefix-only, on searchable columns.
                        ' The first item in list order wins, and non-searchable columns such as
                        ' <Clear> and <New Entry> are never matched.
                        If col.IsSearchable And col.Text.ToLower.StartsWith(temptext.ToLower) Then
                            ' The caret goes just past the typed text in the full string. For
                            ' example, "302 - Utilities" with "ut" gives IndexOf 6 + 2 = 8, so the
                            ' caller selects "ilities" as the completed tail.
                            index = ci.ToString.ToLower.IndexOf(temptext.ToLower) + temptext.Length
                            curCI = ci
                            srcText = temptext   'make sure we save the original text string so we have it in case we need to backspace
                            Return ci.ToString
                        End If
                    Next
                Next
                'nothing found, so return what we were originally passed in
                index = temptext.Length
                curCI = Nothing
                srcText = temptext  'make sure we save the original text string so we have it in case we need to backspace
                Return temptext
            Else
                ' Empty text resets everything, so the next keystroke starts a first search again.
                index = 0
                curCI = Nothing
                srcText = ""
                Return ""
            End If
        End Function
    End Class

    Public Class cboxItem
        Private mColumns As New ArrayList    'holds our cboxColumn. collection doesn't work as we would need to do some sorting if there were more than 2 coulumns
        Private mItemID As Integer  'can not be an ID.  this might be a hard value like the largest ID in our account
        Private mIsSubItem As Boolean
        Private mItemType As String

        'here we have an arraylist that we can walk through and display data in each column given position in the list.
        'this also allows us the ability to design it so that 'Department name columm - Acct Name' or something similar
        'doesn't necessarily need to be a 'Acct' - then Dep't - Then Name'.  it is a bit complex, however, and not necessary
        'at this time.  maybe later when we have a 'Department' table.
        Public Property Columns() As ArrayList
            Get
                Return mColumns
            End Get
            Set(ByVal val As ArrayList)
                mColumns = val
            End Set
        End Property
        Public Property ItemID() As Integer
            Get
                Return mItemID
            End Get
            Set(ByVal val As Integer)
                mItemID = val
            End Set
        End Property
        Public Property IsSubItem() As Boolean
            Get
                Return mIsSubItem
            End Get
            Set(ByVal val As Boolean)
                mIsSubItem = val
            End Set
        End Property
        Public Property ItemType() As String
            Get
                Return mItemType
            End Get
            Set(ByVal val As String)
                mItemType = val
            End Set
        End Property
        Private mSelected As Boolean
        Public Property Selected() As Boolean
            Get
                Return mSelected
            End Get
            Set(ByVal val As Boolean)
                mSelected = val
            End Set
        End Property

        Public Sub New()
            'this sub is defined so that it can return a cboxItem instead of a blank cboxItem
        End Sub
        Public Sub New(ByVal acctID As Integer, ByVal acctType As String, ByVal cCols() As cboxColumn, Optional ByVal isSub As Boolean = False)
            'create a cboxItem using the values associated with one item
            mItemID = acctID
            mIsSubItem = isSub
            mItemType = acctType
            'now that our acct table has a 'title' field, let's create the title field of each account here and display it
            'or leave it here?  when we have acct numbers that are EXACTLY like 202.0, what would the title field be?
            'we could add the 'accts' as part of the column separator along with the 'header', but then what if the value
            'does not have a header but has an account.  what do we do for the title then?
            For ci As Integer = 0 To cCols.Length - 1
                mColumns.Add(cCols(ci))
            Next
        End Sub
        Public Function DisplayString() As String
            'here we create a string of held values in the arraylist using the cboxColum.displaystring function as the
            'items are not always meant to be displayed.  for example:
            '207   Commission and Bonus
            'is one 'concatenated' string, and is not displayed seperately at all
            'make sure we return a trimmed value without the 'asking' spaces.

            Dim txt As String = ""
            ' Sub items are indented by five spaces in the list only. ToString does not indent
            ' them, so typed text never needs the spaces.
            If mIsSubItem Then txt = "     " 'no need to add string.empty for every subitem
            For ci As Integer = 0 To mColumns.Count - 1
                ' Every column but the last shows its text plus separator, unless it is hidden,
                ' empty or "0". The last column shows its text only. For example, "207" + "   "
                ' and "Commission and Bonus" give "207   Commission and Bonus".
                If ci < mColumns.Count - 1 Then 'last item is already the 'select box item'
                    txt &= DirectCast(mColumns(ci), cboxColumn).DisplayString()
                Else
                    txt &= DirectCast(mColumns(ci), cboxColumn).Text
                End If
            Next
            Return txt
        End Function
        ''' <summary>
        ''' Unlike DisplayString, this ignores Display, so hidden columns still count toward the
        ''' textbox text and text matching.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim txt As String = ""
            For ci As Integer = 0 To mColumns.Count - 1
                If ci < mColumns.Count - 1 Then 'last item is already the 'select box item
                    txt &= mColumns(ci).ToString
                Else
                    txt &= DirectCast(mColumns(ci), cboxColumn).Text
                End If
            Next
            Return txt
        End Function
    End Class

    Public Class cboxColumn  'class to keep all column info for each cbox value
        Private mText As String = ""
        Public Property Text() As String
            Get
                Return mText
            End Get
            Set(ByVal val As String)
                mText = val
            End Set
        End Property
        Private mIsSearchable As Boolean = True
        Public Property IsSearchable() As Boolean
            Get
                Return mIsSearchable
            End Get
            Set(ByVal val As Boolean)
                mIsSearchable = val
            End Set
        End Property
        ''' <summary>
        ''' New columns are searchable and use " - " by default. Display is False unless the
        ''' four-argument constructor is used, where it defaults to True.
        ''' </summary>
        Private mSeparator As String = " - "
        Public Property Separator() As String
            Get
                Return mSeparator
            End Get
            Set(ByVal val As String)
                mSeparator = val
            End Set
        End Property
        Private mDisplay As Boolean
        Public Property Display() As Boolean
            Get
                Return mDisplay
            End Get
            Set(ByVal val As Boolean)
                mDisplay = val
            End Set
        End Property


        Public Sub New()
            'this sub is defined so that it can return a cboxItem instead of a blank cboxItem
        End Sub
        Public Sub New(ByVal txt As String, ByVal srch As Boolean, ByVal sep As String, Optional ByVal disp As Boolean = True)
            'create a cboxItem using the values associated with one item
            mText = txt
            mIsSearchable = srch
            mSeparator = sep
            mDisplay = disp
        End Sub

        Public Function DisplayString() As String
            'this function returns the column.text followed by its proper separator or blank if it is not to be displayed
            If mDisplay And mText <> "" And mText <> "0" Then
                Return mText & mSeparator
            Else
                Return ""
            End If
        End Function
        Public Overrides Function ToString() As String
            'this function returns the column.text followed by its proper separator or blank if it is not to be displayed
            If mText <> "" And mText <> "0" Then
                Return mText & mSeparator
            Else
                Return ""
            End If
        End Function
    End Class

    Public Class Popup : Inherits System.Windows.Forms.Panel
        Dim mItems As New cboxItemsCollection   'put the collection into a proprtyBag maybe?
        Dim mCurItemID As Integer
        Public curCI As cboxItem = Nothing
        Public WithEvents pnlMain As New System.Windows.Forms.Panel
        Public Event PopUpRowClicked(ByRef ci As cboxItem)

        Public Property Items() As Object
            Get
                Return mItems
            End Get
            Set(ByVal value As Object)
                ' Assigning a collection rebuilds all rows at once from the current Width and
                ' Height, so size the popup first.
                mItems = CType(value, cboxItemsCollection)
                If Not mItems Is Nothing Then
                    LoadItems()
                End If
            End Set
        End Property

        Public Sub New()
            MyBase.New()
            Me.BorderStyle = BorderStyle.FixedSingle
        End Sub

        ''' <summary>
        ''' Handlers on old rows are removed before the controls are cleared, so rows left behind
        ''' from an earlier load do not keep calling PopUpRow_Clicked.
        ''' </summary>
        Private Sub LoadItems()
            For Each pr As Control In Me.Controls
                If TypeOf (pr) Is PopupRow Then
                    RemoveHandler DirectCast(pr, PopupRow).RowSelected, AddressOf PopUpRow_Clicked
                End If
            Next
            For Each pr As PopupRow In pnlMain.Controls
                RemoveHandler pr.RowSelected, AddressOf PopUpRow_Clicked
            Next
            Me.Controls.Clear()
            'now create a panel to hold our items so that we can scroll
            pnlMain.Location = New System.Drawing.Point(0, 36)
            pnlMain.Size = New System.Drawing.Size(Me.Width - 2, Me.Height - 37)
            pnlMain.AutoScroll = True
            pnlMain.BackColor = System.Drawing.Color.White
            pnlMain.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top Or AnchorStyles.Bottom
            Me.Controls.Add(pnlMain)

            pnlMain.Controls.Clear()

            Dim top As Integer = 0, rowheight As Integer = 18, i As Integer, maxWidth As Integer = Me.Width
            ' maxRow is the popup height in rows, and CInt rounds. For example, 182 / 18 = 10.1
            ' gives 10.
            Dim curRow As PopupRow = Nothing, icount As Integer = 0, maxRow As Integer = CInt(Me.Height / rowheight)
            'create the rows for the 'New Account Title' and the list items
            Dim prow As New PopupRow
            With prow
                .Size = New System.Drawing.Size(Me.Width, rowheight)
                .Location = New System.Drawing.Point(0, top)
                .Tag = New cboxItem(0, "", New cboxColumn() {New cboxColumn("<Clear>", False, "", True)})
                .Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
                AddHandler .RowSelected, AddressOf PopUpRow_Clicked
            End With
            Me.Controls.Add(prow)

            top += rowheight : prow = New PopupRow
            With prow
                .Size = New System.Drawing.Size(Me.Width, rowheight)
                .Location = New System.Drawing.Point(0, top)
                .Tag = New cboxItem(0, "", New cboxColumn() {New cboxColumn("<New Entry>", False, "", True)})
                .Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
                AddHandler .RowSelected, AddressOf PopUpRow_Clicked
            End With
            Me.Controls.Add(prow)

            top = 0
            Dim g As System.Drawing.Graphics = pnlMain.CreateGraphics()
            Dim measureFont As New System.Drawing.Font("Microsoft Sans Serif", 8.25, System.Drawing.FontStyle.Regular)
            For Each ci As cboxItem In Items
                prow = New PopupRow
                ' The expense row reached after maxRow - 1 earlier expense items (the tenth one
                ' when maxRow is 10) is scrolled into view. It is not marked Selected.
                If curRow Is Nothing And ci.ItemType = "Expense" Then
                    If icount = maxRow - 1 Then
                        'we have more items than what can be seen on the panel, so lets highlight the first expense item
                        'as the selected item
                        curRow = prow
                    Else
                        icount += 1
                    End If
                End If
                ' The popup width grows to the widest display string plus item type, plus 100
                ' pixels. Rows anchored left and right follow it.
                maxWidth = CInt(Math.Max(maxWidth, g.MeasureString(ci.DisplayString & ci.ItemType, measureFont).Width + 100))
                With prow
                    .Size = New System.Drawing.Size(Me.Width, rowheight)
                    .Location = New System.Drawing.Point(0, top)
                    .Tag = ci
                    .Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
                    AddHandler .RowSelected, AddressOf PopUpRow_Clicked
                    ' Items flagged Selected in the collection start highlighted.
                    If ci.Selected Then .Selected = True
                End With
                pnlMain.Controls.Add(prow)
                top += rowheight
            Next
            measureFont.Dispose()
            g.Dispose()
            Me.Width = maxWidth
            If Not curRow Is Nothing Then pnlMain.ScrollControlIntoView(curRow)    'scroll to the first expense item on the page
        End Sub

        Private Sub PopUpRow_Clicked(ByRef pur As PopupRow)
            'this routine deselects all other rows and then raises our PopupRowClick event
            For Each pr As PopupRow In pnlMain.Controls
                If pr IsNot pur Then
                    pr.Selected = False
                End If
            Next
            'the event passes the cboxItem ByRef, so after the handlers have run we place the value that was
            'used/altered back into the row's Tag
            Dim rowItem As cboxItem = DirectCast(pur.Tag, cboxItem)
            RaiseEvent PopUpRowClicked(rowItem)
            ' The row keeps whatever item the handlers put back through ByRef.
            pur.Tag = rowItem
        End Sub

        ''' <summary>
        ''' Rows are matched by ItemID. If none match, mCurItemID is 0 and curCI keeps its previous
        ''' value. If several share the ID, all are highlighted and the last becomes curCI.
        ''' </summary>
        Public Sub SelectItem(ByVal ItemID As Integer)
            'we use this when we are 'highlighting' the currently selected cboxitem
            mCurItemID = 0 'reset this in case we cant find the itemid
            For Each pr As PopupRow In pnlMain.Controls
                If DirectCast(pr.Tag, cboxItem).ItemID = ItemID Then
                    pr.Selected = True
                    DirectCast(pr.Parent, Panel).ScrollControlIntoView(pr)   'scroll our parent to whatever we want to see
                    mCurItemID = ItemID
                    curCI = DirectCast(pr.Tag, cboxItem)
                Else
                    pr.Selected = False
                End If
            Next
            pnlMain.Refresh()   'need this here or else the screen does funky thingsss
        End Sub
        Public Sub ClearSelected()
            'if a user wants to clear out any selection
            For Each pr As PopupRow In pnlMain.Controls : pr.Selected = False : Next
            pnlMain.Refresh()   'need this here or else the screen does funky thingsss
        End Sub
        Public Function MoveUp() As cboxItem
            'here we find which current row is selected.  if we find one and need to move up then select the
            'previous row and return the Item of the row that was selected
            Dim pr As PopupRow = Nothing
            Dim prevRow As PopupRow = Nothing 'stays set during the entire routine as this never needs to change
            For Each pr In pnlMain.Controls
                If pr.Selected And Not prevRow Is Nothing Then  'only set the record up when needed
                    prevRow.Selected = True  'if we find a false and we are selecting the previous row
                    curCI = DirectCast(prevRow.Tag, cboxItem)
                    pr.Selected = False
                    pnlMain.Refresh()   'need this here or else the screen does funky thingsss
                    pnlMain.ScrollControlIntoView(prevRow)
                    Return DirectCast(prevRow.Tag, cboxItem)
                ElseIf pr.Selected And prevRow Is Nothing Then  'FIRST ROW IS ALREADY SELECTED
                    'we are already at the top, so don't do shit like highlighting the top row if the mouse was over the
                    'row at the beginning of the highlighting
                    Return DirectCast(pr.Tag, cboxItem)
                End If
                prevRow = pr
            Next
            'we only get here when we are at the first item and want to select the next (last) row.
            If Not prevRow Is Nothing Then
                prevRow.Selected = True  'if we find a false and we are selecting the previous row
                curCI = DirectCast(prevRow.Tag, cboxItem)
                pnlMain.Refresh()   'need this here or else the screen does funky thingsss
                pnlMain.ScrollControlIntoView(prevRow)
                Return DirectCast(prevRow.Tag, cboxItem)
            Else
                Return Nothing
            End If
        End Function
        Public Function MoveDown() As cboxItem
            'here we find which current row is selected.  if we find one and need to move down then select the
            'next row and return the Item of the row that was selected
            Dim pr As PopupRow = Nothing
            Dim prevRow As PopupRow = Nothing 'stays set during the entire routine as this never needs to change
            Dim firstRow As PopupRow = Nothing
            For Each pr In pnlMain.Controls
                If firstRow Is Nothing Then firstRow = pr
                If Not prevRow Is Nothing AndAlso prevRow.Selected = True Then  'only set the record up when needed
                    pr.Selected = True  'if we find a false and we are selecting the previous row
                    curCI = DirectCast(pr.Tag, cboxItem)
                    prevRow.Selected = False
                    pnlMain.Refresh()   'need this here or else the screen does funky thingsss
                    pnlMain.ScrollControlIntoView(pr)
                    Return DirectCast(pr.Tag, cboxItem)
                End If
                prevRow = pr
            Next
            'only get here if the last item was selected (we came into this function with the last item selected)
            If Not firstRow Is Nothing Then  'select the FIRST one
                firstRow.Selected = True  'if we find a false and we are selecting the previous row
                curCI = DirectCast(firstRow.Tag, cboxItem)
                pnlMain.Refresh()   'need this here or else the screen does funky thingsss
                pnlMain.ScrollControlIntoView(firstRow)
                Return DirectCast(firstRow.Tag, cboxItem)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' The current item is compared by reference with the final collection item. With an empty
        ''' collection the indexer returns Nothing, so Last is True whenever curCI is also Nothing.
        ''' </summary>
        Public Function Last() As Boolean
            'here we find out if we are at the last list item
            Return curCI Is DirectCast(Items, cboxItemsCollection)(DirectCast(Items, cboxItemsCollection).Count - 1)
        End Function

        Public Class PopupRow
            Inherits System.Windows.Forms.Panel
            Dim mSelected As Boolean = False
            Public Event RowSelected(ByRef pur As PopupRow)
            Public Property Selected() As Boolean
                Get
                    Return mSelected
                End Get
                Set(ByVal val As Boolean)
                    mSelected = val
                End Set
            End Property

            Private Sub PopupRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
                ' Rows in the fixed area (parent is the Popup) never paint as selected.
                mSelected = Not (TypeOf Me.Parent Is Popup) 'if the parent is the Popup itself, then false, else if the parent is the scrolling panel, then true
                RaiseEvent RowSelected(Me)
            End Sub

            Private Sub PopupRow_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
                ' Each row is stretched to its parent's client width when painted, so it follows
                ' the popup's width changes.
                Me.Width = Me.Parent.ClientRectangle.Width
                Dim myFont As New System.Drawing.Font("Microsoft Sans Serif", 8.25, System.Drawing.FontStyle.Regular)

                If mSelected Then
                    e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Highlight, Me.ClientRectangle)
                    e.Graphics.DrawString(DirectCast(Me.Tag, cboxItem).DisplayString, myFont, System.Drawing.SystemBrushes.HighlightText, 2, 2)
                    e.Graphics.DrawString(DirectCast(Me.Tag, cboxItem).ItemType, myFont, System.Drawing.SystemBrushes.HighlightText,
                                          Me.Width - 4 - e.Graphics.MeasureString(DirectCast(Me.Tag, cboxItem).ItemType, myFont).Width, 2)
                Else
                    e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Window, Me.ClientRectangle)
                    e.Graphics.DrawString(DirectCast(Me.Tag, cboxItem).DisplayString, myFont, System.Drawing.Brushes.Black, 2, 2)
                    e.Graphics.DrawString(DirectCast(Me.Tag, cboxItem).ItemType, myFont, System.Drawing.Brushes.Black,
                            Me.Width - 4 - e.Graphics.MeasureString(DirectCast(Me.Tag, cboxItem).ItemType, myFont).Width, 2)
                End If
                ' A line under <New Entry> separates the fixed rows from the scrolling list.
                If DirectCast(Me.Tag, cboxItem).Columns.Count > 0 _
                        AndAlso DirectCast(DirectCast(Me.Tag, cboxItem).Columns.Item(0), cboxColumn).Text = "<New Entry>" Then
                    'then this is the new Account row, so let's make this a special one and draw a line at the bottom
                    Using linePen As New System.Drawing.Pen(System.Drawing.Color.Black)
                        e.Graphics.DrawLine(linePen, 0, Me.Height - 1, Me.Width, Me.Height - 1)
                    End Using
                End If
                myFont.Dispose()
            End Sub
        End Class

    End Class

#End Region

End Class
