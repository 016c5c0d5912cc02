''' <summary>
''' Modal options dialog that collects an end date, one cost center and a set of posting codes. The
''' constructor fills the cost center combo and the checked list of posting codes from the database
''' for mClientID, and can hide the end date. When OK is clicked, the date and the selected cost
''' center are copied into fields, which the caller reads through properties after the dialog
''' closes. The posting codes and check boxes are read straight from the controls instead.
''' </summary>
Public Class frmAgingbyPCOptionsSingleCC
    Dim mToDate As Date
    Dim mClientID As Integer
    Dim mCCID As Integer = 0
    Dim mCCName As String = "NONE"

    Public Sub New(ByVal iClientID As Integer, ByVal HideDate As Boolean, ByVal currentPCS As ArrayList)

        ' This call is required by the designer.
        Me.InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.
        mClientID = iClientID
        dtpTo.Visible = True
        lblBottom.Visible = True

        ' The first day of the current month minus one day is the last day of the previous month.
        ' For example, on 15 March this gives 28 or 29 February, which becomes the default end
        ' date.
        Dim dLastDay As Date = New Date(Date.Today.Year, Date.Today.Month, 1).AddDays(-1)

        dtpTo.Value = dLastDay


        ' An empty list is treated like Nothing, so LoadPostingCodes starts with every code
        ' checked rather than none.
        If (Not currentPCS Is Nothing) AndAlso (currentPCS.Count = 0) Then
            currentPCS = Nothing
        End If
        ' Both loaders use mClientID, so they must run after it is assigned above.
        LoadCostCenters()
        LoadPostingCodes(currentPCS)

        chkShowPostingCodeSummary.Visible = True

        If HideDate = True Then
            lblBottom.Visible = False
            dtpTo.Visible = False
            ' With the date hidden, the list grows by 30 pixels and moves up into the date
            ' picker's space, and its caption is kept 2 pixels above it.
            With clbPostingCodes
                .Height = .Height + 30
            End With
            clbPostingCodes.Top = dtpTo.Bottom
            Label1.Top = clbPostingCodes.Top - 2 - Label1.Height
        End If

    End Sub

    ''' <summary>
    ''' This holds a chosen value only after OK has been clicked; until then it is the default Date.
    ''' </summary>
    ReadOnly Property ToDate As Date
        Get
            Return mToDate
        End Get
    End Property
    Private Sub LoadCostCenters()
        Try
            Dim ds As New DataSet
            Dim sError As String = ""
            Dim Params As New ArrayList

            ' Added before the load, so it is present even if the load fails. ID 0 / "NONE" means
            ' no cost center and is the default choice.
            Dim oObj = New SharedObjects.ComboObj(0, "NONE")
            cmbCostCenter.Items.Add(oObj)
            cmbCostCenter.SelectedIndex = 0

            Params.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mClientID, 1, True), "@ClientID", ParameterDirection.Input, 0))

            ' On failure the user sees the error and the combo keeps only the NONE entry.
            If Not Globals.DT.ExecuteSPFill("[LoadCostCenters]", Params.ToArray(GetType(OleDb.OleDbParameter)), "CC", ds, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            For Each dr As DataRow In ds.Tables("CC").Rows
                ' Each entry shows "number - name" and carries the cost center ID.
                oObj = New SharedObjects.ComboObj(xNullFunctions.iNull(dr("CostCenterID"), 0, True), xNullFunctions.sNull(dr("CostCenterNumber"), 0, True) & " - " & xNullFunctions.sNull(dr("CostCenterName"), 0, True))
                cmbCostCenter.Items.Add(oObj)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
        End Try

    End Sub
    ReadOnly Property SelectedPostingCodes As ArrayList
        Get
            Dim arPostingCodes As New ArrayList
            Return clbPostingCodes.CheckedItems()
        End Get

    End Property

    ''' <summary>
    ''' This stays at 0 and "NONE" until OK copies the combo selection in, and OK overwrites any
    ''' value set from outside.
    ''' </summary>
    Property SelectedCostCenterID As Integer
        Get
            Return mCCID
        End Get
        Set(ByVal value As Integer)
            mCCID = value
        End Set
    End Property
    Property SelectedCostCenterName As String
        Get
            Return mCCName
        End Get
        Set(ByVal value As String)
            mCCName = value
        End Set
    End Property


    ReadOnly Property ShowCounts As Boolean
        Get
            Return chkShowCounts.Checked
        End Get

    End Property
    Property ShowPostingCodeSummary As Boolean
        Get
            Return chkShowPostingCodeSummary.Checked
        End Get
        Set(ByVal value As Boolean)
            chkShowPostingCodeSummary.Checked = value
        End Set

    End Property
    Private Sub LoadPostingCodes(ByVal arCurrentPCS As ArrayList)
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC LoadPostingCodes " & xNullFunctions.iNull(mClientID, 1, True) 'Notice 1 for old platform.

        If Not Globals.DT.SelectFill(sSQL, "PC", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Only rows with Type = 0 are listed. With no current list every code starts checked;
        ' otherwise only codes whose ID appears in arCurrentPCS start checked.
        For Each dr As DataRow In ds.Tables("PC").Select("Type = 0")
            Dim oObj = New SharedObjects.ComboObj(xNullFunctions.iNull(dr("PostingCodeID"), 0, True), xNullFunctions.sNull(dr("PostingCode"), 0, True))
            If Not arCurrentPCS Is Nothing Then
                If arCurrentPCS.Contains(oObj.ID) Then
                    clbPostingCodes.Items.Add(oObj, True)
                Else
                    clbPostingCodes.Items.Add(oObj, False)
                End If
            Else
                clbPostingCodes.Items.Add(oObj, True)
            End If

        Next

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        mToDate = dtpTo.Value
        ' Moving the time to 23:59:59 makes the end date cover that whole day, so 28 Feb 00:00
        ' becomes 28 Feb 23:59:59.
        mToDate = New Date(mToDate.Year, mToDate.Month, mToDate.Day, 23, 59, 59)
        ' SelectedIndex was set to 0 during loading, so an item is selected here. Setting
        ' DialogResult then closes the modal dialog.
        Me.mCCID = CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).ID
        Me.mCCName = CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub SetAllCheckState(ByVal Checked As Boolean)

        For intCurrentIndex As Integer = 0 To clbPostingCodes.Items.Count - 1
            clbPostingCodes.SetItemChecked(intCurrentIndex, Checked)
        Next

    End Sub
    ''' <summary>
    ''' A gradient is painted over the whole client area on every paint.
    ''' </summary>
    Private Sub frmAgingbyPCOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' This box acts like a button: any change checks every code and forces the box back to
    ''' checked.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        SetAllCheckState(True)
        chkCheckAll.Checked = True
    End Sub

    ''' <summary>
    ''' This mirrors chkCheckAll: any change unchecks every code and leaves the box unchecked.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        SetAllCheckState(False)
        chkUncheckAll.Checked = False
    End Sub
End Class
