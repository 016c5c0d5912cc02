' A dialog for creating or editing a primary asset type: the user names it and ticks which of a
' fixed set of fields it shows. The constructor picks the working PrimaryAssetType, and LoadForm
' fills the grid with the rows for that primary type. For an already saved type, LoadForm then
' copies stored values into the rows by matching each row's Tag to a field type. The save handler
' writes ticked rows into the object's field list, saves it, and then deletes the database rows of
' unticked fields. After an OK result, callers read the edited object through PrimaryAssetObject.
Imports AlmeVo.Enums
Imports System.Drawing.Drawing2D
Imports SharedObjects

Public Class frmConfigureAssetType
    Private mPrimaryAssetType As AssetPrimaryTypes
    Private mPrimaryAsset As PrimaryAssetType

    Public Sub New(ptAssetType As PrimaryAssetType)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = Favicon

        mPrimaryAssetType = ptAssetType.AssetPrimaryType
        ' A negative ID means a new type, so a blank object is built carrying the same primary
        ' type. An ID of zero keeps the passed object, but LoadForm restores grid values only when
        ' the ID is above zero.
        If ptAssetType.ID < 0 Then
            mPrimaryAsset = New PrimaryAssetType
            mPrimaryAsset.AssetPrimaryType = mPrimaryAssetType
        Else
            mPrimaryAsset = ptAssetType
        End If

        LoadForm()
    End Sub

    Private Sub LoadForm()
        ' Every row starts unticked, in the order listed. A primary type not listed here gives an
        ' empty grid, so saving then changes only the name.
        Select Case mPrimaryAssetType
            Case AssetPrimaryTypes.Drawdown
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.StartDate, False, "Start Date", "Start Date"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.MaturityDate, False, "Maturity Date", "Maturity Date"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.GLAccount, False, "GL Account Link", "GL Account Link"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.InterestRate, False, "Interest Rate", "Interest Rate"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.Note, False, "Note", "Note"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.Description, False, "Description", "Description"))
            Case AssetPrimaryTypes.Fee
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.AmountBill, False, "Amount to Bill", "Amount to Bill"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.LinkedToUnit, False, "Link To Unit", "Link To Unit"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.Note, False, "Note", "Note"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.Description, False, "Description", "Description"))
            Case AssetPrimaryTypes.Unit
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.Note, False, "Note", "Note"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.Description, False, "Description", "Description"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.Quantity, False, "Quantity", "Quantity"))
            Case AssetPrimaryTypes.Collateral
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.ReplacementCost, False, "Replacement Cost", "Replacement Cost"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.LifeSpan, False, "Lifespan", "Lifespan"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.GLAccount, False, "GL Account Link", "GL Account Link"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.Expiration, False, "Expiration", "Expiration"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.RemainingTime, False, "Remaining Time", "Remaining Time"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.AllocationAmount, False, "Allocation Amount", "Allocation Amount"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.Note, False, "Note", "Note"))
                dgFields.Rows.Add(CreatedDGVR(AssetFieldTypes.Description, False, "Description", "Description"))
        End Select

        If mPrimaryAsset.ID > 0 Then
            txtAssetTypeName.Text = mPrimaryAsset.AssetTypeName
            For Each oDGVR As DataGridViewRow In dgFields.Rows
                For Each oAF As AssetField In mPrimaryAsset.AssetFields
                    ' The Tag holds the enum value set by CreatedDGVR. Exit For means only the
                    ' first stored field of a given type is applied.
                    If oAF.AssetFieldType = oDGVR.Tag Then
                        oDGVR.Cells(dgFields.Columns.IndexOf(colDisplayName)).Value = oAF.DisplayName
                        oDGVR.Cells(dgFields.Columns.IndexOf(colDisplay)).Value = oAF.Display
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' The values are taken by column position, so the grid's first three columns must be the tick,
    ''' the field name and the display name, in that order.
    ''' </summary>
    Private Function CreatedDGVR(AssetTypeField As AssetFieldTypes, bSelected As Boolean, sName As String, sDisplayName As String) As DataGridViewRow
        Dim oDGVR As DataGridViewRow
        oDGVR = New DataGridViewRow
        oDGVR.Tag = AssetTypeField
        oDGVR.CreateCells(dgFields, New Object() {bSelected, sName, sDisplayName})
        Return oDGVR
    End Function
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' A name of only spaces is rejected here, yet the untrimmed text is what gets stored.
        If txtAssetTypeName.Text.Trim = "" Then
            MsgBox("You must enter a name for this type before saving.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        mPrimaryAsset.AssetTypeName = txtAssetTypeName.Text
        Dim oNonSelected As New ArrayList
        For Each oDGVR As DataGridViewRow In dgFields.Rows
            Dim oAF As AssetField = Nothing
            ' The existing field for this row is found first, so that ticking updates it in place
            ' instead of adding a second entry of the same type.
            For Each oAFLooking As AssetField In mPrimaryAsset.AssetFields
                If oAFLooking.AssetFieldType = oDGVR.Tag Then
                    oAF = oAFLooking
                    Exit For
                End If
            Next
            ' Column 0 is read as the tick state.
            If xNullFunctions.bNull(oDGVR.Cells(0).Value, 0, True) Then
                If oAF Is Nothing Then oAF = New AssetField
                oAF.AssetFieldType = CType(oDGVR.Tag, Integer)
                oAF.Display = True
                oAF.DisplayName = xNullFunctions.sNull(oDGVR.Cells(dgFields.Columns.IndexOf(colDisplayName)).Value, 0, True)
                If mPrimaryAsset.AssetFields.Contains(oAF) = False Then
                    mPrimaryAsset.AssetFields.Add(oAF)
                End If
            Else
                ' Only fields already on the object produce a delete. The object stays in
                ' AssetFields in memory, and only its database row is removed.
                If oAF IsNot Nothing Then
                    oNonSelected.Add("DELETE FROM AssetTypeFields WHERE ParentAssetTypeID = " & xNullFunctions.iNull(mPrimaryAsset.ID, 1, True) & " AND AssetFieldType = " & xNullFunctions.iNull(oAF.AssetFieldType, 1, True))
                End If
            End If
        Next
        Dim sSQL As String = ""
        ' Save runs before any delete. On failure, sSQL holds the message, no deletes run and the
        ' dialog stays open.
        If mPrimaryAsset.Save(sSQL) = False Then
            MsgBox(sSQL, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        If oNonSelected.Count > 0 Then
            ' A failed delete is reported, but the dialog still closes with OK.
            If Globals.DT.ExecuteMultiple(oNonSelected, sSQL) = False Then
                MsgBox(sSQL, MsgBoxStyle.Exclamation, gBrandName)
            End If
        End If
        ' Setting DialogResult closes a modally shown form.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Exit Sub
    End Sub

    Public ReadOnly Property PrimaryAssetObject As PrimaryAssetType
        Get
            Return mPrimaryAsset
        End Get
    End Property

    Private Sub frmConfigureAssetType_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' The gradient is repainted on every Paint event, so it covers the whole client area after
        ' resizing.
        ThemeTools.PaintGradient(ClientRectangle, e)
    End Sub
End Class
