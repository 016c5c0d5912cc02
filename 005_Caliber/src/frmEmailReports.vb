' Shows the email reports stored for one report type and lets the user open one as an HTML report.
' The constructor fixes the report type, and LoadReport must then be called with a client name.
' That name drives LoadReportList, which runs a stored procedure, wraps each row in a report
' helper and binds the reports meant for that client to the grid. The View button or a
' double-click opens the focused row's HTML in a report viewer, and expanding a row tidies up the
' detail levels.
Imports System.Data.OleDb
Imports CaliberData
Imports CommonClasses
Imports CommonObjects
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Public Class frmEmailReports

#Region "Class Variables"
    ''' <summary>
    ''' The default is replaced by the constructor's argument, so it only matters before the
    ''' constructor finishes.
    ''' </summary>
    Private mReportType As EmailReportTypes = Enums.EmailReportTypes.EmailAlert
    Private mReportList As List(Of EmailAlertReportHelper) = Nothing
    ''' <summary>
    ''' Set by LoadReport before each load; it is the client that the report list is filtered
    ''' against.
    ''' </summary>
    Private ClientName As String = ""
#End Region

#Region "Properties"
#End Region

#Region "Methods"
    Public Sub New(ByVal eReportType As EmailReportTypes)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Icon = Favicon
        mReportType = eReportType
    End Sub
    Public Sub LoadReport(_clientName As String)
        ClientName = _clientName
        Dim erMsg As String = ""
        ' Failures only raise a message box, so the form stays usable with whatever the grid held
        ' before.
        If Not LoadReportList(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, gBrandName)
        End If
    End Sub
    Private Function LoadReportList(ByRef erMsg As String) As Boolean
        Try
            Dim hReportList As New List(Of EmailAlertReportHelper)
            Dim ds As New DataSet
            Dim ParamLst As New ArrayList
            ' Rebuilt on every load so reports from an earlier call do not pile up; hReportList
            ' holds only the filtered subset.
            mReportList = New List(Of EmailAlertReportHelper)

            ' The report type enum is sent as an integer so the procedure returns only that kind
            ' of report.
            paramLst.Add(BuildParam(OleDbType.Integer, mReportType, "@ReportType", ParameterDirection.Input))

            Dim p() As OleDbParameter = ParamLst.ToArray(GetType(OleDbParameter))
            ' On failure this returns False with erMsg as the fill call left it.
            If Not DT.ExecuteSPFill("[LoadEmailReports]", p, "Reports", ds, erMsg) Then
                Return False
            End If
            ' When no rows come back, the grid's data source is left as it was.
            If Not ds.Tables("Reports") Is Nothing AndAlso ds.Tables("Reports").Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables("Reports").Rows
                    Dim R = New EmailAlertReportHelper(dr)
                    mReportList.Add(R)
                Next
            End If
            'filter report list by which client each report is for, and copy applicable value into hreportlist.
            If mReportList.Count > 0 Then
                For Each R In mReportList
                    ' An empty client list means the report applies to every client. For example,
                    ' a list of "A" and "B" shows the report for client "B" but hides it for "C".
                    If R.ClientList.Count = 0 Or R.ClientList.Contains(ClientName) Then
                        hReportList.Add(R)
                    End If
                Next

                'Assign the gcMain datasource to the list of reports we got so we view them
                gcMain.DataSource = hReportList
                gvMain.BestFitColumns()
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    Private Function OpenReport(ByRef erMsg As String) As Boolean
        Try
            ' GetRow gives Nothing when no row is focused, so nothing opens and the call still
            ' reports success.
            Dim er = DirectCast((gvMain.GetRow(Me.gvMain.FocusedRowHandle)), EmailAlertReportHelper)

            If er IsNot Nothing Then
                Dim title As String = "Email Alert Results"
                ' Only the statement-email type gets its own title; every other type uses the
                ' alert title.
                If Me.mReportType = Enums.EmailReportTypes.StatementEmails Then
                    title = "Statement Email Report"
                End If
                ReportGenUtility.Functions.ShowReportViewer(New Reports.BasicHTMLReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), title, er.HTML), False)
            End If

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    Private Sub lstReports_DoubleClick(sender As Object, e As EventArgs)
        Dim erMsg As String = ""
        If Not OpenReport(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, gBrandName)
        End If
    End Sub
    ''' <summary>
    ''' Both the View button and a double-click on the grid open the focused report.
    ''' </summary>
    Private Sub btnView_Click(sender As Object, e As EventArgs) Handles btnView.Click, gcMain.DoubleClick
        Dim erMsg As String = ""
        If Not OpenReport(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, gBrandName)
        End If
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub
    Private Sub gvMain_MasterRowExpanded(sender As Object, e As CustomMasterRowEventArgs) Handles gvMain.MasterRowExpanded
        ' Every view is visited, including the main one, but only the three named detail levels
        ' are changed; each column named below must exist in that level's view.
        For i = 0 To gcMain.Views.Count - 1
            Dim s As GridView = DirectCast(gcMain.Views(i), GridView)
            Select Case s.LevelName
                Case "SuccessList"
                    s.Columns("Manager").VisibleIndex = -1
                    s.Columns("ErrorMessage").VisibleIndex = -1
                    s.Columns("Attempted").VisibleIndex = -1
                    s.Columns("ClientNameHTMLSafe").VisibleIndex = -1
                    s.Columns("ContactID").VisibleIndex = -1
                    s.Columns("Recipient").VisibleIndex = -1
                    s.Columns("Successful").VisibleIndex = -1
                    s.OptionsDetail.EnableMasterViewMode = False
                Case "FailureList"
                    s.Columns("Manager").VisibleIndex = -1
                    s.Columns("Attempted").VisibleIndex = -1
                    s.Columns("ClientNameHTMLSafe").VisibleIndex = -1
                    s.Columns("ContactID").VisibleIndex = -1
                    s.Columns("Recipient").VisibleIndex = -1
                    s.Columns("Successful").VisibleIndex = -1
                    s.OptionsDetail.EnableMasterViewMode = False
                Case "ClientList"
                    ' The client level has one unnamed column, so it is captioned by position.
                    s.Columns(0).Caption = "Client"
                    s.OptionsDetail.EnableMasterViewMode = False
            End Select
            s.BestFitColumns()
        Next
    End Sub
#End Region

End Class
