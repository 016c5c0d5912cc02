' Runs the client reports toolbox: toolbar buttons and a double-click on the reports grid either
' start the selected report through RunReportNow or open dialogs for defining, configuring,
' grouping and ordering reports. The define and configure dialogs are followed by a reload of
' dgMain. Links clicked inside a report are parsed into a drill-down report, which is run on its
' own BackgroundWorker wired to the form's bwReports handlers. A serializable settings object
' remembers whether to show the threading notice while such a report runs. The letter routine
' turns the current dataset into a vendor query.
Imports System.ComponentModel
Imports BelteLin
Imports CaliberData
Imports CommonClasses
Imports CommonObjects
Imports ControlsLib
Imports DevExpress.DataProcessing.InMemoryDataProcessor.GraphInternal
Imports DevExpress.Utils.Layout
Imports EO.Pdf
Imports AlmeVo
Imports Reports
Imports ReportGenUtility
Imports SharedObjects
Imports System.Drawing.Drawing2D
Imports System.Security.Policy

Partial Public Class frmReports

    Inherits Common_Objects.ToolboxBase

#Region " Member Variables "

#Region "Delegates and SubProcedures for asynchronous writes to grids and controls"

    ''' <summary>
    ''' Signatures for grid and progress-label operations; DEL_CreateDGRow takes the row ByRef so
    ''' the row it builds comes back to the caller.
    ''' </summary>
    Private Delegate Function Delegate_GetDGLocation(ByVal dg As DJDataGridView) As Point

    Private Delegate Function Delegate_GetDGSize(ByVal dg As DJDataGridView) As Size

    Private Delegate Sub Delegate_SetProgressProperties(ByVal lbl As DJProgressLabel)

    Private Delegate Sub DEL_ClearDGRows(ByVal dg As DJDataGridView)

    Private Delegate Sub DEL_CreateDGRow(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal obj() As Object)

    Private Delegate Sub DEL_AddDGRow(ByVal dg As DJDataGridView, ByVal dgvr As DJDataGridViewRow)

#End Region

#End Region

#Region "Form Settings"

    ''' <summary>
    ''' Marked Serializable because the instance is handed to SaveFormSettings to be persisted.
    ''' </summary>
    <Serializable>
    Private Class ReportToolboxSettings

        Inherits FormSettings

        ''' <summary>
        ''' Defaults to True, so the threading notice appears until the user dismisses it with
        ''' Abort.
        ''' </summary>
        Private mShowThreadingMessageBox As Boolean = True

        Public Property ShowThreadingMessageBox As Boolean
            Get
                Return mShowThreadingMessageBox
            End Get
            Set(value As Boolean)
                mShowThreadingMessageBox = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' DoEvents lets pending window messages be handled before SRV is brought to the front.
    ''' </summary>
    Private Sub BringViewerToFront()
        Try
            Application.DoEvents()
            SRV.BringToFront()
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Send Letter to Recipients"

    ''' <summary>
    ''' Builds one OR filter from the VendorID of every row in the first table of curDataset. For
    ''' example, rows yielding 5 and 9 give "VendorID = 5 OR VendorID = 9". Each matching vendor row
    ''' is then wrapped in a Vendor object.
    ''' </summary>
    Private Sub SendLetter_Click()

        Try
            Dim recipients As New ArrayList
            Dim vendors As String = ""
            Dim vendorDs As DataSet = New DataSet

            For Each rw As DataRow In curDataset.Tables(0).Rows
                If vendors = "" Then
                    vendors = "VendorID = " & iNull(rw.Item("VendorID"), 1, True)
                Else
                    vendors = vendors & " OR VendorID = " & iNull(rw.Item("VendorID"), 1, True)
                End If
            Next
            ' An empty table leaves the filter blank, so the user is told and no query with empty
            ' parentheses is sent.
            If vendors = "" Then
                MsgBox("There are no recipients for the chosen selections.", vbExclamation, "No Letter Recipients")
                Exit Sub
            End If
            ' The parentheses make IsDeleted = 0 apply to every OR term, not just the first.
            Dim sel As String = "SELECT * FROM Vendors WHERE IsDeleted = 0 AND (" & vendors & ")"
            Dim ErrString As String = ""
            ' On success the rows land in the "Vendors" table of vendorDs; on failure ErrString
            ' carries the message shown below.
            If DT.SelectFill(sel, "Vendors", vendorDs, ErrString) Then
                For Each rw As DataRow In vendorDs.Tables("Vendors").Rows
                    Dim v As New APClasses.Vendor(rw,
                                           DT.ConnectionString,
                                           DT.URL,
                                           DT.ConnectionType,
                                           gUsr.RefID)
                    recipients.Add(v)
                Next
                If recipients.Count > 0 Or 1 = 1 Then
                Else
                    gCore.CurrentDashboard.Cursor = Cursors.Default
                    System.Windows.Forms.Cursor.Show()
                    fMain.StatusText = ""
                    MsgBox("There are no recipients for the chosen selections.", vbExclamation, "No Letter Recipients")
                End If
            Else
                MsgBox(ErrString, vbExclamation, "Send Letter")
            End If
        Catch
            Throw
        End Try

    End Sub

#End Region

#Region "Links within reports"

    ''' <summary>
    ''' The link text is comma-separated, and its first part picks the report. For
    ''' "CaliberWebUsageDetails", parts 1 to 4 are the client id, current year, previous year and
    ''' report name. For example, "CaliberWebUsageDetails,7,…" gives clientId 7.
    ''' </summary>
    Private Sub Link_Clicked(url As String)

        Try
            Dim url_ary As String() = url.Split(",")
            ' The usage case reads five parts and converts three of them to Integer implicitly, so
            ' a shorter link or a non-numeric part throws and is rethrown.
            If url_ary.Length > 1 Then
                Dim rb As ReportBase = Nothing
                Select Case url_ary(0)
                    Case "CaliberWebUsageDetails"
                        Dim clientId As Integer = url_ary(1)
                        Dim currentYear As Integer = url_ary(2)
                        Dim previousYear As Integer = url_ary(3)
                        Dim reportName As String = url_ary(4)
                        rb = New CaliberWebUsageDetails(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), "Caliber Portal Usage Details Report", clientId, currentYear, previousYear, reportName)
                End Select

                ' An unrecognised first part leaves rb as Nothing, so nothing is started.
                If rb IsNot Nothing Then
                    ' Each link gets its own worker, but all of them share the form's report
                    ' handlers.
                    Dim bw As New BackgroundWorker
                    AddHandler bw.DoWork, AddressOf Me.bwReports_DoWork
                    AddHandler bw.ProgressChanged, AddressOf Me.bwReports_ProgressChanged
                    AddHandler bw.RunWorkerCompleted, AddressOf Me.bwReports_RunWorkerCompleted
                    If mARCurrentReports Is Nothing Then
                        mARCurrentReports = New ArrayList
                    End If
                    ' The report object reaches bwReports_DoWork as the DoWork argument.
                    bw.RunWorkerAsync(rb)

                    ' The notice is modal and shown while the worker already runs; answering Abort
                    ' turns it off and saves that choice.
                    If mFormSettings.ShowThreadingMessageBox Then
                        Dim threadingMessage As New FrmThreadedReportsMessage
                        Dim result As DialogResult = threadingMessage.ShowDialog()
                        If result = DialogResult.Abort Then
                            mFormSettings.ShowThreadingMessageBox = False
                            mFormSettings.SaveFormSettings(mFormSettings)
                        End If
                    End If
                End If
            End If
        Catch
            Throw
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Draws the panel title on every paint; the Using block disposes the font each time.
    ''' </summary>
    Private Sub Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)

        Try
            Using titleFont As New Font("Tahoma", 9.25, FontStyle.Bold)
                e.Graphics.DrawString("Client Reports",
                                        titleFont, Brushes.Black, 4, 4)
            End Using
        Catch
            Throw
        End Try

    End Sub

    Private Sub tsbView_Click(sender As Object, e As System.EventArgs) Handles tsbRunReport.Click
        Try
            ' Holding only Ctrl while clicking turns the threading notice back on. A failure to
            ' save is swallowed so the report still runs.
            If ModifierKeys = Keys.Control Then
                Try
                    mFormSettings.ShowThreadingMessageBox = True
                    mFormSettings.SaveFormSettings(mFormSettings)
                Catch ex As Exception
                End Try
            End If
            RunReportNow()
        Catch
            Throw
        End Try

    End Sub

    Private Sub tsbDefine_Click(sender As Object, e As System.EventArgs) Handles tsbDefine.Click
        Try

            Dim frm As frmDefineReports = New Reports.frmDefineReports()
            frm.ShowDialog()
            ' Reloads regardless of the dialog result, since report definitions may have changed.
            ' SetProperties is reapplied after the reload.
            LoadReportsDataGrid(Me, Nothing, dgMain, gMgmtCO.UseCaliberWeb2, CustomerID, mClientID, mCorpAccounting)
            dgMain.SetProperties()

        Catch
            Throw
        End Try
    End Sub

    Private Sub dgMain_DoubleClick(sender As Object, e As System.EventArgs) Handles dgMain.DoubleClick
        Try
            ' Double-clicks with no selected row are ignored.
            If dgMain.SelectedRows.Count > 0 Then
                RunReportNow()
            End If
        Catch
            Throw
        End Try
    End Sub


    Private Sub tsbConfigure_Click(sender As Object, e As System.EventArgs) Handles tsbConfigure.Click
        Try
            Dim rcDlg As New frmClientReportsConfigurator(mClientID, mCorpAccounting)
            Dim result As DialogResult = rcDlg.ShowDialog()
            ' The grid is reloaded only when the configurator closes with OK.
            If result = DialogResult.OK Then
                LoadReportsDataGrid(Me, Nothing, dgMain, gMgmtCO.UseCaliberWeb2, CustomerID, mClientID, mCorpAccounting)
                dgMain.SetProperties()
            End If
        Catch
            Throw
        End Try
    End Sub


    Private Sub tsbReportGroups_Click(sender As Object, e As System.EventArgs) Handles tsbReportGroups.Click
        Try

            ' Without a current client, the dialog receives ID 0, an empty name and the enum's
            ' default value.
            Dim clientID As Integer = 0
            Dim clientName As String = ""
            Dim mainModule As AlmeVo.Enums.CaliberMainModules
            If gCore.CurrentClient IsNot Nothing Then
                clientID = gCore.CurrentClient.ClientID
                clientName = gCore.CurrentClient.Name
                mainModule = gCore.CurrentClient.MainModule
            End If

            Dim frm = New Reports.frmManageReportGroups(clientID, clientName,
                                                      gMgmtCO.UseCaliberWeb2, CustomerID,
                                                        mainModule)

            frm.ShowDialog()

        Catch
            Throw
        End Try
    End Sub


    Private Sub tsbCategoryOrder_Click(sender As Object, e As System.EventArgs) Handles tsbCategoryOrder.Click

        Try
            ' The category order dialog needs a client ID, so it is skipped when no client is
            ' current.
            If gCore.CurrentClient Is Nothing Then
                Exit Sub
            End If
            Dim co As New frmCategoryOrder(gCore.CurrentClient.ClientID)
            co.ShowDialog()
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Wired to SizeChanged despite its name; it keeps the progress label exactly covering the grid
    ''' while the label is visible.
    ''' </summary>
    Private Sub frmReports_ResizeEnd(sender As System.Object, e As System.EventArgs) Handles Me.SizeChanged
        Try
            If lblProgress.Visible Then
                lblProgress.Size = dgMain.Size

            End If
        Catch
            Throw
        End Try
    End Sub


End Class
