' Sets up a delinquency-entry form whose grid gets a blank manual-entry row, with client name and
' code choices filled from active clients. The constructor fills mDSDel with three reference
' tables, DP, DS and DO, and stops with an exception at the first stored-procedure error. On Load
' the form sets its button images and turns on the grid's new-row placeholder. It then fills that
' row through LoadManualRow, which loads the client list once through LoadClients, and finally
' calls LoadSettings. Each load step logs entry, any fault, and elapsed time through
' MethodTimeLogger.
Imports System.Reflection
Imports Common_Objects
Imports ControlsLib
Imports CaliberData
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports AlmeVo
Imports SharedObjects
Imports Common_Objects.Clients
Imports Common_Objects.Client

Partial Public Class FrmDelinquencyEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Private allowContextMenu As Boolean = True
    Private customContextMenu As Boolean = False
    Private captionBars As Boolean = True
    Private closeButtons As Boolean = False
    Private arClients As ArrayList = New ArrayList
    Private mARClientSettings As ArrayList = New ArrayList


    Private bBillingRecordLoading As Boolean = False
    Private arColumns As ArrayList = New ArrayList
    Private arOneTimeSourceIDs As New ArrayList
    Private CheckedValue As String = "þ"
    Private UncheckedValue As String = "¨"
    Private source As Integer = 0
    Private mTotal As Decimal = 0
    Private mTotalCount As Integer = 0
    Private mSortType As SortType = SortType.AccountNumber
    ''' <summary>
    ''' Holds today's date as a short date string, not a DateTime. LoadManualRow writes this value
    ''' into the manual row's delinquency date cell.
    ''' </summary>
    Private mLastDelDate As Object = System.DateTime.Today.ToShortDateString
    Private mLastTAcct As String = ""
    Private mLastProcess As String = ""
    Private mLastStage As String = ""
    Private mRunAutoApplication As Boolean = False
    Private theString As String = ""
    Private mMustMatch As Boolean = True
    Private ctrlDown As Boolean = False


    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        mDSDel = New DataSet
        Dim sError As String = ""

        ' All three calls fill separately named tables into the same dataset. Each call is checked
        ' right away, so a failure stops construction before later tables are loaded.
        Globals.DT.SelectFillDataset("EXEC [LoadAllClientDelinquencyProcessess]", "DP", mDSDel, sError)
        If Not String.IsNullOrEmpty(sError) Then Throw New Exception(sError)
        Globals.DT.SelectFillDataset("EXEC [LoadAllDelinquencyStages]", "DS", mDSDel, sError)
        If Not String.IsNullOrEmpty(sError) Then Throw New Exception(sError)
        Globals.DT.SelectFillDataset("EXEC [LoadAllClientDelinquencyOverrides]", "DO", mDSDel, sError)
        If Not String.IsNullOrEmpty(sError) Then Throw New Exception(sError)

    End Sub

    ''' <summary>
    ''' Reads and writes the backing field directly, with no checks on the value.
    ''' </summary>
    Public Property CurrentBillingRecordID1 As Integer
        Get
            Return Me.mCurBillingRecordID
        End Get
        Set(ByVal Value As Integer)
            Me.mCurBillingRecordID = Value
        End Set
    End Property

    Public Property CurrentClientID As Integer
        Get
            Return Me.mCurClientID
        End Get
        Set(ByVal Value As Integer)
            Me.mCurClientID = Value
        End Set
    End Property

    Private Sub frmBillingPreview_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            pbConfigure.Image = Me.ImageList2.Images(4)
            pbSort.Image = Me.ImageList1.Images(5)

            ' This must come before LoadManualRow, which takes the grid's last row to be the
            ' new-row placeholder. Without it the grid could have no rows, and the last-row index
            ' would be -1.
            dgMain.AllowUserToAddRows = True
            LoadManualRow()
            source = 0


            LoadSettings()
        Catch ex As Exception
            ' The fault is logged, and then Throw rethrows the same exception, so the original
            ' stack trace is kept. The Finally block still logs the elapsed time.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

#Region "  Load "
    Private Sub LoadManualRow()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Enter Account Delinquencies", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The last row is the placeholder row that users type new entries into.
            Dim dr As DataGridViewRow = dgMain.Rows(dgMain.Rows.Count - 1)

            ' These casts need both columns to be combo box columns, or the assignment fails at
            ' runtime.
            Dim cb As DataGridViewComboBoxCell = dr.Cells(colClientName.Index)
            Dim cbCode As DataGridViewComboBoxCell = dr.Cells(colClientCode.Index)

            ' The list is filled only once. Later calls reuse arClients and do not query the
            ' database again.
            If arClients.Count = 0 Then
                LoadClients()
            End If

            ' Clearing first stops duplicates when this method runs more than once. Names and
            ' codes are added in the same order, so a given index in each list refers to the same
            ' client.
            cb.Items.Clear()
            cbCode.Items.Clear()
            For Each c As Common_Objects.Client In arClients
                cb.Items.Add(c.Name)
                cbCode.Items.Add(c.Code)
            Next

            dr.Cells(colSelected.Index).Value = False
            dr.Cells(colManual.Index).Value = False

            ' The new row takes the stored default date, which starts as today.
            dr.Cells(colDelinquencyDate.Index).Value = mLastDelDate

            dr.Cells(colTransactions.Index).Value = ImageList1.Images(6)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub
    Private Sub LoadClients()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Enter Account Delinquencies", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim sError As String = ""
            Dim sSQL As String = ""
            sSQL = "EXEC LoadAllClients"
            Globals.DT.SelectFill(sSQL, "C", ds, sError)
            For Each dr As DataRow In ds.Tables("C").Rows
                Dim curClient As Common_Objects.Client
                ' Each client gets the current connection settings and the logged-in user's RefID.
                curClient = New Common_Objects.Client(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr.RefID)
                curClient.ClientID = iNull(dr("ClientID"),,)
                curClient.DivisionID = iNull(dr("DIvisionID"),,)
                curClient.Name = sNull(dr("ClientName"),,)
                curClient.Code = sNull(dr("ClientCode"),,)
                curClient.ARBasis = iNull(dr("ARBasis"),,)
                ' Inactive clients are left out, so they never appear in the name or code choices.
                If Not (bNull(dr("Inactive"),,)) Then
                    arClients.Add(curClient)
                End If

            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

#End Region '  Load 

End Class
