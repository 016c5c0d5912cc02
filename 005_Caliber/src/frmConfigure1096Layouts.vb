' Lets the user pick a printer, tune and store vertical and horizontal print offsets for the 1096
' form on that printer, and print a test page with those offsets. Selecting a printer in the
' dropdown, whether by the user, by the initial load or by the print dialog sync, loads that
' printer's stored offsets into the two numeric controls; saving writes the current values back
' through a stored procedure. The test print fills a fresh Form1096 with fixed sample values in
' the page handler and draws its bitmap shifted by the offsets. Every handler follows the same
' pattern: log entry, time the body, log and rethrow any exception, and log the elapsed
' milliseconds.
Imports Common_Objects
Imports System.Drawing.Printing
Imports System.Reflection

Imports Caliber.Base

Public Class frmConfigure1096Layouts
    ''' <summary>
    ''' Shared by the print button and the page handler; its PrintPage handler is attached once in
    ''' Load, so each doc.Print call runs doc_PrintPage.
    ''' </summary>
    Dim doc As New PrintDocument
    ''' <summary>
    ''' Created anew on each test print and filled inside doc_PrintPage, so the page handler depends
    ''' on btnPrint_Click having set it first.
    ''' </summary>
    Dim mCurr1096 As Form1096

    Private Sub frmCheckLayout_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1096 Output.Configure 1096 Print Settings", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Icon = SharedObjects.Globals.Favicon

            '===========LOAD=========
            LoadPrinters()
            ' Attached only here, after LoadPrinters, so each printed page is drawn once;
            ' attaching it again would draw the test page twice.
            AddHandler doc.PrintPage, AddressOf doc_PrintPage
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.1096 Output.Configure 1096 Print Settings")
        End Try
    End Sub

    Private Sub LoadPrinters()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1096 Output.Configure 1096 Print Settings", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim I As Integer
            Dim prtCurr As String

            '===========LOAD=========
            cboPrinters.Items.Clear()

            ' A new PrinterSettings starts on the system default printer, so its PrinterName is
            ' what the loop looks for to preselect.
            Dim prtSetup As New System.Drawing.Printing.PrinterSettings
            Dim iFound As Integer = -1

            For I = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count() - 1
                prtCurr = System.Drawing.Printing.PrinterSettings.InstalledPrinters(I)

                ' If the default is not among the installed printers, iFound stays -1 and the
                ' dropdown is left with no selection.
                If prtCurr = prtSetup.PrinterName Then iFound = I

                cboPrinters.Items.Add(prtCurr)
            Next

            ' Setting the index raises SelectedIndexChanged, which loads the stored offsets for
            ' the preselected printer; with -1 no offsets are loaded.
            cboPrinters.SelectedIndex = iFound
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.1096 Output.Configure 1096 Print Settings")
        End Try
    End Sub

    Private Sub doc_PrintPage(sender As Object, e As PrintPageEventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1096 Output.Configure 1096 Print Settings", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim xPos As Integer
            Dim yPos As Integer

            '=========STANDARD OFFSET PAGE 1========
            xPos = 0
            yPos = 0
            Dim xPosReceipt As Integer = 0
            Dim yPosReceipt As Integer = 0
            Dim iReceiptPosY As Integer = 350


            '======FOR LONG BOND PAPER CYLINDER=========
            yPosReceipt = yPos
            ' The offsets are scaled by 1.25 in page units (hundredths of an inch by default) and
            ' rounded back to Integer with banker's rounding: an up/down value of 4 moves yPos to
            ' -5, and a right/left value of 2 gives 2.5, which rounds to 2. Positive up/down moves
            ' the image up, positive right/left moves it right.
            xPosReceipt = xPos

            'Column 1
            xPosReceipt += (nudRightLeft.Value * 1.25)
            yPos -= (nudUpDown.Value * 1.25)
            yPosReceipt -= (nudUpDown.Value * 1.25)
            iReceiptPosY -= (nudUpDown.Value * 1.25)

            ' Fixed sample values, so the test page carries filled-in fields whose position the
            ' offsets shift.
            mCurr1096.TaxYear = 2026
            mCurr1096.FilersName = "Sample Property Management"
            mCurr1096.StreetAddress = "100 Main St"
            mCurr1096.RoomOrSuite = "Suite 105"
            mCurr1096.City = "Mesa"
            mCurr1096.State = "AZ"
            mCurr1096.Country = "US"
            mCurr1096.Zip = "85215"
            mCurr1096.FederalTaxID = "99-80176"
            mCurr1096.NameOfPersonToContact = "John Doe"
            mCurr1096.Phone = "480-555-1234"
            mCurr1096.Fax = "480-555-1234"
            mCurr1096.Email = "contact@email.com"
            mCurr1096.TotalAmount = 22654.63D
            mCurr1096.TotalNumberOfForms = 7
            mCurr1096.DocType = Form1096.TypeOfForm.None


            '===========PRINT=========
            Dim bmp As Bitmap = mCurr1096.kc
            ' Width and height are converted from pixels to hundredths of an inch using the
            ' bitmap's own resolution, so it prints at physical size: an 850-pixel-wide image at
            ' 100 dpi is drawn 850 units, 8.5 inches, wide. The draw position is xPosReceipt and
            ' yPos, both shifted above.
            e.Graphics.DrawImage(bmp, xPosReceipt, yPos, bmp.Width * 100.0F / bmp.HorizontalResolution, bmp.Height * 100.0F / bmp.VerticalResolution)
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.1096 Output.Configure 1096 Print Settings")
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1096 Output.Configure 1096 Print Settings", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' A fresh object on each click, so values never carry over from a previous test print.
            mCurr1096 = New Form1096

            ' Cancelling the dialog prints nothing and leaves the dropdown unchanged.
            If pd1.ShowDialog = DialogResult.OK Then
                doc.PrinterSettings = pd1.PrinterSettings

                'ENSURE DROPDOWN MATCHES PRINTER SELECTED
                Dim bDifferent As Boolean = False

                If cboPrinters.SelectedItem Is Nothing Then
                    bDifferent = True
                ElseIf pd1.PrinterSettings.PrinterName <> cboPrinters.SelectedItem.ToString Then
                    bDifferent = True
                End If
                ' Changing the selection raises SelectedIndexChanged, which loads that printer's
                ' saved offsets into the numeric controls before doc.Print reads them, so the test
                ' page uses the offsets stored for the printer actually chosen in the dialog.
                If bDifferent Then cboPrinters.SelectedItem = pd1.PrinterSettings.PrinterName

                ' Blocks while doc_PrintPage draws; the handler does not set HasMorePages, so one
                ' page is printed.
                doc.Print()
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.1096 Output.Configure 1096 Print Settings")
        End Try
    End Sub

    Private Sub btnSaveAdjustments_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveAdjustments.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1096 Output.Configure 1096 Print Settings", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Offsets are keyed by printer name, so nothing is saved without a selected printer.
            If cboPrinters.SelectedItem Is Nothing Then Exit Sub

            Dim sSQL As String = ""
            Dim sError As String = ""

            ' The format {0:d} writes the enum as its numeric value. Arguments follow in order:
            ' document type, printer name, up/down, right/left, a fixed 0, and the current user's
            ' RefID; GetPrinterAdjustments reads back by the same document type and name.
            sSQL = sSQL & String.Format("EXEC SavePrinterAdjustments {0:d}, ", AlmeVo.Enums.PrinterSettingsDocTypes.Form1096)
            sSQL = sSQL & AlmeVo.xNullFunctions.sNull(cboPrinters.SelectedItem.ToString, 1, True) & ", "
            sSQL = sSQL & AlmeVo.xNullFunctions.iNull(nudUpDown.Value, 1, True) & ", "
            sSQL = sSQL & AlmeVo.xNullFunctions.iNull(nudRightLeft.Value, 1, True) & ", "
            sSQL = sSQL & AlmeVo.xNullFunctions.iNull(0, 1, True) & ", "                    'FUTURE
            sSQL = sSQL & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

            ' On failure the data layer's error text is shown and the numeric values are left as
            ' they are, so the user can retry.
            If Not Globals.DT.ExecuteSQL(sSQL, sError, Nothing) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else
                MsgBox("Your adjustments for this printer have been saved.", MsgBoxStyle.Information, "Settings Saved")
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.1096 Output.Configure 1096 Print Settings")
        End Try
    End Sub

    Private Sub cboPrinters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrinters.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1096 Output.Configure 1096 Print Settings", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Clearing the list or an unmatched default leaves no selection, and then there is no
            ' printer name to look up.
            If cboPrinters.SelectedItem Is Nothing Then Exit Sub

            LoadPrinterSetting(cboPrinters.SelectedItem.ToString)
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.1096 Output.Configure 1096 Print Settings")
        End Try
    End Sub

    Private Sub LoadPrinterSetting(name As String)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1096 Output.Configure 1096 Print Settings", New Object() {name}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim msg As String = ""
            Dim sSQL As String = ""

            ' Same document type and printer name key that btnSaveAdjustments stores under.
            sSQL = String.Format("EXEC GetPrinterAdjustments {0:d}, ", AlmeVo.Enums.PrinterSettingsDocTypes.Form1096) & AlmeVo.xNullFunctions.sNull(name, 1, True)

            Globals.DT.SelectFill(sSQL, "PS", ds, msg)
            ' Zeroed before the result is checked, so a printer with no stored row, or a failed
            ' query, shows zero offsets instead of the previous printer's values.
            nudUpDown.Value = 0
            nudRightLeft.Value = 0

            If msg <> "" OrElse ds.Tables("PS") Is Nothing Then
                MsgBox(msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            Dim dr As DataRow
            ' Each row overwrites the controls, so with several rows the last one wins.
            For Each dr In ds.Tables("PS").Rows
                nudUpDown.Value = AlmeVo.xNullFunctions.iNull(dr("AdjUpDown"), 0, True)
                nudRightLeft.Value = AlmeVo.xNullFunctions.iNull(dr("AdjRightLeft"), 0, True)
            Next
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.1096 Output.Configure 1096 Print Settings")
        End Try
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1096 Output.Configure 1096 Print Settings", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' On a form shown as a dialog, setting DialogResult closes it and returns Cancel to
            ' the caller; nothing unsaved is written.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.1096 Output.Configure 1096 Print Settings")
        End Try
    End Sub

    Private Sub frmConfigure1096Layouts_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1096 Output.Configure 1096 Print Settings", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Fills the whole client area with the shared theme gradient on each repaint.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.1096 Output.Configure 1096 Print Settings")
        End Try
    End Sub
End Class
