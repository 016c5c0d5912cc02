' Shows the 1096 summary rows for the chosen clients in a grid and prints one 1096 page for each
' ticked row. The constructor stores the client list, dataset and period end date, then fills the
' grid, tagging each row with its source DataRow. Clicking Print asks for contact details and a
' printer, and loads that printer's offsets. For each ticked row it then builds a Form1096, adds
' it to mARPrintableItems and prints a separate PrintDocument. Each PrintPage handler takes the
' unprinted item from that shared list, so an item must be added before its Print call.
Imports AlmeVo

Public Class frmClient1096Preview2

    ''' <summary>
    ''' ComboObj entries whose ID selects rows from the "1096" table, and whose text is shown as the
    ''' client name.
    ''' </summary>
    Private mARClientObjects As ArrayList
    Private mDS As DataSet
    ''' <summary>
    ''' Printer offsets set by LoadPrinterSetting and applied in doc_PrintPage after being scaled by
    ''' 1.25.
    ''' </summary>
    Private mRLAdjust As Integer = 0
    Private mUDAdjust As Integer = 0

    ''' <summary>
    ''' Form1096 items for the current print run. Items are marked Printed as each page is drawn.
    ''' </summary>
    Private mARPrintableItems As ArrayList
    ''' <summary>
    ''' Holds each client ID once, and only for clients that have at least one row in the "1096"
    ''' table.
    ''' </summary>
    Private mARClientIDS As ArrayList
    Private mPeriodEndDate As DateTime


    Public Sub New(ByVal arClientObjects As ArrayList, ByVal ds As DataSet, ByVal dEndDate As DateTime)

        ' arClientObjects is an array of ComboObj that holds the ID of the clients we need to print.

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon

        mARClientObjects = arClientObjects
        mDS = ds
        mPeriodEndDate = dEndDate

        LoadList()

        colClientName.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        colDocType.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        colTotalForms.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        colEIN.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' Column 0 is the Include checkbox, so it stays the only editable cell.
        For Each c As DataGridViewColumn In dgPayments.Columns
            If c.Index > 0 Then c.ReadOnly = True
        Next
    End Sub


    Private Sub LoadList()
        mARClientIDS = New ArrayList

        For Each cmo As SharedObjects.ComboObj In mARClientObjects

            ' A client with no matching rows adds nothing to the grid or to mARClientIDS.
            Dim drs As DataRow() = mDS.Tables("1096").Select("ClientID = " & xNullFunctions.iNull(cmo.ID, 1, True))

            For Each dr As DataRow In drs

                ' A client can have several rows, such as one NEC and one MISC row, so the ID is
                ' added only once.
                If Not mARClientIDS.Contains(cmo.ID) Then mARClientIDS.Add(cmo.ID)

                Dim dgr As New DataGridViewRow
                ' The DataRow kept here is read back in btnPrint_Click to fill the form.
                dgr.Tag = dr
                dgr.CreateCells(dgPayments, LoadDGRArray(cmo.ToString, dr))
                dgPayments.Rows.Add(dgr)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns cell values in grid column order: include flag (ticked by default), client text,
    ''' form type, formatted total, form count and EIN.
    ''' </summary>
    Private Function LoadDGRArray(ByVal client As String, ByVal dr As DataRow) As Object()
        Dim ar As New ArrayList
        ar.Add(True) 'INCLUDE
        ar.Add(client)

        ' A DocType equal to NEC shows "1099-NEC". Every other value shows "1099-MISC".
        ar.Add(IIf(xNullFunctions.iNull(dr.Item("DocType"), 0, True) = Common_Objects.Form1096.TypeOfForm.NEC, "1099-NEC", "1099-MISC"))

        ar.Add(Functions.FormatCurrency(xNullFunctions.decNull(dr.Item("TotalAmount"), 0, True, Nothing), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))

        ar.Add(xNullFunctions.decNull(dr.Item("TotalForms"), 0, True, Nothing))
        ar.Add(xNullFunctions.sNull(dr.Item("EIN"), 0, True))

        Return ar.ToArray(GetType(System.Object))

    End Function

    Private Sub LoadPrinterSetting(ByVal name As String)
        'load in only the default printer setting for that printer. (82 does not show up yet).
        Dim ds As New DataSet
        Dim s As String = ""
        Dim sErr As String = ""
        ' The "d" format writes the enum's numeric value into the EXEC text, followed by the
        ' printer name.
        s = String.Format("EXEC GetPrinterAdjustments {0:d}, ", AlmeVo.Enums.PrinterSettingsDocTypes.Forms1095) & xNullFunctions.sNull(name, 1, True)
        Globals.DT.SelectFill(s, "PS", ds, sErr)

        ' The offsets are reset first, so a printer with no stored rows prints unshifted. If
        ' several rows come back, the last one wins.
        mUDAdjust = 0
        mRLAdjust = 0
        For Each dr As DataRow In ds.Tables("PS").Rows
            mUDAdjust = xNullFunctions.iNull(dr("AdjUpDown"), 0, True)
            mRLAdjust = xNullFunctions.iNull(dr("AdjRightLeft"), 0, True)
        Next
    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click


        'Get the dates needed
        Dim sName As String = ""
        Dim sPhone As String = ""
        Dim sFax As String = ""
        Dim sEmail As String = ""

        Dim f1096 As New frm1096Options
        ' Any result other than Cancel continues.
        If Not f1096.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            sName = f1096.ContactName
            sPhone = f1096.Phone
            sFax = f1096.Fax
            sEmail = f1096.Email


            If pd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadPrinterSetting(pd1.PrinterSettings.PrinterName)
                ' A fresh list for each run keeps items from an earlier run from being drawn
                ' again.
                mARPrintableItems = New ArrayList
                For i As Integer = 0 To dgPayments.Rows.Count - 1

                    If xNullFunctions.bNull(dgPayments.Rows(i).Cells(0).Value, 0, True) Then

                        Dim dr As DataRow = dgPayments.Rows(i).Tag


                        Dim f As New Common_Objects.Form1096

                        f = New Common_Objects.Form1096

                        f.FilersName = xNullFunctions.sNull(dr("LegalName"), 0, True)
                        f.TaxYear = mPeriodEndDate.Year
                        ' With a combined layout, city, state and zip join into one line. For
                        ' example, "Springfield", "IL" and "62701" give "Springfield, IL  62701",
                        ' and an empty city gives "IL  62701".
                        If f.UsesSeparateAddressFields Then
                            f.StreetAddress = xNullFunctions.sNull(dr("BillingAddress1"), 0, True)
                            f.RoomOrSuite = xNullFunctions.sNull(dr("BillingAddress2"), 0, True)
                            f.City = xNullFunctions.sNull(dr("BillingCity"), 0, True)
                            f.State = xNullFunctions.sNull(dr("BillingState"), 0, True)
                            f.Zip = xNullFunctions.sNull(dr("BillingZip"), 0, True)
                            ' The country column is optional in the table and becomes empty when
                            ' absent.
                            f.Country = If(dr.Table.Columns.Contains("BillingCountry"), xNullFunctions.sNull(dr("BillingCountry"), 0, True), "")
                        Else
                            ' The second address line is appended on its own line only when it is
                            ' not empty.
                            f.StreetAddress = xNullFunctions.sNull(dr("BillingAddress1"), 0, True) &
                                IIf(xNullFunctions.sNull(dr("BillingAddress2"), 0, True) = "", "", vbCrLf & xNullFunctions.sNull(dr("BillingAddress2"), 0, True))

                            Dim s As String = ""
                            s = xNullFunctions.sNull(dr("BillingCity"), 0, True)
                            s &= IIf(s = "", "", ", ") & xNullFunctions.sNull(dr("BillingState"), 0, True) & "  " & xNullFunctions.sNull(dr("BillingZip"), 0, True)

                            f.CSZ = s
                        End If
                        f.FederalTaxID = xNullFunctions.sNull(dr("EIN"), 0, True)
                        f.TotalAmount = xNullFunctions.decNull(dr("TotalAmount"), 0, True, Nothing)
                        f.TotalNumberOfForms = xNullFunctions.iNull(dr("TotalForms"), 0, True)
                        f.DocType = xNullFunctions.iNull(dr("DocType"), 0, True)

                        f.NameOfPersonToContact = sName
                        f.Email = sEmail
                        f.Phone = sPhone
                        f.Fax = sFax

                        mARPrintableItems.Add(f)


                        ' One print job is sent per form. The handler is attached before Print, so
                        ' the page event reaches doc_PrintPage.
                        Dim pd As New Printing.PrintDocument
                        pd.PrinterSettings = pd1.PrinterSettings
                        AddHandler pd.PrintPage, AddressOf doc_PrintPage
                        pd.Print()
                    End If
                Next
                ' Lets pending window messages run before the form closes with OK.
                Windows.Forms.Application.DoEvents()

                DialogResult = Windows.Forms.DialogResult.OK

            End If
        End If
        ' The options dialog is disposed whichever branch was taken.
        f1096.Dispose()
    End Sub


    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim XPos As Integer = 0
        Dim YPos As Integer = 0


        ' The scaled offset is stored as an Integer, so an adjustment of 3 gives 3.75, which
        ' becomes 4. Up/down is negated, so a positive value moves the image up.
        XPos = XPos + (mRLAdjust * 1.25)
        YPos = YPos - (mUDAdjust * 1.25)

        Dim f1096 As Common_Objects.Form1096 = Nothing
        ' Every unprinted item is marked printed and the last one found is drawn. Each Print call
        ' follows the adding of one item, so that is the item just added.
        For Each f As Common_Objects.Form1096 In mARPrintableItems
            If Not f.Printed Then
                f1096 = f
                f1096.Printed = True

                'if you were to loop on each type... and instead of printing to the screen then.. you could Use
                'the primeter stream and also open the device.. If type is PDF then pass the screen return
                'othewise pass the device stream.
            End If
        Next
        Dim bmp As Bitmap = f1096?.kc
        ' Dividing pixels by dpi and multiplying by 100 gives hundredths of an inch. For example,
        ' 2550 px at 300 dpi draws 850 units, which is 8.5 inches.
        If Not bmp Is Nothing Then e.Graphics.DrawImage(bmp, XPos, YPos, bmp.Width * 100.0F / bmp.HorizontalResolution, bmp.Height * 100.0F / bmp.VerticalResolution)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The report is built from the grid's current contents, titled with the period end date.
        Dim rc As New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgPayments, "1096 Output", "Year Ending: " & mPeriodEndDate.ToShortDateString, 0)
        Dim sErr As String = ""
        rc.RunReport(sErr)
        ReportGenUtility.Functions.ShowReportViewer(rc, False)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub frmClient1096Preview2_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' The box is forced back to checked, so any click, including unchecking, ticks every row.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCheckAll.CheckedChanged
        For i = 0 To dgPayments.Rows.Count - 1
            dgPayments.Rows(i).Cells(0).Value = True
            ' CommitEdit pushes the new value through if the current cell is being edited.
            dgPayments.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
        Next
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUncheckAll.CheckedChanged
        For i = 0 To dgPayments.Rows.Count - 1
            dgPayments.Rows(i).Cells(0).Value = False
            dgPayments.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
        Next
        ' The box is forced back to unchecked, so any change clears every row.
        chkUncheckAll.Checked = False
    End Sub
End Class
