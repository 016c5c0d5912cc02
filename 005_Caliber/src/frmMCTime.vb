''' <summary>
''' Dialog for entering or editing one time charge for a maintenance contact. The constructor keeps
''' the entry, and the Load event fills the employee and category combos from stored procedures
''' before copying the entry's values into the controls. Each combo ends with a sentinel string
''' item; choosing it prompts for a new contact or category, which is inserted ahead of the
''' sentinel. The rate and hours handlers keep the cost equal to rate times hours. Save returns OK
''' only after IsValidated passes, and the shown code reads mCurTMEntry but never writes to it.
''' </summary>
Public Class frmMCTime
    ''' <summary>
    ''' The entry being edited; when it is Nothing the Load event leaves the controls at their
    ''' defaults.
    ''' </summary>
    Private mCurTMEntry As Common_Objects.TimeMaterialEntry
    Private VendorID As Integer
    Public CreatedNewLocation As Boolean = False
    Private mMLocID As Integer = 0

    Public Property MLocID() As Integer
        Get
            Return mMLocID
        End Get
        Set(ByVal Value As Integer)
            mMLocID = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the arguments, so the combos are filled and matched in the Load event, once the
    ''' controls exist.
    ''' </summary>
    Public Sub New(ByVal vID As Integer, ByRef tme As Common_Objects.TimeMaterialEntry)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mCurTMEntry = tme
        VendorID = vID
    End Sub

    ''' <summary>
    ''' The combos must be filled before the entry is matched against them; the date defaults to
    ''' today and is replaced by the entry's date when an entry exists.
    ''' </summary>
    Private Sub frmMCTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        '1) Load the employees into the employee drop down
        LoadEmployees()

        '2) Load the categories into the categories drop down
        LoadCategories()

        '3) Set the date value
        dpDate.Value = Date.Today

        '3)  Fill in all values for currently selected line item
        If mCurTMEntry IsNot Nothing Then


            'Select employee in drop-down
            For i = 0 To cboEmployees.Items.Count - 1
                ' The TypeOf test skips the "<other employee>" sentinel string, which the CType
                ' would fail on.
                If TypeOf cboEmployees.Items(i) Is MaintenanceCompanyVendorContact Then
                    If CType(cboEmployees.Items(i), MaintenanceCompanyVendorContact).VContactID = mCurTMEntry.RefID Then
                        ' Setting SelectedIndex fires cboEmployees_SelectedIndexChanged, which
                        ' writes the contact's default rate; the entry's UnitCost is written after
                        ' this loop, so the stored rate wins.
                        cboEmployees.SelectedIndex = i
                        Exit For
                    End If
                End If
            Next
            ' A name with no matching contact is inserted as a plain string just before the
            ' sentinel. With 3 contacts plus the sentinel, Count is 4, the name goes in at 3,
            ' Count becomes 5 and index 3 (Count-2) is selected.
            If cboEmployees.SelectedIndex = -1 And mCurTMEntry.Name <> "" Then
                'A name is selected, but does not exist in the drop-down.  
                'Add it to the lsit then select it
                cboEmployees.Items.Insert(cboEmployees.Items.Count - 1, mCurTMEntry.Name)
                cboEmployees.SelectedIndex = cboEmployees.Items.Count - 2
            End If

            'Rate
            txtRate.Text = FormatCurrency(mCurTMEntry.UnitCost)
            'Hours
            txtHours.Text = mCurTMEntry.Quantity
            'Cost
            If AlmeVo.xNullFunctions.decNull(txtHours.Text) <> 0 And AlmeVo.xNullFunctions.decNull(txtRate.Text) <> 0 Then
                ' Cost is filled only when both hours and rate are non-zero; for example rate 25
                ' and hours 2.5 give 62.50, formatted as currency.
                txtCost.Text = FormatCurrency(AlmeVo.xNullFunctions.decNull(txtRate.Text) * AlmeVo.xNullFunctions.decNull(txtHours.Text))
            End If

            'Description
            txtDescription.Text = mCurTMEntry.Description

            'Line Item Code
            txtCode.Text = mCurTMEntry.PartNumber

            'Category
            For i = 0 To cboCategories.Items.Count - 1
                If TypeOf cboCategories.Items(i) Is Common_Objects.MaintenanceCategory Then
                    ' Selecting the match fires cboCategories_SelectedIndexChanged, which sets
                    ' txtCode to the category's LineItemCode, replacing the PartNumber just shown.
                    If CType(cboCategories.Items(i), Common_Objects.MaintenanceCategory).CategoryID = mCurTMEntry.CategoryID Then
                        cboCategories.SelectedIndex = i
                        Exit For
                    End If
                End If
            Next

            'Date
            dpDate.Value = mCurTMEntry.Date
        Else
            '4) New Time charge set defaults

        End If
    End Sub


    ''' <summary>
    ''' Contacts are cleared and re-added only when SelectFill reports success; otherwise the
    ''' current items stay.
    ''' </summary>
    Private Sub LoadEmployees()
        Dim ds As New DataSet
        Dim sMsg As String = ""
        Dim strSQL As String = ""

        strSQL = "EXEC LoadVendorContactsForAllMaintenanceCompanies"
        If Globals.DT.SelectFill(strSQL, "E", ds, sMsg) Then
            cboEmployees.Items.Clear()
            For Each dr As DataRow In ds.Tables("E").Rows
                Dim employee As New MaintenanceCompanyVendorContact
                employee.Name = AlmeVo.xNullFunctions.sNull(dr("Name"))
                employee.Rate = AlmeVo.xNullFunctions.decNull(dr("HourlyRate"))
                employee.VContactID = AlmeVo.xNullFunctions.iNull(dr("VContactID"))
                employee.VendorID = AlmeVo.xNullFunctions.iNull(dr("VendorID"))
                cboEmployees.Items.Add(employee)
            Next
        End If
        ' The sentinel must stay last: new names are inserted at Count-1, and IsValidated rejects
        ' index Count-1.
        cboEmployees.Items.Add("<other employee>")
    End Sub

    ''' <summary>
    ''' cat, when given, is the category name to select after the reload, used after a new category
    ''' is saved.
    ''' </summary>
    Private Sub LoadCategories(Optional ByVal cat As String = "")
        Dim ds As New DataSet
        Dim sMsg As String = ""
        Dim strSQL As String = ""

        ' Unlike LoadEmployees, the list is cleared even if the query fails, leaving only the
        ' sentinel.
        cboCategories.Items.Clear()

        strSQL = "EXEC LoadMaintenanceCompanyCategories"
        If Globals.DT.SelectFill(strSQL, "C", ds, sMsg) Then
            For Each dr As DataRow In ds.Tables("C").Rows
                Dim category As New Common_Objects.MaintenanceCategory(dr)
                cboCategories.Items.Add(category)
            Next
        End If
        cboCategories.Items.Add("<new category>")

        If Not cat = "" Then
            'This tuenis used to set the category combo box after
            'adding a new category
            For i = 0 To cboCategories.Items.Count - 2
                ' The loop stops at Count-2 to skip the sentinel, so every item it casts is a
                ' category; the name must match exactly.
                If cat = CType(cboCategories.Items(i), Common_Objects.MaintenanceCategory).Category Then
                    cboCategories.SelectedIndex = i
                    Exit For
                End If
            Next
        End If
    End Sub


    Private Sub cboEmployees_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEmployees.SelectedIndexChanged
        If cboEmployees.SelectedItem IsNot Nothing Then
            If TypeOf cboEmployees.SelectedItem Is MaintenanceCompanyVendorContact Then
                ' <employee name>

                Dim employee As MaintenanceCompanyVendorContact = cboEmployees.SelectedItem
                ' Picking a contact replaces the rate with its default and recomputes the cost,
                ' clearing it when either value is zero.
                txtRate.Text = FormatCurrency(employee.Rate)
                If AlmeVo.xNullFunctions.decNull(txtHours.Text) <> 0 And AlmeVo.xNullFunctions.decNull(txtRate.Text) <> 0 Then
                    txtCost.Text = FormatCurrency(AlmeVo.xNullFunctions.decNull(txtRate.Text) * AlmeVo.xNullFunctions.decNull(txtHours.Text))
                Else
                    txtCost.Text = ""
                End If

            ElseIf TypeOf cboEmployees.SelectedItem Is String Then
                ' A cancelled or blank InputBox returns "", so nothing is added and the sentinel
                ' stays selected, which IsValidated rejects.
                If cboEmployees.SelectedItem = "<other employee>" Then
                    '1) Get a name for the new employee
                    Dim newname As String = InputBox("Please enter the name of the new vendor contact/employee", "Enter New Contact/Employee")
                    '2) Add the employee to the cboEmployees list

                    If Not newname = "" Then
                        Dim newcontact As New MaintenanceCompanyVendorContact
                        newcontact.Name = newname

                        '3) Insert the employee contact object into the combo box
                        cboEmployees.Items.Insert(cboEmployees.Items.Count - 1, newcontact)
                        '4) Set the selected employee to the newly created contact
                        cboEmployees.SelectedIndex = cboEmployees.Items.Count - 2

                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Setting DialogResult closes a modal dialog; on failed validation it stays open with focus on
    ''' the offending control.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If IsValidated() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Function IsValidated() As Boolean
        Dim sMsg As String = ""
        ' Index Count-1 is the sentinel, so it counts as no employee.
        If cboEmployees.SelectedIndex = -1 Or cboEmployees.SelectedIndex = cboEmployees.Items.Count - 1 Then
            MsgBox("You must select or enter an employee name.  Please try again.", MsgBoxStyle.Information, "Validation Error")
            cboEmployees.Focus()
            Return False
        End If
        ' Cost is filled only when rate and hours are both non-zero, so this also rejects a
        ' missing rate or missing hours.
        If AlmeVo.xNullFunctions.decNull(txtCost.Text) = 0 Then
            MsgBox("The total cost for this entry is $0.00 which is not allowed.  Please try again.", MsgBoxStyle.Information, "Validation Error")
            txtRate.Focus()
            Return False
        End If

        ' With no category or the sentinel selected, the line item code is not checked.
        If TypeOf cboCategories.SelectedItem Is Common_Objects.MaintenanceCategory Then
            Dim selectedCat As Common_Objects.MaintenanceCategory = CType(cboCategories.SelectedItem, Common_Objects.MaintenanceCategory)
            'If the code typed for this item doesn't match the code on file
            'Ask to update the code on file
            Select Case selectedCat.LineItemCode <> txtCode.Text
                Case True
                    ' Yes saves the typed code onto the category and accepts, No accepts without
                    ' changing the category, and Cancel keeps the dialog open; any other result
                    ' falls through to Return True.
                    Select Case MsgBox("The line item code you entered (" & txtCode.Text & ") doesn't match the line item code for the selected category (" & selectedCat.LineItemCode & ")." & vbCrLf & vbCrLf & "Do you wish to update the selected category with the line item code you entered?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore, "Update Category")
                        Case MsgBoxResult.Yes
                            selectedCat.LineItemCode = txtCode.Text
                            selectedCat.Save(sMsg)
                            Return True
                        Case MsgBoxResult.No
                            'Do nothing, the save procedure can take care of what it wants to with the code typed in 
                            Return True
                        Case MsgBoxResult.Cancel
                            Return False

                    End Select
            End Select
        End If

        Return True
    End Function

    Private Sub cboCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
        Dim sMsg As String = ""
        If cboCategories.SelectedItem IsNot Nothing Then
            ' Any non-category item is the "<new category>" sentinel.
            If Not TypeOf cboCategories.SelectedItem Is Common_Objects.MaintenanceCategory Then
                ' <new category>
                Dim tmpcategory As String = InputBox("Please enter the new category", "Enter New Category")
                Dim foundcat As String = ""
                If Not tmpcategory = "" Then
                    'Check existing categories for duplicates
                    For i = 0 To cboCategories.Items.Count - 2
                        If TypeOf cboCategories.Items(i) Is Common_Objects.MaintenanceCategory Then
                            'check for duplicate categories
                            If tmpcategory.Trim = CType(cboCategories.Items(i), Common_Objects.MaintenanceCategory).Category Then
                                MsgBox("This category already exists.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Category")
                                ' Leaving here keeps the sentinel selected.
                                Exit Sub
                            End If
                        End If
                    Next
                    foundcat = tmpcategory.Trim

                    Dim newLineItemCode As String = InputBox("Please enter a Line Item Code for this new category", "Enter Line Item Code")

                    ' A blank line item code is accepted.
                    Dim mCat As New Common_Objects.MaintenanceCategory
                    mCat.Category = foundcat
                    mCat.LineItemCode = newLineItemCode.Trim
                    mCat.Save(sMsg)

                    ' The reload clears the list, re-adds categories from the database (now
                    ' including the saved one) and reselects it by name. This fires the handler
                    ' again through the category branch, which fills txtCode.
                    LoadCategories(foundcat)
                End If

            Else
                'A real category is selected
                Dim SelectCat As Common_Objects.MaintenanceCategory
                SelectCat = cboCategories.SelectedItem

                ' IsValidated later compares txtCode against this code to offer updating the
                ' category.
                txtCode.Text = SelectCat.LineItemCode

            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by both text boxes: the rate is reformatted as currency on each leave. For example
    ''' rate "40" and hours "1.5" become "$40.00" and a cost of "$60.00"; either being zero blanks
    ''' the cost.
    ''' </summary>
    Private Sub txtHours_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRate.Leave, txtHours.Leave
        txtRate.Text = FormatCurrency(AlmeVo.xNullFunctions.decNull(txtRate.Text))
        If AlmeVo.xNullFunctions.decNull(txtHours.Text) <> 0 And AlmeVo.xNullFunctions.decNull(txtRate.Text) <> 0 Then
            txtCost.Text = FormatCurrency(AlmeVo.xNullFunctions.decNull(txtRate.Text) * AlmeVo.xNullFunctions.decNull(txtHours.Text))
        Else
            txtCost.Text = ""
        End If
    End Sub

    Private Sub cboLocations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmMCTime_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repaints the gradient background over the whole client area on each Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Rectangular)
    End Sub
End Class
