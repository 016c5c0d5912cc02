' Shows a grid of per-client vendor 1099 amounts and turns the checked rows into printed forms,
' CSV export files, reports or an electronic transmission through EllelorIntegration. The
' constructor fills the grid through LoadList, which drops non-attorney rows under the reporting
' threshold and records the client IDs and attorney vendor keys that the detail report needs. Each
' grid row keeps its source DataRow in Tag. Every output path walks the checked rows and maps each
' one through PopulateForm1099 into a Form1099 held in mARPrintableItems. Printing fills that list
' a page at a time and calls OutputPage, whose PrintPage handler draws only forms not yet marked
' Printed. The IRIS export writes NEC and MISC rows to separate CSV files of at most 100 data rows
' each, plus an HTML warnings file.
Option Explicit On
Imports Caliber
Imports Telmevia.Common_Objects
Imports TelmeviaData
Imports ControlsLib
Imports APIntegration
Imports Telmevia.UtilityForms
Imports AlmeVo
Imports SharedObjects

Namespace Global.Telmevia
Public Class frmClient1099Preview

#Region "Variables"
    ''' <summary>
    ''' Client ComboObj entries passed in by the caller; LoadList uses each entry's ID to filter the
    ''' "1099" table and its ToString text as the grid's client column.
    ''' </summary>
    Private mARClientObjects As ArrayList
    ''' <summary>
    ''' Source data whose "1099" table supplies every grid row; the DataRows themselves end up in
    ''' the grid rows' Tag and are read again by PopulateForm1099.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Printer offsets loaded by LoadPrinterSetting for the chosen printer and document type;
    ''' doc_PrintPage scales both by 1.25 before using them as drawing offsets.
    ''' </summary>
    Private mRLAdjust As Integer = 0
    Private mUDAdjust As Integer = 0
    ''' <summary>
    ''' Set in Print1099s from a per-document-type setting and copied onto every Form1099 built
    ''' afterwards, including the ones built for file exports.
    ''' </summary>
    Private mUse4DigitYear As Boolean = False
    ''' <summary>
    ''' Shared work list of Form1099 objects. Print1099s, both file exports and the Ellelor upload
    ''' each replace it with a new list, and doc_PrintPage reads whatever list is current.
    ''' </summary>
    Private mARPrintableItems As ArrayList
    ''' <summary>
    ''' Distinct client IDs that kept at least one grid row in LoadList; passed to the vendor detail
    ''' report.
    ''' </summary>
    Private mARClientIDS As ArrayList
    Private mPeriodEndDate As Date
    Private mPeriodStartDate As Date
    ''' <summary>
    ''' Holds the Boolean received by the constructor and is passed unchanged to the detail and
    ''' all-details reports.
    ''' </summary>
    Private mbTreatCDInvoicesAsStandard As Object
    ''' <summary>
    ''' Reporting threshold read once per LoadList so the setting is not fetched for every row; also
    ''' handed to the detail report.
    ''' </summary>
    Private mThreshold As Decimal = CDec(2000)
    ''' <summary>
    ''' Keys for every attorney vendor row, built with Vendor1099DetailReport.VendorKey from client
    ''' ID and vendor ID; the HashSet keeps each pair once.
    ''' </summary>
    Private mAttorneyVendorKeys As New HashSet(Of String)

#End Region

#Region "Constructor"
    ''' <summary>
    ''' The grid is filled before the column loop runs, and the Ellelor button stays hidden until
    ''' loading finishes.
    ''' </summary>
    Public Sub New(ByVal arClientObjects As ArrayList, ByVal ds As DataSet, ByVal dEndDate As Date, ByVal dStartDate As Date, ByVal bTreatCDInvoicesAsStandard As Boolean)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        Me.btnEllelor.Visible = False
        mbTreatCDInvoicesAsStandard = bTreatCDInvoicesAsStandard
        mARClientObjects = arClientObjects
        mDS = ds
        mPeriodEndDate = dEndDate
        mPeriodStartDate = dStartDate

        LoadList()

        Dim myCol As DataGridViewColumn
        For Each myCol In dgPayments.Columns
            ' Column 0 is the include checkbox; every other column is locked so the user can only
            ' tick or untick rows.
            If myCol.Index > 0 Then
                myCol.ReadOnly() = True
            End If
        Next
        Me.btnEllelor.Visible = True

    End Sub

#End Region

#Region "General Subs"
    ''' <summary>
    ''' Reads the reporting threshold setting and falls back to 2000 when the text does not parse as
    ''' a decimal or is negative.
    ''' </summary>
    Private Function GetThreshold() As Decimal

        Dim threshValue As String = ""
        Caliber.Globals.DT.GetSettingValue("IRS_Form1099_Reporting_Threshold", threshValue, "")

        ' For example, a stored "600" gives 600, "abc" fails TryParse and gives 2000, and "-5"
        ' parses but fails the non-negative test, so it also gives 2000.
        Dim valThreshold As Decimal = 0

        'Try to convert the value, defaulting to $2000 if it's not properly filled out.
        If Not (Decimal.TryParse(threshValue, valThreshold) AndAlso Convert.ToDouble(valThreshold) >= 0) Then
            valThreshold = CDec(2000)
        End If

        Return valThreshold

    End Function
    ''' <summary>
    ''' Rebuilds the client ID list and the attorney key set, then adds one grid row per kept
    ''' DataRow. Rows are grouped by client in the order of mARClientObjects and sorted by
    ''' CompanyName within each client.
    ''' </summary>
    Private Sub LoadList()
        mARClientIDS = New ArrayList
        ' Reset here so that a repeated call does not carry over keys from an earlier load.
        mAttorneyVendorKeys = New HashSet(Of String)

        'Get threshold here to avoid hitting DB once per check
        mThreshold = GetThreshold()

        For Each co As SharedObjects.ComboObj In mARClientObjects
            ' Builds a DataTable.Select filter on ClientID for this combo entry and sorts the
            ' matches by CompanyName.
            For Each dr As DataRow In mDS.Tables("1099").Select("ClientID = " & xNullFunctions.iNull(co.ID, 1), "CompanyName")
                Dim type1099 As Enums.Ten99Types = CType(xNullFunctions.iNull(dr("Type1099")), Enums.Ten99Types)

                ' Attorney rows are never dropped by amount here; their keys are collected so the
                ' detail report can apply its own filtering.
                If type1099 = Enums.Ten99Types.Attorney Then
                    mAttorneyVendorKeys.Add(Reports.Vendor1099DetailReport.VendorKey(CInt(xNullFunctions.iNull(dr("ClientID"))), CInt(xNullFunctions.iNull(dr("VendorID")))))
                Else
                    'We haven't printed the list of attorneys yet, so don't filter out other checks on the client level.
                    'Doing this is fine, because the detail report will handle filtering checks by client
                    'for payments without attorneys at all + pay attorneys that also pay other vendors
                    '   (but don't pay attorneys)
                    'We WILL filter at the check level if there's only attorney payments or attorneys + a vendor that receives no 1099
                    If xNullFunctions.decNull(dr("Amount")) < Common_Objects.Form1099.GetReportingThreshold(type1099, mThreshold) Then
                        ' The test is strictly "less than". When GetReportingThreshold returns
                        ' 2000 for the type, a 1,500.00 row is skipped and a 2,000.00 row is kept.
                        Continue For
                    End If
                End If

                ' A client is listed only once, and only after one of its rows survives the
                ' threshold test, so clients whose rows are all filtered out never reach the
                ' detail report.
                If Not mARClientIDS.Contains(co.ID) Then
                    mARClientIDS.Add(co.ID)
                End If
                ' The DataRow is stored in Tag because every later output path reads the row's
                ' data back from there rather than from the formatted cells.
                Dim dgr As New DataGridViewRow
                dgr.Tag = dr
                dgr.CreateCells(dgPayments, LoadDGRArray(co.ToString, dr))
                dgPayments.Rows.Add(dgr)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Builds the cell values in grid column order: include flag, client, 1099 type label, company,
    ''' formatted amount, sole-proprietor flag, sole-proprietor name and tax ID.
    ''' </summary>
    Private Function LoadDGRArray(ByVal client As String, ByVal dr As DataRow) As Object()
        Dim ar As New ArrayList

        ' Every new row starts checked, so all loaded rows are included in output until the user
        ' clears them.
        ar.Add(True)
        ar.Add(client)
        ' Only the four listed types add a label to the array.
        Select Case CType(xNullFunctions.iNull(dr("Type1099")), Enums.Ten99Types)
            Case Enums.Ten99Types.Attorney
                ar.Add("Attorney")
            Case Enums.Ten99Types.Nonemployee
                ar.Add("Nonemployee")
            Case Enums.Ten99Types.Other
                ar.Add("Other")
            Case Enums.Ten99Types.Rents
                ar.Add("Rents")
        End Select
        ar.Add(xNullFunctions.sNull(dr("CompanyName")))
        ' Formats the amount with two decimals and a "$" symbol for display only; PopulateForm1099
        ' reads the raw decimal from the DataRow instead.
        ar.Add(Caliber.Functions.FormatCurrency(xNullFunctions.decNull(dr("Amount")), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
        ar.Add(xNullFunctions.bNull(dr("IsSoleProprietor")))
        ar.Add(xNullFunctions.sNull(dr("SoleProprietorName")))
        ' For sole proprietors the displayed tax ID falls back to the decoded SSNum when the
        ' decoded FederalTaxID is blank or only spaces.
        If xNullFunctions.bNull(dr("IsSoleProprietor")) Then
            Dim fullTaxID As String = xNullFunctions.sNull(dr("FederalTaxID")).DECRYPT64
            If fullTaxID.Trim = "" Then
                fullTaxID = xNullFunctions.sNull(dr("SSNum")).DECRYPT64
            End If
            ar.Add(fullTaxID)
        Else
            ar.Add(xNullFunctions.sNull(dr("FederalTaxID")).DECRYPT64)
        End If

        ' CreateCells takes an Object array, so the ArrayList is converted to one.
        Return CType(ar.ToArray(GetType(System.Object)), Object())

    End Function
    ''' <summary>
    ''' Loads the up/down and right/left adjustments for one printer and document type from the
    ''' GetPrinterAdjustments procedure.
    ''' </summary>
    Private Sub LoadPrinterSetting(ByVal name As String, ByVal docType As Enums.PrinterSettingsDocTypes)
        Dim ds As New DataSet, errmsg As String = ""
        ' The {0:d} format writes the enum as its integer value rather than its name.
        Dim thisSelect As String = String.Format("EXEC GetPrinterAdjustments {0:d}, {1}", docType, xNullFunctions.sNull(name, 1))
        Caliber.Globals.DT.SelectFill(thisSelect, "PS", ds, errmsg)
        ' Both offsets are zeroed first, so a printer with no stored row prints without
        ' adjustment.
        mUDAdjust = 0
        mRLAdjust = 0
        ' If the procedure returns several rows, the last row's values win.
        For Each dr As DataRow In ds.Tables("PS").Rows
            mUDAdjust = xNullFunctions.iNull(dr("AdjUpDown"))
            mRLAdjust = xNullFunctions.iNull(dr("AdjRightLeft"))
        Next

    End Sub
    ''' <summary>
    ''' Prints the checked rows that match the requested form type, filling pages of FormsPerPage
    ''' forms and sending each full page to OutputPage.
    ''' </summary>
    Private Sub Print1099s(ByVal docTypeToPrint As Enums.PrinterSettingsDocTypes)

        ' Nothing happens unless the user confirms the print dialog; its chosen printer drives
        ' both the offsets and the PrintDocument in OutputPage.
        If Me.pd1.ShowDialog() = DialogResult.OK Then
            LoadPrinterSetting(Me.pd1.PrinterSettings.PrinterName, docTypeToPrint)
            Dim ErrMsg As String = ""
            Dim sUse4DigitYear As String = Nothing
            Caliber.Globals.DT.GetSettingValue("Use4DigitYearOn" & docTypeToPrint.ToString, sUse4DigitYear, ErrMsg)
            ' Only the exact, case-sensitive text "True" enables the four-digit year.
            mUse4DigitYear = sUse4DigitYear.Equals("True")

            ' The page size is looked up as Nonemployee for NEC and as Other for any other
            ' document type, using the year of the period end date.
            Dim iCopiesPerPage As Integer = Common_Objects.Form1099.FormsPerPage(If(docTypeToPrint = Enums.PrinterSettingsDocTypes.Nec, Enums.Ten99Types.Nonemployee, Enums.Ten99Types.Other), mPeriodEndDate.Year)

            Dim iCount As Integer = 0
            mARPrintableItems = New ArrayList
            Dim bSortByAttorney As Boolean = False
            If MsgBox("Do you wish to print 1099's by Vendor?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Sort") = MsgBoxResult.Yes Then
                bSortByAttorney = True
            End If

            ' Sorting by vendor name reorders the grid itself, so the order stays in place for
            ' later exports and reports.
            If bSortByAttorney Then
                dgPayments.Sort(colVendorName, System.ComponentModel.ListSortDirection.Ascending)
            End If

            Dim iPrevClient = 0
            ' When checked, a change of client forces a new page even if the current page is not
            ' full.
            Dim bPageBreak = chkPageBreak.Checked

            For rCount As Integer = 0 To dgPayments.Rows.Count - 1
                ' Only rows whose checkbox cell is True are printed.
                If xNullFunctions.bNull(dgPayments.Rows(rCount).Cells(0).Value) Then
                    Dim dr As DataRow = CType(dgPayments.Rows(rCount).Tag, DataRow)

                    'Using XOR because they're xnor'd in the auto-include subroutine (AKA xor in the keep-out subroutine)
                    If Not (docTypeToPrint = Enums.PrinterSettingsDocTypes.Nec Xor xNullFunctions.iNull(dr("Type1099")) = Enums.Ten99Types.Nonemployee) Then
                        ' A break needs a previous client (iPrevClient starts at 0), a different
                        ' client on this row, and at least one form waiting. For example, with 3
                        ' forms per page, client 5 has two rows and client 8 has one, so the page
                        ' is output after client 5's second row.
                        If bPageBreak AndAlso iPrevClient > 0 AndAlso iPrevClient <> xNullFunctions.iNull(dr("ClientID")) AndAlso iCount > 0 Then
                            'Break here regardless of the count since we moved to a new client
                            OutputPage()
                            iCount = 0
                        End If

                        ' The count is raised before the form is added, so it equals the number of
                        ' forms waiting for the next OutputPage call.
                        iCount += 1

                        iPrevClient = xNullFunctions.iNull(dr("ClientID"))
                        'add this to the array
                        mARPrintableItems.Add(PopulateForm1099(dr))
                        ' For example, with 2 forms per page and 5 matching rows, pages go out
                        ' after rows 2 and 4, and the loop's final check outputs the fifth row
                        ' alone.
                        If iCount >= iCopiesPerPage Then
                            'output the page
                            OutputPage()
                            'reset the count
                            iCount = 0
                        End If
                    End If
                End If
            Next
            ' Flushes a partly filled last page.
            If iCount > 0 Then
                OutputPage()
                iCount = 0
            End If
            Application.DoEvents()
            ' After printing, the cancel button only closes the form.
            btnCancel.Text = "Close"
        End If
    End Sub

    ''' <summary>
    ''' Copies one 1099 DataRow into a new Form1099. Payer fields come from the client's billing
    ''' columns, recipient fields come from the vendor's remit columns, and tax IDs are decoded with
    ''' DECRYPT64.
    ''' </summary>
    Private Function PopulateForm1099(ByVal dr As DataRow) As Form1099
        Dim f10 As New Form1099
        ' The tax year is the four-digit year of the period end date, not of the start date.
        f10.Year1099 = mPeriodEndDate.ToString("yyyy")
        f10.Use4DigitYear = mUse4DigitYear
        f10.ClientID = CInt(xNullFunctions.sNull(dr("ClientID")))
        ' The association ID is the same value as the client ID.
        f10.AssociationID = f10.ClientID
        f10.AssociationAddress1 = xNullFunctions.sNull(dr("BillingAddress1"))
        f10.AssociationAddress2 = xNullFunctions.sNull(dr("BillingAddress2"))
        f10.AssociationCity = xNullFunctions.sNull(dr("BillingCity"))
        f10.AssociationState = xNullFunctions.sNull(dr("BillingState"))
        f10.AssociationZip = xNullFunctions.sNull(dr("BillingZip"))
        f10.AssociationEIN = xNullFunctions.sNull(dr("EIN"))
        f10.AssociationName = xNullFunctions.sNull(dr("LegalName"))
        f10.CompensationAmount = xNullFunctions.decNull(dr("Amount"))
        f10.StateTaxID1 = xNullFunctions.sNull(dr("StateTaxID"))
        ' State 1 fields are filled only when a state tax ID exists. In that case the billing
        ' state and the full compensation amount are used as the state values.
        If Not String.IsNullOrWhiteSpace(f10.StateTaxID1) Then
            f10.StateAbbrv1 = xNullFunctions.sNull(dr("BillingState"))
            f10.STinc1 = f10.CompensationAmount
        End If
        ' The decoded federal ID may be replaced by the SSN below for sole proprietors.
        f10.VendorFederalTaxID = xNullFunctions.sNull(dr("FederalTaxID")).DECRYPT64
        f10.VendorAddress1 = xNullFunctions.sNull(dr("RemitAddress1"))
        f10.VendorAddress2 = xNullFunctions.sNull(dr("RemitAddress2"))
        f10.Type1099 = CType(xNullFunctions.iNull(dr("Type1099")), Enums.Ten99Types)
        f10.VendorCity = xNullFunctions.sNull(dr("RemitCity"))
        f10.VendorState = xNullFunctions.sNull(dr("RemitState"))
        f10.VendorZip = xNullFunctions.sNull(dr("RemitZip"))
        f10.VendorID = CInt(xNullFunctions.iNull(dr("VendorID")))

        'IRIS Electronic
        f10.AssociationCountryCode = If(dr.Table.Columns.Contains("BillingCountry"), xNullFunctions.sNull(dr("BillingCountry")), "")
        ' The Contains checks let rows from tables without the country columns produce empty
        ' country codes instead of failing.
        f10.VendorCountryCode = If(dr.Table.Columns.Contains("RemitCountry"), xNullFunctions.sNull(dr("RemitCountry")), "")
        f10.BillingPhone = xNullFunctions.sNull(dr("BillingPhone"))

        ' Sole proprietors also carry their personal name, decoded SSN and IsSoleProprietor flag.
        ' Both branches set VendorName and DBA the same way.
        If xNullFunctions.bNull(dr("IsSoleProprietor")) Then
            f10.SoleProprietorName = xNullFunctions.sNull(dr("SoleProprietorName"))
            f10.SSN = xNullFunctions.sNull(dr("SSNum")).DECRYPT64
            f10.VendorName = xNullFunctions.sNull(dr("CompanyName"))
            f10.DBA = xNullFunctions.sNull(dr("DBA"))
            f10.IsSoleProprietor = True

            If f10.VendorFederalTaxID.Trim = "" Then
                'If a SSN is specified instead of an EIN, push it to the EIN
                f10.VendorFederalTaxID = f10.SSN
            End If

        Else
            f10.VendorName = xNullFunctions.sNull(dr("CompanyName"))
            f10.DBA = xNullFunctions.sNull(dr("DBA"))
        End If

        Return f10
    End Function
    ''' <summary>
    ''' Sends one page to the printer chosen in pd1. The page content comes from the forms in
    ''' mARPrintableItems that are not yet marked Printed.
    ''' </summary>
    Private Sub OutputPage()
        'This needs to find the printer that's selected, find out what kind of form it's going to be
        'collect the data and create it.
        Dim doc As System.Drawing.Printing.PrintDocument = New System.Drawing.Printing.PrintDocument()
        doc.PrinterSettings = pd1.PrinterSettings
        AddHandler doc.PrintPage, AddressOf Me.doc_PrintPage
        ' Print raises PrintPage through the handler. HasMorePages is never set, so each call
        ' produces exactly one page.
        doc.Print()
    End Sub
    ''' <summary>
    ''' Draws up to FormsPerPage forms that are not yet printed, stacked down the page, and marks
    ''' each drawn form as Printed so the next page starts after it.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' An empty or missing list leaves the page blank.
            If mARPrintableItems Is Nothing OrElse mARPrintableItems.Count = 0 Then Return

            Dim sampleForm1099 As Form1099 = CType(mARPrintableItems(0), Form1099)

            ' The first item in the list decides the forms-per-page count for every page, taken
            ' from its type and tax year.
            Dim iTotalLines As Integer = Form1099.FormsPerPage(sampleForm1099.Type1099, sampleForm1099.TaxYear)
            Dim iXOffset As Integer = 0 'How much does it need to be adjusted to the right?
            Dim iYOffset As Integer = 0 'How much does it need to be adjusted down?
            'adjust the margins for those printers with non-standard defaults
            iXOffset = CInt(iXOffset + mRLAdjust * 1.25)
            ' The stored adjustments are multiplied by 1.25 and truncated by CInt. A right/left
            ' value of 8 moves forms 10 units right, and an up/down value of 8 moves them 10 units
            ' up, because that value is subtracted.
            iYOffset = CInt(iYOffset - mUDAdjust * 1.25)
            ' The counter starts at 1, so the Exit For fires after exactly iTotalLines forms have
            ' been drawn.
            Dim iPageCount As Integer = 1
            For Each ele As Form1099 In mARPrintableItems
                ' Forms printed on earlier pages stay in the list and are skipped here; this flag
                ' is what lets the list build up across pages.
                If Not ele.Printed Then

                    Dim bmp As Bitmap = ele.kd
                    ' Dividing pixel size by resolution and multiplying by 100 gives hundredths of
                    ' an inch, the default printing page unit. For example, an image 850 pixels
                    ' wide at 100 dpi is drawn 850 units (8.5 inches) wide.
                    e.Graphics.DrawImage(bmp, iXOffset, iYOffset, bmp.Width * 100.0F / bmp.HorizontalResolution, bmp.Height * 100.0F / bmp.VerticalResolution)
                    bmp.Dispose()
                    ele.Printed = True
                    ' Each form moves down by an equal share of the page height. For example, a
                    ' page 1100 units tall with 3 forms per page steps about 367 units per form.
                    iYOffset = CInt(iYOffset + e.PageBounds.Height / iTotalLines)
                    iPageCount += 1
                    ' For example, with 2 forms per page: the first form brings the count to 2 and
                    ' the second brings it to 3, which is over 2 and ends the page.
                    If iPageCount > iTotalLines Then
                        Exit For
                    End If
                End If
            Next
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The output button leads to a choice between the two CSV formats.
    ''' </summary>
    Private Sub btnOutput_Click(sender As Object, e As EventArgs) Handles btnOutput.Click
        Output1099File()
    End Sub

    Private Sub Output1099File()
        Dim frmFormatPick As New frmPickOne("1099 Output Format", "Pick a format:", New List(Of String) From {"Use the IRS E-file - IRIS Taxpayer Portal Format", "Use the 3rd Party Vendor Format"})

        If frmFormatPick.ShowDialog() = DialogResult.OK Then
            ' A SelectedOption of 1 runs the IRIS export; any other value runs the vendor-format
            ' export.
            If frmFormatPick.SelectedOption = 1 Then
                OutputIris1099File()
            Else
                OutputLegacy1099File()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes every checked row into IRIS-format CSV files. NEC and MISC forms go to separate
    ''' numbered files of at most 100 data rows each, and rows flagged by IrisValidator are listed
    ''' in an HTML warnings file. On success the dialog result is set to OK.
    ''' </summary>
    Private Sub OutputIris1099File()

        Try


            'Find the arrary for the page (should only be one page)
            mARPrintableItems = New ArrayList()

            ' No type or threshold filter is applied here, and rows are not re-sorted; every
            ' checked row is exported in grid order.
            For rCount As Integer = 0 To dgPayments.Rows.Count - 1
                If xNullFunctions.bNull(dgPayments.Rows(rCount).Cells(0).Value) Then
                    Dim dr As DataRow = CType(dgPayments.Rows(rCount).Tag, DataRow)
                    mARPrintableItems.Add(PopulateForm1099(dr))
                End If
            Next

            Dim fbrOut As New FolderBrowserDialog
            fbrOut.Description = "Select Location to Store 1099 Files"
            If fbrOut.ShowDialog = DialogResult.OK Then
                Dim folderpath As String = fbrOut.SelectedPath

                ' File names carry the current date as yyMMdd followed by a counter that is added
                ' when each file is created.
                Dim nec_filename As String = "IRIS_1099_NEC_" & Date.Today.ToString("yyMMdd") & "_"
                Dim misc_filename As String = "IRIS_1099_MISC_" & Date.Today.ToString("yyMMdd") & "_"
                ' The warnings file name also uses today's date, so a rerun on the same day
                ' replaces it.
                Dim filename_of_warnings As String = folderpath & "\IRIS_1099_warnings_" & Date.Today.ToString("yyMMdd") & ".htm"

                Dim warningNumber As Integer = 0
                Dim warningFilename As String = ""
                Dim warningRowNumber As Integer = 0

                'Clear any files with this name already
                For Each f In System.IO.Directory.GetFiles(folderpath, nec_filename & "*.csv")
                    System.IO.File.Delete(f)
                Next

                For Each f In System.IO.Directory.GetFiles(folderpath, misc_filename & "*.csv")
                    System.IO.File.Delete(f)
                Next

                ' File.Delete does not raise an error when the file does not exist, so this also
                ' works on a first run.
                System.IO.File.Delete(filename_of_warnings)

                Dim necfile As String = folderpath & "\" & nec_filename
                Dim miscfile As String = folderpath & "\" & misc_filename
                Dim iTotalforms As Integer = mARPrintableItems.Count
                ' The counter width is the length of the form total minus 2, but never less than
                ' 1. For example, 1500 forms gives width 2 ("01", "02"), and 50 forms gives width
                ' 1.
                Dim iPadToLength As Integer = Math.Max(iTotalforms.ToString.Length - 2, 1)
                Dim necCounter As Integer = 1
                Dim miscCounter As Integer = 1
                Dim necLinesWritten As Integer = 0
                Dim miscLinesWritten As Integer = 0

                ' Column header for NEC files; the values added to strOutputLine below must follow
                ' this column order exactly.
                Dim strHeaderLine As String = "Form Type,Tax Year,Payer TIN Type,Payer Taxpayer ID Number,Payer Name Type,Payer Business or Entity Name Line 1,Payer Business or Entity Name Line 2,Payer First Name,Payer Middle Name,Payer Last Name (Surname),Payer Suffix,Payer Country,Payer Address Line 1,Payer Address Line 2,Payer City/Town,Payer State/Province/Territory,Payer ZIP/Postal Code,Payer Phone Type,Payer Phone,Payer Email Address,Recipient TIN Type,Recipient Taxpayer ID Number,Recipient Name Type,Recipient Business or Entity Name Line 1,Recipient Business or Entity Name Line 2,Recipient First Name,Recipient Middle Name,Recipient Last Name (Surname),Recipient Suffix,Recipient Country,Recipient Address Line 1,Recipient Address Line 2,Recipient City/Town,Recipient State/Province/Territory,Recipient ZIP/Postal Code,Office Code,Form Account Number,2nd TIN Notice,Box 1 - Nonemployee Compensation,Box 2 - Payer made direct sales totaling $5000 or more of consumer products to a recipient for resale,Box 4 - Federal income tax withheld,Combined Federal/State Filing,State 1,State 1 - State Tax Withheld,State 1 - State/Payer state number,State 1 - State income,State 1 - Local income tax withheld,State 1 - Special Data Entries,State 2,State 2 - State Tax Withheld,State 2 - State/Payer state number,State 2 - State income,State 2 - Local income tax withheld,State 2 - Special Data Entries"
                ' Column header for MISC files, which has an extra FATCA column and the full MISC
                ' box list in place of the NEC boxes.
                Dim strHeaderLine2 As String = "Form Type,Tax Year,Payer TIN Type,Payer Taxpayer ID Number,Payer Name Type,Payer Business or Entity Name Line 1,Payer Business or Entity Name Line 2,Payer First Name,Payer Middle Name,Payer Last Name (Surname),Payer Suffix,Payer Country,Payer Address Line 1,Payer Address Line 2,Payer City/Town,Payer State/Province/Territory,Payer ZIP/Postal Code,Payer Phone Type,Payer Phone,Payer Email Address,Recipient TIN Type,Recipient Taxpayer ID Number,Recipient Name Type,Recipient Business or Entity Name Line 1,Recipient Business or Entity Name Line 2,Recipient First Name,Recipient Middle Name,Recipient Last Name (Surname),Recipient Suffix,Recipient Country,Recipient Address Line 1,Recipient Address Line 2,Recipient City/Town,Recipient State/Province/Territory,Recipient ZIP/Postal Code,Office Code,Form Account Number,FATCA Filing Requirements,2nd TIN Notice,Box 1 - Rents,Box 2 - Royalties,Box 3 - Other Income,Box 4 - Federal income tax withheld,Box 5 - Fishing boat proceeds,Box 6 - Medical and health care payments,Box 7 - Direct sales of $5000 or more of consumer products to a recipient for resale,Box 8 - Subtitute payments in lieu of dividends or interest,Box 9 - Crop insurance proceeds,Box 10 - Gross proceeds paid to an attorney,Box 11 - Fish purchased for resale,Box 12 - Section 409A deferrals,Box 14 - Excess golden parachute payments,Box 15 - Nonqualified deferred compensation,Combined Federal/State Filing,State 1,State 1 - State Tax Withheld,State 1 - State/Payer state number,State 1 - State income,State 1 - Local income tax withheld,State 1 - Special Data Entries,State 2,State 2 - State Tax Withheld,State 2 - State/Payer state number,State 2 - State income,State 2 - Local income tax withheld,State 2 - Special Data Entries"


                ' Both files are opened before any rows are written, so each type always gets a
                ' header-only file. It is removed at the end if no rows follow.
                Dim necfileactual As String = necfile & necCounter.ToString.PadLeft(iPadToLength, "0"c) & ".csv"
                Dim encoding1 As System.IO.FileStream = New System.IO.FileStream(necfileactual, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                Dim strWriterNec As System.IO.StreamWriter = New System.IO.StreamWriter(encoding1)
                strWriterNec.WriteLine(strHeaderLine)

                Dim miscfileactual As String = miscfile & miscCounter.ToString.PadLeft(iPadToLength, "0"c) & ".csv"
                Dim encoding2 As System.IO.FileStream = New System.IO.FileStream(miscfileactual, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                Dim strWriterMisc As System.IO.StreamWriter = New System.IO.StreamWriter(encoding2)
                strWriterMisc.WriteLine(strHeaderLine2)


                'now look at the Form 1099's printable and make a line for the file.
                For Each myCTA As Form1099 In mARPrintableItems
                    Dim strOutputLine As New List(Of String)
                    ' TriState.False turns off digit grouping, so 1234.5 becomes "1234.50" with no
                    ' thousands separator.
                    Dim grossProceeds As String = FormatNumber(myCTA.CompensationAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Dim eintin As String = myCTA.AssociationEIN
                    ' Only a payer EIN of exactly nine digits gets a hyphen after the second
                    ' digit, as in 12-3456789; any other shape is written unchanged.
                    If System.Text.RegularExpressions.Regex.IsMatch(eintin, "^\d{9}$") Then
                        eintin = eintin.Insert(2, "-")
                    End If

                    ' Form type, tax year, payer TIN type "EIN", payer TIN and payer name type "B"
                    ' fill the first five columns.
                    strOutputLine.Add(If(myCTA.Type1099 = Enums.Ten99Types.Nonemployee, "1099-NEC", "1099-MISC"))
                    strOutputLine.Add(myCTA.Year1099)
                    strOutputLine.Add("EIN")
                    strOutputLine.Add(eintin)
                    strOutputLine.Add("B")
                    strOutputLine.Add(myCTA.AssociationName)
                    strOutputLine.Add(myCTA.AssociationName2)
                    ' The payer's personal-name fields (first, middle, last, suffix) and the payer
                    ' country column are left empty.
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(myCTA.AssociationAddress1)
                    strOutputLine.Add(myCTA.AssociationAddress2)
                    strOutputLine.Add(myCTA.AssociationCity)
                    strOutputLine.Add(myCTA.AssociationState)
                    strOutputLine.Add(myCTA.AssociationZip & myCTA.AssociationZipPlus4)
                    ' The phone type column gets "D" only when a billing phone exists, and stays
                    ' empty otherwise.
                    strOutputLine.Add(If(String.IsNullOrWhiteSpace(myCTA.BillingPhone), "", "D"))
                    strOutputLine.Add(myCTA.BillingPhone)
                    strOutputLine.Add(String.Empty)

                    'HACK: If the tax ID is SSN shaped, do this as SSN
                    Dim SSN = myCTA.IsSoleProprietor AndAlso System.Text.RegularExpressions.Regex.IsMatch(myCTA.VendorFederalTaxID, "\d{3}-\d{2}-\d{4}")
                    strOutputLine.Add(If(SSN, "SSN", "EIN"))
                    strOutputLine.Add(myCTA.VendorFederalTaxID)
                    strOutputLine.Add(If(SSN, "I", "B"))
                    strOutputLine.Add(If(SSN, myCTA.SoleProprietorName, myCTA.VendorName))
                    strOutputLine.Add(If(SSN, If(myCTA.DBA <> "", myCTA.DBA, myCTA.VendorName), myCTA.DBA))

                    If SSN Then
                        ' Individual name columns are filled only for SSN rows, by splitting the
                        ' sole-proprietor name into first, middle, last and suffix.
                        Dim splitName As New SplitName(myCTA.SoleProprietorName)
                        strOutputLine.Add(splitName.FirstName)
                        strOutputLine.Add(splitName.MiddleName)
                        strOutputLine.Add(splitName.LastName)
                        strOutputLine.Add(splitName.Suffix)
                    Else
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)
                    End If

                    ' Recipient country is always written as "US", whatever VendorCountryCode
                    ' holds.
                    strOutputLine.Add("US")

                    strOutputLine.Add(myCTA.VendorAddress1)
                    strOutputLine.Add(myCTA.VendorAddress2)
                    strOutputLine.Add(myCTA.VendorCity)
                    strOutputLine.Add(myCTA.VendorState)
                    strOutputLine.Add(myCTA.VendorZip & myCTA.VendorZipExtension)
                    ' These fill the Office Code and Form Account Number columns, which come right
                    ' after the recipient ZIP.
                    strOutputLine.Add("1000")
                    strOutputLine.Add(String.Empty)
                    ' NEC columns: the "N" second-TIN-notice flag, Box 1 amount, the "N" Box 2
                    ' flag, and an empty Box 4.
                    If myCTA.Type1099 = Enums.Ten99Types.Nonemployee Then

                        strOutputLine.Add("N")
                        strOutputLine.Add(grossProceeds)
                        strOutputLine.Add("N")
                        strOutputLine.Add(String.Empty)

                    Else

                        ' MISC columns start with FATCA and second-TIN-notice flags. The amount
                        ' goes to Box 1 for Rents, Box 3 for Other or Box 10 for Attorney, with
                        ' every other box left empty.
                        strOutputLine.Add("N")
                        strOutputLine.Add("N")
                        strOutputLine.Add(If(myCTA.Type1099 = Enums.Ten99Types.Rents, grossProceeds, String.Empty))
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(If(myCTA.Type1099 = Enums.Ten99Types.Other, grossProceeds, String.Empty))
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(If(myCTA.Type1099 = Enums.Ten99Types.Attorney, grossProceeds, String.Empty))
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)
                        strOutputLine.Add(String.Empty)

                    End If

                    ' Thirteen empty values fill the combined federal/state column and the six
                    ' columns each for State 1 and State 2, so state data is never exported in
                    ' this format.
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)
                    strOutputLine.Add(String.Empty)


                    Dim WholeOutputLine As String = ""

                    ' Line breaks inside a value become spaces so one form always stays on one CSV
                    ' line, and each value is then quoted through dblQNull.
                    For Each str As String In strOutputLine
                        Dim strTemp As String = xNullFunctions.dblQNull((If(str, String.Empty).Replace(ControlChars.CrLf, " ").Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " ")))
                        ' A value that comes back as just a pair of double quotes is written as
                        ' nothing, so empty columns appear as bare commas.
                        WholeOutputLine += If(strTemp = """""", String.Empty, strTemp) & ","
                    Next str
                    ' Removes only the trailing separator added after the last value.
                    WholeOutputLine = WholeOutputLine.TrimEnd(","c)


                    ' Nonemployee forms go to the NEC file; every other type, including Attorney,
                    ' goes to the MISC file.
                    If myCTA.Type1099 = Enums.Ten99Types.Nonemployee Then
                        strWriterNec.WriteLine(WholeOutputLine)
                        necLinesWritten += 1
                        ' The file name and row number are captured before any rollover, so
                        ' warnings point to the file the row was actually written to.
                        warningFilename = necfileactual
                        warningRowNumber = necLinesWritten
                        ' After the 100th data row the file is closed and the next numbered file
                        ' is opened with a fresh header. For example, 250 NEC forms give files 1
                        ' and 2 with 100 rows each and file 3 with 50.
                        If necLinesWritten >= 100 Then
                            'Increment counter
                            necCounter += 1

                            'Then Dispose the old
                            strWriterNec.Flush()
                            encoding1.Flush()
                            strWriterNec.Close()
                            encoding1.Close()
                            strWriterNec.Dispose()
                            encoding1.Dispose()

                            'Finally add a new
                            necfileactual = necfile & necCounter.ToString.PadLeft(iPadToLength, "0"c) & ".csv"
                            ' FileMode.Create overwrites an existing file with the same name.
                            encoding1 = New System.IO.FileStream(necfileactual, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                            strWriterNec = New System.IO.StreamWriter(encoding1)
                            strWriterNec.WriteLine(strHeaderLine)

                            necLinesWritten = 0
                        End If
                    Else
                        strWriterMisc.WriteLine(WholeOutputLine)
                        miscLinesWritten += 1
                        warningFilename = miscfileactual
                        warningRowNumber = miscLinesWritten
                        If miscLinesWritten >= 100 Then
                            'Increment counter
                            miscCounter += 1

                            'Then Dispose the old
                            strWriterMisc.Flush()
                            encoding2.Flush()
                            strWriterMisc.Close()
                            encoding2.Close()
                            strWriterMisc.Dispose()
                            encoding2.Dispose()

                            'Finally add a new
                            miscfileactual = miscfile & miscCounter.ToString.PadLeft(iPadToLength, "0"c) & ".csv"
                            encoding2 = New System.IO.FileStream(miscfileactual, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                            strWriterMisc = New System.IO.StreamWriter(encoding2)
                            strWriterMisc.WriteLine(strHeaderLine2)

                            miscLinesWritten = 0
                        End If
                    End If

                    'Validate the warnings
                    Dim warnings = IrisValidator.ValidateRow(strOutputLine)
                    ' The validator checks the raw column values before quoting; an empty result
                    ' means no warnings for this row.
                    If warnings <> "" Then
                        warningNumber += 1
                        ' The HTML head is written only when the first warning appears, so no
                        ' warnings file is created for a clean run.
                        If warningNumber = 1 Then
                            'This is the first warning, so we need to build the file and write the head
                            System.IO.File.WriteAllText(filename_of_warnings, "<html><head><title>IRIS 1099 Warnings</title></head><body style=""margin-left: 8em;""><h3>1099 IRIS File Warnings</h3>")
                        End If

                        ' The row number is shifted by one because the header takes the first
                        ' line. For example, the first data row of a file is reported as row 2.
                        Dim strOut As String = "<p style=""text-indent: -5em;"">File <b>" & warningFilename & "<br /> on row " & (warningRowNumber + 1).ToString & "</b></p>" & vbCrLf & "<p>" & warnings & "</p>"

                        System.IO.File.AppendAllText(filename_of_warnings, strOut)

                    End If


                Next

                'Close the remaining files
                Try
                    ' Rethrowing lets the outer handlers show the message and skip setting the
                    ' dialog result.
                    strWriterNec.Flush()
                    encoding1.Flush()
                    strWriterNec.Close()
                    encoding1.Close()
                    strWriterNec.Dispose()
                    encoding1.Dispose()
                Catch ex As System.IO.IOException
                    Throw
                Catch ex As Exception
                    Throw
                End Try

                'Delete if needed
                If necLinesWritten = 0 Then
                    ' Removes a header-only file left behind, either when no forms of this type
                    ' were exported or after a rollover at exactly 100 rows. For example, exactly
                    ' 100 NEC forms leave file 2 empty, and it is deleted here.
                    If System.IO.File.Exists(necfileactual) Then
                        System.IO.File.Delete(necfileactual)
                    End If
                End If


                Try
                    strWriterMisc.Flush()
                    encoding2.Flush()
                    strWriterMisc.Close()
                    encoding2.Close()
                    strWriterMisc.Dispose()
                    encoding2.Dispose()
                Catch ex As System.IO.IOException
                    Throw
                Catch ex As Exception
                    Throw
                End Try

                'Delete if needed
                If miscLinesWritten = 0 Then
                    If System.IO.File.Exists(miscfileactual) Then
                        System.IO.File.Delete(miscfileactual)
                    End If
                End If

                'If we made it to here, we're done, and we need to show the warnings as needed and open the folder.

                If warningNumber > 0 Then
                    ' The body and html tags are closed only after the last warning has been
                    ' appended.
                    System.IO.File.AppendAllText(filename_of_warnings, "</body></html>")
                    If MsgBox("The file generation has completed successfully, but there were " & warningNumber & " warnings.  Please review the warnings in the file " & filename_of_warnings & vbCrLf & "Would you like to view these warnings now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, AlmeVo.Globals.gBrandName) = MsgBoxResult.Yes Then
                        System.Diagnostics.Process.Start(filename_of_warnings)
                    End If
                Else
                    MsgBox("The file generation has completed successfully.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                End If

                ' The output folder is opened whether or not there were warnings.
                System.Diagnostics.Process.Start(folderpath)

            Else
                Exit Sub
            End If

        Catch ex As System.IO.IOException
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try

        ' Reached only after a completed export; cancelling the folder dialog or any error returns
        ' earlier without setting the result.
        DialogResult = DialogResult.OK

    End Sub

    ''' <summary>
    ''' Attempts to split someone's name into their first, last, middle, and suffix - mostly first vs middle and last vs suffix
    ''' </summary>
    Private Class SplitName
        ''' <summary>
        ''' Each part stays empty unless the constructor assigns it.
        ''' </summary>
        Friend ReadOnly FirstName As String = String.Empty
        Friend ReadOnly MiddleName As String = String.Empty
        Friend ReadOnly LastName As String = String.Empty
        Friend ReadOnly Suffix As String = String.Empty

        ''' <summary>
        ''' Collapses whitespace, then peels off a recognised suffix, removes the last name with
        ''' GetLastName, and splits what remains into a first name and middle names. For example,
        ''' "Mary Ann De la Cruz Jr." gives First "Mary", Middle "Ann", Last "De la Cruz" and Suffix
        ''' "Jr".
        ''' </summary>
        Public Sub New(ByVal fullName As String)
            'Split the name into first, last, middle and suffix

            Dim sfrx = "(?i)^(?:Jr|Junior|Sr|Senior|II|III|IV)\.?$"

            'Remove any extra spaces
            Dim nameTokens = System.Text.RegularExpressions.Regex.Replace(fullName, "\s+", " ").Split(" "c)

            ' A one-word name becomes the last name unchanged, with no cleanup of characters.
            If nameTokens.Length <= 1 Then
                LastName = fullName
                Return
            End If

            Dim lastItem = nameTokens(nameTokens.Length - 1)
            ' The suffix test is case-insensitive and allows a trailing dot, which is trimmed off
            ' the stored suffix.
            If System.Text.RegularExpressions.Regex.IsMatch(lastItem, sfrx) Then
                Suffix = lastItem.Trim("."c)
                nameTokens = nameTokens.Take(nameTokens.Length - 1).ToArray
            End If

            ' Everything except letters, whitespace and hyphens is removed before the last name is
            ' found, so apostrophes and digits disappear from the split parts.
            Dim trimmedName As String = System.Text.RegularExpressions.Regex.Replace(Join(nameTokens), "[^a-zA-Z\s-]", "")
            LastName = GetLastName(trimmedName)
            ' The last name is always a trailing part of trimmedName, so cutting its length off
            ' the end leaves the first and middle names.
            Dim remaining = trimmedName.Substring(0, trimmedName.Length - LastName.Length).Trim()

            Dim remainingTokens As String() = remaining.Split(" "c)
            ' For example, "Smith Jr" leaves only "Smith" as the last name, so remaining is empty
            ' and FirstName ends up as an empty string.
            If remainingTokens.Length = 1 Then
                FirstName = remainingTokens(0)
                Return
            End If

            ' Every word after the first becomes part of the middle name, joined with spaces.
            FirstName = remainingTokens(0)
            MiddleName = Join(remainingTokens.Skip(1).ToArray)

        End Sub

        ''' <summary>
        ''' Returns a last name from a full name - tries to handle multi word last names as first as possible
        ''' </summary>
        ''' <param name="inputStr">Full name input</param>
        Public Function GetLastName(ByVal inputStr As String) As String
            'Define a list of last names, but also don't add anything to the list
            'that makes the list later on handle more rows than it should.  Never ever add
            'a prefix like van der or von der if it's followed by just van or von.  You
            'have to put the two part one in before one part one, otherwise the two word
            'version will never get hit.
            Dim multiWordLastNamePrefixes() As String = {"Da", "Das", "De la", "De", "De le", "De los", "Dei", "Del", "Di", "La", "Le", "Van de", "Van der", "Van", "Von de", "Von der", "Von"}

            ' The match must end at the string's end: a prefix, a space, then one final word. When
            ' more than one prefix could match, the one that starts earliest in the string wins,
            ' so "De la Cruz" is taken before "la Cruz".
            Dim pattern As String = "(?i)\b((?:" + String.Join("|", multiWordLastNamePrefixes) + ")\b \w+)$"

            'Step through the possible multiword names and return the first matching one if we have one
            Dim match As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(inputStr, pattern)
            ' Without a prefix match the last space-separated word is the last name.
            Return If(match.Success, match.Groups(1).Value, inputStr.Split(" "c).Last)

        End Function
    End Class

    ''' <summary>
    ''' Writes every checked row to one CSV file in the vendor format: recipient tax ID, names and
    ''' address, then four amount columns of which only the one matching the form's type is filled.
    ''' </summary>
    Private Sub OutputLegacy1099File()

        Try

            Dim fbrOut As New FolderBrowserDialog
            fbrOut.Description = "Select Location to Store 1099 File"
            If fbrOut.ShowDialog = DialogResult.OK Then
                Dim folderpath As String = fbrOut.SelectedPath
                ' The name combines the current month, day, minute and second without zero
                ' padding, so the same name can recur on another day.
                Dim filename As String = "\1099 MISC NEC " & Date.Today.Month & Date.Today.Day & DateTime.Now.Minute & DateTime.Now.Second & ".csv"

                If IO.File.Exists(folderpath & filename) Then
                    IO.File.Delete(folderpath & filename)
                End If


                ' The sort prompt and checked-row collection work as in Print1099s, but no type
                ' filter is applied and no page logic is used.
                mARPrintableItems = New ArrayList
                Dim bSortByAttorney As Boolean = False
                If MsgBox("Do you wish to print 1099's by Vendor?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Sort") = MsgBoxResult.Yes Then
                    bSortByAttorney = True

                End If

                If bSortByAttorney Then
                    dgPayments.Sort(colVendorName, System.ComponentModel.ListSortDirection.Ascending)

                End If

                For rCount As Integer = 0 To dgPayments.Rows.Count - 1
                    If xNullFunctions.bNull(dgPayments.Rows(rCount).Cells(0).Value) Then
                        Dim dr As DataRow = DirectCast(dgPayments.Rows(rCount).Tag, DataRow)
                        mARPrintableItems.Add(PopulateForm1099(dr))
                    End If

                Next rCount

                Dim encoding As New System.IO.FileStream(folderpath & filename, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                Dim strWriter As New System.IO.StreamWriter(encoding)
                ' Twelve header columns, each passed through dblQNull; each data line below must
                ' add values in this same order.
                Dim strHeaderLine As String = ""
                strHeaderLine += xNullFunctions.dblQNull("Recipient Tax ID") & ","
                strHeaderLine += xNullFunctions.dblQNull("Recipient Name") & ","
                strHeaderLine += xNullFunctions.dblQNull("Recipient Name 2") & ","
                strHeaderLine += xNullFunctions.dblQNull("Recipient Address1") & ","
                strHeaderLine += xNullFunctions.dblQNull("Recipient Address2") & ","
                strHeaderLine += xNullFunctions.dblQNull("Recipient City") & ","
                strHeaderLine += xNullFunctions.dblQNull("Recipient State") & ","
                strHeaderLine += xNullFunctions.dblQNull("Recipient Zip") & ","
                strHeaderLine += xNullFunctions.dblQNull("Rents") & ","
                strHeaderLine += xNullFunctions.dblQNull("Other Income") & ","
                strHeaderLine += xNullFunctions.dblQNull("Nonemployee compensation") & ","
                strHeaderLine += xNullFunctions.dblQNull("Gross proceeds paid to an attorney")
                strWriter.WriteLine(strHeaderLine)

                'now look at the Form 1099's printable and make a line for the file.
                For Each myCTA As Form1099 In mARPrintableItems
                    Dim strOutputLine As New ArrayList
                    strOutputLine.Add(myCTA.VendorFederalTaxID)
                    Dim strVendorname As String = myCTA.VendorName
                    ' Sole proprietors use their personal name first and the DBA, or the company
                    ' name when there is no DBA, second; other vendors use company name then DBA.
                    If myCTA.IsSoleProprietor Then
                        strOutputLine.Add(myCTA.SoleProprietorName)
                        If myCTA.DBA <> "" Then
                            strOutputLine.Add(myCTA.DBA)
                        Else
                            strOutputLine.Add(strVendorname)
                        End If
                    Else
                        strOutputLine.Add(strVendorname)
                        strOutputLine.Add(myCTA.DBA)

                    End If
                    strOutputLine.Add(myCTA.VendorAddress1)
                    strOutputLine.Add(myCTA.VendorAddress2)
                    strOutputLine.Add(myCTA.VendorCity)
                    strOutputLine.Add(myCTA.VendorState)
                    strOutputLine.Add(myCTA.VendorZip)

                    ' The amount columns are ordered Rents, Other, Nonemployee, Attorney, and each
                    ' type fills only its own column. These amounts are formatted with the default
                    ' grouping, so commas can appear inside the quoted value.
                    Select Case myCTA.Type1099
                        Case Enums.Ten99Types.Attorney
                            'STD is 10
                            strOutputLine.Add("")
                            strOutputLine.Add("")
                            strOutputLine.Add("")
                            strOutputLine.Add(FormatNumber(myCTA.CompensationAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault).ToString)
                        Case Enums.Ten99Types.Nonemployee
                            strOutputLine.Add("")
                            strOutputLine.Add("")
                            strOutputLine.Add(FormatNumber(myCTA.CompensationAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault).ToString)
                            strOutputLine.Add("")
                        Case Enums.Ten99Types.Other
                            'STD is 3
                            strOutputLine.Add("")
                            strOutputLine.Add(FormatNumber(myCTA.CompensationAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault).ToString)
                            strOutputLine.Add("")
                            strOutputLine.Add("")


                        Case Enums.Ten99Types.Rents
                            'STD is 1
                            strOutputLine.Add(FormatNumber(myCTA.CompensationAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault).ToString)
                            strOutputLine.Add("")
                            strOutputLine.Add("")
                            strOutputLine.Add("")

                    End Select
                    Dim WholeOutputLine As String = ""
                    ' Line breaks are removed rather than replaced with spaces, unlike the IRIS
                    ' export.
                    For Each str As String In strOutputLine
                        str = str.Replace(ControlChars.CrLf, "")
                        str = str.Replace(ControlChars.Cr, "")
                        str = str.Replace(ControlChars.Lf, "")
                        WholeOutputLine += xNullFunctions.dblQNull(str) & ","
                    Next str
                    WholeOutputLine = WholeOutputLine.TrimEnd(","c)
                    strWriter.WriteLine(WholeOutputLine)
                Next

                'Close the file
                Try
                    strWriter.Flush()
                    encoding.Flush()
                    strWriter.Close()
                    encoding.Close()
                    strWriter.Dispose()
                    encoding.Dispose()
                Catch ex As System.IO.IOException
                    Throw
                Catch ex As Exception
                    Throw
                End Try

                ' The folder is opened after the confirmation message is closed.
                MsgBox("The file generation has completed successfully.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                System.Diagnostics.Process.Start(folderpath)
            Else
                Exit Sub
            End If

        Catch ex As System.IO.IOException
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try

        ' Set only when the file was written; errors and a cancelled folder dialog return before
        ' this line.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Closes the form with a Cancel result.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Builds the summary report straight from the grid, so it reflects the grid's current contents
    ''' and sort order.
    ''' </summary>
    Private Sub btnViewReport_Click(sender As Object, e As EventArgs) Handles btnViewReport.Click
        Dim myReport As New Reports.DG1099Report(New CaliberData.ConnectionParameters(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgPayments, "1099 Output")
        Dim strErr As String = ""
        If myReport.RunReport(strErr) Then
            ReportGenUtility.Functions.ShowReportViewer(myReport, False)
        End If

    End Sub
    ''' <summary>
    ''' Passes the state gathered in LoadList (client IDs, threshold and attorney vendor keys)
    ''' together with the period dates to the detail report.
    ''' </summary>
    Private Sub btnViewDetailReport_Click(sender As Object, e As EventArgs) Handles btnViewDetailReport.Click
        Dim myReport As New Reports.Vendor1099DetailReport(New CaliberData.ConnectionParameters(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), mARClientIDS, mPeriodEndDate, mPeriodStartDate, "1099 Detail Report", mbTreatCDInvoicesAsStandard, mThreshold, mAttorneyVendorKeys)
        Dim strErr As String = ""
        If myReport.RunReport(strErr) Then
            ReportGenUtility.Functions.ShowReportViewer(myReport, False)
        End If
    End Sub
    ''' <summary>
    ''' Paints the form background with the theme gradient.
    ''' </summary>
    Private Sub frmClient1099Preview_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    ''' <summary>
    ''' The all-details report gets no client list; it covers the period dates and groups by vendor
    ''' when the options dialog asks for it.
    ''' </summary>
    Private Sub btnAllDetailsReport_Click(sender As Object, e As EventArgs) Handles btnAllDetailsReport.Click
        Dim myForm = New SharedObjects.Frm1099ReportOpts
        Dim byVendor As Boolean = False
        If myForm.ShowDialog = DialogResult.OK Then
            byVendor = myForm.ByVendor
            Dim myReport As New Reports.Vendor1099AllDetailsReport(New CaliberData.ConnectionParameters(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), mPeriodEndDate, mPeriodStartDate, "1099 All Details Report", mbTreatCDInvoicesAsStandard, byVendor)
            Dim strErr As String = ""
            If myReport.RunReport(strErr) Then
                ReportGenUtility.Functions.ShowReportViewer(myReport, False)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Ticks every row and commits each edit so the grid value is stored at once.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        For rowCount As Integer = 0 To Me.dgPayments.Rows.Count - 1
            Me.dgPayments.Rows(rowCount).Cells(0).Value = True
            Me.dgPayments.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
        Next
        ' The box is set back to checked after the loop.
        chkCheckAll.Checked = True
    End Sub
    ''' <summary>
    ''' Clears every row's include flag, then leaves this box unchecked.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        For rowCount As Integer = 0 To Me.dgPayments.Rows.Count - 1
            Me.dgPayments.Rows(rowCount).Cells(0).Value = False
            Me.dgPayments.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
        Next
        chkUncheckAll.Checked = False
    End Sub

    ''' <summary>
    ''' Collects the checked rows, lets the user drop those that fail ValidateForEllelor, and hands
    ''' the rest to EllelorIntegration.
    ''' </summary>
    Private Sub btnEllelor_Click(sender As Object, e As EventArgs) Handles btnEllelor.Click
        Try

            'Initialize the existing username and password
            Dim ellelorUsername As String = ""
            Dim ellelorPassword As String = ""

            ' Saved credentials are read per user, keyed by the user's RefID, and decoded; any
            ' error here is ignored, so the dialog simply opens with blanks.
            Try
                'Prepare existing credentials
                Dim encUsername As String = ""
                Caliber.Globals.DT.GetSettingValue("EllelorUName" & SharedObjects.Globals.gUsr.RefID.ToString, encUsername)
                If encUsername <> "" Then ellelorUsername = encUsername.DECRYPT64
                Dim encPassword As String = ""
                Caliber.Globals.DT.GetSettingValue("EllelorPWord" & SharedObjects.Globals.gUsr.RefID.ToString, encPassword)
                If encPassword <> "" Then ellelorPassword = encPassword.DECRYPT64

            Catch ex As Exception
            End Try

            Dim isTestUser As Boolean = False
            Dim strErr As String = ""

            ' Cancelling the credentials dialog stops the upload before anything is saved.
            Dim myFrmNel As New Common_Objects.frmEllelorCreds(ellelorUsername, ellelorPassword)
            If myFrmNel.ShowDialog = DialogResult.Cancel Then
                Exit Sub
            Else
                ellelorUsername = myFrmNel.Username
                ellelorPassword = myFrmNel.Password
            End If

            ' One fixed credential pair marks a test user, which then gets the test-case options
            ' below.
            If ellelorUsername = "test.account@vendor.example" And ellelorPassword = "<test-password>" Then
                isTestUser = True
            End If

            'Establish new credentials as the default for future use
            Caliber.Globals.DT.SetSetting("EllelorUName" & SharedObjects.Globals.gUsr.RefID.ToString, ellelorUsername.ENCRYPT64)
            Caliber.Globals.DT.SetSetting("EllelorPWord" & SharedObjects.Globals.gUsr.RefID.ToString, ellelorPassword.ENCRYPT64)

            Dim TestCases As EllelorIntegration.AvailableTestCases? = Nothing

            ' Test cases are chosen only for the test user; all other users pass Nothing.
            If isTestUser Then
                Dim frmOpts As New frmEllelorTestOptions
                If frmOpts.ShowDialog <> DialogResult.OK Then Return

                TestCases = New EllelorIntegration.AvailableTestCases With {.TC51 = frmOpts.Test51, .TC52 = frmOpts.Test52, .TC53 = frmOpts.Test53, .TC54 = frmOpts.Test54, .TC55 = frmOpts.Test55, .TC100 = frmOpts.Test100, .TC101 = frmOpts.Test101, .TC102 = frmOpts.Test102}
            End If

            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Working file paths sit in a Temp folder under the user settings path, adding a
            ' separator only when the path lacks a trailing backslash.
            Dim storeXML As String = Caliber.Globals.gUserSettingsPath & IIf(Caliber.Globals.gUserSettingsPath.EndsWith("\"), "", "\") & "Temp\ellelor.xml"
            Dim storeZip As String = Caliber.Globals.gUserSettingsPath & IIf(Caliber.Globals.gUserSettingsPath.EndsWith("\"), "", "\") & "\Temp\ellelor.zip"

            Dim copyIfterator As Integer = 1
            Dim fileDone As Boolean = True
            ' If the previous ellelor.xml cannot be deleted, numbered names are tried next
            ' (ellelor1.xml, ellelor2.xml and so on) until one is free or can be deleted.
            While fileDone
                If IO.File.Exists(storeXML) Then
                    Try
                        IO.File.Delete(storeXML)
                        fileDone = False
                    Catch ex As Exception
                        storeXML = Caliber.Globals.gUserSettingsPath & "\Temp\ellelor" & copyIfterator.ToString & ".xml"
                        storeZip = Caliber.Globals.gUserSettingsPath & "\Temp\ellelor" & copyIfterator.ToString & ".zip"
                        copyIfterator += 1
                    End Try
                Else
                    fileDone = False
                End If
            End While

            'Find the arrary for the page (should only be one page)
            mARPrintableItems = New ArrayList
            ' Gathers every checked row regardless of form type; the list is then sorted by payer
            ' name.
            For rCount As Integer = 0 To dgPayments.Rows.Count - 1
                If xNullFunctions.bNull(dgPayments.Rows(rCount).Cells(0).Value) Then
                    Dim dr As DataRow = DirectCast(dgPayments.Rows(rCount).Tag, DataRow)
                    mARPrintableItems.Add(PopulateForm1099(dr))
                End If
            Next

            'now sort it.
            mARPrintableItems.Sort(New SortItemsByClient)

            ' Collects the forms that fail validation, so they can be removed after the loop
            ' instead of while the list is being walked.
            Dim pb As New ArrayList()

            'Remove things that aren't filled out correctly
            Dim removereason As New List(Of String)
            ' Each failing form contributes exactly one reason, from the first check it fails.
            For Each f10 As Form1099 In mARPrintableItems
                Dim reasonstring As String = ""
                If Not ValidateForEllelor(f10, reasonstring) Then
                    removereason.Add(reasonstring)
                    pb.Add(f10)
                End If
            Next

            ' The user sees all reasons at once. OK drops the failing forms and continues with the
            ' rest, and any other result stops the upload.
            If pb.Count <> 0 Then
                Dim fReasonList As New frm1099Removes(removereason)
                If fReasonList.ShowDialog = DialogResult.OK Then
                    For Each f10 As Form1099 In CType(pb, ArrayList)
                        mARPrintableItems.Remove(f10)
                    Next
                Else
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    Exit Sub
                End If
            End If

            ' Builds the XML and zip from the remaining forms and sends them. On return,
            ' pathnewzip holds the zip location and strErr holds any error text.
            Dim myEllelorObject As New APIntegration.EllelorIntegration
            Dim pathnewzip As String = ""

            If myEllelorObject.BuildAndTransmitEllelorFile(mARPrintableItems, storeXML, storeZip, ellelorUsername, ellelorPassword, isTestUser, pathnewzip, TestCases, strErr) Then
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                MsgBox("1099 information has been transmitted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)

                System.Diagnostics.Process.Start(pathnewzip)
            Else
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                MsgBox(strErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                ' The zip is opened even after a failed transmission, as long as a path was
                ' returned.
                If Not String.IsNullOrWhiteSpace(pathnewzip) Then

                    System.Diagnostics.Process.Start(pathnewzip)
                End If
            End If

        Catch ex As System.IO.IOException
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Returns False with one reason for the first missing required field, checking payer EIN,
    ''' recipient tax ID, payer name and address, billing phone, then vendor name and address. For
    ''' example, a form missing both payer EIN and address reports only the EIN.
    ''' </summary>
    Private Function ValidateForEllelor(ByVal f10 As Form1099, ByRef reasonstring As String) As Boolean
        If f10.AssociationEIN = "" Then
            reasonstring = f10.AssociationName & " is missing a Federal Tax ID Number."
            Return False
        End If

        ' Either the SSN or the federal tax ID is enough; the check fails only when both are
        ' empty.
        If f10.SSN = "" And f10.VendorFederalTaxID = "" Then
            reasonstring = f10.VendorName & " is missing a EIN or SSN."
            Return False
        End If

        If f10.AssociationName = "" Then
            reasonstring = "Association name is missing."
            Return False
        End If

        If f10.AssociationAddress1 = "" Then
            reasonstring = f10.AssociationName & " is missing a address 1."
            Return False
        End If

        If f10.AssociationCity = "" Then
            reasonstring = f10.AssociationName & " is missing a mailing city."
            Return False
        End If

        If f10.AssociationState = "" Then
            reasonstring = f10.AssociationName & " is missing a mailing state."
            Return False
        End If

        If f10.AssociationZip = "" Then
            reasonstring = f10.AssociationName & " is missing a mailing zip code."
            Return False
        End If

        If f10.BillingPhone = "" Then
            reasonstring = f10.AssociationName & " is missing a billing phone number."
            Return False
        End If

        If f10.VendorName = "" Then
            reasonstring = "Vendor name is missing a mailing."
            Return False
        End If

        If f10.VendorAddress1 = "" Then
            reasonstring = f10.VendorName & " is missing a mailing address 1."
            Return False
        End If

        If f10.VendorCity = "" Then
            reasonstring = f10.VendorName & " is missing a mailing city."
            Return False
        End If

        If f10.VendorState = "" Then
            reasonstring = f10.VendorName & " is missing a mailing state."
            Return False
        End If

        If f10.VendorZip = "" Then
            reasonstring = f10.VendorName & " is missing a mailing zip code."
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Orders Form1099 objects by payer (association) name so the uploaded list is grouped by
    ''' client.
    ''' </summary>
    Private Class SortItemsByClient
        Implements IComparer

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare

            ' Uses culture-aware String.Compare, so names that differ only in case sort next to
            ' each other.
            Return [String].Compare(DirectCast(x, Form1099).AssociationName, DirectCast(y, Form1099).AssociationName)

        End Function
    End Class

    ''' <summary>
    ''' Prints every checked row that is not Nonemployee on MISC forms.
    ''' </summary>
    Private Sub btnPrintMisc_Click(sender As Object, e As EventArgs) Handles btnPrintMisc.Click
        Print1099s(Enums.PrinterSettingsDocTypes.Misc)
    End Sub

    ''' <summary>
    ''' Prints only the checked Nonemployee rows on NEC forms.
    ''' </summary>
    Private Sub btnPrintNec_Click(sender As Object, e As EventArgs) Handles btnPrintNec.Click
        Print1099s(Enums.PrinterSettingsDocTypes.Nec)
    End Sub

#End Region

End Class
End Namespace
