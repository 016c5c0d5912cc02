' Edits one time-and-materials line: the user picks a material by part number or by description, a
' category and a location, and enters quantity and unit price, and the total is recalculated as
' quantity times unit price. On load it fills the category, location and material lists from
' stored procedures, then copies the passed entry's values into the controls if one was given. The
' part-number and description lists are filled in the same order, so one index names the same
' material in both, and their change handlers keep them in step. bIsLoading blocks those handlers
' while Load runs and stops one handler from re-running the other. New categories and materials
' can be created here, and the lists are reloaded to select them.
Imports Common_Objects
Imports ThemeTools.Functions

Public Class frmMCMaterials
    ''' <summary>
    ''' Entry given to the constructor and only read in Load; Nothing means the form opens blank.
    ''' </summary>
    Private mCurTMEntry As TimeMaterialEntry
    ''' <summary>
    ''' Starts True so change events raised while Load fills and selects lists skip the linking and
    ''' default logic; the two combo handlers also set it while they run.
    ''' </summary>
    Private bIsLoading As Boolean = True

#Region "Form Events"
    Public Sub New(ByRef tme As TimeMaterialEntry)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mCurTMEntry = tme
    End Sub

    Private Sub frmMCMaterials_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Default date, replaced by the entry's date when one is loaded.
        dpDate.Value = Date.Today

        'Load categories
        LoadCategories("")

        'Load locations
        LoadLocations("")

        ' ID 0 leaves iIndex at -1 unless some material has ID 0, so both material lists start
        ' with nothing selected.
        LoadCombos(0)

        'Load tme if we have it
        If mCurTMEntry IsNot Nothing Then
            Dim m = mCurTMEntry

            ' The lists are parallel, so both texts are checked at the same index and the first
            ' match wins; with no match nothing is selected. The handlers are still blocked, so
            ' the price fields below are set directly from the entry.
            For i = 0 To cboDescriptions.Items.Count - 1
                If CType(cboDescriptions.Items(i), ListItem).Text = m.Description And CType(cboPartNumbers.Items(i), ListItem).Text = m.PartNumber Then
                    cboDescriptions.SelectedIndex = i
                    cboPartNumbers.SelectedIndex = i
                    Exit For
                End If
            Next i

            txtQuantity.Text = m.Quantity
            ' The entry's stored unit and total costs are shown as they are, not recomputed.
            txtUnitPrice.Text = FormatCurrency(m.UnitCost, , , ,, "$")
            txtCost.Text = FormatCurrency(m.TotalCost, , , ,, "$")
            dpDate.Value = m.Date
            chkSalesTax.Checked = m.SalesTax

            ' The "<new category>" placeholder is a plain string, so the type test skips it before
            ' the cast.
            For i = 0 To cboCategories.Items.Count - 1
                If TypeOf cboCategories.Items(i) Is MaintenanceCategory Then
                    If CType(cboCategories.Items(i), MaintenanceCategory).CategoryID = mCurTMEntry.CategoryID Then
                        cboCategories.SelectedIndex = i
                        Exit For
                    End If
                End If
            Next

            ' Goes through the property setter, which selects the location whose Location text
            ' equals the entry's.
            MaintLocation = m.Location

            m = Nothing
        End If

        ' From here on, selection changes run the linking handlers.
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Get returns the selected TaxType's Location, or 0 converted to a string when nothing is
    ''' selected. Set ignores an empty value and scans every item, so with duplicate locations the
    ''' last match stays selected.
    ''' </summary>
    Public Property MaintLocation As String
        Get
            If cboLocations.SelectedItem IsNot Nothing Then
                Return CType(cboLocations.SelectedItem, TaxType).Location
            Else
                Return 0
            End If
        End Get
        Set(value As String)
            If value <> "" Then
                For Each t As TaxType In cboLocations.Items
                    If t.Location = value Then
                        cboLocations.SelectedItem = t
                    End If
                Next
            End If
        End Set
    End Property

    Private Sub cboCategories_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
        'Should they choose to add a new category, handle it here
        Dim strMsg As String = ""

        If cboCategories.SelectedItem IsNot Nothing Then
            'If it's not a maintenance category, it must be "new"
            If TypeOf cboCategories.SelectedItem IsNot MaintenanceCategory Then
                'Grab the category from them
                Dim strCategory As String = InputBox("Please enter the new category", "Enter New Category")
                Dim strLineItem As String = ""

                ' A blank or cancelled InputBox gives no new category and leaves the placeholder
                ' selected.
                If strCategory.Trim <> "" Then
                    ' Count - 2 stops before the placeholder, which is always the last item; the
                    ' name check is exact and case-sensitive after trimming.
                    For i = 0 To cboCategories.Items.Count - 2
                        If TypeOf cboCategories.Items(i) Is MaintenanceCategory Then
                            'Check for an existing category of the same name
                            If strCategory.Trim = CType(cboCategories.Items(i), MaintenanceCategory).Category Then
                                MsgBox("This category already exists.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Category")
                                Exit Sub
                            End If
                        End If
                    Next

                    strCategory = strCategory.Trim

                    'Now ask for a line item code
                    strLineItem = InputBox("Please enter a Line Item Code for this new category", "Enter Line Item Code")

                    Dim mc As New MaintenanceCategory
                    mc.Category = strCategory
                    mc.LineItemCode = strLineItem.Trim
                    ' The save message is not inspected; the list is reloaded either way.
                    mc.Save(strMsg)

                    ' Reloading selects the new category by name. Clearing and reselecting
                    ' re-raise this event, but only a non-category selection prompts again.
                    LoadCategories(strCategory)
                End If
            End If
        End If
    End Sub

    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles btnNew.Click
        ' Dialog for entering a new material. On OK its fields become a new Material that is saved
        ' and then selected in both lists.
        Dim ff As New frmMaterials
        Dim strMsg As String = ""

        If ff.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim m As New Material
            m.PartNumber = ff.txtPartNumber.Text
            m.Description = ff.txtDescription.Text
            m.Type = ff.TimeMaterialType
            With m
                .UnitPrice = AlmeVo.xNullFunctions.decNull(ff.txtUnitPrice.Text)
                .Taxable = ff.chkTaxable.Checked
                .Note = ff.txtNotes.Text
                .State = AlmeVo.Enums.ObjectStates.oNew
                .Save(strMsg)
            End With

            ' Setting the selected index here runs the part-number handler, which syncs the
            ' descriptions, defaults the quantity and takes the new material's unit price.
            LoadCombos(m.MaterialID)

        End If
        ' A form shown with ShowDialog is not disposed on close, so it is released here.
        ff.Dispose()
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' Only a selected part number is required; quantity and price are not checked.
        If IsValidated() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Function IsValidated() As Boolean
        If cboPartNumbers.SelectedItem Is Nothing Then
            MsgBox("You must select a part number to enter this item.", MsgBoxStyle.Information, "Validation Error")
            Return False
        End If

        Return True
    End Function
#End Region

#Region "Methods"
    Private Sub LoadCategories(Optional ByVal cat As String = "")
        Dim ds As New DataSet
        Dim strErrMsg As String = ""
        Dim Fields As String = ""

        ' The list is cleared and refilled on every call. The placeholder is added last even if
        ' the query fails, so it always sits at Count - 1.
        cboCategories.Items.Clear()

        Fields = "EXEC LoadMaintenanceCompanyCategories"
        If Globals.DT.SelectFill(Fields, "C", ds, strErrMsg) Then
            For Each R As DataRow In ds.Tables("C").Rows
                Dim mc As New MaintenanceCategory(R)
                cboCategories.Items.Add(mc)
            Next
        End If

        cboCategories.Items.Add("<new category>")

        If cat <> "" Then
            'Set the ddl to the new item added
            For i As Integer = 0 To cboCategories.Items.Count - 2
                If cat = CType(cboCategories.Items.Item(i), MaintenanceCategory).Category Then
                    cboCategories.SelectedIndex = i
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each material adds one item to each list with the same Material in Tag, so index i refers to
    ''' the same material in both lists. ID selects that material, or clears both lists when it is
    ''' not found.
    ''' </summary>
    Private Sub LoadCombos(ByVal ID As Integer)
        Dim ds As New DataSet
        Dim strErrMsg As String = ""
        Dim iIndex As Integer = -1
        Dim Fields As String = ""

        cboPartNumbers.Items.Clear()
        cboDescriptions.Items.Clear()

        Fields = "EXEC LoadMaterials"
        If Globals.DT.SelectFill(Fields, "Mat", ds, strErrMsg) Then
            For Each R As DataRow In ds.Tables("Mat").Rows
                Dim m As New Material(R)
                Dim li As New ListItem
                li.Text = m.PartNumber
                li.Tag = m
                cboPartNumbers.Items.Add(li)

                li = New ListItem
                li.Text = m.Description
                li.Tag = m
                cboDescriptions.Items.Add(li)

                ' If two rows share the ID, the later one is selected.
                If m.MaterialID = ID Then
                    iIndex = cboPartNumbers.Items.Count - 1
                End If
            Next
        End If

        cboPartNumbers.SelectedIndex = iIndex
        cboDescriptions.SelectedIndex = iIndex
    End Sub

    Private Sub LoadLocations(Optional ByVal Location As String = "")
        ' Any exception is shown in a message box, and the list keeps whatever was added before
        ' the failure.
        Try
            Dim ds As New DataSet
            Dim strErrMsg As String = ""
            Dim Fields As String = ""

            cboLocations.Items.Clear()

            Fields = "EXEC LoadMaintenanceCompanyLocations"
            If Globals.DT.SelectFill(Fields, "C", ds, strErrMsg) Then
                For Each R As DataRow In ds.Tables("C").Rows
                    cboLocations.Items.Add(New TaxType(R))
                Next
            End If

            If Location <> "" Then
                'Set the ddl to the new item added
                For i As Integer = 0 To cboLocations.Items.Count - 2
                    If Location = CType(cboLocations.Items.Item(i), TaxType).Location Then
                        cboLocations.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub cboPartNumbers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPartNumbers.SelectedIndexChanged
        If Not bIsLoading Then
            ' Set before changing cboDescriptions so its handler does not run back into this one.
            bIsLoading = True
            'Part numbers and descriptions are "linked" so that the selected index is the same for both
            'if you select a part number and then the description changes, then you select a new part number, the 
            'the part numbers index does not change.
            For i = 0 To cboDescriptions.Items.Count - 1
                ' When the part number is cleared, the description is cleared too.
                If cboPartNumbers.SelectedItem IsNot Nothing Then
                    'If this index has the same ID as the selected part number, they are the same and change the index
                    If CType(CType(cboPartNumbers.SelectedItem, ListItem).Tag, Material).MaterialID = CType(CType(cboDescriptions.Items(i), ListItem).Tag, Material).MaterialID Then
                        cboDescriptions.SelectedIndex = i
                        Exit For
                    End If
                Else
                    cboDescriptions.SelectedItem = Nothing
                End If
            Next
            'SET DEFAULTS
            If txtQuantity.Text = "" Then
                ' Quantity defaults to 1 only when empty; an entered quantity is kept.
                txtQuantity.Text = 1
            End If

            If cboPartNumbers.SelectedItem IsNot Nothing Then
                ' Any existing unit price is replaced by the selected material's price.
                txtUnitPrice.Text = FormatCurrency(CType(CType(cboPartNumbers.SelectedItem, ListItem).Tag, Material).UnitPrice, , , ,, "$")
            End If

            ' For example, quantity 3 with unit price 2.50 gives a cost of 7.50.
            RecalcTotal()
            bIsLoading = False
        End If
    End Sub

    Private Sub cboDescriptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDescriptions.SelectedIndexChanged
        If Not bIsLoading Then
            ' Mirror of the part-number handler: finds the part number with the same MaterialID
            ' and applies the same defaults.
            bIsLoading = True
            'Part numbers and descriptions are "linked" so that the selected index is the same for both
            'if you select a part number and then the description changes, then you select a new part number, the 
            'the part numbers index does not change.
            For i = 0 To cboPartNumbers.Items.Count - 1
                If cboDescriptions.SelectedItem IsNot Nothing Then
                    'If this index has the same ID as the selected part number, they are the same and change the index
                    If CType(CType(cboDescriptions.SelectedItem, ListItem).Tag, Material).MaterialID = CType(CType(cboPartNumbers.Items(i), ListItem).Tag, Material).MaterialID Then
                        cboPartNumbers.SelectedIndex = i
                        Exit For
                    End If
                Else
                    ' When the description is cleared, the part number is cleared too.
                    cboPartNumbers.SelectedItem = Nothing
                End If
            Next
            'SET DEFAULTS
            If txtQuantity.Text = "" Then
                txtQuantity.Text = 1
            End If

            If cboDescriptions.SelectedItem IsNot Nothing Then
                ' The price is taken from the description's Material, which is the same record as
                ' the linked part number's.
                txtUnitPrice.Text = FormatCurrency(CType(CType(cboDescriptions.SelectedItem, ListItem).Tag, Material).UnitPrice, , , ,, "$")
            End If

            RecalcTotal()
            bIsLoading = False
        End If
    End Sub

    Private Sub RecalcTotal()
        ' Empty or unparsable text goes through decNull; for example, quantity 2 and unit price
        ' 4.25 give a cost of 8.50.
        txtCost.Text = FormatCurrency(AlmeVo.xNullFunctions.decNull(txtQuantity.Text) * AlmeVo.xNullFunctions.decNull(txtUnitPrice.Text), , , ,, "$")
    End Sub

    ''' <summary>
    ''' Both boxes share this handler, so typed edits update the total only when focus leaves a box,
    ''' not on each keystroke.
    ''' </summary>
    Private Sub txtQuantity_Leave(sender As Object, e As EventArgs) Handles txtQuantity.Leave, txtUnitPrice.Leave
        RecalcTotal()
    End Sub

    Private Sub frmMCMaterials_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' The gradient background is redrawn over the client area on every paint.
        PaintGradient(ClientRectangle, e, GradientTypes.Vertical)
    End Sub
#End Region
End Class
