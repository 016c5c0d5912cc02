' Shows a report-options dialog that collects a date range and one cost center for a given client.
' The constructor presets the range to the previous calendar month and fills the cost center list
' from a stored procedure. OK copies the choices into read-only properties and closes with
' DialogResult.OK. Until then the properties keep their defaults, so callers should read them only
' after OK.
Imports ControlsLib
Imports SharedObjects
Imports CaliberData
Imports AlmeVo

Public Class frmReportOptionsTwoDatesAndSingleCC

#Region "Properties"

    Private mToDate As Date
    Private mFromDate As Date
    Private mCCID As Integer = 0
    Private mCCName As String = ""
    Private mClientID As Integer = 0


    Public ReadOnly Property FromDate() As Date
        Get
            Return mFromDate
        End Get
    End Property

    Public ReadOnly Property ToDate() As Date
        Get
            Return mToDate
        End Get
    End Property

    Public ReadOnly Property SelectedCostCenterID() As Integer
        Get
            Return mCCID
        End Get
    End Property


    Public ReadOnly Property SelectedCostCenterName() As String
        Get
            Return mCCName
        End Get
    End Property

#End Region

#Region "Constructors"

    Public Sub New(ByVal iClientID As Integer)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        lblTop.Text = "Period End Date"
        dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)
        ' Start of the previous month, at midnight.
        dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMonths(-1)
        ' The first of this month minus one minute gives the last minute of the previous month.
        dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)
        mClientID = iClientID
        LoadCostCenters()
    End Sub

#End Region

#Region "Methods"

    Private Sub LoadCostCenters()
        Try
            Dim skip As Boolean = False
            Dim ds As New DataSet
            Dim sSQL As String = ""

            Dim al As New ArrayList
            Dim pc As OleDb.OleDbParameter
            pc = BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mClientID), "@ClientID")
            al.Add(pc)

            ' On failure sSQL holds the message shown, and the skip flag keeps the empty table
            ' from being read.
            If Not Globals.DT.ExecuteSPFill("[LoadCostCenters]", CType(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "CC", ds, sSQL) Then
                MsgBox(sSQL, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                skip = True
            End If

            Dim cbObj As ComboObj

            ' The ID 0 "NONE" entry is added first and selected, so a selection exists even when
            ' loading fails.
            cbObj = New ComboObj(0, "NONE")
            cmbCostCenter.Items.Add(cbObj)
            cmbCostCenter.SelectedIndex = 0

            If skip = False Then
                For Each dr As DataRow In ds.Tables("CC").Rows
                    ' Display text is the number and name joined by " - ".
                    cbObj = New ComboObj(xNullFunctions.iNull(dr("CostCenterID")),
                                          xNullFunctions.sNull(dr("CostCenterNumber")) & " - " & xNullFunctions.sNull(dr("CostCenterName")))
                    cmbCostCenter.Items.Add(cbObj)

                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        mFromDate = dtpFrom.Value
        ' Time is cut to midnight so the whole start day is included.
        mFromDate = New Date(mFromDate.Year, mFromDate.Month, mFromDate.Day, 0, 0, 0)

        mToDate = dtpTo.Value
        ' Set to 23:59:59 so the whole end day is included.
        mToDate = New Date(mToDate.Year, mToDate.Month, mToDate.Day, 23, 59, 59)

        ' An ID of 0 means the "NONE" entry was chosen.
        mCCID = CType(cmbCostCenter.SelectedItem, ComboObj).ID
        mCCName = CType(cmbCostCenter.SelectedItem, ComboObj).Text
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

#End Region

End Class
