' Edits one custom data field definition held in a CFType object, on behalf of a single client.
' The constructor fills the data-type, search-type and applies-to lists, then copies the object's
' values into the controls. Picking the "[ new ]" search type asks for a name, stores it through a
' stored procedure and reloads the list with that entry selected. Save validates the inputs,
' writes the control values back into the same CFType and closes with OK. The fact-sheet checkbox
' is not copied into the object, so callers read it through ShowAsFactSheetItem.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects
Imports Common_Objects

Public Class frmClientCF

#Region " Properties "
    Public ReadOnly Property ShowAsFactSheetItem As Boolean
        Get
            Return chkShowAsFactSheetItem.Checked
        End Get
    End Property
    ''' <summary>
    ''' Declared without an As clause, so it returns Object and callers must cast it to CFType.
    ''' </summary>
    Public ReadOnly Property CustomDataField()
        Get
            Return mCFType
        End Get
    End Property
#End Region

    Private mCFType As CFType
    ''' <summary>
    ''' Assigning Nothing to an Integer gives 0, and the constructor always overwrites it.
    ''' </summary>
    Private mClientID As Integer = Nothing

#Region " Construction "
    Public Sub New(ccf As CFType, iClientID As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mCFType = ccf
        mClientID = iClientID
        ' The lists are filled before LoadForm because LoadForm selects items by matching IDs
        ' against what is already in each list.
        LoadDataTypes()
        LoadSearchTypes()
        LoadAppliesToTypes()
        LoadForm()
    End Sub
#End Region

#Region " Populate Controls "
    Private Sub LoadDataTypes()
        cmbDataTypes.Properties.Items.Clear()
        ' IDs do not follow display order, and on save they are cast to CustomFieldTypes, so
        ' Number has ID 1 even though it is listed fourth.
        cmbDataTypes.Properties.Items.Add(New ComboObj(0, "Text"))
        cmbDataTypes.Properties.Items.Add(New ComboObj(2, "Date"))
        cmbDataTypes.Properties.Items.Add(New ComboObj(3, "Time"))
        cmbDataTypes.Properties.Items.Add(New ComboObj(1, "Number"))
        cmbDataTypes.Properties.Items.Add(New ComboObj(4, "True/False"))
    End Sub

    ''' <summary>
    ''' When selName is given, the reloaded entry whose text matches it becomes selected. The
    ''' constructor passes nothing, so nothing is preselected there.
    ''' </summary>
    Private Sub LoadSearchTypes(Optional selName As String = "")
        Try
            Dim gSQL As String = ""

            gSQL = "EXEC [LoadCustomFieldSearchTypes]"
            Dim ds As New DataSet

            Dim gError As String = ""
            ' If the query fails, the method returns before clearing the list, so any existing
            ' items stay.
            If Not Globals.DT.SelectFill(gSQL, "ST", ds, gError) Then
                MsgBox(gError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            cmbSearchType.Properties.Items.Clear()

            Dim objSelCombo As ComboObj = Nothing
            Dim obj As ComboObj
            For Each gRow As DataRow In ds.Tables("ST").Rows
                ' A null ID becomes 0 and a null name goes through sNull before it becomes a list
                ' item.
                obj = New ComboObj(CInt(xNullFunctions.iNull(gRow("ID"), 0, True)), xNullFunctions.sNull(gRow("SearchTypeName"), 0, True))
                cmbSearchType.Properties.Items.Add(obj)
                If selName <> "" Then
                    ' The text comparison is exact. If several rows share the name, the last one
                    ' wins.
                    If obj.Text = selName Then
                        objSelCombo = obj
                    End If
                End If
            Next

            ' These two entries are always added after the database rows. ID 0 means no search
            ' type. ID -1 starts creation in cmbSearchType_SelectedIndexChanged, and IsValidated
            ' rejects it.
            cmbSearchType.Properties.Items.Add(New ComboObj(0, "[ none ]"))
            cmbSearchType.Properties.Items.Add(New ComboObj(-1, "[ new ]"))

            If objSelCombo IsNot Nothing Then cmbSearchType.SelectedItem = objSelCombo
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' These IDs are stored as TargetType. The list is not cleared first, so a second call would
    ''' add duplicates.
    ''' </summary>
    Private Sub LoadAppliesToTypes()
        Dim obj As ComboObj
        obj = New ComboObj(1, "Clients")
        cmbAppliesTo.Properties.Items.Add(obj)
        obj = New ComboObj(3, "Units")
        cmbAppliesTo.Properties.Items.Add(obj)
        obj = New ComboObj(13, "Unit Accounts")
        cmbAppliesTo.Properties.Items.Add(obj)
        obj = New ComboObj(24, "Contacts")
        cmbAppliesTo.Properties.Items.Add(obj)
    End Sub

    Private Sub LoadForm()
        txtName.Text = mCFType.CFDisplayName1
        txtTemplateFCName.Text = mCFType.CFTemplateCode
        chkGlobal.Checked = mCFType.IsGlobal
        chkShowAsFactSheetItem.Checked = mCFType.ShowAsFactSheetItem

        ' If no ID matches, the list stays unselected. A CFSearchTypeID of 0 selects "[ none ]".
        For Each obj As ComboObj In cmbDataTypes.Properties.Items
            If obj.ID = CInt(mCFType.DataType) Then
                cmbDataTypes.SelectedItem = obj
                Exit For
            End If
        Next

        For Each obj As ComboObj In cmbAppliesTo.Properties.Items
            If obj.ID = mCFType.TargetType Then
                cmbAppliesTo.SelectedItem = obj
                Exit For
            End If
        Next

        For Each obj As ComboObj In cmbSearchType.Properties.Items
            If obj.ID = mCFType.CFSearchTypeID Then
                cmbSearchType.SelectedItem = obj
                Exit For
            End If
        Next
    End Sub
#End Region

    Private Sub cmbSearchType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSearchType.SelectedIndexChanged
        ' The event also fires when code sets the selection, but only the -1 entry leads into the
        ' prompt.
        If cmbSearchType.SelectedItem IsNot Nothing AndAlso DirectCast(cmbSearchType.SelectedItem, ComboObj).ID = -1 Then
            Dim sNewName As String = "Search Name"
            ' InputBox returns an empty string on Cancel, so cancelling and entering nothing both
            ' take the Else branch.
            sNewName = InputBox("Enter name for new search type.")
            If Not String.IsNullOrEmpty(sNewName) Then
                Dim gParams As New ArrayList
                Dim gError As String = ""

                gParams.Add(BuildParam.BuildParam(OleDbType.VarChar, sNewName, "@SearchName", ParameterDirection.Input, 50))
                gParams.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

                If Globals.DT.ExecuteSP("[SaveNewSearchType]", CType(gParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), gError) Then
                    ' This clears and refills the list, then selects the entry whose text equals
                    ' the name just entered.
                    LoadSearchTypes(sNewName)
                Else
                    MsgBox(gError, vbExclamation + vbOKOnly, AlmeVo.Globals.gBrandName)
                End If
            Else
                ' Clearing the selection takes "[ new ]" off the list. The event fires again, but
                ' SelectedItem is Nothing, so the check above stops it.
                cmbSearchType.SelectedIndex = -1
            End If
        End If

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If IsValidated() Then
            ' The name is saved untrimmed, even though validation trims it.
            mCFType.CFDisplayName1 = txtName.Text
            mCFType.CFTemplateCode = txtTemplateFCName.Text
            mCFType.CFSearchTypeID = CInt(xNullFunctions.iNull(DirectCast(cmbSearchType.SelectedItem, ComboObj).ID, 0, True))
            mCFType.CFSearchTypeName = xNullFunctions.sNull(DirectCast(cmbSearchType.SelectedItem, ComboObj).Text, 0, True)
            mCFType.ClientID = mClientID
            mCFType.DataType = CType(DirectCast(cmbDataTypes.SelectedItem, ComboObj).ID, AlmeVo.Enums.CustomFieldTypes)
            mCFType.TargetType = DirectCast(cmbAppliesTo.SelectedItem, ComboObj).ID
            mCFType.IsGlobal = chkGlobal.Checked()
            ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
            ' caller.
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Function IsValidated() As Boolean

        If txtName.Text.Trim() = "" Then
            MsgBox("You must first enter a name for this data field.", vbInformation + vbOKOnly, AlmeVo.Globals.gBrandName)
            Return False
        End If

        If cmbAppliesTo.SelectedItem Is Nothing Then
            MsgBox("You must select an item type to apply this custom field to.", vbInformation + vbOKOnly, AlmeVo.Globals.gBrandName)
            Return False
        End If

        If cmbSearchType.SelectedItem Is Nothing Then
            MsgBox("You must select or create a search type for this custom field.", vbInformation + vbOKOnly, AlmeVo.Globals.gBrandName)
            Return False
        End If

        If DirectCast(cmbSearchType.SelectedItem, ComboObj).ID = -1 Then
            MsgBox("You must select or create a search type for this custom field.", vbInformation + vbOKOnly, AlmeVo.Globals.gBrandName)
            Return False
        End If

        If txtTemplateFCName.Text <> "" Then
            ' Length is measured on the trimmed text, but the character loop below checks the
            ' untrimmed text.
            If txtTemplateFCName.Text.Trim.Length > 50 Then
                MsgBox("Template field code name cannot exceed 50 characters, please enter a different value.", vbInformation + vbOKOnly, AlmeVo.Globals.gBrandName)
                Return False
            End If

            ' Walks every character of the untrimmed text, so a leading or trailing space fails.
            For i As Integer = 0 To txtTemplateFCName.Text.Length - 1
                ' Each character is tested as a one-character string, so the unanchored pattern
                ' accepts only an ASCII letter or digit.
                If Not System.Text.RegularExpressions.Regex.IsMatch(txtTemplateFCName.Text.Chars(i), "[a-zA-Z0-9]") Then
                    MsgBox("Template field code must contain only numbers and letters, no spaces or special characters.  Please enter a different value.", vbInformation + vbOKOnly, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            Next

            Dim gParams As New ArrayList
            Dim iReturnVal As Integer = 0
            Dim sError As String = ""

            ' The field's own ID is sent along with the trimmed code. Any positive scalar result
            ' counts as a clash.
            gParams.Add(BuildParam.BuildParam(OleDbType.Integer, mCFType.CFTypeID, "@CFID", ParameterDirection.Input, 0))
            gParams.Add(BuildParam.BuildParam(OleDbType.VarChar, txtTemplateFCName.Text.Trim(), "@Code", ParameterDirection.Input, 50))

            ' A database failure also blocks the save, and the error text is shown to the user.
            If Globals.DT.ExecuteSPScalarInteger("[ValidateUniqueCFCode]", CType(gParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), iReturnVal, sError) Then
                If iReturnVal > 0 Then
                    MsgBox("The specified Template Field Code name already exists, please enter a different value.", vbInformation + vbOKOnly, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            Else
                MsgBox(sError, vbInformation + vbOKOnly, AlmeVo.Globals.gBrandName)
                Return False
            End If
        End If

        ' An empty template code skips every code check, so only the name and both list selections
        ' are required.
        Return True
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves mCFType untouched, because values are copied into it only in
        ' btnSave_Click.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
