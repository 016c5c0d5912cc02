''' <summary>
''' Dialog that collects report options for one client: a period end date, a flag for page breaks by
''' cost center, and a set of checked cost centers. The constructor sets defaults, hides controls
''' the caller does not want and fills the checked list from a stored procedure through
''' LoadCostCenters. While the user ticks boxes, the ItemCheck handler keeps mCostCenters in step
''' with the list. OK turns the picked day into an end-of-day AsOfDate, and callers read AsOfDate,
''' CostCenters and PageBreakByCostCenter after the dialog returns.
''' </summary>
Public Class frmReportOptionsCCAndDate
    ' private data objects
    Private mClientID As Integer

    ''' <summary>
    ''' Set only when OK is clicked; until then it holds the default Date value.
    ''' </summary>
    Private mAsOfDate As Date
    ''' <summary>
    ''' Starts empty from the constructor; the ItemCheck handler adds and removes ComboObj items, so
    ''' callers get the entries ticked since the form opened.
    ''' </summary>
    Private mCostCenters As ArrayList

    '**********************************************************************************************
    '   NAME:           AsOfDate
    '
    '   DESCRIPTION:    this is a readonly property 
    '
    '**********************************************************************************************
    Public ReadOnly Property AsOfDate() As Date
        Get
            AsOfDate = mAsOfDate
        End Get
    End Property

    ''' <summary>
    ''' Backed directly by the checkbox, so it reads and writes live control state rather than a
    ''' stored field.
    ''' </summary>
    Public Property PageBreakByCostCenter() As Boolean
        Get
            PageBreakByCostCenter = chkCC.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkCC.Checked = Value
        End Set
    End Property

    Public Property CostCenters() As ArrayList
        Get
            CostCenters = mCostCenters
        End Get
        Set(ByVal Value As ArrayList)
            mCostCenters = Value
        End Set
    End Property
    '**********************************************************************************************
    '   NAME:           Sub New
    '
    '   DESCRIPTION:    this is the constructor of the object
    '
    '**********************************************************************************************
    Public Sub New( _
    ByVal iClientID As Integer,
    ByVal showCC As Boolean,
    ByVal bShowDAte As Boolean,
    Optional ByVal bShowCountsCheckbox As Boolean = False)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Adding this initial condition below so the form can load gracefully
        lblTop.Text = "Period End Date"
        ' Midnight on the first of this month minus one minute gives the last day of the previous
        ' month at 23:59; in mid-March it shows the end of February at 23:59.
        dtpFrom.Value = New Date(DateTime.Today.Year, DateTime.Today.Month, 1, 0, 0, 0).AddMinutes(-1)

        chkCC.Visible = showCC

        If Not bShowDAte Then
            lblTop.Visible = False
            dtpFrom.Visible = False
            ' With the date hidden, the checkbox takes the label's place so no gap is left at the
            ' top.
            chkCC.Location = lblTop.Location
        End If

        mClientID = iClientID

        mCostCenters = New ArrayList()
        ' The list passed is empty, not Nothing, so every entry, NONE included, starts unchecked.
        LoadCostCenters(mCostCenters)
    End Sub
    Private Sub LoadCostCenters(ByVal arCCIDS As ArrayList)
        Try
            Dim dsCC As New DataSet
            Dim sSQL As String = "", sErrMsg As String = ""
            Dim DrowCC As DataRow
            Dim sTempCC As SharedObjects.ComboObj
            sSQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(mClientID)
            If Not Globals.DT.SelectFill(sSQL, "CC", dsCC, sErrMsg) Then
                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else
                ' When the query succeeds, a NONE entry with ID 0 heads the list; it is checked
                ' when the list holds 0 or is Nothing.
                sTempCC = New SharedObjects.ComboObj(0, "NONE")

                If Not arCCIDS Is Nothing Then

                    If arCCIDS.Contains(0) Then
                        clbCostCenters.Items.Add(sTempCC, True)
                    Else
                        clbCostCenters.Items.Add(sTempCC, False)
                    End If
                Else
                    clbCostCenters.Items.Add(sTempCC, True)
                End If

                For Each DrowCC In dsCC.Tables("CC").Rows
                    sTempCC = New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(DrowCC("CostCenterID")),
                        AlmeVo.xNullFunctions.sNull(DrowCC("CostCenterNumber")) & " - " & AlmeVo.xNullFunctions.sNull(DrowCC("CostCenterName")))

                    ' A Nothing list checks every entry.
                    If Not arCCIDS Is Nothing Then
                        ' If cost center is in the cc arraylist - the cb should be checked
                        ' If cc arraylist is nothing all cbs are checked
                        If arCCIDS.Contains(sTempCC.ID) Then
                            clbCostCenters.Items.Add(sTempCC, True)
                        Else
                            clbCostCenters.Items.Add(sTempCC, False)
                        End If
                    Else
                        clbCostCenters.Items.Add(sTempCC, True)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any failure shows the message and leaves the list with whatever items were added so
            ' far.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try
    End Sub
    '**********************************************************************************************
    '   NAME:           btnOK_Click
    '
    '   DESCRIPTION:    this is the click event of the ok button
    '
    '**********************************************************************************************
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        mAsOfDate = dtpFrom.Value
        ' The time is forced to 23:59:59 so the as-of date covers the whole chosen day; a picked
        ' date of Feb 28 at 23:59 becomes Feb 28 at 23:59:59. This replaces the assignment above.
        mAsOfDate = New Date(dtpFrom.Value.Year, dtpFrom.Value.Month, dtpFrom.Value.Day, 23, 59, 59)

        ' Setting DialogResult closes the modal form and hands OK back to ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub frmReportOptionsCC_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repaints the gradient background over the whole client area on each paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub


    Private Sub clbCostCenters_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbCostCenters.ItemCheck
        Dim sTempCC As SharedObjects.ComboObj

        If mCostCenters Is Nothing Then
            mCostCenters = New ArrayList
        End If

        ' The item's Value is the ComboObj added in LoadCostCenters; TryCast yields Nothing if it
        ' holds another type.
        sTempCC = TryCast(DirectCast(Me.clbCostCenters.Items(e.Index), DevExpress.XtraEditors.Controls.ListBoxItem).Value, SharedObjects.ComboObj)
        If e.State = CheckState.Checked Then
            ' e.State is the new state. Duplicates are not prevented, and Remove drops only the
            ' first matching entry.
            mCostCenters.Add(sTempCC)
        Else
            mCostCenters.Remove(sTempCC)
        End If
    End Sub

    Private Sub cbCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles cbCheckAll.CheckedChanged
        clbCostCenters.CheckAll()
        ' Forcing Checked back to True keeps the box checked after any click, so it acts like a
        ' button; the reset raises CheckedChanged once more and runs CheckAll again.
        cbCheckAll.Checked = True
    End Sub

    Private Sub cbUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles cbUncheckAll.CheckedChanged
        clbCostCenters.UnCheckAll()
        ' Same pattern in reverse: the box always ends unchecked after each click.
        cbUncheckAll.Checked = False
    End Sub
End Class
