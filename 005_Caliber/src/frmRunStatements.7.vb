' Builds the comma-separated header row for each of several statement export layouts, and writes
' data rows for one of them. Each header routine fills an ArrayList with fixed column names,
' appends numbered repeating groups whose counts the caller passes in, joins the names with commas
' and writes them as one line to the given StreamWriter. GetMaxDetailLines finds the largest
' transaction count among the statement objects, which suits it as the maxTrans argument so the
' header has enough detail groups for the record with the most transactions. pppAddItemLine writes
' one data row and reports failure through its return value and erMsg rather than by throwing.
Partial Public Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Sub and Functions"
    ''' <summary>
    ''' Writes 40 fixed columns, then 2 columns per message line and 5 per detail line; for example,
    ''' maxMessage = 2 and maxTrans = 3 gives 40 + 4 + 15 = 59 columns.
    ''' </summary>
    Private Sub OOAddHeaderLine(ByRef sw As IO.StreamWriter, maxMessage As Integer, maxTrans As Integer)
        Dim line As String
        line = ""
        Dim columnNames As New ArrayList
        Dim iter As Integer
        Dim j As Integer
        Dim a As String

        columnNames.Add("Record Key")
        columnNames.Add("Account ID")
        columnNames.Add("Association Key")
        columnNames.Add("Customer Name")
        columnNames.Add("Property Address")
        columnNames.Add("Mailing Address Line 1")
        columnNames.Add("Mailing Address Line 2")
        columnNames.Add("Mailing Address Line 3")
        columnNames.Add("Mailing Address Line 4")
        columnNames.Add("Mailing Address Last Line")
        columnNames.Add("Email Address")
        columnNames.Add("Email Enable")
        columnNames.Add("ACH Owner")
        columnNames.Add("Management Company ID")
        columnNames.Add("Association Bank ID")
        columnNames.Add("Amount Due")
        columnNames.Add("Late Amount")
        columnNames.Add("Due Date")
        columnNames.Add("Late Date")
        columnNames.Add("Invoice Date")
        columnNames.Add("Balance Forward")
        columnNames.Add("Scanline")
        columnNames.Add("Association Name")
        columnNames.Add("Association Address Line 1")
        columnNames.Add("Association Address Line 2")
        columnNames.Add("Association Address Line 3")
        columnNames.Add("Association Address Line 4")
        columnNames.Add("Association Address Last Line")
        columnNames.Add("Contact Phone Number")
        columnNames.Add("Contact Fax Number")
        columnNames.Add("Remit Address Line 1")
        columnNames.Add("Remit Address Line 2")
        columnNames.Add("Remit Address Line 3")
        columnNames.Add("Remit Address Line 4")
        columnNames.Add("Remit Address Last Line")
        columnNames.Add("Return Address Line 1")
        columnNames.Add("Return Address Line 2")
        columnNames.Add("Return Address Line 3")
        columnNames.Add("Return Address Line 4")
        columnNames.Add("Return Address Last Line")

        iter = 0
        ' Runs maxMessage times, so a zero or negative count adds no message columns; the
        ' numbering in the names starts at 1 while iter starts at 0.
        While (iter <= maxMessage - 1)
            columnNames.Add("Message Line " & (iter + 1).ToString)
            columnNames.Add("Message Line " & (iter + 1).ToString & " Font")
            iter = iter + 1
        End While


        j = 0
        ' Each transaction slot adds Date, Type, Description, Amount and Running Balance in that
        ' order, so data rows must supply values in the same order for each slot.
        While (j <= maxTrans - 1)
            columnNames.Add("Detail Line " & (j + 1).ToString & " Date")
            columnNames.Add("Detail Line " & (j + 1).ToString & " Type")
            columnNames.Add("Detail Line " & (j + 1).ToString & " Description")
            columnNames.Add("Detail Line " & (j + 1).ToString & " Amount")
            columnNames.Add("Detail Line " & (j + 1).ToString & " Running Balance")
            j = j + 1
        End While

        ' Puts a comma after every name except the last, so the line has no trailing separator;
        ' none of the names contains a comma, so no quoting is needed.
        iter = 0
        For Each a In columnNames
            line = line & a & IIf(iter < columnNames.Count - 1, ",", "")
            iter = iter + 1
        Next
        ' The whole header goes out as a single line.
        sw.WriteLine(line)
    End Sub
    ''' <summary>
    ''' Has the same layout as OOAddHeaderLine except for a QRCodeURL column after Scanline, giving
    ''' 41 fixed columns; every later column sits one position further right than in that layout.
    ''' </summary>
    Private Sub AddHOAMailersHeaderLine(ByRef sw As IO.StreamWriter, maxMessage As Integer, maxTrans As Integer)
        Dim line As String
        line = ""
        Dim columnNames As New ArrayList
        Dim iter As Integer
        Dim j As Integer
        Dim a As String

        columnNames.Add("Record Key")
        columnNames.Add("Account ID")
        columnNames.Add("Association Key")
        columnNames.Add("Customer Name")
        columnNames.Add("Property Address")
        columnNames.Add("Mailing Address Line 1")
        columnNames.Add("Mailing Address Line 2")
        columnNames.Add("Mailing Address Line 3")
        columnNames.Add("Mailing Address Line 4")
        columnNames.Add("Mailing Address Last Line")
        columnNames.Add("Email Address")
        columnNames.Add("Email Enable")
        columnNames.Add("ACH Owner")
        columnNames.Add("Management Company ID")
        columnNames.Add("Association Bank ID")
        columnNames.Add("Amount Due")
        columnNames.Add("Late Amount")
        columnNames.Add("Due Date")
        columnNames.Add("Late Date")
        columnNames.Add("Invoice Date")
        columnNames.Add("Balance Forward")
        columnNames.Add("Scanline")
        ' This extra column shifts every later column, so data rows for this layout need a value
        ' here to stay aligned.
        columnNames.Add("QRCodeURL")
        columnNames.Add("Association Name")
        columnNames.Add("Association Address Line 1")
        columnNames.Add("Association Address Line 2")
        columnNames.Add("Association Address Line 3")
        columnNames.Add("Association Address Line 4")
        columnNames.Add("Association Address Last Line")
        columnNames.Add("Contact Phone Number")
        columnNames.Add("Contact Fax Number")
        columnNames.Add("Remit Address Line 1")
        columnNames.Add("Remit Address Line 2")
        columnNames.Add("Remit Address Line 3")
        columnNames.Add("Remit Address Line 4")
        columnNames.Add("Remit Address Last Line")
        columnNames.Add("Return Address Line 1")
        columnNames.Add("Return Address Line 2")
        columnNames.Add("Return Address Line 3")
        columnNames.Add("Return Address Line 4")
        columnNames.Add("Return Address Last Line")

        iter = 0
        ' Adds two columns per message line, text and then font, numbered from 1.
        While (iter <= maxMessage - 1)
            columnNames.Add("Message Line " & (iter + 1).ToString)
            columnNames.Add("Message Line " & (iter + 1).ToString & " Font")
            iter = iter + 1
        End While


        j = 0
        While (j <= maxTrans - 1)
            columnNames.Add("Detail Line " & (j + 1).ToString & " Date")
            columnNames.Add("Detail Line " & (j + 1).ToString & " Type")
            columnNames.Add("Detail Line " & (j + 1).ToString & " Description")
            columnNames.Add("Detail Line " & (j + 1).ToString & " Amount")
            columnNames.Add("Detail Line " & (j + 1).ToString & " Running Balance")
            j = j + 1
        End While

        ' Joins with commas between names only, using the same rule as the other header routines.
        iter = 0
        For Each a In columnNames
            line = line & a & IIf(iter < columnNames.Count - 1, ",", "")
            iter = iter + 1
        Next
        sw.WriteLine(line)
    End Sub
    ''' <summary>
    ''' Counts only items that are OptimalOutsourceStatementObject; other types in the list are
    ''' skipped by OfType.
    ''' </summary>
    Private Function GetMaxDetailLines(hoaMailerStatementObjects As ArrayList) As Integer
        Dim maxATI As Integer
        If hoaMailerStatementObjects IsNot Nothing AndAlso hoaMailerStatementObjects.Count > 0 Then
            ' Where removes objects with no transaction list, so the Select never takes its zero
            ' branch; DefaultIfEmpty(0) makes Max return 0 instead of throwing when nothing
            ' qualifies. Example: counts 3, none and 7 give 7.
            maxATI = hoaMailerStatementObjects.OfType(Of OptimalOutsourceStatementObject).Where(Function(oos) oos.ARTransactionItems IsNot Nothing).Select(Function(oos) If(oos.ARTransactionItems Is Nothing, 0, oos.ARTransactionItems.Count)).DefaultIfEmpty(0).Max()
        Else
            ' A Nothing or empty list shows an information box and returns 0, so a header built
            ' with that value gets no detail columns.
            MsgBox("With the current settings, no homeowners will be included in the file.", MsgBoxStyle.Information)
            maxATI = 0
        End If
        Return maxATI
    End Function
    ''' <summary>
    ''' Writes 82 fixed columns, then 8 per transaction slot; for example, maxTrans = 2 gives 82 +
    ''' 16 = 98 columns.
    ''' </summary>
    Private Sub AddLetterStreamHeaderLine(ByRef sw As IO.StreamWriter, maxTrans As Integer)
        Dim line As String
        line = ""
        Dim columnNames As New ArrayList
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim a As String

        columnNames.Add("InvoiceDate")
        columnNames.Add("InvoiceRunDate")
        columnNames.Add("InvoiceLateDate")
        columnNames.Add("InvoiceLatePeriod")
        columnNames.Add("BillPeriodDescription")
        columnNames.Add("BalanceDue")
        columnNames.Add("LateAmount")
        columnNames.Add("BalanceDueLate")
        ' Each repeated Reserved name stays its own column, so this header repeats that name many
        ' times and each copy keeps its own position.
        columnNames.Add("Reserved")
        columnNames.Add("PrimaryAccount")
        columnNames.Add("SecondaryAccount")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("PropertyUnit/Lot")
        columnNames.Add("PropertyRecord")
        columnNames.Add("PropertyAddress1")
        columnNames.Add("PropertyAddress2")
        columnNames.Add("PropertyAddressCity")
        columnNames.Add("PropertyAddressState")
        columnNames.Add("PropertyAddressZip")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("ToAddress1")
        columnNames.Add("ToAddress2")
        columnNames.Add("ToAddress3")
        columnNames.Add("ToAddress4")
        columnNames.Add("ToAddress5")
        columnNames.Add("ToAddressCity")
        columnNames.Add("ToAddressState")
        columnNames.Add("ToAddressZip")
        columnNames.Add("ToAddressPostNet")
        columnNames.Add("ToAddressCountry")
        columnNames.Add("ToAddressCASS")
        columnNames.Add("ToAddressNCOA")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("EmailAddress")
        columnNames.Add("EmailEnable")
        columnNames.Add("Reserved")
        columnNames.Add("ACHOwner")
        columnNames.Add("ACHMsg")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("FromAddress1")
        columnNames.Add("FromAddress2")
        columnNames.Add("FromAddress3")
        columnNames.Add("FromAddress4")
        columnNames.Add("FromAddress5")
        columnNames.Add("FromAddress6")
        columnNames.Add("FromPhone1")
        columnNames.Add("FromPhone2")
        columnNames.Add("FromFax")
        columnNames.Add("FromEmail")
        columnNames.Add("FromURL")
        columnNames.Add("RemitAddress1")
        columnNames.Add("RemitAddress2")
        columnNames.Add("RemitAddress3")
        columnNames.Add("RemitAddress4")
        columnNames.Add("RemitAddress5")
        columnNames.Add("RemitAddress6")
        columnNames.Add("RemitPostNet")
        columnNames.Add("LockboxIDNumber")
        columnNames.Add("AssociationNumber")
        columnNames.Add("ManagementID")
        columnNames.Add("OCRScanLine")
        columnNames.Add("Msg1")
        columnNames.Add("Msg2")
        columnNames.Add("CouponPayNum")
        columnNames.Add("CouponItem1")
        columnNames.Add("CouponItem2")
        columnNames.Add("CouponItem3")
        columnNames.Add("CouponItem4")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")
        columnNames.Add("Reserved")

        ' i counts the slots from 0 while j supplies the 1-based suffix, so the names run
        ' LineItemDate1, LineItemDescription1 and so on.
        i = 0
        j = 1
        While (i <= maxTrans - 1)
            columnNames.Add("LineItemDate" & j.ToString)
            columnNames.Add("LineItemDescription" & j.ToString)
            columnNames.Add("LineItemRef" & j.ToString)
            columnNames.Add("LineItemDebit" & j.ToString)
            columnNames.Add("LineItemCredit" & j.ToString)
            columnNames.Add("LineItemBalance" & j.ToString)
            columnNames.Add("LineItemTax" & j.ToString)
            ' Each slot ends with its own Reserved column, which makes the group eight wide.
            columnNames.Add("Reserved")
            j = j + 1
            i = i + 1
        End While

        ' Uses k as the position counter so a comma follows every name except the last.
        k = 0
        For Each a In columnNames
            line = line & a & IIf(k < columnNames.Count - 1, ",", "")
            k = k + 1
        Next
        ' The joined names are written out as one line.
        sw.WriteLine(line)
    End Sub
    ''' <summary>
    ''' Writes 43 fixed columns, then 5 per transaction slot; for example, maxTrans = 4 gives 43 +
    ''' 20 = 63 columns.
    ''' </summary>
    Private Sub PagePerPageAddHeaderLine(ByRef sw As IO.StreamWriter, maxTrans As Integer)
        Dim line As String
        line = ""
        Dim columnNames As New ArrayList
        Dim iter As Integer
        Dim a As String

        columnNames.Add("Invoice date")
        columnNames.Add("Bill Start Date")
        columnNames.Add("Bill End Date")
        columnNames.Add("Bill Period Description")
        columnNames.Add("Lockbox ID Number")
        columnNames.Add("Association Number")
        columnNames.Add("Owner Main Account Number")
        columnNames.Add("Property Account #")
        columnNames.Add("Property Unit/Lot #")
        columnNames.Add("Property Record #")
        columnNames.Add("Management ID")
        columnNames.Add("Current Balance")
        columnNames.Add("Amount Due")
        columnNames.Add("Late Amount Due")
        columnNames.Add("Late Fee")
        columnNames.Add("Amount Due Date")
        columnNames.Add("Late Due Date")
        columnNames.Add("First Name1")
        columnNames.Add("Last Name1")
        columnNames.Add("First Name2")
        columnNames.Add("Last Name2")
        columnNames.Add("Unit Address")
        columnNames.Add("Homeowner Address1")
        columnNames.Add("Homeowner Address2")
        columnNames.Add("Homeowner City")
        columnNames.Add("Homeowner State")
        columnNames.Add("Homeowner Zip")
        columnNames.Add("Homeowner Country")
        columnNames.Add("Association Name")
        columnNames.Add("Remit(Bank) Address 1")
        columnNames.Add("Remit(Bank) Address 2")
        columnNames.Add("Remit(Bank) City")
        columnNames.Add("Remit(Bank) State")
        columnNames.Add("Remit(Bank) Zip")
        columnNames.Add("Future Charge Description")
        columnNames.Add("Message 1")
        columnNames.Add("Message 2")
        columnNames.Add("Message 3")
        columnNames.Add("Message 4")
        ' In this layout QRCodeURL comes after the four message columns and before the
        ' beginning-balance columns.
        columnNames.Add("QRCodeURL")
        columnNames.Add("Begin Balance Date")
        columnNames.Add("Beginning Balance Description")
        columnNames.Add("Beginning Balance Amount")

        iter = 0
        ' The slot number is appended with no space, giving names such as T Date1 and T BAL1.
        While (iter <= maxTrans - 1)
            columnNames.Add("T Date" & (iter + 1).ToString)
            columnNames.Add("T Desc" & (iter + 1).ToString)
            columnNames.Add("T DBT" & (iter + 1).ToString)
            columnNames.Add("T CRT" & (iter + 1).ToString)
            columnNames.Add("T BAL" & (iter + 1).ToString)
            iter = iter + 1
        End While

        ' Reuses iter as a position counter so that no comma follows the last name.
        iter = 0
        For Each a In columnNames
            line = line & a & IIf(iter < columnNames.Count - 1, ",", "")
            iter = iter + 1
        Next
        sw.WriteLine(line)
    End Sub
    ''' <summary>
    ''' Builds one comma-separated row from pppso.ARFileItems, passing each item through
    ''' BelteLin.ClientCouponOutput.appendItem before it is added. It returns True after writing, or
    ''' False with erMsg set when anything in the loop or the write throws.
    ''' </summary>
    Private Function pppAddItemLine(ByVal pppso As PPPStatementObject, ByRef sw As IO.StreamWriter, ByVal maxTransCount As Integer, ByRef erMsg As String) As Boolean
        Dim line As String
        line = ""
        Dim aline As String
        Dim idx As Integer = 0
        Try
            ' The items keep the order in which they are enumerated, and that order decides which
            ' header column each value falls under.
            For Each aline In pppso.ARFileItems
                line = line & BelteLin.ClientCouponOutput.appendItem(aline, True)
                ' A comma goes after every item but the last, so an empty ARFileItems list yields
                ' an empty line.
                If idx < pppso.ARFileItems.Count - 1 Then
                    line = line & ","
                End If
                idx = idx + 1
            Next
            ' The row is written only after every item has been built, so an exception while
            ' building items means this call writes nothing.
            sw.WriteLine(line)
        Catch ex As Exception
            ' Only the exception message reaches the caller; on success erMsg is left as it was.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
#End Region
End Class
