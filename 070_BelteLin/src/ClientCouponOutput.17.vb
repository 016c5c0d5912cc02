' Helpers for the coupon run: reading a mailing address from a data row, pricing an amount per
' square foot, drawing queued bitmaps onto a print page, writing the CSV header row for four
' export layouts, quoting CSV fields, and looking up coupon counts per billing record. Every
' method follows one pattern: it reports entry to MethodTimeLogger under "AR.Create Coupons",
' times itself with a Stopwatch, reports any exception as a fault and rethrows it, and logs the
' elapsed milliseconds in Finally. The shared state is mARPrintOuts, which doc_PrintPage draws and
' then replaces, and mClientID, which getCouponTotal sends to the database.
' GetCouponTotalByClientBillingRecords calls getCouponTotal once for each distinct billing record
' ID.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Drawing
Imports System.Reflection
Imports CaliberData
Imports ICSharpCode
Imports System.ComponentModel
Imports LoggingService
Imports CommonClasses
Imports SharedObjects
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports Common_Objects

Partial Public Class ClientCouponOutput
#Region "ARPrintout Variables"
#End Region
    ''' <summary>
    ''' Copies nine columns of the row into a new Address, passing each through sNull. The row's
    ''' DisplayName column goes to Name and ZipCode goes to Zip. Any exception while reading the
    ''' row, such as a missing column, is caught by the inner Try, so callers get Nothing instead of
    ''' an exception and must check for it.
    ''' </summary>
    Private Function GetRecipientAddress(ByVal dr As DataRow) As Address
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {dr}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim returnValue As Address
            Try
                returnValue = New Address With {
                    .Name = sNull(dr.Item("DisplayName"), 0, True),
                    .InCareOf = sNull(dr.Item("InCareOf"), 0, True),
                    .Address1 = sNull(dr.Item("Address1"), 0, True),
                    .Address2 = sNull(dr.Item("Address2"), 0, True),
                    .UnitNumber = sNull(dr.Item("UnitNumber"), 0, True),
                    .City = sNull(dr.Item("City"), 0, True),
                    .State = sNull(dr.Item("State"), 0, True),
                    .Zip = sNull(dr.Item("ZipCode"), 0, True),
                    .Country = sNull(dr.Item("Country"), 0, True)
                }
            Catch ex As Exception
                ' The exception is swallowed here and never reaches the outer Catch, so a bad row
                ' is not reported as a fault.
                returnValue = Nothing
            End Try

            Return returnValue

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Function

    ''' <summary>
    ''' Divides the billing record's Amount by the total square footage that the GetTotalSQFootage
    ''' procedure returns for the record's client and billing record. For example, an Amount of 1500
    ''' over 1200 square feet gives 1.25. The dictionary argument appears only in the entry log.
    ''' </summary>
    Private Function GeneratePerSFAmount(ByVal cbr As ClientBillingRecord, ByVal indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Decimal
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {cbr, indexedBillingRecords}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim SQFootage As Integer = 0
            Dim result As Decimal = 0
            ' Both values pass through iNull before they are joined into the EXEC text, so only
            ' integers reach the command string.
            Dim SQLString = "EXEC GetTotalSQFootage " & iNull(cbr.ClientID, 1, True) & ", " & iNull(cbr.BillingRecordID, 1, True)
            Dim resultString As String = ""
            ' SelectScalarInteger fills SQFootage by reference and returns False on failure, with
            ' the message in resultString. That message becomes the text of the exception thrown
            ' here, which the Catch below logs and rethrows.
            If Not Common_Objects.Globals.DT.SelectScalarInteger(CStr(SQLString), SQFootage, resultString) Then
                Throw New Exception(resultString)
            End If
            ' Zero footage returns 0 instead of dividing by zero, so a record with no square
            ' footage prices at 0 per foot rather than stopping the run.
            If SQFootage = 0 Then
                result = 0
            Else
                ' CDec keeps the quotient decimal, so 1000 over 300 gives about 3.333 rather than
                ' a rounded integer.
                result = CDec(cbr.Amount / SQFootage)
            End If

            Return result

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Function
    ''' <summary>
    ''' Draws every queued PrintOutObject onto the current page. It then replaces mARPrintOuts with
    ''' an empty list, so a later page starts with nothing queued and objects added for it are not
    ''' drawn twice.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Margins are also zeroed in doc_QueryPageSettings, which runs before each page;
            ' setting them here covers this page's settings as well.
            e.PageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
            For Each printOject As PrintOutObject In mARPrintOuts
                ' The source rectangle spans the whole bitmap in pixels, so DrawImage scales the
                ' full image into DestRect. DestRect's size, not the bitmap's, decides how large
                ' it prints.
                e.Graphics.DrawImage(printOject.BMP, printOject.DestRect, New RectangleF(0, 0, printOject.BMP.Width, printOject.BMP.Height), GraphicsUnit.Pixel)
            Next

            'Reset the printoutput ArrayList
            mARPrintOuts = New ArrayList

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Sub

    ''' <summary>
    ''' Runs before each page prints and zeroes that page's margins, matching the margins
    ''' doc_PrintPage sets.
    ''' </summary>
    Private Sub doc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            e.PageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Sub

    ''' <summary>
    ''' Writes one 31-column CSV header row, ending with QRCodeURL, with each label passed through
    ''' dblQNull. The labels must stay distinct, because header.IndexOf finds the first match. If
    ''' the last label repeated an earlier one, the comma test would see the earlier index and a
    ''' trailing comma would follow it.
    ''' </summary>
    Private Sub AddPagePerPageHeaderLine(ByVal sw As System.IO.StreamWriter)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sw}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim header As New ArrayList
            Dim obj As String
            header.Add("Community Name")
            header.Add("First Name")
            header.Add("Last Name")
            header.Add("Unit Address")
            header.Add("Homeowner Address1")
            header.Add("Homeowner Address2")
            header.Add("Homeowner City")
            header.Add("Homeowner State")
            header.Add("Homeowner Zip")
            header.Add("Remit(Bank) Address1")
            header.Add("Remit(Bank) Address2")
            header.Add("Remit(Bank) Address3")
            header.Add("Payment Frequency")
            header.Add("Beginning Month")
            header.Add("Beginning Year")
            header.Add("Number of Payments")
            header.Add("Due Day")
            header.Add("Grace Period")
            header.Add("Late Amount")
            header.Add("Lockbox ID Number")
            header.Add("Association ID")
            header.Add("Unit ID")
            header.Add("Amount Due")
            header.Add("Amount Due with Late Fee")
            header.Add("Management ID")
            header.Add("First Name 2")
            header.Add("Last Name 2")
            header.Add("Message 1")
            header.Add("Message 2")
            header.Add("Homeowner Country")
            header.Add("QRCodeURL")
            Dim csvLine As String = ""
            For Each obj In header
                csvLine &= dblQNull(obj)
                ' The separator goes after every label except the last, so the row has exactly 30
                ' commas and no trailing one.
                If header.IndexOf(obj) < header.Count - 1 Then
                    csvLine &= ","
                End If
            Next
            sw.WriteLine(csvLine)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Sub
    ''' <summary>
    ''' Writes a 37-column header row, from Record Key through Return Address Last Line, in one
    ''' String.Join with no quoting. None of the labels contains a comma or a quote, so each stays
    ''' one CSV field. The row must match the column order of whatever writes the data lines under
    ''' it.
    ''' </summary>
    Public Shared Sub AddHeaderLine(ByRef sw As System.IO.StreamWriter)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sw}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim recordString As String = ""
            Dim recordArray As New ArrayList
            recordArray.Add("Record Key")
            recordArray.Add("Account ID")
            recordArray.Add("Association Key")
            recordArray.Add("Customer Name")
            recordArray.Add("Property Address")
            recordArray.Add("Mailing Address Line 1")
            recordArray.Add("Mailing Address Line 2")
            recordArray.Add("Mailing Address Line 3")
            recordArray.Add("Mailing Address Line 4")
            recordArray.Add("Mailing Address Last Line")
            recordArray.Add("Email Address")
            recordArray.Add("Email Enable")
            recordArray.Add("Management Company ID")
            recordArray.Add("Association Bank ID")
            recordArray.Add("Amount Due")
            recordArray.Add("Late Amount")
            recordArray.Add("Due Date")
            recordArray.Add("Late Date")
            recordArray.Add("Scanline")
            recordArray.Add("Association Name")
            recordArray.Add("Association Address Line 1")
            recordArray.Add("Association Address Line 2")
            recordArray.Add("Association Address Line 3")
            recordArray.Add("Association Address Line 4")
            recordArray.Add("Association Address Last Line")
            recordArray.Add("Contact Phone Number")
            recordArray.Add("Contact Fax Number")
            recordArray.Add("Remit Address Line 1")
            recordArray.Add("Remit Address Line 2")
            recordArray.Add("Remit Address Line 3")
            recordArray.Add("Remit Address Line 4")
            recordArray.Add("Remit Address Last Line")
            recordArray.Add("Return Address Line 1")
            recordArray.Add("Return Address Line 2")
            recordArray.Add("Return Address Line 3")
            recordArray.Add("Return Address Line 4")
            recordArray.Add("Return Address Last Line")
            ' ArrayList.ToArray returns Object(), so this Join overload calls ToString on each
            ' label.
            recordString = String.Join(",", recordArray.ToArray)
            sw.WriteLine(recordString)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Sub

    ''' <summary>
    ''' Writes a 45-column header row. It extends the AddHeaderLine layout: ACH Owner follows Email
    ''' Enable, Invoice Date and Balance Forward follow Late Date, QRCodeURL follows Scanline, and
    ''' Grace Period, Frequency, Start Date and Coupon Count close the row. Inserting or reordering
    ''' a label shifts every later column for the data rows.
    ''' </summary>
    Public Shared Sub AddHoaMailersHeaderLine(ByRef sw As System.IO.StreamWriter)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sw}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim recordString As String = ""
            Dim recordArray As New ArrayList
            recordArray.Add("Record Key")
            recordArray.Add("Account ID")
            recordArray.Add("Association Key")
            recordArray.Add("Customer Name")
            recordArray.Add("Property Address")
            recordArray.Add("Mailing Address Line 1")
            recordArray.Add("Mailing Address Line 2")
            recordArray.Add("Mailing Address Line 3")
            recordArray.Add("Mailing Address Line 4")
            recordArray.Add("Mailing Address Last Line")
            recordArray.Add("Email Address")
            recordArray.Add("Email Enable")
            recordArray.Add("ACH Owner")
            recordArray.Add("Management Company ID")
            recordArray.Add("Association Bank ID")
            recordArray.Add("Amount Due")
            recordArray.Add("Late Amount")
            recordArray.Add("Due Date")
            recordArray.Add("Late Date")
            recordArray.Add("Invoice Date")
            recordArray.Add("Balance Forward")
            recordArray.Add("Scanline")
            recordArray.Add("QRCodeURL")
            recordArray.Add("Association Name")
            recordArray.Add("Association Address Line 1")
            recordArray.Add("Association Address Line 2")
            recordArray.Add("Association Address Line 3")
            recordArray.Add("Association Address Line 4")
            recordArray.Add("Association Address Last Line")
            recordArray.Add("Contact Phone Number")
            recordArray.Add("Contact Fax Number")
            recordArray.Add("Remit Address Line 1")
            recordArray.Add("Remit Address Line 2")
            recordArray.Add("Remit Address Line 3")
            recordArray.Add("Remit Address Line 4")
            recordArray.Add("Remit Address Last Line")
            recordArray.Add("Return Address Line 1")
            recordArray.Add("Return Address Line 2")
            recordArray.Add("Return Address Line 3")
            recordArray.Add("Return Address Line 4")
            recordArray.Add("Return Address Last Line")
            recordArray.Add("Grace Period")
            recordArray.Add("Frequency")
            recordArray.Add("Start Date")
            recordArray.Add("Coupon Count")
            recordString = String.Join(",", recordArray.ToArray)
            sw.WriteLine(recordString)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Sub

    ''' <summary>
    ''' Writes a 30-column upper-case header row from ENTITY_ID to COUNTRY. Labels such as
    ''' CO/FULLNAME2 and PAYMENT_DUE/ITEM_1 contain a slash but no comma, so joining them without
    ''' quotes still gives one field each.
    ''' </summary>
    Public Shared Sub AddLetterStreamHeaderLine(ByRef sw As System.IO.StreamWriter)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sw}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim recordString As String = ""
            Dim recordArray As New ArrayList
            recordArray.Add("ENTITY_ID")
            recordArray.Add("COMMUNITY_NAME")
            recordArray.Add("FULLNAME")
            recordArray.Add("CO/FULLNAME2")
            recordArray.Add("ADDRESS")
            recordArray.Add("ADDRESS2")
            recordArray.Add("CITY")
            recordArray.Add("STATE")
            recordArray.Add("ZIP")
            recordArray.Add("REMIT_NAME1")
            recordArray.Add("REMIT_NAME2")
            recordArray.Add("REMIT_ADDR1")
            recordArray.Add("REMIT_ADDR2")
            recordArray.Add("REMIT_CITY")
            recordArray.Add("REMIT_STATE")
            recordArray.Add("REMIT_ZIP")
            recordArray.Add("ACCTNO")
            recordArray.Add("START_PAYMENT_DATE")
            recordArray.Add("PAYMENT_DUE/ITEM_1")
            recordArray.Add("PAYMENT_ITEM_2")
            recordArray.Add("PAYMENT_ITEM_3")
            recordArray.Add("PAYMENT_ITEM_4")
            recordArray.Add("OCRLINE")
            recordArray.Add("PHONE_1")
            recordArray.Add("INSIDE_COVER_MSG")
            recordArray.Add("PROPERTY_ADDRESS")
            recordArray.Add("NUMBER_OF_PAYMENTS")
            recordArray.Add("LATE_DATE")
            recordArray.Add("LATE_FEE")
            recordArray.Add("COUNTRY")
            recordString = String.Join(",", recordArray.ToArray)
            sw.WriteLine(recordString)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Sub

    ''' <summary>
    ''' Formats one CSV field after trimming it. The field is wrapped in quotes when it contains a
    ''' comma, or when QuoteAllNonBlank is set and the field is not blank, and embedded quotes are
    ''' doubled. For example, the input a,"b" with spaces around it becomes "a,""b""". A Nothing
    ''' argument fails on Trim with a NullReferenceException, which is logged and rethrown.
    ''' </summary>
    Public Shared Function appendItem(ByVal str As String, Optional ByVal QuoteAllNonBlank As Boolean = False) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {str, QuoteAllNonBlank}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            str = str.Trim

            Dim DoQuote As Boolean = False
            If QuoteAllNonBlank Then
                ' str is already trimmed, so this only tests whether the field is empty, and an
                ' empty field is never quoted.
                If str.Trim <> "" Then
                    DoQuote = True
                End If
            End If
            If str.Contains(",") Then
                If Not DoQuote Then
                    DoQuote = True
                End If
            End If
            ' Doubling happens whether or not the field is wrapped. With QuoteAllNonBlank False,
            ' 5"x has no comma, so it comes back as 5""x with no outer quotes.
            If str.Contains("""") Then
                str = str.Replace("""", """""")
            End If
            If DoQuote Then
                str = """" & str & """"
            End If

            Return str

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Function

    ''' <summary>
    ''' Same quoting rules as appendItem, but leading and trailing spaces are kept and
    ''' QuoteAllNonBlank must be passed. For example, a field of two spaces, a, then one space, with
    ''' True, comes back quoted with its spaces intact. A field of only spaces stays unquoted
    ''' because its trimmed form is empty.
    ''' </summary>
    Public Shared Function appendItemNoTrim(ByVal str As String, ByVal QuoteAllNonBlank As Boolean) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {str, QuoteAllNonBlank}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim DoQuote As Boolean = False
            If QuoteAllNonBlank Then
                If str.Trim <> "" Then
                    DoQuote = True
                End If
            End If
            If str.Contains(",") Then
                If Not DoQuote Then
                    DoQuote = True
                End If
            End If
            If str.Contains("""") Then
                str = str.Replace("""", """""")
            End If
            If DoQuote Then
                str = """" & str & """"
            End If

            Return str

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Function
    ''' <summary>
    ''' Runs LoadClientCouponTotal for the form's mClientID and the given billing record, and
    ''' returns the first cell of the first row of the CDT table. When ExecuteSPFill reports
    ''' failure, the result is 0 and erMsg holds the message. A successful call that returns no rows
    ''' throws IndexOutOfRangeException, and a DBNull cell fails in CInt; both are logged and
    ''' rethrown.
    ''' </summary>
    Private Function getCouponTotal(ByVal billingRecordID As Integer, ByRef erMsg As String) As Integer
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {billingRecordID, erMsg}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet, writeParams As New ArrayList

            ' The ArrayList is turned into a typed OleDbParameter array because ExecuteSPFill
            ' takes the parameters as an array. Both are input parameters.
            Dim outputParms As OleDb.OleDbParameter() =
                CType(New ArrayList From {
                      BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
                      BuildParam.BuildParam(OleDb.OleDbType.Integer, iNull(billingRecordID, 1, True), "@BillingRecordID", ParameterDirection.Input, 0)
                  }.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
            If Not Common_Objects.Globals.DT.ExecuteSPFill("[LoadClientCouponTotal]", outputParms, "CDT", ds, erMsg) Then
                Return 0
            Else
                Return CInt(ds.Tables("CDT").Rows(0).Item(0))
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Function

    ''' <summary>
    ''' Keeps only the FlatPerUnit records and maps each distinct BillingRecordID to its coupon
    ''' count from getCouponTotal. Repeated IDs are queried once, because every call also uses the
    ''' same mClientID. For example, FlatPerUnit records with IDs 5, 5 and 9 plus a record of
    ''' another type give two queries and the keys 5 and 9. Empty input gives an empty dictionary.
    ''' </summary>
    Private Function GetCouponTotalByClientBillingRecords(ByVal clientBillingRecords As ArrayList, ByRef erMsg As String) As Dictionary(Of Integer, Integer)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {clientBillingRecords, erMsg}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The typed range variable casts each ArrayList item to ClientBillingRecord, so an
            ' item of another type throws InvalidCastException here.
            Dim couponCBR = (From cbr As ClientBillingRecord In clientBillingRecords
                             Where cbr.CalcType = ClientBillingRecord.CalculationTypes.FlatPerUnit).ToList()
            Dim cbrCouponTotals = New Dictionary(Of Integer, Integer)()
            For Each cbr In couponCBR
                If (Not cbrCouponTotals.ContainsKey(cbr.BillingRecordID)) AndAlso (cbr.CalcType = ClientBillingRecord.CalculationTypes.FlatPerUnit) Then
                    ' erMsg is shared by reference across calls, so it holds only the last failure
                    ' message, and a failed lookup is stored as 0.
                    cbrCouponTotals.Add(cbr.BillingRecordID, getCouponTotal(cbr.BillingRecordID, erMsg))
                End If
            Next

            Return cbrCouponTotals

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Function

End Class
