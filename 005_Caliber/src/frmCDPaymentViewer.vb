' Shows payments in a grid, filtered by a chosen date period and optionally including voided
' payments, and lets the user open, report on or export them. A radio or date-picker change
' computes dt_All, dt_Start and dt_End. LoadPaymentsThreaded then runs LoadPaymentsSUB on a
' BackgroundWorker behind a modal status dialog, and the worker reaches the grid through the
' _THREADSAFE helpers, which marshal to the UI thread with Invoke. When the worker completes, the
' void filter is reapplied, the dialog closes and the period and void choice are saved. mIsLoading
' is True from construction until the Load event, and while it is set, loading, the void filter
' and saving do nothing.
Imports AlmeVo.xNullFunctions

Public Class frmCDPaymentViewer
    ''' <summary>
    ''' Client ID from the second constructor, passed to the grid report; it stays zero with the
    ''' parameterless constructor.
    ''' </summary>
    Private mClientID As Integer = 0

    Private printFont As Font = New Font("Calibri", 10, FontStyle.Regular)
    Private titleFont As Font = New Font("Calibri", 14, FontStyle.Underline)
    ''' <summary>
    ''' Created in the Load handler with pd_PrintPage attached; pd_PrintPage reads its lines from
    ''' streamToPrint and titles each page with docName.
    ''' </summary>
    Private pd As Printing.PrintDocument

    Private ps As IO.MemoryStream
    Private sw As IO.StreamWriter
    Private streamToPrint As IO.StreamReader
    Private docName As String = ""

    ''' <summary>
    ''' Period chosen in radioButton_CheckedChanged and read by LoadPaymentsSUB as the stored
    ''' procedure's first three arguments; for the All choice both dates are reset to dNull(Nothing,
    ''' 0, True).
    ''' </summary>
    Public dt_All As Boolean = True
    Public dt_Start As Date = dNull(Nothing, 0, True)
    Public dt_End As Date = dNull(Nothing, 0, True)

    ''' <summary>
    ''' True from the start of a constructor until the Load event; LoadPaymentsSUB,
    ''' chkShowVoids_CheckedChanged and SaveFormSettings return at once while it is set, so events
    ''' raised by InitializeComponent and LoadSettings neither query the database nor overwrite the
    ''' saved settings.
    ''' </summary>
    Private mIsLoading As Boolean = False
    Private bIgnoreChange As Boolean = False
    ''' <summary>
    ''' Set from an opened payment form in btnSelect_Click and never cleared once True; callers read
    ''' it through NeedReload.
    ''' </summary>
    Private mNeedReload As Boolean = False

    ''' <summary>
    ''' Persisted view choices: PeriodSetting holds the 0 to 12 code that LoadSettings and
    ''' SaveFormSettings map to and from the period radio buttons, and IncludeVoids mirrors
    ''' chkShowVoids.
    ''' </summary>
    <Serializable()> _
    Private Class CDPaymentViewerSettings
        Inherits CommonClasses.FormSettings
        Private mPeriodSettings As Integer = 0
        Private mIncludeVoids As Boolean = False

        Public Property PeriodSetting() As Integer
            Get
                Return mPeriodSettings
            End Get
            Set(ByVal value As Integer)
                mPeriodSettings = value
            End Set
        End Property
        Public Property IncludeVoids() As Boolean
            Get
                Return mIncludeVoids
            End Get
            Set(ByVal value As Boolean)
                mIncludeVoids = value
            End Set
        End Property

    End Class
    Private mFormSettings As CDPaymentViewerSettings

    Public Sub New()
        MyBase.New()
        ' Set before InitializeComponent so that control events raised while building the form and
        ' restoring settings are ignored; the Load handler clears it.
        mIsLoading = True

        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Checking a period radio button here can raise radioButton_CheckedChanged and set dt_All,
        ' dt_Start and dt_End before the form loads; the load it starts does nothing because
        ' mIsLoading is still True.
        LoadSettings()
        mClientID = 0
    End Sub
    Public Sub New(ClientID As Integer)
        MyBase.New()
        mIsLoading = True

        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        LoadSettings()
        ' The client ID is stored after LoadSettings; nothing on the settings path reads it.
        mClientID = ClientID


    End Sub
    Private Sub frmPaymentViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pd = New Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf pd_PrintPage
        ' Clearing the flag first lets LoadPaymentsSUB run, using the date range that the radio
        ' events set during LoadSettings.
        mIsLoading = False
        LoadPaymentsThreaded()
    End Sub

    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork

        ' Runs on the worker thread, so LoadPaymentsSUB reaches the grid and check box through the
        ' _THREADSAFE helpers.
        LoadPaymentsSUB()
    End Sub
    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted

        ' Passing Me as sender reapplies the void filter to the new rows without saving settings,
        ' since that handler saves only when the check box itself is the sender.
        chkShowVoids_CheckedChanged(Me, System.EventArgs.Empty)

        ' Closing the status dialog ends its ShowDialog call in LoadPaymentsThreaded, which then
        ' saves the settings.
        fStat.Close()
        fStat.Dispose()
        fStat = Nothing

        Application.DoEvents()

    End Sub

    Private fStat As Common_Objects.frmStatus
    Private Sub LoadPaymentsThreaded()
        ' Because bwLoad is the target of Handles clauses it is a WithEvents field, so assigning a
        ' new worker hooks DoWork and RunWorkerCompleted onto it and each call uses a fresh
        ' worker.
        bwLoad = New System.ComponentModel.BackgroundWorker
        bwLoad.RunWorkerAsync()


        ' The dialog is created after RunWorkerAsync, yet fStat is set before the completion
        ' handler closes it: when started from the UI thread, completion is posted to that thread,
        ' which cannot handle it until ShowDialog starts pumping messages.
        fStat = New Common_Objects.frmStatus("Loading Payment Data...", True, False, False)
        fStat.ShowDialog()

        ' Runs only after the dialog closes, so the saved period matches the range just loaded; it
        ' does nothing while mIsLoading is set.
        SaveFormSettings()
    End Sub

    Private Sub LoadPaymentsSUB()
        ' Skips the query while the form is still being constructed.
        If mIsLoading Then Exit Sub
        Dim SQL As String = ""
        Try

            ' Unbinding and clearing all columns first means the rebinding below generates fresh
            ' columns whose header texts still equal the data column names, which the loop matches
            ' on.
            SetDGDataSource_THREADSAFE(dgMain, Nothing, "")
            ClearDGRows_ThreadSafe(dgMain)

            Dim ds As New DataSet
            Dim msg As String = ""
            ' Positional arguments: all-dates flag, start, end, and the current user's RefID, each
            ' formatted by the xNullFunctions helpers.
            SQL = "EXEC [LoadAllCDPaymentsAP] " & bNull(dt_All, 1, True) & ", " & dNull(dt_Start, 1, True) & ", " & dNull(dt_End, 1, True) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            ' On a False result the text left in msg is shown and the grid stays unbound.
            If Caliber.Globals.DT.SelectFill(SQL, "Payments", ds, msg) Then

                ' Extra empty string column, added last so it follows the data columns and can
                ' take up leftover width.
                ds.Tables("Payments").Columns.Add("Fill", GetType(String))

                ClearDGColumns_ThreadSafe(dgMain)
                SetDGDataSource_THREADSAFE(dgMain, ds, "Payments")

                ' Headers are matched as they come from the data columns: identifier and
                ' bookkeeping columns are hidden, user-facing ones renamed or formatted, and a
                ' column not listed, such as Reconciled, stays visible as is.
                For Each dgc As DataGridViewColumn In GetDGColumns_THREADSAFE(dgMain)
                    If GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "" Then

                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "PaymentID" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "ClientID" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "PaymentGLAccountID" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "PaymentCCID" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "PayeeName" Then
                        SetDGColumnHeaderText_THREADSAFE(dgMain, dgc, "Payee")
                        SetDGColumnAutoSizeMode_THREADSAFE(dgMain, dgc, DataGridViewAutoSizeColumnMode.AllCells)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "PayeeType" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "PayeeID" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "PaymentType" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "CheckNumber" Then
                        SetDGColumnHeaderText_THREADSAFE(dgMain, dgc, "Check #")
                        SetDGColumnAutoSizeMode_THREADSAFE(dgMain, dgc, DataGridViewAutoSizeColumnMode.AllCells)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "Amount" Then
                        ' C2 shows currency with two decimals in the current culture, e.g. 1234.5
                        ' as $1,234.50 under en-US.
                        SetDGColumnFormat_THREADSAFE(dgMain, dgc, "C2")
                        SetDGColumnAutoSizeMode_THREADSAFE(dgMain, dgc, DataGridViewAutoSizeColumnMode.AllCells)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "PaymentDate" Then
                        SetDGColumnHeaderText_THREADSAFE(dgMain, dgc, "Payment Date")
                        SetDGColumnAutoSizeMode_THREADSAFE(dgMain, dgc, DataGridViewAutoSizeColumnMode.AllCells)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "Memo" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "Printed" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "GLTransactionID" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "Voided" Then
                        ' Kept in colVoided for the void filter and btnSelect_Click; the cast
                        ' succeeds only if the grid generated a check-box column, as it does for a
                        ' Boolean data column, otherwise the Catch below shows the error.
                        colVoided = DirectCast(dgc, DataGridViewCheckBoxColumn)
                        ' With voids excluded the column starts hidden;
                        ' chkShowVoids_CheckedChanged later hides the voided rows too.
                        If Not GetCheckBoxValue_THREADSAFE(chkShowVoids) Then
                            SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                        End If
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "BatchID" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "CheckNumberSeries" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "Reconciled" Then

                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "AcceptedAPI" Then
                        SetDGColumnVisible_THREADSAFE(dgMain, dgc, False)
                    ElseIf GetDGColumnHeaderText_THREADSAFE(dgMain, dgc) = "Fill" Then
                        ' Blank header and Fill mode let this column absorb the width the AllCells
                        ' columns leave over.
                        SetDGColumnHeaderText_THREADSAFE(dgMain, dgc, "")
                        SetDGColumnAutoSizeMode_THREADSAFE(dgMain, dgc, DataGridViewAutoSizeColumnMode.Fill)
                    End If
                Next
            Else
                MessageBox.Show(msg)
            End If
            ' Runs whether or not the query succeeded; with no rows it does nothing.
            ScrollToLastDGRow_THREADSAFE(dgMain)
        Catch ex As Exception
            ' Errors here are shown on the spot and do not reach RunWorkerCompleted as an error.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' True once any payment form opened from this viewer reported that a reload is needed; it
    ''' stays True for the rest of this form's life.
    ''' </summary>
    Public ReadOnly Property NeedReload() As Boolean
        Get
            Return mNeedReload
        End Get
    End Property

#Region " Report selection radiobutton procedures "

    Private Sub rdSince_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSince.CheckedChanged
        ' The since picker is usable only while its option is chosen, so its CloseUp reload
        ' happens only in that mode.
        dpSince.Enabled = rdSince.Checked
    End Sub

    Private Sub rdBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdBetween.CheckedChanged
        ' Same for the two between pickers, whose ValueChanged events reload the list.
        dpBetween1.Enabled = rdBetween.Checked
        dpBetween2.Enabled = rdBetween.Checked
    End Sub

#End Region

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' Nothing happens without a selected row.
        If dgMain.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = dgMain.SelectedRows(0)
            ' Built from the DataRow behind the grid row and kept in row.Tag, where the export
            ' code also reads payments.
            Dim cpay As New APClasses.Payment(DirectCast(row.DataBoundItem, DataRowView).Row, Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

            row.Tag = cpay
            Dim frm As New APVBCheckPrinting.frmCDViewPayment(Caliber.Globals.DT, SharedObjects.Globals.gUsr)
            frm.Parentdg = dgMain
            frm.Payment = DirectCast(dgMain.SelectedRows(0).Tag, APClasses.Payment)
            ' The dialog receives both the Payment object and its ID to load.
            frm.LoadPayment(DirectCast(dgMain.SelectedRows(0).Tag, APClasses.Payment).PaymentID)
            frm.ShowDialog()

            ' A void made in the dialog is copied to the grid cell and the bound DataRow, and the
            ' filter is reapplied so the row disappears at once when voids are hidden.
            If frm.Payment.Voided = True Then
                dgMain.SelectedRows(0).Cells(colVoided.Index).Value = True
                DirectCast(row.DataBoundItem, DataRowView).Row("Voided") = True
                chkShowVoids_CheckedChanged(sender, e)
            End If
            ' Sticky flag: a later form reporting False cannot clear a True left by an earlier
            ' one.
            If mNeedReload = False Then
                mNeedReload = frm.NeedReload
            End If
            ' Disposed only after its Payment and NeedReload have been read.
            frm.Dispose()
        End If

    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        ' Double-click reuses the Select logic on whichever row is selected.
        btnSelect.PerformClick()
    End Sub
#Region "Print Code"


    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()

        Dim DT_Name As String = "Payments"

        ' The report is built from the grid's current contents under the name "Payments", with
        ' mClientID passed along.
        Dim rpt As New Reports.DataGridReport(New CaliberData.ConnectionParameters(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, DT_Name, "", mClientID)
        Dim msg As String = ""
        ' The wait cursor covers report generation; the viewer opens after the cursor is restored.
        rpt.RunReport(msg)
        Me.Cursor = Cursors.Default
        Cursor.Show()
        ReportGenUtility.Functions.ShowReportViewer(rpt, False)

    End Sub

#End Region
#Region " Print Code "
    ' The PrintPage event is raised for each page to be printed.
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)

        ' Prints as many pipe-delimited lines from streamToPrint as fit, in four columns; each
        ' call handles one page and resumes reading where the previous page stopped.
        Dim linesPerPage As Decimal = 0
        Dim yPos As Decimal = 0
        Dim count As Integer = 0
        Dim leftMargin As Decimal = ev.MarginBounds.Left
        Dim topMargin As Decimal = ev.MarginBounds.Top
        Dim line As String = Nothing
        ' Reset on every call, so the first line drawn on each page is underlined as a header.
        Dim running As Boolean = True

        'this lines are for a four column format.
        Dim colb_xAxis As Integer = CInt(leftMargin + 150)
        ' Columns start at the left margin and 150, 250 and 500 units right of it; with a margin
        ' of 100, x is 100, 250, 350 and 600.
        Dim colc_xAxis As Integer = CInt(leftMargin + 250)
        Dim cold_xAxis As Integer = CInt(leftMargin + 500)

        ' Calculate the number of lines per page.
        linesPerPage = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)

        ' The title sits at the top margin and rows start 50 units lower; the row count per page
        ' is margin height over line height, e.g. 900 / 15 gives 60.
        ev.Graphics.DrawString(docName, _
           titleFont, Brushes.Black, CType(leftMargin, Single), _
           CType(topMargin, Single))
        topMargin = topMargin + 50

        ' Print each line of the file.

        While count < linesPerPage

            ' A Nothing line means the stream is exhausted, and leaving the loop with line still
            ' Nothing ends the print job below.
            line = streamToPrint.ReadLine()
            If line Is Nothing Then
                Exit While
            End If
            Dim fchar As Char() = New Char() {"|"c}

            ' Each line must split on '|' into at least four fields, because res(0) to res(3) are
            ' read unconditionally.
            Dim res() As String = line.Split(fchar)


            ' Rows advance by one font height: with a top margin of 150 (200 after the title
            ' offset) and 15-unit lines, row 2 lands at 200 + 2 × 15 = 230.
            yPos = CType(topMargin, Single) + (count * printFont.GetHeight(ev.Graphics))
            If running Then
                running = False
                ev.Graphics.DrawString(res(0), _
                   New Font(printFont, FontStyle.Underline), Brushes.Black, _
                   CType(leftMargin, Single), CType(yPos, Single), _
                   New StringFormat())
                ev.Graphics.DrawString(res(1), _
                   New Font(printFont, FontStyle.Underline), Brushes.Black, _
                   colb_xAxis, CType(yPos, Single), New StringFormat())
                ev.Graphics.DrawString(res(2), _
                   New Font(printFont, FontStyle.Underline), Brushes.Black, _
                   colc_xAxis, CType(yPos, Single), New StringFormat())
                ev.Graphics.DrawString(res(3), _
                   New Font(printFont, FontStyle.Underline), Brushes.Black, _
                   cold_xAxis, CType(yPos, Single), New StringFormat())

            Else
                ev.Graphics.DrawString(res(0), _
                   printFont, Brushes.Black, CType(leftMargin, Single), _
                   CType(yPos, Single), New StringFormat())
                ev.Graphics.DrawString(res(1), _
                   printFont, Brushes.Black, colb_xAxis, _
                   CType(yPos, Single), New StringFormat())
                ev.Graphics.DrawString(res(2), _
                   printFont, Brushes.Black, colc_xAxis, _
                   CType(yPos, Single), New StringFormat())
                ev.Graphics.DrawString(res(3), _
                   printFont, Brushes.Black, cold_xAxis, _
                   CType(yPos, Single), New StringFormat())
            End If
            count += 1
        End While


        ' If more lines exist, print another page.
        If (Not (line) Is Nothing) Then
            ' A non-Nothing line here means the page filled before the stream ended, so another
            ' PrintPage call follows.
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

    End Sub
#End Region

    ''' <summary>
    ''' A radio group raises CheckedChanged twice per change: once for the button being cleared and
    ''' once for the one being set. Only the set button computes a range and reloads. rdSince and
    ''' rdBetween are not in this Handles list, so their range is only applied here when a picker
    ''' raises its event.
    ''' </summary>
    Private Sub radioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdAll.CheckedChanged, rdThisWeek.CheckedChanged, rdThisYear.CheckedChanged, rdThisQuarter.CheckedChanged, rdThisMonth.CheckedChanged, rdToday.CheckedChanged, rdLastYear.CheckedChanged, rdLastWeek.CheckedChanged, rdLastQuarter.CheckedChanged, rdLastMonth.CheckedChanged, rdYesterday.CheckedChanged, dpBetween1.ValueChanged, dpBetween2.ValueChanged, dpSince.CloseUp
        ' Stays True unless the event came from a radio button being cleared.
        Dim LoadData As Boolean = True

        If TypeOf (sender) Is RadioButton Then
            If DirectCast(sender, RadioButton).Checked Then
                ' sender is typed Object, so Name is resolved late bound.
                Select Case sender.Name
                    Case "rdAll"
                        dt_All = True

                        dt_Start = dNull(Nothing, 0, True)
                        dt_End = dNull(Nothing, 0, True)
                    Case "rdToday"
                        dt_All = False
                        dt_Start = Now.ToShortDateString
                        ' dt_Start holds midnight, so it converts to a date-only string and
                        ' appending " 11:59:59 PM" makes the end the last second of the same day.
                        dt_End = dt_Start & " 11:59:59 PM"

                    Case "rdYesterday"
                        dt_All = False
                        dt_Start = DateAdd(DateInterval.Day, -1, Now).ToShortDateString
                        dt_End = dt_Start & " 11:59:59 PM"
                    Case "rdThisWeek" 'end on Saturday
                        dt_All = False
                        ' Weekday gives 1 for Sunday, equal to vbSunday, so on a Wednesday (4) the
                        ' start moves back 3 days to Sunday; the end is start + 7 − 1 days, the
                        ' Saturday, at 11:59:59 PM.
                        dt_Start = DateAdd(DateInterval.Day, -(Weekday(Now) - vbSunday), Now).ToShortDateString
                        dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM"
                    Case "rdLastWeek"
                        dt_All = False
                        ' The same Sunday moved back 7 more days, with the end again six days
                        ' after the start.
                        dt_Start = DateAdd(DateInterval.Day, -7, DateAdd(DateInterval.Day, -(Weekday(Now) - vbSunday), Now)).ToShortDateString
                        dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM"
                    Case "rdThisMonth"
                        dt_All = False
                        ' Month, quarter and year bounds come from
                        ' SharedObjects.Functions.GetDateRangeFromNow, which is handed dt_Start
                        ' and dt_End.
                        SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisMonth, dt_Start, dt_End)
                    Case "rdLastMonth"
                        dt_All = False
                        SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastMonth, dt_Start, dt_End)
                    Case "rdThisQuarter"
                        dt_All = False
                        SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisQuarter, dt_Start, dt_End)
                    Case "rdLastQuarter"
                        dt_All = False
                        SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastQuarter, dt_Start, dt_End)
                    Case "rdThisYear"
                        dt_All = False
                        SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisYear, dt_Start, dt_End)
                    Case "rdLastYear"
                        dt_All = False
                        SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastYear, dt_Start, dt_End)
                    ' Same formulas as the picker branch below, so either source yields the same
                    ' range.
                    Case "rdSince"
                        dt_All = False
                        dt_Start = dpSince.Value.ToShortDateString
                        dt_End = Now.ToShortDateString & " 11:59:59 PM"
                    Case "rdBetween"
                        dt_All = False
                        dt_Start = dpBetween1.Value.ToShortDateString
                        dt_End = dpBetween2.Value.ToShortDateString & " 11:59:59 PM"
                End Select

            Else
                LoadData = False
            End If

        Else 'A date changed
            ' A picker change rebuilds the range from both pickers' current values, so changing
            ' one end of Between keeps the other end as it stands.
            Select Case sender.name
                Case "dpSince"
                    dt_All = False
                    dt_Start = dpSince.Value.ToShortDateString
                    dt_End = Now.ToShortDateString & " 11:59:59 PM"
                Case "dpBetween1", "dpBetween2"
                    dt_All = False
                    dt_Start = dpBetween1.Value.ToShortDateString
                    dt_End = dpBetween2.Value.ToShortDateString & " 11:59:59 PM"
            End Select
        End If

        If LoadData Then LoadPaymentsThreaded()

    End Sub


#Region " Export "
    ''' <summary>
    ''' Collects the PaymentID of the Payment stored in each grid row's Tag into a WHERE fragment,
    ''' asks LoadPaymentsForXML for those payments, and writes the returned XML to a file chosen in
    ''' sfd1.
    ''' </summary>
    Private Sub btnExportToXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim ds As New DataSet
            Dim msg As String = ""
            Dim xml As String = ""
            Dim SQL As String = ""
            Dim where As String = ""
            Dim row As DataGridViewRow
            For Each row In dgMain.Rows
                If where = "" Then
                    ' For IDs a and b the fragment grows to "(p.PaymentID = a OR p.PaymentID = b",
                    ' and the closing parenthesis is added after the loop.
                    where = "(p.PaymentID = " & iNull(DirectCast(row.Tag, APClasses.Payment).PaymentID, 1, True) & ""
                Else
                    where = where & " OR p.PaymentID = " & iNull(DirectCast(row.Tag, APClasses.Payment).PaymentID, 1, True) & ""
                End If
            Next
            ' With no rows the string stays empty, and nothing is queried or written.
            If Not where = "" Then
                where = where & ")"

                ' The whole fragment goes to the stored procedure as one string argument.
                SQL = "EXEC LoadPaymentsForXML " & sNull(where, 1, True)
                If Caliber.Globals.DT.SelectFill(SQL, "Payment", ds, msg) Then
                    xml = Functions.DatasetXML(ds).InnerXml
                    If Not xml = "" Then
                        If sfd1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                            ' FileMode.Create creates or overwrites the file; the writer is
                            ' flushed before the stream is closed so the XML reaches the file.
                            Dim FS As New IO.FileStream(sfd1.FileName, IO.FileMode.Create)
                            Dim XW As IO.StreamWriter = New IO.StreamWriter(DirectCast(FS, IO.Stream))
                            XW.Write(xml)
                            XW.Flush()
                            FS.Flush()
                            FS.Close()
                            ' An OK result closes the form when shown modally, so the caller sees
                            ' that an export happened.
                            Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' For the payment-date and amount columns, converts both cells with CDate or CDec and compares
    ''' those values, so 9.50 sorts before 10.00; other columns keep the grid's default comparison.
    ''' </summary>
    Private Sub dgMain_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare
        If e.Column Is colPaymentDate Then

            Dim val1 As Date = CDate(e.CellValue1)
            Dim val2 As Date = CDate(e.CellValue2)

            Dim res As Integer = Date.Compare(val1, val2)

            e.SortResult = res
            e.Handled = True
        ElseIf e.Column Is colAmount Then

            Dim val1 As Decimal = CDec(e.CellValue1)
            Dim val2 As Decimal = CDec(e.CellValue2)

            Dim res As Integer = Decimal.Compare(val1, val2)

            e.SortResult = res
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the Show voids choice to the loaded rows and updates the record count;
    ''' RunWorkerCompleted calls it with Me as sender after each load.
    ''' </summary>
    Private Sub chkShowVoids_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowVoids.CheckedChanged
        If mIsLoading Then Exit Sub
        Dim mRecordCount As Integer = 0
        If GetCheckBoxValue_THREADSAFE(chkShowVoids) Then
            ' Every row is made visible here, so the count equals the number of rows.
            colVoided.Visible = True
            For Each dgRow As DataGridViewRow In Me.dgMain.Rows
                Dim p As APClasses.Payment = DirectCast(dgRow.Tag, APClasses.Payment)

                dgRow.Visible = True
                If dgRow.Visible Then
                    mRecordCount = mRecordCount + 1
                End If
            Next
        Else
            colVoided.Visible = False
            ' The grid cannot hide the row holding the current cell, so the selection and current
            ' cell are cleared before any row is hidden.
            dgMain.ClearSelection()
            dgMain.CurrentCell = Nothing
            For Each dgRow As DataGridViewRow In Me.dgMain.Rows
                Dim p As APClasses.Payment = DirectCast(dgRow.Tag, APClasses.Payment)
                ' Reads the Voided cell, which btnSelect_Click updates after a void.
                If CBool(dgRow.Cells(colVoided.Index).Value) Then
                    dgRow.Visible = False
                Else
                    dgRow.Visible = True
                End If
                If dgRow.Visible Then
                    mRecordCount = mRecordCount + 1
                End If
            Next
            ' GetLastRow returns -1 when no row is visible, and then nothing is selected.
            Dim lastVisible As Integer = dgMain.Rows.GetLastRow(DataGridViewElementStates.Visible)
            If lastVisible >= 0 Then dgMain.Rows(lastVisible).Selected = True
        End If
        ' For example, 1 gives "1 record", while 0 or 3 give "0 records" or "3 records".
        lblRecordCount.Text = mRecordCount & " record" & IIf(mRecordCount = 1, "", "s")
        ' Only a user toggle, where the check box is the sender, saves; calls passing another
        ' sender do not.
        If sender Is chkShowVoids Then SaveFormSettings()
    End Sub

    Private Sub frmCDPaymentViewer_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The gradient fills the whole client area on each paint.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

#Region "Delegates"
    Delegate Sub DEL_SetDGDataSource(dg As DataGridView, ds As DataSet, tableName As String)
    ''' <summary>
    ''' Each helper in this region follows one pattern: off the UI thread it calls itself again
    ''' through Me.Invoke with the same arguments, which blocks until the UI thread has run it, so
    ''' values come back to the worker; on the UI thread it acts directly.
    ''' </summary>
    Private Sub SetDGDataSource_THREADSAFE(dg As DataGridView, ds As DataSet, tableName As String)
        If dg.InvokeRequired = True Then
            Dim del As New DEL_SetDGDataSource(AddressOf SetDGDataSource_THREADSAFE)
            Me.Invoke(del, New Object() {dg, ds, tableName})
        Else
            Dim tempDT As Object = Nothing
            ' A missing DataSet or table binds Nothing, which empties the grid;
            ' DataTableCollection's string indexer returns Nothing for an unknown name.
            If Not ds Is Nothing Then
                If Not ds.Tables(tableName) Is Nothing Then
                    tempDT = ds.Tables(tableName)
                End If
            End If
            dg.DataSource = tempDT
        End If
    End Sub

    Delegate Function DEL_GetDGColumns(dg As DataGridView) As DataGridViewColumnCollection
    Private Function GetDGColumns_THREADSAFE(dg As DataGridView) As DataGridViewColumnCollection
        If dg.InvokeRequired = True Then
            Dim del As New DEL_GetDGColumns(AddressOf GetDGColumns_THREADSAFE)
            ' Invoke returns Object, which is converted back to the collection type on return.
            Return Me.Invoke(del, New Object() {dg})
        Else
            Return dg.Columns
        End If
    End Function
    Delegate Function DEL_GetDGColumn(dg As DataGridView, index As Integer) As DataGridViewColumn
    Private Function GetDGColumn_THREADSAFE(dg As DataGridView, index As Integer) As DataGridViewColumn
        If dg.InvokeRequired = True Then
            Dim del As New DEL_GetDGColumn(AddressOf GetDGColumn_THREADSAFE)
            Return Me.Invoke(del, New Object() {dg, index})
        Else
            Return dg.Columns(index)
        End If
    End Function

    Delegate Sub DEL_ClearDGRows(dg As DataGridView)
    ''' <summary>
    ''' Unbinds dgMain and removes all of its columns before the query runs.
    ''' </summary>
    Private Function ClearDGRows_ThreadSafe(dg As DataGridView) As SortOrder
        If dg.InvokeRequired = True Then
            Dim del As New DEL_ClearDGRows(AddressOf ClearDGRows_ThreadSafe)
            Me.Invoke(del, New Object() {dg})
        Else
            dgMain.DataSource = Nothing
            dgMain.Columns.Clear()
            dg.Refresh()

            'otherwise do it inline
        End If
    End Function

    Delegate Sub DEL_ClearDGColumns(dg As DataGridView)
    ''' <summary>
    ''' Does the same unbinding and clearing as ClearDGRows_ThreadSafe; LoadPaymentsSUB calls it
    ''' after a successful query, just before rebinding.
    ''' </summary>
    Private Function ClearDGColumns_ThreadSafe(dg As DataGridView) As SortOrder
        If dg.InvokeRequired = True Then
            Dim del As New DEL_ClearDGColumns(AddressOf ClearDGColumns_ThreadSafe)
            Me.Invoke(del, New Object() {dg})
        Else
            dgMain.DataSource = Nothing
            dgMain.Columns.Clear()
            dg.Refresh()

            'otherwise do it inline
        End If
    End Function
    Delegate Sub DEL_SetDGColumnVisible(dg As DataGridView, col As DataGridViewColumn, bVis As Boolean)
    Private Sub SetDGColumnVisible_THREADSAFE(dg As DataGridView, col As DataGridViewColumn, bVis As Boolean)
        If dg.InvokeRequired = True Then
            Dim del As New DEL_SetDGColumnVisible(AddressOf SetDGColumnVisible_THREADSAFE)
            Me.Invoke(del, New Object() {dg, col, bVis})
        Else
            col.Visible = bVis

        End If
    End Sub
    Delegate Sub DEL_SetDGColumnAutoSizeMode(dg As DataGridView, col As DataGridViewColumn, asm As DataGridViewAutoSizeColumnMode)
    Private Sub SetDGColumnAutoSizeMode_THREADSAFE(dg As DataGridView, col As DataGridViewColumn, asm As DataGridViewAutoSizeColumnMode)
        If dg.InvokeRequired = True Then
            Dim del As New DEL_SetDGColumnAutoSizeMode(AddressOf SetDGColumnAutoSizeMode_THREADSAFE)
            Me.Invoke(del, New Object() {dg, col, asm})
        Else
            col.AutoSizeMode = asm

        End If
    End Sub
    Delegate Sub DEL_SetDGColumnFormat(dg As DataGridView, col As DataGridViewColumn, format As String)
    Private Sub SetDGColumnFormat_THREADSAFE(dg As DataGridView, col As DataGridViewColumn, format As String)
        If dg.InvokeRequired = True Then
            Dim del As New DEL_SetDGColumnFormat(AddressOf SetDGColumnFormat_THREADSAFE)
            Me.Invoke(del, New Object() {dg, col, format})
        Else
            col.DefaultCellStyle.Format = format

        End If
    End Sub
    Delegate Sub DEL_SetDGColumnHeaderText(dg As DataGridView, col As DataGridViewColumn, txt As String)
    Private Sub SetDGColumnHeaderText_THREADSAFE(dg As DataGridView, col As DataGridViewColumn, txt As String)
        If dg.InvokeRequired = True Then
            Dim del As New DEL_SetDGColumnHeaderText(AddressOf SetDGColumnHeaderText_THREADSAFE)
            Me.Invoke(del, New Object() {dg, col, txt})
        Else
            col.HeaderText = txt

        End If
    End Sub

    Delegate Function DEL_GetDGColumnHeaderText(dg As DataGridView, col As DataGridViewColumn) As Object
    ''' <summary>
    ''' Returns the header text as Object, so callers compare it with strings through late-bound
    ''' equality.
    ''' </summary>
    Private Function GetDGColumnHeaderText_THREADSAFE(dg As DataGridView, col As DataGridViewColumn) As Object
        If dg.InvokeRequired = True Then
            Dim del As New DEL_GetDGColumnHeaderText(AddressOf GetDGColumnHeaderText_THREADSAFE)
            Return Me.Invoke(del, New Object() {dg, col})
        Else
            Return col.HeaderText
        End If
    End Function
    Delegate Sub DEL_ScrollToLastDGRow(dg As DataGridView)
    Private Sub ScrollToLastDGRow_THREADSAFE(dg As DataGridView)
        If dg.InvokeRequired = True Then
            Dim del As New DEL_ScrollToLastDGRow(AddressOf ScrollToLastDGRow_THREADSAFE)
            Me.Invoke(del, New Object() {dg})
        Else
            If dgMain.Rows.Count > 0 Then
                Try
                    ' Setting FirstDisplayedScrollingRowIndex throws when that row is hidden; the
                    ' empty Catch then leaves the scroll position and selection as they were.
                    dg.FirstDisplayedScrollingRowIndex = dgMain.RowCount - 1
                    dg.Rows(dgMain.RowCount - 1).Selected = True
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Delegate Function DEL_GetCheckBoxValue(chk As ControlsLib.TGCheckBox) As Boolean
    Private Function GetCheckBoxValue_THREADSAFE(chk As ControlsLib.TGCheckBox) As Boolean
        If chk.InvokeRequired = True Then
            Dim del As New DEL_GetCheckBoxValue(AddressOf GetCheckBoxValue_THREADSAFE)
            ' Invoke returns Object, so the result is converted with CBool.
            Return CBool(Me.Invoke(del, New Object() {chk}))
        Else
            Return chk.Checked

        End If
    End Function
#End Region

#Region "Settings"
    ''' <summary>
    ''' Restores saved choices into the controls; it runs from both constructors while mIsLoading is
    ''' True, so the events it raises neither load data nor save.
    ''' </summary>
    Private Sub LoadSettings()
        If mFormSettings Is Nothing Then
            mFormSettings = New CDPaymentViewerSettings
        End If
        ' The settings object is passed to its own LoadFormSettings to be filled from stored
        ' values.
        mFormSettings.LoadFormSettings(mFormSettings)

        ' Codes must match SaveFormSettings: 6 checks rdSince and rdSince saves 6; a code outside
        ' 0 to 12 leaves the designer's default choice.
        Select Case mFormSettings.PeriodSetting
            Case 0 : rdAll.Checked = True
            Case 1 : rdBetween.Checked = True
            Case 2 : rdLastMonth.Checked = True
            Case 3 : rdLastQuarter.Checked = True
            Case 4 : rdLastWeek.Checked = True
            Case 5 : rdLastYear.Checked = True
            Case 6 : rdSince.Checked = True
            Case 7 : rdThisMonth.Checked = True
            Case 8 : rdThisQuarter.Checked = True
            Case 9 : rdThisWeek.Checked = True
            Case 10 : rdThisYear.Checked = True
            Case 11 : rdToday.Checked = True
            Case 12 : rdYesterday.Checked = True
        End Select
        chkShowVoids.Checked = mFormSettings.IncludeVoids

    End Sub

    Private Sub SaveFormSettings()
        ' Skipped during construction, so restoring the controls cannot overwrite the stored
        ' values.
        If mIsLoading Then Exit Sub

        If mFormSettings Is Nothing Then
            mFormSettings = New CDPaymentViewerSettings
        End If
        ' If no period button is checked the code stays 0, which LoadSettings restores as All.
        Dim period As Integer = 0
        If rdAll.Checked Then
            period = 0
        ElseIf rdBetween.Checked Then
            period = 1
        ElseIf rdLastMonth.Checked Then
            period = 2
        ElseIf rdLastQuarter.Checked Then
            period = 3
        ElseIf rdLastWeek.Checked Then
            period = 4
        ElseIf rdLastYear.Checked Then
            period = 5
        ElseIf rdSince.Checked Then
            period = 6
        ElseIf rdThisMonth.Checked Then
            period = 7
        ElseIf rdThisQuarter.Checked Then
            period = 8
        ElseIf rdThisWeek.Checked Then
            period = 9
        ElseIf rdThisYear.Checked Then
            period = 10
        ElseIf rdToday.Checked Then
            period = 11
        ElseIf rdYesterday.Checked Then
            period = 12
        End If
        mFormSettings.PeriodSetting = period
        mFormSettings.IncludeVoids = chkShowVoids.Checked

        mFormSettings.SaveFormSettings(mFormSettings)
    End Sub
#End Region

End Class
