' Lets a user calibrate where 1099-MISC and 1099-NEC forms print on each installed printer.
' Picking a printer or form type loads that pair's stored up/down and right/left offsets into the
' two spinners, and swaps the preview image for that form and its 2- or 4-digit year variant. The
' 4-digit year checkboxes are written to stored settings as soon as they change, while offsets are
' stored only by the save button. A test print fills a new Form1099 with fixed sample data and
' draws its bitmap shifted by the current spinner values. Every handler logs entry, times its
' body, logs and rethrows any exception, and logs elapsed time.
Imports System.Reflection
Imports Common_Objects
Imports ControlsLib.Functions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports AlmeVo.Enums
Imports Caliber.BE
Imports AlmeVo


Public Class frmConfigure1099Layouts

	''' <summary>
	''' Shared print job: btnPrint_Click assigns its printer settings and starts it, and the
	''' PrintPage handler attached in the Load handler renders the page.
	''' </summary>
	Dim doc As New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Created fresh on each test print in btnPrint_Click and filled in doc_PrintPage; it is
    ''' Nothing until the first test print, and only doc.Print from that click reaches the page
    ''' handler.
    ''' </summary>
    Private mCurr1099 As Form1099
	''' <summary>
	''' Reads images from this form's own resources; SetBackgoundImage looks up names built from the
	''' form type and the year setting.
	''' </summary>
	Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigure1099Layouts))

    Private Sub frmCheckLayout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Const METHOD_NAME As String = "frmCheckLayout_Load"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {sender, e})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            '-- Set icon
            Me.Icon = SharedObjects.Globals.Favicon

            '-- Load the Rev type dropdown
            rdoDocType.Properties.Items.Clear()
            ' Each item's value is a PrinterSettingsDocTypes member, so EditValue later yields the
            ' enum. Formatted with {0:d} it becomes the integer sent to the stored procedures, and
            ' its ToString name is the prefix of the preview resource name.
            rdoDocType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Enums.PrinterSettingsDocTypes.form1099Misc, "1099-MISC"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Enums.PrinterSettingsDocTypes.form1099Nec, "1099-NEC")})
            ' Defaults to 1099-MISC. If this raises SelectedIndexChanged, the printer list is
            ' still empty, so the handler passes Nothing and LoadPrinterSetting returns at once.
            rdoDocType.SelectedIndex = 0

            Dim whse As String = ""
            Dim valIn As String = Nothing

            '-- Load the 4-Digit Year settings 
            Globals.DT.GetSettingValue("Use4DigitYearOnIrs1099Nec", valIn, whse)
            ' Checked only when the stored text is exactly "True", case included. Changing Checked
            ' here runs the CheckedChanged handler, which writes the value back, switches
            ' rdoDocType to NEC and refreshes the preview, so the type shown after load can differ
            ' from index 0.
            chkUse4DigitYearOnNec.Checked = valIn.Equals("True")

            ' Reset so the MISC lookup does not start from the NEC value.
            valIn = Nothing
            Globals.DT.GetSettingValue("Use4DigitYearOnIrs1099Misc", valIn, whse)
            ' Runs after the NEC line, so when both settings are True the MISC handler runs last
            ' and leaves 1099-MISC selected.
            chkUse4DigitYearOnMisc.Checked = valIn.Equals("True")

            '-- Load the printers dropdown
            LoadPrinters()

            '-- Add an event handler to do the give's its page configurations
            AddHandler doc.PrintPage, AddressOf doc_PrintPage
        Catch ex As Exception
            ' Logs the failure with the method identity and rethrows with the original stack; the
            ' Finally block logs elapsed milliseconds whether or not the body threw.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    ''' <summary>
    ''' Fills cboPrinters with every installed printer in system order and preselects the default. A
    ''' new PrinterSettings is bound to the default printer, so its PrinterName marks which index to
    ''' select. If no name matches, the index stays -1 and nothing is selected. Selecting an index
    ''' raises cboPrinters_SelectedIndexChanged, which loads the saved offsets for that printer.
    ''' </summary>
    Private Sub LoadPrinters()
        Const METHOD_NAME As String = "LoadPrinters"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings")
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            Dim sPrinterName As String
            cboPrinters.Items.Clear()

            Dim settings As New System.Drawing.Printing.PrinterSettings
            Dim selectedIndex As Integer = -1
            For i As Integer = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                sPrinterName = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)

                If sPrinterName = settings.PrinterName Then
                    selectedIndex = i
                End If

                cboPrinters.Items.Add(sPrinterName)
            Next

            cboPrinters.SelectedIndex = selectedIndex
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    ''' <summary>
    ''' Draws the single test page: the spinner offsets move the origin and the form bitmap is drawn
    ''' at its physical size. HasMorePages is never set, so the job ends after this page.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Const METHOD_NAME As String = "doc_PrintPage"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {sender, e})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            '-- Dim the variables and set up their default values
            Dim x As Integer
            Dim y As Int32
            x = 0

            y = x

            '-- Adjustments
            x += nudRightLeft.Value * 1.25
            ' Subtracted, so a positive UpDown value moves the print up the page: UpDown 4 gives y
            ' = -5.
            y -= nudUpDown.Value * 1.25
            '--
            '-- PRINT FORM
            '--
            If rdoDocType.EditValue = Enums.PrinterSettingsDocTypes.form1099Nec Then
                ' Type and year flag follow the selections at the moment the page prints; anything
                ' other than NEC, including no selection, prints as MISC.
                mCurr1099.Type1099 = Enums.Ten99Types.Type1099NEC
                mCurr1099.Use4DigitYear = chkUse4DigitYearOnNec.Checked
            Else
                mCurr1099.Type1099 = Enums.Ten99Types.Type1099MISC
                mCurr1099.Use4DigitYear = chkUse4DigitYearOnMisc.Checked
            End If

            ' Fixed sample values so the test page shows text in the payer and recipient fields;
            ' no real association or vendor data is read.
            mCurr1099.AssociationName = "Sample Community Management"
            mCurr1099.AssociationAddress1 = "100 Example Blvd."
            mCurr1099.AssociationAddress2 = "Suite 200"
            mCurr1099.AssociationCity = "Anytown"
            mCurr1099.AssociationState = "AZ"
            mCurr1099.AssociationZip = "85000"
            mCurr1099.BillingPhone = "555-555-0100"
            mCurr1099.AssociationEIN = "89456578"
            mCurr1099.AssociationState = "AZ"
            mCurr1099.StateTaxID1 = "987654321"

            mCurr1099.VendorFederalTaxID = "99-80176"
            mCurr1099.VendorName = "Acme Plumbing"
            mCurr1099.VendorAddress1 = "123 S. 48th Street"
            mCurr1099.VendorAddress2 = "Suite 100"
            mCurr1099.VendorCity = "Phoenix"
            mCurr1099.VendorState = "AZ"
            mCurr1099.VendorZip = "85008"
            mCurr1099.AssociationCountryCode = "US"
            mCurr1099.VendorCountryCode = "US"

            Dim bmp As Bitmap = mCurr1099.kd
            ' Pixel size divided by dots per inch, times 100, gives hundredths of an inch, so the
            ' image prints at its intended size whatever its resolution: 850 px at 100 dpi is
            ' drawn 850 units wide, i.e. 8.5 in.
            e.Graphics.DrawImage(bmp, x, y, bmp.Width * 100.0F / bmp.HorizontalResolution, bmp.Height * 100.0F / bmp.VerticalResolution)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    ''' <summary>
    ''' Runs a test print with a fresh Form1099, the printer chosen in pd1, and the spinner offsets
    ''' as they stand when PrintPage fires. Canceling the dialog prints nothing.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Const METHOD_NAME As String = "btnPrint_Click"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {sender, e})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            ' New instance each click so sample values from an earlier page don't carry over; it
            ' must exist before doc.Print because doc_PrintPage writes to it.
            mCurr1099 = New Form1099

            If pd1.ShowDialog = DialogResult.OK Then
                '-- Set the Doc Printer Settings to be the user selected
                doc.PrinterSettings = pd1.PrinterSettings

                Dim updatedPrinter As Boolean = False

                ' Syncs the combo with the dialog's printer. Changing the selection raises
                ' cboPrinters_SelectedIndexChanged, which replaces the spinner values with that
                ' printer's saved offsets before the page prints, so unsaved edits made for
                ' another printer are dropped.
                If cboPrinters.SelectedItem Is Nothing Then
                    updatedPrinter = True
                ElseIf pd1.PrinterSettings.PrinterName <> cboPrinters.SelectedItem.ToString Then
                    updatedPrinter = True
                End If

                If updatedPrinter Then
                    cboPrinters.SelectedItem = pd1.PrinterSettings.PrinterName
                End If

                ' Raises doc_PrintPage for the page.
                doc.Print()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    ''' <summary>
    ''' Stores the spinner offsets for the selected form type and printer. The procedure gets the
    ''' type as its integer value, the printer name, UpDown, RightLeft, a fixed 0 and the current
    ''' user's RefID. With no printer selected the click does nothing; otherwise a message box
    ''' reports success or the returned error text.
    ''' </summary>
    Private Sub btnSaveAdjustments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAdjustments.Click
        Const METHOD_NAME As String = "btnSaveAdjustments_Click"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {sender, e})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            If cboPrinters.SelectedItem IsNot Nothing Then
                Dim errMsg As String = ""
                Dim sSQL As String = ""
                sSQL = "EXEC SavePrinterAdjustments " &
                        String.Format("{0:d}, ", rdoDocType.EditValue) & sNull(cboPrinters.SelectedItem.ToString, 1, True) & ", " &
                        iNull(nudUpDown.Value, 1, True) & ", " & iNull(nudRightLeft.Value, 1, True) & ", " &
                        iNull(0, 1, True) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                If Not Globals.DT.ExecuteSQL(sSQL, errMsg) Then
                    MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    MsgBox("Your adjustments for this printer have been saved.", MsgBoxStyle.Information, "Settings Saved")
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    ''' <summary>
    ''' Any printer change, whether from the user, LoadPrinters or btnPrint_Click, reloads that
    ''' printer's offsets for the current form type.
    ''' </summary>
    Private Sub cboPrinters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrinters.SelectedIndexChanged
        Const METHOD_NAME As String = "cboPrinters_SelectedIndexChanged"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {sender, e})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            '-- Load the adjustmnets
            If cboPrinters.SelectedItem IsNot Nothing Then
                LoadPrinterSetting(cboPrinters.SelectedItem.ToString)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the saved offsets for the given printer and the current form type, then refreshes the
    ''' preview image. A blank or Nothing name returns before anything changes, the image included.
    ''' </summary>
    Private Sub LoadPrinterSetting(ByVal name As String)
        Const METHOD_NAME As String = "LoadPrinterSetting"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {name})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            If String.IsNullOrWhiteSpace(name) Then Exit Sub
            Dim ds As DataSet
            Dim errMsg As String = ""
            Dim sSQL As String = ""
            ds = New DataSet
            sSQL = String.Format("EXEC GetPrinterAdjustments {0:d}, {1}", rdoDocType.EditValue, sNull(name, 1, True))
            Call Globals.DT.SelectFill(sSQL, "PS", ds, errMsg)
            ' Zeroed first so a printer and type pair with no saved row shows no offset rather
            ' than the previous printer's values.
            nudUpDown.Value = 0
            nudRightLeft.Value = 0

            ' If the procedure returns more than one row, the last row's values win.
            For Each dr As DataRow In ds.Tables("PS").Rows
                nudUpDown.Value = iNull(dr.Item("AdjUpDown"), 0, True)
                nudRightLeft.Value = iNull(dr.Item("AdjRightLeft"), 0, True)
            Next dr

            SetBackgoundImage()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Const METHOD_NAME As String = "btnClose_Click"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {sender, e})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            ' When the form is shown with ShowDialog, assigning DialogResult closes it and returns
            ' Cancel to the caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    Private Sub frmConfigure1099Layouts_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Const METHOD_NAME As String = "frmConfigure1099Layouts_Paint"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {sender, e})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            ' Fills the client area with a gradient on every repaint.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    ''' <summary>
    ''' Picks the preview image for the current form type and its year-digit checkbox from this
    ''' form's resources.
    ''' </summary>
    Private Sub SetBackgoundImage()
        Const METHOD_NAME As String = "SetBackgoundImage"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings")
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            '-- Load the image based upon the selected form type
            Dim resName As String
            Select Case rdoDocType.EditValue
                Case Enums.PrinterSettingsDocTypes.form1099Misc
                    ' The resource name is the enum member name plus the digit suffix, e.g.
                    ' form1099Misc with its box checked gives form1099Misc4Digit.
                    resName = rdoDocType.EditValue.ToString & If(chkUse4DigitYearOnMisc.Checked, "4Digit", "2Digit")
                Case Enums.PrinterSettingsDocTypes.form1099Nec
                    resName = rdoDocType.EditValue.ToString & If(chkUse4DigitYearOnNec.Checked, "4Digit", "2Digit")
                Case Else
                    ' With no recognised type, the form's designer background image is used.
                    resName = "pbCheck.BackgroundImage"
            End Select

            ' GetObject returns Nothing for a name not in the resources, which leaves the picture
            ' box without a background.
            pbCheck.BackgroundImage = resources.GetObject(resName)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    ''' <summary>
    ''' Reloads offsets for the newly chosen type. With no printer selected the ?. yields Nothing,
    ''' so LoadPrinterSetting returns early and the preview is not refreshed.
    ''' </summary>
    Private Sub rdoDocType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdoDocType.SelectedIndexChanged
        Const METHOD_NAME As String = "rdoDocType_SelectedIndexChanged"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {sender, e})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            '-- Load the adjustmnets
            LoadPrinterSetting(cboPrinters.SelectedItem?.ToString)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub


    ''' <summary>
    ''' Saves the MISC year setting as soon as it changes, during load too, then shows the MISC
    ''' form. Setting EditValue reloads the offsets through rdoDocType_SelectedIndexChanged only
    ''' when the type actually changes. SetBackgoundImage is therefore called directly, so the 2- or
    ''' 4-digit image still swaps when MISC was already selected.
    ''' </summary>
    Private Sub chkUse4DigitYearOnMisc_CheckedChanged(sender As Object, e As EventArgs) Handles chkUse4DigitYearOnMisc.CheckedChanged
        Const METHOD_NAME As String = "chkUse4DigitYearOnMisc_CheckedChanged"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {sender, e})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            Dim errMsg As String = Nothing
            Globals.DT.ExecuteSQL($"EXEC SaveSetting 'Use4DigitYearOnIrs1099Misc', '{xNullFunctions.bNull(chkUse4DigitYearOnMisc.Checked, 0, True)}' ", errMsg)
            rdoDocType.EditValue = Enums.PrinterSettingsDocTypes.form1099Misc
            SetBackgoundImage()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the MISC handler, for the NEC setting and form type.
    ''' </summary>
    Private Sub chkUse4DigitYearOnNec_CheckedChanged(sender As Object, e As EventArgs) Handles chkUse4DigitYearOnNec.CheckedChanged
        Const METHOD_NAME As String = "chkUse4DigitYearOnNec_CheckedChanged"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.1099 Output.Configure 1099 Print Settings", {sender, e})
        Dim timer As Stopwatch = Stopwatch.StartNew
        Try
            Dim errMsg As String = Nothing
            Globals.DT.ExecuteSQL($"EXEC SaveSetting 'Use4DigitYearOnIrs1099Nec', '{xNullFunctions.bNull(chkUse4DigitYearOnNec.Checked, 0, True)}' ", errMsg)
            rdoDocType.EditValue = Enums.PrinterSettingsDocTypes.form1099Nec
            SetBackgoundImage()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1099 Output.Configure 1099 Print Settings")
        End Try

    End Sub

End Class
