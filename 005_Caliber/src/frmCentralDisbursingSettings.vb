''' <summary>
''' Edits the global central disbursing settings. The constructor fills the check-layout and signer
''' lists, then copies each stored setting into its control. The save handler validates, copies the
''' controls back into the same global object and persists them through its Save call.
''' LoadCheckSettings must run before any selection is restored, because it fills cboCheckSettings
''' and, through LoadSigners, both signer combos. The caller learns the outcome from DialogResult:
''' OK only after a successful save, and Cancel from the cancel button.
''' </summary>
Public Class frmCentralDisbursingSettings
    Sub New()

        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        'Init
        LoadCheckSettings()
        txtOfficialAddress1.Text = Globals.CentralDisbursingSettings.Address1
        txtOfficialAddress2.Text = Globals.CentralDisbursingSettings.Address2
        txtCheckName.Text = Globals.CentralDisbursingSettings.CheckName
        txtOfficialCity.Text = Globals.CentralDisbursingSettings.City
        txtOfficialCountry.Text = Globals.CentralDisbursingSettings.Country
        txtOfficialState.Text = Globals.CentralDisbursingSettings.State
        txtOfficialZip.Text = Globals.CentralDisbursingSettings.Zip
        rMaster.Checked = Globals.CentralDisbursingSettings.UseDefaultCheckLayout
        ' Both radio buttons come from one flag, so exactly one ends up checked; a change to
        ' rSelect raises its CheckedChanged handler, which enables the layout combo to match.
        rSelect.Checked = Not Globals.CentralDisbursingSettings.UseDefaultCheckLayout
        txtTaxIDNumber.Text = Globals.CentralDisbursingSettings.TaxIDNumber
        txtStateTaxID.Text = Globals.CentralDisbursingSettings.StateTaxID

        txtPhone.Text = Globals.CentralDisbursingSettings.PhoneNumber

        ' With the default layout, the combo keeps whatever LoadCheckSettings picked (the
        ' IsDefault row or the first row). If no item matches the stored ID, that earlier pick
        ' also stays.
        If Not rMaster.Checked Then
            ' There is no Exit For here, so if two items share the stored ID, the last match stays
            ' selected.
            For Each item As Common_Objects.CheckSetting In cboCheckSettings.Items
                If item.CheckSettingID = Globals.CentralDisbursingSettings.CheckLayoutID Then
                    cboCheckSettings.SelectedItem = item
                End If
            Next
        End If
        ' A stored ID of 0 matches the "NONE" entry that LoadSigners puts first; with no match at
        ' all, the combo is left without a selection.
        For Each letter As SharedObjects.ComboObj In cmbFirstSigner.Properties.Items
            If letter.ID = Globals.CentralDisbursingSettings.FirstSignerID Then
                cmbFirstSigner.SelectedItem = letter
                Exit For
            End If
        Next
        For Each letter As SharedObjects.ComboObj In cmbSecondSigner.Properties.Items
            If letter.ID = Globals.CentralDisbursingSettings.SecondSignerID Then
                cmbSecondSigner.SelectedItem = letter
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clears and refills the layout combo from the LoadCheckSettings procedure and preselects the
    ''' default layout, then loads the signers.
    ''' </summary>
    Private Sub LoadCheckSettings()
        Dim ds As New DataSet
        Dim strErrMsg As String = ""
        Dim dchecksetting As Common_Objects.CheckSetting = Nothing
        Dim strSQL As String = ""

        cboCheckSettings.Items.Clear()
        strSQL = "EXEC LoadCheckSettings"
        DT.SelectFill(strSQL, "CS", ds, strErrMsg)
        ' When the query fails there is no "CS" table, so an empty one is added. The loop then
        ' runs zero times and the combo stays empty instead of throwing.
        If ds.Tables("CS") Is Nothing Then
            MsgBox(strErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            ds.Tables.Add("CS")
        End If
        For Each datarow As DataRow In ds.Tables("CS").Rows
            Dim mCheckSetting As New Common_Objects.CheckSetting(datarow, DT)
            cboCheckSettings.Items.Add(mCheckSetting)
            ' If several rows are flagged as default, the last one wins.
            If mCheckSetting.IsDefault Then
                dchecksetting = mCheckSetting
            End If
        Next
        ' Falls back to the first layout; with an empty list, nothing is selected, and saving with
        ' rSelect checked is then refused.
        If dchecksetting Is Nothing Then
            If cboCheckSettings.Items.Count > 0 Then
                cboCheckSettings.SelectedIndex = 0
            End If
        Else
            cboCheckSettings.SelectedItem = dchecksetting
        End If
        ' Runs even after a failed layout query, so the signer lists still load.
        LoadSigners()
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Try
            ' Length is measured after trimming, so " NY " passes, and the trimmed text is what
            ' gets stored.
            If txtOfficialState.Text.Trim.Length > 2 Then
                ' Only 2 chars allowed for state entry
                MsgBox("The state entry is limited to 2 characters.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                txtOfficialState.Focus()
                Return
            End If
            If rSelect.Checked And cboCheckSettings.SelectedItem Is Nothing Then
                MsgBox("You have designated to use a specific check layout, but have not selected a layout.  Save cannot continue.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return
            End If
            Globals.CentralDisbursingSettings.Address1 = txtOfficialAddress1.Text
            Globals.CentralDisbursingSettings.Address2 = txtOfficialAddress2.Text
            Globals.CentralDisbursingSettings.CheckName = txtCheckName.Text
            Globals.CentralDisbursingSettings.City = txtOfficialCity.Text
            Globals.CentralDisbursingSettings.Country = txtOfficialCountry.Text
            ' Only the state is stored trimmed; the other fields are stored exactly as typed.
            Globals.CentralDisbursingSettings.State = txtOfficialState.Text.Trim
            Globals.CentralDisbursingSettings.Zip = txtOfficialZip.Text
            Globals.CentralDisbursingSettings.UseDefaultCheckLayout = rMaster.Checked
            Globals.CentralDisbursingSettings.TaxIDNumber = txtTaxIDNumber.Text
            Globals.CentralDisbursingSettings.StateTaxID = txtStateTaxID.Text
            Globals.CentralDisbursingSettings.PhoneNumber = txtPhone.Text
            Globals.CentralDisbursingSettings.FirstSignerID = CType(cmbFirstSigner.SelectedItem, SharedObjects.ComboObj).ID
            Globals.CentralDisbursingSettings.SecondSignerID = CType(cmbSecondSigner.SelectedItem, SharedObjects.ComboObj).ID
            ' When nothing is selected, for example with the default layout and an empty list, the
            ' previously stored CheckLayoutID is kept.
            If cboCheckSettings.SelectedItem IsNot Nothing Then
                Globals.CentralDisbursingSettings.CheckLayoutID = CType(cboCheckSettings.SelectedItem, Common_Objects.CheckSetting).CheckSettingID
            End If
            Dim errorMsg As String = ""

            ' The global object already holds the edited values when Save runs; a failure only
            ' shows the message and keeps the form open.
            If Not Globals.CentralDisbursingSettings.Save(errorMsg) Then
                MsgBox(errorMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End Try

        ' Reached only when no check returned early and no exception was caught.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Only enables or disables the layout combo; the stored choice is decided at save time from
    ''' rMaster.
    ''' </summary>
    Private Sub rSelect_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rSelect.CheckedChanged
        If rSelect.Checked Then
            cboCheckSettings.Enabled = True
        Else
            cboCheckSettings.Enabled = False
        End If
    End Sub

    Private Sub frmCentralDisbursingSettings_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        '************Do First
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
    Private Sub LoadSigners()
        Try
            Dim ds As New DataSet
            ' Builds a one-element parameter array holding a single integer input, @ClientID, with
            ' the value 0.
            Dim mParams() As System.Data.OleDb.OleDbParameter = New ArrayList _
                (New System.Data.OleDb.OleDbParameter() _
                 {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, -1, "@ClientID", ParameterDirection.Input, 0)}).ToArray(GetType(OleDb.OleDbParameter))
            Dim strError As String = ""

            If Not DT.ExecuteSPFill("[LoadSigners]", mParams, "Signers", ds, strError) Then
                MsgBox(strError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return
            End If

            ' One shared object is added to both combos first, so ID 0 stands for no signer in
            ' either list.
            Dim obj As SharedObjects.ComboObj = New SharedObjects.ComboObj(0, "NONE")
            cmbFirstSigner.Properties.Items.Add(obj)
            cmbSecondSigner.Properties.Items.Add(obj)

            For Each drow As DataRow In ds.Tables("Signers").Rows
                ' Each signer row becomes one object that is added to both combos, so both lists
                ' hold the same entries in the same order.
                obj = New SharedObjects.ComboObj(CInt(AlmeVo.xNullFunctions.iNull(drow("SignerID"), 0, True)), AlmeVo.xNullFunctions.sNull(drow("Signer"), 0, True))
                cmbFirstSigner.Properties.Items.Add(obj)
                cmbSecondSigner.Properties.Items.Add(obj)
            Next
        Catch ex As Exception
            ' An exception thrown partway through leaves the signer lists partly filled.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
End Class
