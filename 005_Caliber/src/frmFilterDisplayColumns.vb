' Lets the user choose which data fields appear as columns, and in what order, for one of four
' plat-map modes. InitUserControl fills the checked list with mode-specific items. Each item's
' Value is a field name, and its check mark means the column is shown. The stored mode also picks
' the background gradient. Checking an item, or moving it with the Up and Down buttons, raises
' FieldListChanged with the list itself, plus ColumnVisibleChanged or ColumnOrderChanged, so
' listeners read the new order and check states straight from the list. Two flags coordinate the
' handlers: one blocks re-entry into the check handler, and the other silences it while a move
' restores a check mark.
Imports Common_Objects

Public Class frmFilterDisplayColumns

    ''' <summary>
    ''' Carries the list control itself so a listener can walk its items in order. The Boolean is
    ''' True after a user check change, and after a move it is the moved item's check state.
    ''' </summary>
    Public Event FieldListChanged(ByVal clstBox As ControlsLib.TGCheckedListBox, ByVal bReload As Boolean)
    ''' <summary>
    ''' Raised only after an Up or Down click actually moves an item.
    ''' </summary>
    Public Event ColumnOrderChanged()
    ''' <summary>
    ''' Raised after a check change made outside a move, not when a move restores a check mark.
    ''' </summary>
    Public Event ColumnVisibleChanged()
    ''' <summary>
    ''' Set while the check handler applies the new state itself, so the ItemCheck event raised by
    ''' that call falls through without repeating the work.
    ''' </summary>
    Private bExit As Boolean = False
    ''' <summary>
    ''' True for the span of an Up or Down click. The check handler then skips its events, because
    ''' re-checking a moved item would otherwise be reported as a visibility change.
    ''' </summary>
    Private bIsMoving As Boolean = False

    ''' <summary>
    ''' Defaults to the Jobsmith mode until InitUserControl or FilterMode sets it. The field list
    ''' and the background gradient depend on it.
    ''' </summary>
    Private mMode As AlmeVo.Enums.PlatMapModes = AlmeVo.Enums.PlatMapModes.pmModeJobsmith

    ''' <summary>
    ''' Only stores the mode. The field list is rebuilt only by InitUserControl, and the new
    ''' gradient shows at the next repaint.
    ''' </summary>
    Public Property FilterMode() As AlmeVo.Enums.PlatMapModes
        Get
            Return mMode
        End Get
        Set(ByVal Value As AlmeVo.Enums.PlatMapModes)
            mMode = Value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Rebuilds the list from scratch for the given mode, so calling it again discards any order or
    ''' check changes the user made. Each item's Text is the caption the user sees, and its Value is
    ''' the field name listeners use; the two may differ, e.g. Owner maps to DisplayName. Item order
    ''' becomes the initial column order, and items checked here are the columns shown by default. A
    ''' mode other than the four handled leaves the list empty.
    ''' </summary>
    Public Sub InitUserControl(ByVal mode As AlmeVo.Enums.PlatMapModes)
        mMode = mode
        Dim li As ListItem
        clstFields.Items.Clear()
        If (mode = AlmeVo.Enums.PlatMapModes.pmModeCollections) Then
            li = New ListItem
            li.Text = "Violation"
            li.Value = "ItemName"
            clstFields.Items.Add(li)
            ' Count - 1 targets the item just added, so each check mark lands on its own item. In
            ' a standard checked list this call also raises ItemCheck, so the check handler runs
            ' for each default check while the list is still being built.
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Violation Date"
            li.Value = "ViolationDate"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Lot Number"
            li.Value = "LotNumber"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Unit Number"
            li.Value = "UnitNumber"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Owner"
            li.Value = "DisplayName"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Group"
            li.Value = "GroupName"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Address"
            li.Value = "Address"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Status"
            li.Value = "Status"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Due Date"
            li.Value = "NextActionDate"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Client"
            li.Value = "ClientName"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Category"
            li.Value = "CategoryName"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Template"
            li.Value = "TemplateName"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Inspector"
            li.Value = "Inspector"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Most Recent Note"
            li.Value = "MostRecentNote"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "All Notes"
            li.Value = "AllNotes"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Violation #"
            li.Value = "ViolationNumber"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Req'd Action"
            li.Value = "RequiredAction"
            clstFields.Items.Add(li)

        ElseIf (mode = AlmeVo.Enums.PlatMapModes.pmModeJobsmith) Then
            li = New ListItem
            li.Text = "Maintenance Issue"
            li.Value = "ItemName"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Problem Date"
            li.Value = "ProblemDate"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Common Area"
            li.Value = "CommonArea"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Common Area Description"
            li.Value = "CommonAreaDescription"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Group"
            li.Value = "GroupName"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Status"
            li.Value = "Status"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Deadline"
            li.Value = "DeadlineDate"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Client"
            li.Value = "ClientName"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Category"
            li.Value = "CategoryName"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Template"
            li.Value = "TemplateName"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Inspector"
            li.Value = "Inspector"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Vendor"
            li.Value = "Vendor"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Work Order #"
            li.Value = "WorkOrderNumber"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Most Recent Note"
            li.Value = "MostRecentNote"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "All Notes"
            li.Value = "AllNotes"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Maint. Type"
            li.Value = "MaintType"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Unit Address"
            li.Value = "UnitAddress"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Unit Number"
            li.Value = "UnitNumber"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Lot Number"
            li.Value = "LotNumber"
            clstFields.Items.Add(li)
            ' Set unchecked explicitly, so Lot Number starts hidden in this mode while the
            ' neighbouring Unit Number and Owner start shown.
            clstFields.SetItemChecked(clstFields.Items.Count - 1, False)

            li = New ListItem
            li.Text = "Owner"
            li.Value = "DisplayName"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Assigned To"
            li.Value = "AssignedToName"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

        ElseIf (mode = AlmeVo.Enums.PlatMapModes.pmModeDelinquency) Then
            li = New ListItem
            li.Text = "Delinquency Process"
            li.Value = "DelinquencyProcess"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Account Number"
            li.Value = "AccountNumber"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Unit Address"
            ' Caption and field name differ here: the caption says Unit Address but the field is
            ' Address, as in the Architectural list below.
            li.Value = "Address"
            clstFields.Items.Add(li)


            li = New ListItem
            li.Text = "Group"
            li.Value = "GroupName"
            clstFields.Items.Add(li)


            li = New ListItem
            li.Text = "Stage Name"
            li.Value = "StageName"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Code"
            li.Value = "Code"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)


            li = New ListItem
            li.Text = "Delinquency Date"
            li.Value = "DelinquencyDate"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Lot Number"
            li.Value = "LotNumber"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Homeowner"
            li.Value = "Homeowner"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Client"
            li.Value = "ClientName"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Last Payment Date"
            li.Value = "LastPaymentDate"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Last Payment Amount"
            li.Value = "LastPaymentAmount"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Manual Process"
            li.Value = "ManualProcess"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Manual Reason"
            li.Value = "ManualReason"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Next Action Date"
            li.Value = "NextActionDate"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Most Recent Note"
            li.Value = "MostRecentNote"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "All Notes"
            li.Value = "AllNotes"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Current Balance"
            li.Value = "Current Balance"
            clstFields.Items.Add(li)

        ElseIf (mode = AlmeVo.Enums.PlatMapModes.pmModeArchitectural) Then
            li = New ListItem
            li.Text = "Architectural Process"
            li.Value = "ArchitecturalProcess"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Account Number"
            li.Value = "AccountNumber"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Unit Address"
            li.Value = "Address"
            clstFields.Items.Add(li)


            li = New ListItem
            li.Text = "Group"
            li.Value = "GroupName"
            clstFields.Items.Add(li)


            li = New ListItem
            li.Text = "Stage Name"
            li.Value = "StageName"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Code"
            li.Value = "Code"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)


            li = New ListItem
            li.Text = "Process Begin Date"
            li.Value = "ProcessStartDate"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Lot Number"
            li.Value = "LotNumber"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Homeowner"
            li.Value = "Homeowner"
            clstFields.Items.Add(li)
            clstFields.SetItemChecked(clstFields.Items.Count - 1, True)

            li = New ListItem
            li.Text = "Client"
            li.Value = "ClientName"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Next Action Date"
            li.Value = "NextActionDate"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Status"
            li.Value = "Status"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Primary Status"
            li.Value = "PrimaryStatus"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Request Type"
            li.Value = "RequestType"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Unit Number"
            li.Value = "UnitNumber"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Application Number"
            li.Value = "ApplicationNumber"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "Most Recent Note"
            li.Value = "MostRecentNote"
            clstFields.Items.Add(li)

            li = New ListItem
            li.Text = "All Notes"
            li.Value = "AllNotes"
            clstFields.Items.Add(li)

        End If
    End Sub

    ''' <summary>
    ''' Applies the new check state at once instead of letting the event finish, so listeners
    ''' reading the list see the changed state. In a WinForms checked list, ItemCheck fires before
    ''' the new value is stored.
    ''' </summary>
    Private Sub clstFields_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clstFields.ItemCheck
        If (bExit = False) Then
            Cursor = Cursors.WaitCursor
            Cursor.Show()
            ' The form stays disabled while listeners run, so further clicks cannot start a second
            ' check change part-way through.
            Me.Enabled = False

            Try
                ' Lets pending messages, such as the wait cursor change, be processed before the
                ' work begins. Any error raised while doing so is swallowed.
                Application.DoEvents()
            Catch ex As Exception
            End Try

            ' SetItemChecked raises ItemCheck again. With bExit True that nested call skips
            ' everything, and the flag is cleared right after so the next user click is handled.
            bExit = True
            Me.clstFields.SetItemChecked(e.Index, e.NewValue)
            bExit = False
            ' During a move, only the move handler reports, and it raises ColumnOrderChanged
            ' instead of a visibility change.
            If (bIsMoving = False) Then
                RaiseEvent FieldListChanged(clstFields, True)
            End If
            If (bIsMoving = False) Then
                RaiseEvent ColumnVisibleChanged()
            End If
            Me.Enabled = True
            Cursor = Cursors.Default
            Cursor.Show()
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected item one place up, keeping its check mark and selection. E.g., with item
    ''' 3 selected it is removed, reinserted at 2 and stays selected at 2. With item 0 or nothing
    ''' selected, nothing moves and no event fires.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Cursor = Cursors.WaitCursor
        Cursor.Show()
        Me.Enabled = False
        Application.DoEvents()


        ' Set before the re-check below, so any ItemCheck it triggers does not raise the check
        ' handler's own events.
        bIsMoving = True
        If (clstFields.SelectedIndex > 0) Then
            Dim val As Integer = clstFields.SelectedIndex
            Dim resi As Integer = val
            Dim li As ListItem = CType(clstFields.SelectedItem, ListItem)
            ' Read before removal, because a reinserted item starts unchecked and this value is
            ' needed to restore it.
            Dim ischk As Boolean = Me.clstFields.GetItemChecked(clstFields.SelectedIndex)
            clstFields.Items.RemoveAt(val)
            clstFields.Items.Insert(resi - 1, li)
            Me.clstFields.SetItemChecked(resi - 1, ischk)
            clstFields.SelectedIndex = resi - 1
            ' Passes the moved item's check state as the Boolean, so moving a hidden column passes
            ' False.
            RaiseEvent FieldListChanged(clstFields, Me.clstFields.GetItemChecked(resi - 1))
            RaiseEvent ColumnOrderChanged()
        End If
        bIsMoving = False

        Me.Enabled = True
        Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    ''' <summary>
    ''' Mirror of the Up move. With 5 items, selecting index 4, or nothing, fails the range test and
    ''' nothing moves; selecting index 2 moves it to 3.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Cursor = Cursors.WaitCursor
        Cursor.Show()
        Me.Enabled = False
        Application.DoEvents()

        bIsMoving = True
        If (clstFields.SelectedIndex >= 0 AndAlso clstFields.SelectedIndex < clstFields.Items.Count - 1) Then
            Dim val As Integer = clstFields.SelectedIndex
            Dim resi As Integer = val
            Dim li As ListItem = CType(clstFields.SelectedItem, ListItem)
            Dim ischk As Boolean = Me.clstFields.GetItemChecked(clstFields.SelectedIndex)
            clstFields.Items.RemoveAt(val)
            ' The index is counted after removal, so the item lands just past its old next
            ' neighbour. E.g., A, B, C with B selected becomes A, C, then B is inserted at 2,
            ' giving A, C, B.
            clstFields.Items.Insert(resi + 1, li)
            Me.clstFields.SetItemChecked(resi + 1, ischk)
            clstFields.SelectedIndex = resi + 1
            RaiseEvent FieldListChanged(clstFields, Me.clstFields.GetItemChecked(resi + 1))
            RaiseEvent ColumnOrderChanged()
        End If
        bIsMoving = False
        Me.Enabled = True
        Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    Private Sub clstFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clstFields.SelectedIndexChanged
        ' Enables Up only when the selection can rise. With no selection (-1), Down stays enabled
        ' whenever the list has items, and its click handler re-checks the range before moving
        ' anything.
        btnUp.Enabled = (clstFields.SelectedIndex > 0)
        btnDown.Enabled = (clstFields.SelectedIndex < clstFields.Items.Count - 1)
    End Sub

    ''' <summary>
    ''' Fills the form with a gradient chosen by the stored mode. Any mode not listed keeps the blue
    ''' default.
    ''' </summary>
    Private Sub frmFilterDisplayColumns_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.gt_Blue

        Select Case mMode
            Case AlmeVo.Enums.PlatMapModes.pmModeArchitectural
                g = ThemeTools.Functions.GradientTypes.gt_Green
            Case AlmeVo.Enums.PlatMapModes.pmModeCollections
                g = ThemeTools.Functions.GradientTypes.gt_Blue
            Case AlmeVo.Enums.PlatMapModes.pmModeDelinquency
                g = ThemeTools.Functions.GradientTypes.gt_Peach
            Case AlmeVo.Enums.PlatMapModes.pmModeJobsmith
                g = ThemeTools.Functions.GradientTypes.gt_Purple
        End Select

        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, g)
    End Sub

    ''' <summary>
    ''' Keeps the list filling the form, less fixed margins of 54 and 59 pixels, with both buttons 8
    ''' pixels to its right. E.g., a form 300 pixels wide gives a list 246 pixels wide.
    ''' </summary>
    Private Sub frmFilterDisplayColumns_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        clstFields.Width = Me.Width - 54
        clstFields.Height = Me.Height - 59
        btnUp.Left = clstFields.Right + 8
        btnDown.Left = clstFields.Right + 8

        Dim arrLabels As New ArrayList
        Dim i As Integer = 0

        For Each c As Control In Me.Controls

            If (i < 3) Then
                arrLabels.Add(c)
            End If
            i += 1
        Next

        For Each c As Control In arrLabels

        Next
    End Sub

    ''' <summary>
    ''' Gives callers the live list, whose item order and check marks are the current column layout.
    ''' </summary>
    Public ReadOnly Property FormsCheckedListBox() As ControlsLib.TGCheckedListBox
        Get
            Return clstFields
        End Get
    End Property

End Class
