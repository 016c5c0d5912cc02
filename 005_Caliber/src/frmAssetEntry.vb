' Runs a dialog that creates or edits one asset for a client, with input fields built at run time
' from the asset type the user picks. The constructor loads the types through stored procedures
' into cboAssetType and adds a "<New Type>" item with ID -1 as the last entry. Choosing a type
' rebuilds pnlInput as label/control pairs, and each control's Tag holds its AssetField.
' LoadCurrentData and Save both walk those controls and use the Tag's field type to copy values
' into or out of the Asset. Account and unit lookups are loaded once and cached, and every asset
' that saves successfully is collected in NewAndChanged for the caller.
Imports System.Windows.Forms.ToolTip
Imports System.Data.OleDb
Imports System.ComponentModel

Public Class frmAssetEntry
    ''' <summary>
    ''' Primary category passed to both type-loading procedures and given to the "&lt;New Type&gt;"
    ''' entry, so a type created from it belongs to the same category.
    ''' </summary>
    Private mPrimaryType As AlmeVo.Enums.AssetPrimaryTypes
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Cached chart-of-accounts lookup: Nothing until a GL account field is first built, and set
    ''' back to Nothing when a load fails so the next rebuild tries again.
    ''' </summary>
    Private dsGLAccounts As DataSet = Nothing
    ''' <summary>
    ''' Cached unit lookup for billable fields; follows the same load-once, reset-on-failure rule as
    ''' dsGLAccounts.
    ''' </summary>
    Private dsClientUnits As DataSet = Nothing
    ''' <summary>
    ''' Asset being edited. Nothing means the next Save creates a new Asset, and ClearForm sets it
    ''' back to Nothing after Save &amp; New.
    ''' </summary>
    Private mCurAsset As Asset = Nothing
    ''' <summary>
    ''' Assets whose Save succeeded while this form was open, in save order, exposed to the caller
    ''' through NewAndChanged.
    ''' </summary>
    Private mARNewAndChanged As New ArrayList
    ''' <summary>
    ''' Also read while controls are built, because pnlInput is filled at run time and the
    ''' constructor's lock-down only covers designer controls.
    ''' </summary>
    Private mReadOnly As Boolean = False

    ''' <summary>
    ''' LoadTypes must run before LoadCurrentData, because LoadCurrentData finds the asset's type
    ''' among the combo items, and selecting it is what builds the input controls it then fills.
    ''' </summary>
    Public Sub New(ByVal ptPrimaryType As AlmeVo.Enums.AssetPrimaryTypes, ByVal ClientID As Integer, ByVal curAsset As Asset, Optional ByVal bReadOnly As Boolean = False)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mReadOnly = bReadOnly
        mClientID = ClientID
        mPrimaryType = ptPrimaryType
        'Load Types Database
        LoadTypes()
        If Not curAsset Is Nothing Then
            mCurAsset = curAsset
            LoadCurrentData()
        End If
        If bReadOnly Then
            btnSaveClose.Visible = False
            btnSaveNew.Visible = False
            llEdit.Enabled = False
            llDelType.Enabled = False
            txtAssetName.ReadOnly = True
            cboAssetType.Enabled = False
            btnCancel.Text = "Close"
        End If
    End Sub
    ''' <summary>
    ''' Returns the form's own list, so the caller reads every asset saved, including those saved
    ''' before Save &amp; New cleared the form.
    ''' </summary>
    Public ReadOnly Property NewAndChanged() As ArrayList
        Get
            Return mARNewAndChanged
        End Get
    End Property

    ''' <summary>
    ''' Fills one DataSet with two tables from two stored procedures: the field definitions, then
    ''' the types. Each type row becomes a PrimaryAssetType that takes its fields from the
    ''' definitions table. If either call fails, the error is shown and the combo is left as it was.
    ''' </summary>
    Private Sub LoadTypes()
        Dim dsTypes As New DataSet
        Dim erMsg As String = ""
        Dim SQL As String = ""
        ' The primary type value is joined directly into the EXEC text, not passed as a parameter.
        SQL = "EXEC [LoadAssetTypeFields] " & AlmeVo.xNullFunctions.iNull(mPrimaryType, 1, True)
        If Not Globals.DT.SelectFill(SQL, "AssetTypeFields", dsTypes, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If
        SQL = "EXEC [LoadAssetTypes] " & AlmeVo.xNullFunctions.iNull(mPrimaryType, 0, True)
        If Not Globals.DT.SelectFill(SQL, "AssetTypes", dsTypes, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If
        ' The combo is cleared only after both loads succeed, so a failed reload does not leave an
        ' empty list.
        cboAssetType.Items.Clear()
        For Each dr As DataRow In dsTypes.Tables("AssetTypes").Rows
            Dim pt As New PrimaryAssetType(dr, dsTypes.Tables("AssetTypeFields"))
            cboAssetType.Items.Add(pt)
        Next
        ' The entry with ID -1 is always kept last; new types are inserted at Count - 1 to keep it
        ' there. Save, edit and delete all refuse it, and selecting it opens the type
        ' configuration dialog.
        Dim newpt As New PrimaryAssetType
        newpt.AssetTypeName = "<New Type>"
        newpt.AssetPrimaryType = mPrimaryType
        newpt.ID = -1
        cboAssetType.Items.Add(newpt)
    End Sub

    ''' <summary>
    ''' Selects the type whose ID matches the asset, which raises SelectedIndexChanged and builds
    ''' pnlInput before the loop below runs. If no type matches, no field controls exist and only
    ''' the name is filled. Any cast or conversion error stops the fill and is shown as a message,
    ''' leaving later fields empty.
    ''' </summary>
    Private Sub LoadCurrentData()
        Try
            For Each pt As PrimaryAssetType In cboAssetType.Items
                If pt.ID = mCurAsset.AssetType Then
                    cboAssetType.SelectedItem = pt
                    ' Lets pending UI messages run after the selection, before the new controls
                    ' are read.
                    Application.DoEvents()
                    Exit For
                End If
            Next
            txtAssetName.Text = mCurAsset.AssetName
            For Each ctl As Control In pnlInput.Controls
                If TypeOf ctl IsNot Label Then
                    ' Every non-label control in pnlInput must carry an AssetField in its Tag, or
                    ' this cast fails; this is why the allocation-type combo gets a synthetic
                    ' AssetField.
                    Select Case CType(ctl.Tag, AssetField).AssetFieldType
                        Case AlmeVo.Enums.AssetFieldTypes.DateObject
                            CType(ctl, DateTimePicker).Value = mCurAsset.BankingBeginDate
                        Case AlmeVo.Enums.AssetFieldTypes.BankingGLAccount
                            ' Clears any selection first, so an account ID that is not in the list
                            ' leaves the combo blank.
                            CType(ctl, ComboBox).SelectedIndex = -1
                            For Each co As SharedObjects.ComboObj In CType(ctl, ComboBox).Items
                                If co.ID = mCurAsset.BankingGLAccountLinkID Then
                                    CType(ctl, ComboBox).SelectedItem = co
                                    Exit For
                                End If
                            Next
                        Case AlmeVo.Enums.AssetFieldTypes.Dollar
                            CType(ctl, ControlsLib.DecimalTextBox).Text = mCurAsset.BankingInterestRate
                        Case AlmeVo.Enums.AssetFieldTypes.DateObject2
                            CType(ctl, DateTimePicker).Value = mCurAsset.BankingMatureDate
                        Case AlmeVo.Enums.AssetFieldTypes.BillableAmount
                            CType(ctl, ControlsLib.DecimalTextBox).Text = mCurAsset.BillableAmountToBill
                        Case AlmeVo.Enums.AssetFieldTypes.BillableDDL
                            For Each co As SharedObjects.ComboObj In CType(ctl, ComboBox).Items
                                If co.ID = mCurAsset.BillableLinkToUnit Then
                                    CType(ctl, ComboBox).SelectedItem = co
                                    Exit For
                                End If
                            Next
                        Case AlmeVo.Enums.AssetFieldTypes.Description
                            CType(ctl, TextBox).Text = mCurAsset.Description
                        Case AlmeVo.Enums.AssetFieldTypes.Notes
                            CType(ctl, TextBox).Text = mCurAsset.Notes
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveAllocation
                            CType(ctl, ControlsLib.DecimalTextBox).Text = mCurAsset.ReserveAllocation
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveAllocationType
                            For Each co As SharedObjects.ComboObj In CType(ctl, ComboBox).Items
                                ' The enum is compared as an Integer because the allocation
                                ' combo's ComboObj IDs are the plain numbers 1 to 3 set in the
                                ' builder.
                                If co.ID = CType(mCurAsset.ReserveAllocationType, Integer) Then
                                    CType(ctl, ComboBox).SelectedItem = co
                                    Exit For
                                End If
                            Next
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveExpirationDate
                            CType(ctl, DateTimePicker).Value = mCurAsset.ReserveExpiration
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveLifeSpan
                            CType(ctl, TextBox).Text = mCurAsset.ReserveLifespan
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveRemainingTime
                            CType(ctl, TextBox).Text = mCurAsset.ReserveRemainingTime
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveReplacementCost
                            CType(ctl, ControlsLib.DecimalTextBox).Text = mCurAsset.ReserveReplacementCost
                        Case AlmeVo.Enums.AssetFieldTypes.MaterialQuantity
                            CType(ctl, ControlsLib.IntegerTextBox).Text = mCurAsset.MaterialQuantity
                    End Select
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Choosing the ID -1 entry opens the configuration dialog. On OK, the new type is inserted
    ''' before that entry and selected, which re-enters this handler and builds its fields. On
    ''' cancel, the -1 entry stays selected and the panel keeps its previous controls. Choosing any
    ''' other type rebuilds pnlInput from that type's AssetFields, stacking a label and then a
    ''' control for each field.
    ''' </summary>
    Private Sub cboAssetType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.SelectedIndexChanged
        Dim erMsg As String = ""
        If Not cboAssetType.SelectedItem Is Nothing Then
            Dim ptype As PrimaryAssetType = CType(cboAssetType.SelectedItem, PrimaryAssetType)
            If ptype.ID = -1 Then
                Dim frmConfig As New frmConfigureAssetType(ptype)
                If frmConfig.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Dim newtype As PrimaryAssetType = frmConfig.PrimaryAssetObject
                    cboAssetType.Items.Insert(cboAssetType.Items.Count - 1, newtype)
                    cboAssetType.SelectedItem = newtype
                End If
            Else
                pnlInput.Controls.Clear()
                ' Dynamic controls get tab indexes counting up from 2, in the order they are
                ' built.
                Dim ControlTabIndex As Integer = 2
                Dim curlocX As Integer = 0
                Dim curlocY As Integer = 0
                Dim spacer As Integer = 7
                Dim rightmargin As Integer = 4
                For Each af As AssetField In ptype.AssetFields
                    Dim ctl As Control = Nothing
                    Dim lbl As New Label
                    lbl.Text = af.DisplayName & ":"
                    lbl.AutoSize = True
                    lbl.Location = New Point(curlocX, curlocY)
                    pnlInput.Controls.Add(lbl)
                    ' Each label takes a 16-pixel row, and its control goes directly beneath it.
                    curlocY += 16
                    Select Case af.AssetFieldType
                        Case AlmeVo.Enums.AssetFieldTypes.DateObject
                            ctl = New DateTimePicker()
                            CType(ctl, DateTimePicker).Format = DateTimePickerFormat.Short
                        Case AlmeVo.Enums.AssetFieldTypes.DateObject2
                            ctl = New DateTimePicker()
                            CType(ctl, DateTimePicker).Format = DateTimePickerFormat.Short
                        Case AlmeVo.Enums.AssetFieldTypes.Dollar
                            ctl = New ControlsLib.DecimalTextBox
                        Case AlmeVo.Enums.AssetFieldTypes.BankingGLAccount
                            ctl = New ComboBox
                            CType(ctl, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
                            ' On a failed lookup, the whole rebuild stops here: controls already
                            ' added stay, and the remaining fields are not created.
                            If dsGLAccounts Is Nothing Then
                                If Not LoadAccountsDS(erMsg) Then
                                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Return
                                End If
                            End If
                            For Each dr As DataRow In dsGLAccounts.Tables("Accounts").Rows
                                ' Each account becomes a ComboObj of AccountID and DisplayName;
                                ' Save reads the ID and LoadCurrentData matches on it.
                                Dim newco As New SharedObjects.ComboObj(CInt(AlmeVo.xNullFunctions.iNull(dr.Item("AccountID"), 0, True)), AlmeVo.xNullFunctions.sNull(dr.Item("DisplayName"), 0, True))
                                CType(ctl, ComboBox).Items.Add(newco)
                            Next
                        Case AlmeVo.Enums.AssetFieldTypes.BillableAmount
                            ctl = New ControlsLib.DecimalTextBox
                        Case AlmeVo.Enums.AssetFieldTypes.BillableDDL
                            ctl = New ComboBox
                            CType(ctl, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
                            If dsClientUnits Is Nothing Then
                                If Not LoadUnitsDS(erMsg) Then
                                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Return
                                End If
                            End If
                            For Each dr As DataRow In dsClientUnits.Tables("Units").Rows
                                ' Text shows the unit number, or the lot number when the unit
                                ' number is empty, then " - " and Address1. For example, an empty
                                ' UnitNumber with LotNumber "12" gives "12 - " followed by the
                                ' address.
                                Dim newco As New SharedObjects.ComboObj(CInt(AlmeVo.xNullFunctions.iNull(dr.Item("UnitID"), 0, True)), IIf(AlmeVo.xNullFunctions.sNull(dr.Item("UnitNumber"), 0, True) = "", AlmeVo.xNullFunctions.sNull(AlmeVo.xNullFunctions.sNull(dr.Item("LotNumber"), 0, True), 0, True), AlmeVo.xNullFunctions.sNull(dr.Item("UnitNumber"), 0, True)) & " - " & AlmeVo.xNullFunctions.sNull(dr.Item("Address1"), 0, True))
                                CType(ctl, ComboBox).Items.Add(newco)
                            Next
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveLifeSpan
                            ctl = New TextBox
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveRemainingTime
                            ctl = New TextBox
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveExpirationDate
                            ctl = New DateTimePicker
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveReplacementCost
                            ctl = New ControlsLib.DecimalTextBox
                        Case AlmeVo.Enums.AssetFieldTypes.ReserveAllocation
                            ctl = New ControlsLib.DecimalTextBox
                            ' The reserve amount gets a second control, a
                            ' Monthly/Quarterly/Annually combo on the same row. It is tagged with
                            ' a synthetic ReserveAllocationType field so that LoadCurrentData and
                            ' Save can find it.
                            Dim allocationtype As New ComboBox
                            allocationtype.Items.Add(New SharedObjects.ComboObj(1, "Monthly"))
                            allocationtype.Items.Add(New SharedObjects.ComboObj(2, "Quarterly"))
                            allocationtype.Items.Add(New SharedObjects.ComboObj(3, "Annually"))
                            Dim t As AssetField = New AssetField
                            t.AssetFieldType = AlmeVo.Enums.AssetFieldTypes.ReserveAllocationType
                            allocationtype.Tag = t
                            pnlInput.Controls.Add(allocationtype)
                            ' ctl is not placed yet, so its X is 0. With a 304-pixel panel, X =
                            ' (304 - 4 - 0) / 3 + 4 = 104, which puts the combo 4 pixels to the
                            ' right of the 100-pixel amount box.
                            allocationtype.Location = New Point(CInt(((pnlInput.Width - rightmargin) - ctl.Location.X) / 3 + 4), curlocY)
                            ' The combo takes its tab index before the amount box, so it comes
                            ' first in tab order.
                            allocationtype.TabIndex = ControlTabIndex
                            ControlTabIndex += 1
                            If mReadOnly Then
                                allocationtype.Enabled = False
                            End If
                        Case AlmeVo.Enums.AssetFieldTypes.MaterialQuantity
                            ctl = New ControlsLib.IntegerTextBox
                        Case AlmeVo.Enums.AssetFieldTypes.Description
                            ctl = New TextBox
                        Case AlmeVo.Enums.AssetFieldTypes.Notes
                            ctl = New TextBox
                    End Select
                    ' A field type not handled above still gets its label but no control, and the
                    ' row advances only by the label's 16 pixels.
                    If Not ctl Is Nothing Then
                        ctl.Tag = af
                        ctl.TabIndex = ControlTabIndex
                        ControlTabIndex += 1
                        pnlInput.Controls.Add(ctl)
                        ' Widths are measured from X to the panel's right edge minus the 4-pixel
                        ' margin. With a 304-pixel panel, dates get 150, decimal and integer boxes
                        ' get 100, and text boxes and combos get 300.
                        ctl.Location = New Point(curlocX, curlocY)
                        If TypeOf ctl Is DateTimePicker Then
                            ctl.Width = CInt(((pnlInput.Width - rightmargin) - ctl.Location.X) / 2)
                            If mReadOnly Then
                                ' Read-only pickers and combos are disabled, while text-style
                                ' boxes are set to ReadOnly instead.
                                CType(ctl, DateTimePicker).Enabled = False
                            End If
                        ElseIf TypeOf ctl Is ControlsLib.DecimalTextBox Then
                            ctl.Width = CInt(((pnlInput.Width - rightmargin) - ctl.Location.X) / 3)
                            If mReadOnly Then
                                CType(ctl, ControlsLib.DecimalTextBox).ReadOnly = True
                            End If
                        ElseIf TypeOf ctl Is ControlsLib.IntegerTextBox Then
                            ctl.Width = CInt(((pnlInput.Width - rightmargin) - ctl.Location.X) / 3)
                            If mReadOnly Then
                                CType(ctl, ControlsLib.IntegerTextBox).ReadOnly = True
                            End If
                        ElseIf TypeOf ctl Is TextBox Then
                            ctl.Width = CInt(pnlInput.Width - rightmargin) - ctl.Location.X
                            If mReadOnly Then
                                CType(ctl, TextBox).ReadOnly = True
                            End If
                        ElseIf TypeOf ctl Is ComboBox Then
                            ctl.Width = CInt(pnlInput.Width - rightmargin) - ctl.Location.X
                            If mReadOnly Then
                                CType(ctl, ComboBox).Enabled = False
                            End If
                        Else
                            ctl.Width = CInt(pnlInput.Width - rightmargin) - ctl.Location.X
                        End If
                        ' The next label starts below this control plus a 7-pixel gap; the
                        ' allocation combo shares the amount box's row and does not add height.
                        curlocY = CInt(curlocY + (ctl.Height + spacer))
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs LoadChartOfAccountsShort for this client into an "Accounts" table. A reported failure
    ''' or an exception clears the cache and returns False with erMsg set, so callers can rely on
    ''' dsGLAccounts being either loaded or Nothing.
    ''' </summary>
    Private Function LoadAccountsDS(ByRef erMsg As String) As Boolean
        Try
            Dim params As New ArrayList
            dsGLAccounts = New DataSet
            params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
            If Not Globals.DT.ExecuteSPFill("LoadChartOfAccountsShort", params.ToArray(GetType(OleDbParameter)), "Accounts", dsGLAccounts, erMsg) Then
                dsGLAccounts = Nothing
                Return False
            End If
        Catch ex As Exception
            dsGLAccounts = Nothing
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Runs LoadDisplayUnits for this client into a "Units" table, using the same contract as
    ''' LoadAccountsDS: on failure the cache is Nothing and erMsg holds the reason.
    ''' </summary>
    Private Function LoadUnitsDS(ByRef erMsg As String) As Boolean
        Try
            Dim params As New ArrayList
            dsClientUnits = New DataSet
            params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
            If Not Globals.DT.ExecuteSPFill("[LoadDisplayUnits]", params.ToArray(GetType(OleDbParameter)), "Units", dsClientUnits, erMsg) Then
                dsClientUnits = Nothing
                Return False
            End If
        Catch ex As Exception
            dsClientUnits = Nothing
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the modal form; nothing is saved.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Adds the saved asset to the list, then ClearForm drops mCurAsset so the next Save creates a
    ''' new asset. The chosen type and its controls stay, so several assets of one type can be
    ''' entered in a row.
    ''' </summary>
    Private Sub btnSaveNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNew.Click
        Dim erMsg As String = ""
        If Not Save(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            If Not mCurAsset Is Nothing Then
                mARNewAndChanged.Add(mCurAsset)
            End If
            ClearForm()
        End If
    End Sub

    ''' <summary>
    ''' Records the saved asset, then closes the dialog with OK so the caller can read
    ''' NewAndChanged.
    ''' </summary>
    Private Sub btnSaveClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveClose.Click
        Dim erMsg As String = ""
        If Not Save(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            If Not mCurAsset Is Nothing Then
                mARNewAndChanged.Add(mCurAsset)
            End If
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Refuses the ID -1 entry or no type, showing its own message. Otherwise it copies the name
    ''' and type, then each tagged control's value, onto the asset, and persists it through
    ''' Asset.Save. If that fails, the asset in memory still holds the copied values.
    ''' </summary>
    Private Function Save(ByRef erMsg As String) As Boolean
        If cboAssetType.SelectedItem Is Nothing OrElse CType(cboAssetType.SelectedItem, PrimaryAssetType).ID = -1 Then
            MsgBox("You must select a type for this item, before saving.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            cboAssetType.Focus()
            Return False
        End If
        ' A new asset is created only when none is being edited; if its save fails, the same
        ' object is reused on the next attempt.
        If mCurAsset Is Nothing Then
            mCurAsset = New Asset
            mCurAsset.ClientID = mClientID
        End If
        mCurAsset.AssetName = txtAssetName.Text
        mCurAsset.AssetTypeDisplayName = CType(cboAssetType.SelectedItem, PrimaryAssetType).ToString
        mCurAsset.AssetType = CInt(AlmeVo.xNullFunctions.iNull(CType(cboAssetType.SelectedItem, PrimaryAssetType).ID, 0, True))
        mCurAsset.PrimaryAssetType = CType(CInt(AlmeVo.xNullFunctions.iNull(CType(cboAssetType.SelectedItem, PrimaryAssetType).AssetPrimaryType, 0, True)), AlmeVo.Enums.AssetPrimaryTypes)
        mCurAsset.ClientID = mClientID
        For Each ctl As Control In pnlInput.Controls
            If TypeOf ctl IsNot Label Then
                ' Mirrors the mapping in LoadCurrentData, one asset property per field type; a
                ' combo with nothing selected stores 0 and an empty display text.
                Select Case CType(ctl.Tag, AssetField).AssetFieldType
                    Case AlmeVo.Enums.AssetFieldTypes.DateObject
                        mCurAsset.BankingBeginDate = CDate(AlmeVo.xNullFunctions.dNull(CType(ctl, DateTimePicker).Value, 0, True))
                    Case AlmeVo.Enums.AssetFieldTypes.BankingGLAccount
                        With CType(ctl, ComboBox)
                            If Not .SelectedItem Is Nothing Then
                                mCurAsset.BankingGLAccountLinkID = CInt(AlmeVo.xNullFunctions.iNull(CType(.SelectedItem, SharedObjects.ComboObj).ID, 0, True))
                                mCurAsset.GLAccountDisplayName = .SelectedItem.ToString
                            Else
                                mCurAsset.BankingGLAccountLinkID = 0
                                mCurAsset.GLAccountDisplayName = ""
                            End If
                        End With
                    Case AlmeVo.Enums.AssetFieldTypes.Dollar
                        mCurAsset.BankingInterestRate = CType(ctl, ControlsLib.DecimalTextBox).DecimalText
                    Case AlmeVo.Enums.AssetFieldTypes.DateObject2
                        mCurAsset.BankingMatureDate = CDate(AlmeVo.xNullFunctions.dNull(CType(ctl, DateTimePicker).Value, 0, True))
                    Case AlmeVo.Enums.AssetFieldTypes.BillableAmount
                        mCurAsset.BillableAmountToBill = CDec(AlmeVo.xNullFunctions.decNull(CType(ctl, ControlsLib.DecimalTextBox).DecimalText, 0, True, Nothing))
                    Case AlmeVo.Enums.AssetFieldTypes.BillableDDL
                        With CType(ctl, ComboBox)
                            If Not .SelectedItem Is Nothing Then
                                mCurAsset.BillableLinkToUnit = CInt(AlmeVo.xNullFunctions.iNull(CType(.SelectedItem, SharedObjects.ComboObj).ID, 0, True))
                                mCurAsset.BillableLinkToUnitDisplay = .SelectedItem.ToString
                            Else
                                mCurAsset.BillableLinkToUnit = 0
                                mCurAsset.BillableLinkToUnitDisplay = ""
                            End If
                        End With
                    Case AlmeVo.Enums.AssetFieldTypes.Description
                        mCurAsset.Description = AlmeVo.xNullFunctions.sNull(CType(ctl, TextBox).Text, 0, True)
                    Case AlmeVo.Enums.AssetFieldTypes.Notes
                        mCurAsset.Notes = AlmeVo.xNullFunctions.sNull(CType(ctl, TextBox).Text, 0, True)
                    Case AlmeVo.Enums.AssetFieldTypes.ReserveAllocation
                        mCurAsset.ReserveAllocation = CDec(AlmeVo.xNullFunctions.decNull(CType(ctl, ControlsLib.DecimalTextBox).DecimalText, 0, True, Nothing))
                    Case AlmeVo.Enums.AssetFieldTypes.ReserveAllocationType
                        If Not CType(ctl, ComboBox).SelectedItem Is Nothing Then
                            ' ComboObj IDs 1 to 3 are cast straight to ReserveAllocationTypes;
                            ' with nothing selected, 0 is stored.
                            mCurAsset.ReserveAllocationType = CType(CType(CType(ctl, ComboBox).SelectedItem, SharedObjects.ComboObj).ID, AlmeVo.Enums.ReserveAllocationTypes)
                        Else
                            mCurAsset.ReserveAllocationType = 0
                        End If
                    Case AlmeVo.Enums.AssetFieldTypes.ReserveExpirationDate
                        mCurAsset.ReserveExpiration = CType(ctl, DateTimePicker).Value
                    Case AlmeVo.Enums.AssetFieldTypes.ReserveLifeSpan
                        mCurAsset.ReserveLifespan = CType(ctl, TextBox).Text.Trim
                    Case AlmeVo.Enums.AssetFieldTypes.ReserveRemainingTime
                        mCurAsset.ReserveRemainingTime = CType(ctl, TextBox).Text.Trim
                    Case AlmeVo.Enums.AssetFieldTypes.ReserveReplacementCost
                        mCurAsset.ReserveReplacementCost = CType(ctl, ControlsLib.DecimalTextBox).DecimalText
                    Case AlmeVo.Enums.AssetFieldTypes.MaterialQuantity
                        mCurAsset.MaterialQuantity = CType(ctl, ControlsLib.IntegerTextBox).IntegerText
                End Select
            End If
        Next
        ' Asset.Save fills erMsg on failure, and the calling button shows it.
        If Not mCurAsset.Save(erMsg) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Empties the values but keeps the chosen type and its controls; date pickers go to today.
    ''' Dropping mCurAsset makes the next save create a new asset.
    ''' </summary>
    Private Sub ClearForm()
        txtAssetName.Text = ""
        For Each ctl As Control In pnlInput.Controls
            If TypeOf ctl Is ComboBox Then
                CType(ctl, ComboBox).SelectedIndex = -1
            ElseIf TypeOf ctl Is TextBox Then
                CType(ctl, TextBox).Text = ""
            ElseIf TypeOf ctl Is ControlsLib.DecimalTextBox Then
                CType(ctl, ControlsLib.DecimalTextBox).Text = ""
            ElseIf TypeOf ctl Is DateTimePicker Then
                CType(ctl, DateTimePicker).Value = Date.Today
            ElseIf TypeOf ctl Is ControlsLib.IntegerTextBox Then
                CType(ctl, ControlsLib.IntegerTextBox).Text = ""
            End If
        Next
        mCurAsset = Nothing
    End Sub

    ''' <summary>
    ''' Refuses the ID -1 entry, then counts assets not marked deleted that use this type, and
    ''' blocks deletion if any exist. One gives "there is 1 asset item", three gives "there are 3
    ''' asset items". After confirmation the type is marked deleted and saved; if that save fails,
    ''' the flag is restored.
    ''' </summary>
    Private Sub llDelType_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelType.LinkClicked
        Dim erMsg As String = ""
        If cboAssetType.SelectedItem Is Nothing Then Return
        If CType(cboAssetType.SelectedItem, PrimaryAssetType).ID = -1 Then
            MsgBox("The current type cannot be deleted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End If
        Dim pt As PrimaryAssetType = CType(cboAssetType.SelectedItem, PrimaryAssetType)
        ' The type ID is joined directly into the SQL text.
        Dim SQL As String = "SELECT COUNT(*) FROM Assets WHERE IsDeleted = 0 AND AssetType = " & AlmeVo.xNullFunctions.iNull(pt.ID, 1, True)
        Dim iCount As Integer = 0
        If Not Globals.DT.SelectScalarInteger(SQL, iCount, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If
        If iCount > 0 Then
            MsgBox("This asset item type cannot be deleted, there " & IIf(iCount = 1, "is " & iCount.ToString & " asset item", "are " & iCount.ToString & " asset items") & " of this type in the system.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End If
        If MsgBox("Are you sure that you wish to delete this asset item type?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
            pt.IsDeleted = True
            If Not pt.Save(erMsg) Then
                pt.IsDeleted = False
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return
            End If
            cboAssetType.Items.Remove(pt)
            ' A count above 1 means at least one real type remains besides the ID -1 entry, so the
            ' first item is selected and the panel rebuilds.
            If cboAssetType.Items.Count > 1 Then
                cboAssetType.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the configuration dialog on the selected type. On OK, the returned type is removed and
    ''' reinserted at the same index, then selected again; this raises SelectedIndexChanged and
    ''' rebuilds pnlInput with the edited fields.
    ''' </summary>
    Private Sub llEdit_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEdit.LinkClicked
        If cboAssetType.SelectedItem Is Nothing Then Return
        If CType(cboAssetType.SelectedItem, PrimaryAssetType).ID = -1 Then
            MsgBox("The current type cannot be edited.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End If
        Dim ptype As PrimaryAssetType = CType(cboAssetType.SelectedItem, PrimaryAssetType)
        Dim frmConfig As New frmConfigureAssetType(ptype)
        If frmConfig.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim idx As Integer = cboAssetType.SelectedIndex
            ptype = frmConfig.PrimaryAssetObject
            cboAssetType.Items.Remove(ptype)
            cboAssetType.Items.Insert(idx, ptype)
            cboAssetType.SelectedItem = ptype
        End If
    End Sub

    ''' <summary>
    ''' Repaints the gradient background over the whole client area on every paint.
    ''' </summary>
    Private Sub frmAssetEntry_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
