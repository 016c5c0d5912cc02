''' <summary>
''' A dialog that collects the options for an AP aging report: a cutoff date, which invoice date
''' field to age by, and an optional filter of cost centers. The constructor fills the date type
''' combo and loads the client's cost centers into a checked list, all of them checked. The caller
''' reads the choices through the public properties after the dialog closes. ToDate and DateType are
''' filled only in the OK handler, so they hold their default values unless OK was pressed.
''' CostCenters, ByCostCenter and PageBreakByCostCenter read the controls directly.
''' </summary>
Public Class frmAPAgingReportOptions
    Private mToDate As DateTime
    Private mDateType As AlmeVo.Enums.APAgingDateType
    Private mClientID As Integer = 0

    Public Sub New(ByVal bHideDates As Boolean, ByVal type As AlmeVo.Enums.APAgingDateType, ByVal iClientID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        ' The default cutoff is the last minute of the previous month: for a day in March, the 1st
        ' of March at 00:00 minus one minute gives 23:59 on the last day of February.
        dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)

        ' The item IDs 0 to 3 match their list positions. This lets the passed enum be used as
        ' SelectedIndex and lets OK turn the selected ID back into the enum.
        cmbDateTypes.Items.Add(New SharedObjects.ComboObj(0, "Due Date"))
        cmbDateTypes.Items.Add(New SharedObjects.ComboObj(1, "Invoice Date"))
        cmbDateTypes.Items.Add(New SharedObjects.ComboObj(2, "Post to GL Date"))
        cmbDateTypes.Items.Add(New SharedObjects.ComboObj(3, "Ready to Pay Date"))

        ' The type must be 0 to 3; any other value makes SelectedIndex throw.
        cmbDateTypes.SelectedIndex = type

        If bHideDates Then
            lblBottom.Visible = False
            dtpTo.Visible = False
            ' When the date picker is hidden, the date type combo and Label1 move up into the
            ' space left by dtpTo and lblBottom.
            cmbDateTypes.Top = dtpTo.Top
            Label1.Top = lblBottom.Top
        End If

        mClientID = iClientID

        LoadCostCenters(iClientID)

        'Check/Uncheck to filter & set pnlCostCenter to enabled/disabled
        chkCostCenters.Checked = True
        ' Setting Checked to True and then to False makes CheckedChanged run at least once. This
        ' leaves pnlCostCenter disabled whatever state the designer gave the checkbox.
        chkCostCenters.Checked = False

    End Sub
    Private Sub LoadCostCenters(ByVal clntID As Integer)
        Dim DS As DataSet
        Dim strError As String
        Dim sSQL As String

        Try

            DS = New DataSet
            strError = ""
            sSQL = ""

            ' The client ID, passed through iNull with 1 as its fallback, is joined into the
            ' stored procedure call text.
            sSQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(clntID, 1, True)

            ' If the query fails, the error is shown and the method returns before anything is
            ' added, so the list stays empty.
            If Not Globals.DT.SelectFill(sSQL, "CC", DS, strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            Dim CostCenters As New ArrayList
            ' A NONE entry with ID 0 is always added first and checked, so it sits at index 0
            ' ahead of the real cost centers.
            Dim comboCostCenter As New SharedObjects.ComboObj(0, "NONE")

            'check for none cost centers collection 

            If CostCenters IsNot Nothing Then
                If CostCenters.Contains(0) Then
                    clbCostCenters.Items.Add(comboCostCenter, True)
                Else
                    clbCostCenters.Items.Add(comboCostCenter, True)
                End If
            Else
                clbCostCenters.Items.Add(comboCostCenter, True)
            End If

            'Check all of the cost centers for a user
            For Each row As DataRow In DS.Tables("CC").Rows
                ' Each row becomes an item whose ID is CostCenterID and whose text is "number -
                ' name". Every item is added already checked.
                Dim tempCC As New SharedObjects.ComboObj(CInt(AlmeVo.xNullFunctions.iNull(row("CostCenterID"), 0, True)), AlmeVo.xNullFunctions.sNull(row("CostCenterNumber"), 0, True) & " - " & AlmeVo.xNullFunctions.sNull(row("CostCenterName"), 0, True))

                If CostCenters IsNot Nothing Then
                    If CostCenters.Contains(tempCC.ID) Then
                        clbCostCenters.Items.Add(tempCC, True)
                    Else
                        clbCostCenters.Items.Add(tempCC, True)
                    End If
                Else
                    clbCostCenters.Items.Add(tempCC, True)
                End If
            Next row

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' The getter builds new ComboObj copies of the checked items, so changing the returned list
    ''' does not touch the list box items.
    ''' </summary>
    Public Property CostCenters() As ArrayList
        Get
            Dim newArrayList As New ArrayList

            For Each item As SharedObjects.ComboObj In clbCostCenters.CheckedItems
                newArrayList.Add(New SharedObjects.ComboObj(item.ID, item.Text))
            Next

            Return newArrayList
        End Get

        Set(ByVal value As ArrayList)
            ' Each list item is checked only if some entry in value has the same ID; all other
            ' items are unchecked. An empty list unchecks everything, and passing Nothing throws
            ' when the inner loop runs.
            For Each itm As SharedObjects.ComboObj In clbCostCenters.Items
                Dim found As Boolean = False

                For Each item As SharedObjects.ComboObj In value
                    If itm.ID = item.ID Then
                        found = True
                        Exit For
                    End If
                Next

                If found Then
                    clbCostCenters.SetItemChecked(clbCostCenters.Items.IndexOf(itm), True)
                Else
                    clbCostCenters.SetItemChecked(clbCostCenters.Items.IndexOf(itm), False)
                End If
            Next
        End Set
    End Property
    Public Property ByCostCenter() As Boolean
        Get
            Return chkCostCenters.Checked
        End Get
        Set(ByVal value As Boolean)
            chkCostCenters.Checked = value
        End Set
    End Property
    Public Property PageBreakByCostCenter() As Boolean
        Get
            Return chkPageBreak.Checked
        End Get
        Set(ByVal value As Boolean)
            chkPageBreak.Checked = value
        End Set
    End Property
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        mToDate = dtpTo.Value
        ' The picked day is widened to 23:59:59, so invoices dated at any time on the cutoff day
        ' are included.
        mToDate = New DateTime(mToDate.Year, mToDate.Month, mToDate.Day, 23, 59, 59)
        ' The selected item's ID, 0 to 3, is cast straight to the enum, which relies on the IDs
        ' given in the constructor.
        mDateType = CType(CType(cmbDateTypes.SelectedItem, SharedObjects.ComboObj).ID, AlmeVo.Enums.APAgingDateType)
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Set only by btnOK_Click; before OK it holds the default DateTime.
    ''' </summary>
    Public ReadOnly Property ToDate() As DateTime
        Get
            Return mToDate
        End Get
    End Property
    Public ReadOnly Property DateType() As AlmeVo.Enums.APAgingDateType
        Get
            Return mDateType
        End Get
    End Property
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmAPAgingReportOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
    Private Sub btnCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Checks each item by its index, including the NONE entry.
        For j As Integer = 0 To clbCostCenters.Items.Count - 1
            clbCostCenters.SetItemChecked(j, True)
        Next
    End Sub
    Private Sub btnUncheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For j As Integer = 0 To clbCostCenters.Items.Count - 1
            clbCostCenters.SetItemChecked(j, False)
        Next
    End Sub
    Private Sub chkCostCenters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCostCenters.CheckedChanged
        ' The cost center panel can only be used while filtering by cost center is turned on.
        If chkCostCenters.Checked Then
            pnlCostCenter.Enabled = True
        Else
            pnlCostCenter.Enabled = False
        End If

    End Sub

    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        clbCostCenters.CheckAll()
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        clbCostCenters.UnCheckAll()
        chkUncheckAll.Checked = False
    End Sub
End Class
