' Builds a printable HTML lease profile for one unit account and contact as of a chosen report end
' date. RunReport runs stored procedures that fill one shared DataSet with the report rows and the
' contact's phones and emails, then the notes after the billing loop. It takes the header fields
' from the first report row and turns every report row into a ReportBillingRecordObject holding
' periodic, annual and per-square-foot amounts. Each record goes into a current or an expired
' list, depending on how its end date compares with the report end date. RunReport ends by calling
' RunHTMLReport, which reads those fields, lists and the Notes table and writes the page into
' mHTML, so the two must run in that order.
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo
Imports System.Net

''' <summary>
''' Both report methods override the base report's versions and time themselves through
''' MethodTimeLogger under the same "Shared.Report Execution" category, logging a fault and
''' rethrowing only for exceptions that escape their inner handlers.
''' </summary>
Public Class LeaseProfile
  Inherits ReportBase
  ''' <summary>
  ''' Holds the tables "RD", "Phones", "Emails" and "Notes", filled in that order by RunReport;
  ''' RunHTMLReport reads "Notes" straight from here rather than from a copied list.
  ''' </summary>
  Private mDS As DataSet
  Private mUnitAccountID As Integer=0
  Private mContactID As Integer=0
  Private mURD As UserReportDefinition=Nothing
  Private mUnitAddress1 As String=""
  Private mUnitAddress2 As String=""
  Private mAccountNumber As String=""
  Private mDisplayName As String=""
  Private mMailingAddress1 As String=""
  Private mMailingAddress2 As String=""
  Private mMailingCSZ As String=""
  ''' <summary>
  ''' Created fresh on each RunReport call and filled only from the first report row's pass; it
  ''' stays Nothing until RunReport runs, so RunHTMLReport relies on RunReport having run first.
  ''' </summary>
  Private mPhones As ArrayList
  Private mEmail As ArrayList
  Private mUnitNumber As String=""
  ''' <summary>
  ''' The 1/1/1900 default sits below the 1/1/2000 cutoff RunHTMLReport uses, so a lease date that
  ''' RunReport never sets prints as a blank cell.
  ''' </summary>
  Private mLeaseStartDate As Date=#1/1/1900#
  Private mLeaseEndDate As Date=#1/1/1900#
  Private mSQFT As String=""
  Private mPercentOwnerShip As String=""
  ''' <summary>
  ''' Records whose end date falls after the report end date; they print under "Current Recurring
  ''' Charges".
  ''' </summary>
  Private mCurrentRecurringCharges As ArrayList
  ''' <summary>
  ''' Records whose end date is on or before the report end date; they print under the "Rate Change
  ''' Schedule" heading.
  ''' </summary>
  Private mExpiredRecurringCharges As ArrayList
  ''' <summary>
  ''' Decides which list each billing record joins and is printed in the page header next to the
  ''' account number.
  ''' </summary>
  Private mReportEndDate As Date
  ''' <summary>
  ''' Only stores the identifiers and the end date and passes the report type to the base; no data
  ''' is loaded until RunReport is called.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters,iUnitAccountID as Integer,iContactID as Integer,iClientID as Integer,reportEndDate as date)
    MyBase.New(_cp,Enums.ReportTypes.LeaseProfile)
    mUnitAccountID=iUnitAccountID
    mContactID=iContactID
    ClientID=iClientID
    ReportTitle = "Lease Profile"
    mReportEndDate=reportEndDate
  End Sub
  Public Overrides ReadOnly Property ReportName() As String
    Get
      Return "LeaseProfile"
    End Get
  End Property

  Public Overloads Overrides Function RunReport(ByRef erMsg As String) As Boolean
    ' The lookup passes a by-reference String parameter type so reflection picks this overload,
    ' whose erMsg is ByRef, for the timing log.
    LoggingService.MethodTimeLogger.Enter(GetType(LeaseProfile).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Try
    Dim S As String=""
    ' Any exception in the data loading or HTML building is caught here and reported through erMsg
    ' with a False result instead of being thrown.
    Try

      S=""
      ' The unit account and contact ids are concatenated into the EXEC text; the "RD" table may
      ' hold several rows, one per billing record, and the loop below treats its first row as the
      ' source of the header fields.
      S = "EXEC [LeaseProfileReportData] " & iNull(mUnitAccountID, 1) & "," & iNull(mContactID, 1)
      mDS = New DataSet
      ' Each SelectFill that fails returns False at once, leaving erMsg as set by DT and skipping
      ' every later query and the HTML step.
      If Not DT.SelectFill(S,"RD",mDS,erMsg) Then
        Return False
      End If


      ' Phones and emails are loaded for the contact alone, with the fixed leading argument 24
      ' passed to both procedures.
      S="EXEC [LoadPhones] 24, " & iNull(mContactID, 1)
      If Not DT.SelectFill(S,"Phones",mDS,erMsg) Then
        Return False
      End If


      S="EXEC [LoadEmails] 24, " & iNull(mContactID, 1)
      If Not DT.SelectFill(S,"Emails",mDS,erMsg) Then
        Return False
      End If

      ' mSeqUnits is the square-foot unit count and mTotalUnits the plain unit count of the
      ' current billing record; both are refetched for every report row.
      Dim mSeqUnits As Integer=0
      Dim mTotalUnits As Integer
      ' True only while the first report row is being processed, so header fields, phones and
      ' emails are taken once.
      Dim bDoMain As Boolean=True
      ' Reset on every call so that running the report again does not duplicate phones, emails or
      ' charges from a previous run.
      mPhones = New ArrayList
      mEmail = New ArrayList
      mExpiredRecurringCharges = New ArrayList
      mCurrentRecurringCharges=New ArrayList
      Dim iUnitID As Integer=0
      For Each R As DataRow In mDS.Tables("RD").Rows
        ' Header fields come only from the first row; later rows contribute billing records only,
        ' and iUnitID keeps the first row's unit for the notes query.
        If bDoMain Then
          iUnitID = iNull(R("UnitID"))

          gMgmtCoName = sNull(R("ManagementCompanyName"))
          mUnitAddress1 = sNull(R("Address1"))
          mUnitAddress2 = sNull(R("Address2"))
          mAccountNumber = sNull(R("AccountNumber"))
          mDisplayName = sNull(R("DisplayName"))
          mMailingAddress1 = sNull(R("MailingAddress1"))
          mMailingAddress2 = sNull(R("MailingAddress2"))
          ' Assembles "City, State  Zip", adding the comma only when a city exists; with no city
          ' the value starts directly with the state, and with no state or zip it still ends in
          ' two spaces.
          mMailingCSZ = sNull(R("MailingCity"))
          If mMailingCSZ <> "" Then
            mMailingCSZ &= ", "
          End If
          mMailingCSZ &= sNull(R("MailingState")) & "  " & sNull(R("MailingZipCode"))
          mUnitNumber = sNull(R("UnitNumber"))
          mLeaseStartDate = dNull(R("RentalStartDate"))
          mLeaseEndDate = dNull(R("RentalEndDate"))
          ' The integer square footage is stored as text through implicit conversion and printed
          ' later without currency formatting.
          mSQFT = iNull(R("BillableSQFT"))
          mPercentOwnerShip = decNull(R("PercentOwnership"))
          ' Phones and emails are wrapped into display objects here so RunHTMLReport does not have
          ' to read those tables again.
          For Each cR As DataRow In mDS.Tables("Phones").Rows
            mPhones.Add(new PhoneObject(cR))
          Next
          For Each fR As DataRow In mDS.Tables("Emails").Rows
            mEmail.Add(new EmailObject(fR))
          Next
        End If
        Dim DESC As String=""
        ' Both counts are keyed by this row's BillingRecordID, so each billing record is spread
        ' over its own set of units.
        S = "EXEC [GetTotalBRUnitCount] " & iNull(R("BillingRecordID"))
          If Not DT.SelectScalarInteger(S,mTotalUnits,erMsg) Then
            Return False
          End If
          S = "EXEC [GetTotalBRSFUnitCount] " & iNull(R("BillingRecordID"))
          If Not DT.SelectScalarInteger(S,mSeqUnits,erMsg) Then
            Return False
          End If
          ' Forcing a zero square-foot count to 1 keeps both per-square-foot divisions below from
          ' dividing by zero; the rate then equals the full amount.
          If mSeqUnits = 0 Then
            mSeqUnits = 1
          End If
          Dim amount As Decimal, totalReportAnnualAmount As Decimal
          ' A first per-square-foot rate from the raw Amount, used only by calc type -2; for
          ' example Amount 12000 over 1000 square-foot units gives 12.00.
          Dim amountPerSQFT As Decimal = Math.Round(CDec(decNull(R("Amount")) / mSeqUnits),2)
        ' Falls back to the billing Name when the row has no Description, so the charge line is
        ' not left unlabeled.
        DESC  = sNull(R("Description"))
        If DESC = "" Then
          DESC  = sNull(R("Name"))
        End If
        Dim StartDate As Date = dNull(R("StartDate"))
        ' Calc type 0 takes Amount as is, -1 splits it evenly over all units, -2 applies the rate
        ' per square foot to this unit's billable area, -3 multiplies by BillingValue, and any
        ' positive type applies the ownership percentage.
        Select Case iNull(R("CalcType"))
          Case 0
            amount=decNull(R("Amount"))
          case -1
            ' Same zero guard as for square-foot units: with no units counted, the whole Amount
            ' goes to this unit.
            If mTotalUnits = 0 Then
              mTotalUnits = 1
            End If
            amount=Math.Round(decNull(R("Amount")) / mTotalUnits,2)
          case -2
            ' Continuing the 12.00 rate example, a unit with 250 billable square feet gets a
            ' periodic amount of 3000.00.
            amount=Math.Round(CDec(amountPerSQFT * iNull(R("BillableSQFT"))),2)
          case -3
            amount=Math.Round(CDec(decNull(R("Amount")) * decNull(R("BillingValue"))),2)
          Case Is > 0
            ' The percentage is turned into a fraction rounded to 8 places before the multiply;
            ' for example Amount 10000 with PercentOwnership 12.5 gives 0.125 and a periodic
            ' amount of 1250.00.
            amount=Math.Round(decNull(R("Amount")) * Math.Round(decNull(R("PercentOwnership")) / 100, 8),2)
        End Select
        ' Scales the periodic amount to a year by frequency: monthly ×12, quarterly ×4, semiannual
        ' ×2, and annual left as is.
        Select Case CInt(iNull(R("Frequency")))
          Case Enums.Frequencies.Annually
            totalReportAnnualAmount = amount
          Case Enums.Frequencies.Monthly
            totalReportAnnualAmount = amount * 12
          Case Enums.Frequencies.Quarterly
            totalReportAnnualAmount = amount * 4
          Case Enums.Frequencies.SemiAnnually
            totalReportAnnualAmount = amount * 2
        End Select
        ' Replaces the provisional rate with the annual amount per square-foot unit; for example
        ' 1200 monthly is 14400 a year, and over 1000 units that gives 14.40.
        amountPerSQFT=math.Round((totalReportAnnualAmount / mSeqUnits),2)
        Dim rec As New ReportBillingRecordObject
        rec.AmountPerSQFT=amountPerSQFT
        rec.AnnualAmount=totalReportAnnualAmount
        rec.Description=DESC
        rec.EndDate = dNull(R("EndDate"))
        rec.StartDate=dNull(R("StartDate"))
        rec.PeriodicAmount=amount
        ' An end date equal to the report end date counts as expired; for example a report ending
        ' 6/30 files a charge ending 6/30 as expired and one ending 12/31 as current.
        If mReportEndDate>=dNull(R("EndDate")) Then
          mExpiredRecurringCharges.Add(rec)
        else
        mCurrentRecurringCharges.Add(rec)
        End If
        bDoMain = False

      Next
      ' Notes use the unit account id and the first row's unit id, which stays 0 when "RD" has no
      ' rows, with the fixed trailing argument 63.
      S="EXEC [LoadCombinedNotes] " & iNull(mUnitAccountID, 1) & ", " & iNull(iUnitID, 1) & ", 63"
      If Not DT.SelectFill(S,"Notes",mDS,erMsg) Then
        Return False
      End If
      ' The page is built only after every list and the Notes table are filled, and its failure
      ' becomes this method's failure.
      If Not RunHTMLReport(erMsg) Then
        Return False
      End If
    Catch ex As Exception
      ' Only the exception message is kept; the stack trace is not passed back to the caller.
      erMsg = ex.Message
      Return False
    End Try
    Return True
    Catch timerEx As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(LeaseProfile).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), timerEx)
      Throw
    Finally
      ' Runs on every exit path, including the early False returns, so each call logs its
      ' duration.
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(LeaseProfile).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function
  ''' <summary>
  ''' Flattens one phone row into a type label and a display number.
  ''' </summary>
  Private Class PhoneObject
    Private mDesc As String=""
    Private mNumber As String=""
    Public Sub New(dr As DataRow)
      mDesc=sNull(dr("PhoneTypeName"))
      ' The number is area code, a space, the number, then a space and the extension if one
      ' exists; the space after the area code is added only when the area code is not empty.
      mNumber =sNull(dr("AreaCode"))
      If mNumber<>"" then
        mNumber &= " "
      End If
      mNumber &= sNull(dr("Number"))
      If sNull(dr("Extension"))<>"" then
        mNumber &= " " & sNull(dr("Extension"))
      End If
    End Sub
    Public ReadOnly Property Description As String
      Get
        Return mDesc
      End Get
    End Property
    Public ReadOnly Property Number As String
      Get
        Return mNumber
      End Get
    End Property
  End Class
  ''' <summary>
  ''' Wraps one email row so the page can list addresses without reading the Emails table again.
  ''' </summary>
  Private Class EmailObject
    Private mEmail As String=""
Public Sub New(dr As DataRow)
      mEmail=sNull(dr("Email"))
End Sub
    Public ReadOnly Property Email As String
      Get
        Return mEmail
      End Get
    End Property
  End Class
  ''' <summary>
  ''' Holds one billing row's computed values; RunReport fills it and RunHTMLReport only reads it,
  ''' printing StartDate as the effective date while EndDate serves only to choose the list.
  ''' </summary>
  Private Class ReportBillingRecordObject
    Private mDesc As String=""
    Private mStartDate As Date
    Private mEndDate As Date
    Private mPeriodicAmount As Decimal=0
    Private mAnnualAmount As Decimal=0
    Private mAmountPerSQFT As Decimal=0
    Public Property Description As String
      Get
        Return mDesc
      End Get
      Set (value as string)
        mDesc=value
      End Set
    End Property
    Public Property StartDate As Date
      Get
        Return mStartDate
      End Get
      Set (value as Date)
        mStartDate=value
      End Set
    End Property
    Public Property EndDate As Date
      Get
        Return mEndDate
      End Get
      Set (value as Date)
        mEndDate=value
      End Set
    End Property
    Public Property PeriodicAmount As Decimal
      Get
        Return mPeriodicAmount
      End Get
      Set (value as Decimal)
        mPeriodicAmount=value
      End Set
    End Property
    Public Property AnnualAmount As Decimal
      Get
        Return mAnnualAmount
      End Get
      Set (value as Decimal)
        mAnnualAmount=value
      End Set
    End Property
    Public Property AmountPerSQFT As Decimal
      Get
        Return mAmountPerSQFT
      End Get
      Set (value as Decimal)
        mAmountPerSQFT=value
      End Set
    End Property
  End Class
  ''' <summary>
  ''' Writes the whole page into mHTML from the fields and lists RunReport filled; every value taken
  ''' from data is HTML-encoded except dates, numbers and formatted currency.
  ''' </summary>
  Public Overloads Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    LoggingService.MethodTimeLogger.Enter(GetType(LeaseProfile).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Try
    Try
      ' The page is built only when no user report definition is attached; otherwise mHTML is left
      ' untouched and True is returned.
      If mURD Is Nothing Then
        Dim sb As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        sb.Append("<head><title>" & WebUtility.HtmlEncode(ReportTitle) & "</title>")
        ' fPrint hides the elements named lPrint and lClose during window.print and shows them
        ' again afterwards, so those controls stay off the printout.
        sb.Append("<script language=""javascript"" type=""text/javascript"">" & " ")
        sb.Append("function fPrint()")
        sb.Append("{")
        sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
        sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
        sb.Append(" window.print();")
        sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
        sb.Append(" document.all.lClose.style.visibility = ""visible"";")
        sb.Append("}")
        sb.Append("</script> </head><body>")

        sb.Append("<style type=""text/css"">")
        sb.Append(vbCrLf)
        sb.Append("table.headerStyle {")
        sb.Append(vbCrLf)
        sb.Append("background-color: white;")
        sb.Append(vbCrLf)
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.headerStyle th {")
        sb.Append(vbCrLf)
        sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.headerStyle td {")
        sb.Append(vbCrLf)
        sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.bodyStyle {")
        sb.Append(vbCrLf)
        sb.Append("background-color: white;")
        sb.Append(vbCrLf)
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.bodyStyle th {")
        sb.Append(vbCrLf)
        sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.bodyStyle td {")
        sb.Append(vbCrLf)
        sb.Append("font-family: Arial;font-size:8pt;")
        ' mso-number-format:\@ makes Excel treat these cells as text if the HTML is opened there,
        ' so amounts and dates keep their printed form.
        sb.Append("mso-number-format:\@;")
        sb.Append(vbCrLf)
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.bodyStyle td.total {")
        sb.Append(vbCrLf)
        sb.Append("font-family: Arial;font-size:8pt;")
        sb.Append("mso-number-format:\@;")
        sb.Append(vbCrLf)
        sb.Append("border-style:groove;")
        sb.Append(vbCrLf)
        sb.Append("border-bottom-width:0px;")
        sb.Append(vbCrLf)
        sb.Append("border-top-width:2px;")
        sb.Append(vbCrLf)
        sb.Append("border-right-width:0px;")
        sb.Append(vbCrLf)
        sb.Append("border-left-width:0px;")
        sb.Append(vbCrLf)
        sb.Append("text-decoration: none;")
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.bodyStyle td.header {")
        sb.Append(vbCrLf)
        sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.bodyStyle td.reportheader {")
        sb.Append(vbCrLf)
        sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:center;")
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.bodyStyle tf {")
        sb.Append(vbCrLf)
        sb.Append("font-family: Arial;font-size:8pt; font-color:red;")
        sb.Append("}")
        sb.Append(vbCrLf)
        ' Under print media the thead rows repeat at the top of each printed page, which is why
        ' the title, address and account rows are placed in thead.
        sb.Append("@media print {")
        sb.Append("thead {display: table-header-group;}")
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
        sb.Append("</style>")
        sb.Append(vbCrLf)
        sb.Append("<table width = ""100%"" border = ""0"">")


        'ACCOUNT STUFF START
        sb.Append(vbCrLf)
        ' The body table has 8 columns; every row below uses colspans that add up to 8 so the grid
        ' stays aligned.
        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")

        Dim iStrUnitColSpan As Integer = 8
        ' A blank row spanning all 8 columns, used wherever vertical spacing is needed between
        ' sections.
        Dim iStrUnitColSpanNoBreak As String = "<tr><td colspan=""" & iStrUnitColSpan.ToString & """>&nbsp;</td></tr>"
        ' Three header rows: the title, then unit address with the management company name, then
        ' the account number with the report end date.
        sb.Append("<thead>")
        sb.Append("<tr>")
        sb.Append("<td colspan=""" & iStrUnitColSpan & """ class=""reportheader"">" & "Lease Profile" & "</td>")
        sb.Append("</tr>")
        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(mUnitAddress1) & "</td>")
        sb.Append("<td colspan=""" & 2 & """>" & WebUtility.HtmlEncode(gMgmtCoName) & "</td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")
        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(mAccountNumber) & "</td>")
        sb.Append("<td colspan=""" & 2 & """>" & mReportEndDate.ToShortDateString & "</td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")
        sb.Append("</thead>")


        sb.Append(iStrUnitColSpanNoBreak)
        sb.Append(iStrUnitColSpanNoBreak)


        sb.Append("<tr>")
        ' The only row that sets widths gives each of the 8 columns 12.5%, so the later rows,
        ' which set none, share the width evenly.
        sb.Append("<td colspan=""" & 1 & """ width=""12.5%""></td>")
        sb.Append("<td colspan=""" & 1 & """ width=""12.5%"">" & WebUtility.HtmlEncode(mDisplayName) & "</td>")

        sb.Append("<td colspan=""" & 1 & """ width=""12.5%""></td>")
        sb.Append("<td colspan=""" & 1 & """ width=""12.5%""></td>")
        sb.Append("<td colspan=""" & 1 & """ width=""12.5%""></td>")
        sb.Append("<td colspan=""" & 1 & """ width=""12.5%""></td>")
        sb.Append("<td colspan=""" & 1 & """ width=""12.5%""></td>")
        sb.Append("<td colspan=""" & 1 & """ width=""12.5%""></td>")

        sb.Append("</tr>")

        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(mMailingAddress1) & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")

        ' The second mailing line is written only when it has text, so no empty row appears for
        ' single-line addresses.
        If mMailingAddress2 <> "" Then
          sb.Append("<tr>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(mMailingAddress2) & "</td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 4 & """></td>")
          sb.Append("</tr>")
        End If

        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(mMailingCSZ) & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")

        ' One row per phone in "Type: number" form, in the order the Phones table returned them.
        For Each p As PhoneObject In mPhones
          sb.Append("<tr>")
          sb.Append("<td colspan=""" & 1 & """ align=""right""></td>")
          sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(p.Description) & ": " & WebUtility.HtmlEncode(p.Number) & "</td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 4 & """></td>")
          sb.Append("</tr>")
        Next

        sb.Append(iStrUnitColSpanNoBreak)
        For Each e As EmailObject In mEmail
          sb.Append("<tr>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(e.Email) & "</td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 4 & """></td>")
          sb.Append("</tr>")
        Next

        sb.Append(iStrUnitColSpanNoBreak)


        sb.Append(iStrUnitColSpanNoBreak)
        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Property Information" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")

        sb.Append("<tr>")

        sb.Append("<td colspan=""" & 1 & """>Unit Address:</td>")
        sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(mUnitAddress1) & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 2 & """ class=""header"">Lease Start Date:</td>")
        ' Dates on or before 1/1/2000, including the 1/1/1900 default, print as an empty cell so
        ' the row keeps its 8 columns.
        If mLeaseStartDate > #1/1/2000# Then
          sb.Append("<td colspan=""" & 1 & """>" & CType(dNull(mLeaseStartDate),Date).ToShortDateString & "</td>")
        Else
          sb.Append("<td colspan=""" & 1 & """></td>")
        End If

        sb.Append("</tr>")


        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """>Unit Number:</td>")
        sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(mUnitNumber) & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 2 & """ class=""header"">Lease Expiration:</td>")

        If mLeaseEndDate > #1/1/2000# Then
          sb.Append("<td colspan=""" & 1 & """>" & CType(dNull(mLeaseEndDate),Date).ToShortDateString & "</td>")
        Else
          sb.Append("<td colspan=""" & 1 & """></td>")
        End If
        sb.Append("</tr>")

        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """>Account Number:</td>")
        sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(mAccountNumber) & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")
        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """>SQFT:</td>")
        ' mSQFT is concatenated unencoded because it holds the text of an integer.
        sb.Append("<td colspan=""" & 1 & """>" & mSQFT & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")
        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """>Pro-Rata Share:</td>")
        ' The stored percentage is divided by 100 and shown with two decimals; for example "12.5"
        ' becomes 0.125 and prints as 12.50%, while an empty value, left when RunReport found no
        ' rows, prints blank.
        sb.Append("<td colspan=""" & 1 & """>" & If(mPercentOwnerShip = "", "", FormatPercent(decNull(cDbl(mPercentOwnerShip) / 100),2)) & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")

        sb.Append(iStrUnitColSpanNoBreak)
        sb.Append(iStrUnitColSpanNoBreak)
        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Current Recurring Charges" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")
        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Description" & "</td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Effective Date" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Periodic Amount" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Annual Amount" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Amount PSF" & "</td>")
        sb.Append("</tr>")

        ' Current charges print in the order of the report rows, with effective date, periodic
        ' amount, annual amount and amount per square foot in alternating columns.
        For Each r As ReportBillingRecordObject In mCurrentRecurringCharges
          sb.Append("<tr>")
          sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(r.Description) & "</td>")
          sb.Append("<td colspan=""" & 1 & """>" & r.StartDate.ToShortDateString & "</td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """>" & FormatCurrency(r.PeriodicAmount,2) & "</td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """>" & FormatCurrency(r.AnnualAmount,2) & "</td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """>" & FormatCurrency(r.AmountPerSQFT,2) & "</td>")
          sb.Append("</tr>")
        Next
        sb.Append(iStrUnitColSpanNoBreak)

        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Rate Change Schedule" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")
        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Description" & "</td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Effective Date" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Periodic Amount" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Annual Amount" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Amount PSF" & "</td>")
        sb.Append("</tr>")
        ' Charges ended on or before the report end date are listed here with the same columns as
        ' the current charges.
        For Each r As ReportBillingRecordObject In mExpiredRecurringCharges
          sb.Append("<tr>")
          sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(r.Description) & "</td>")
          sb.Append("<td colspan=""" & 1 & """>" & r.StartDate.ToShortDateString & "</td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """>" & FormatCurrency(r.PeriodicAmount,2) & "</td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """>" & FormatCurrency(r.AnnualAmount,2) & "</td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          sb.Append("<td colspan=""" & 1 & """>" & FormatCurrency(r.AmountPerSQFT,2) & "</td>")
          sb.Append("</tr>")
        Next
        sb.Append(iStrUnitColSpanNoBreak)

        sb.Append(iStrUnitColSpanNoBreak)
        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Notes" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 4 & """></td>")
        sb.Append("</tr>")


        sb.Append("<tr>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Date" & "</td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Category" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "Note" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "" & "</td>")
        sb.Append("<td colspan=""" & 1 & """></td>")
        sb.Append("<td colspan=""" & 1 & """ class=""header"">" & "" & "</td>")
        sb.Append("</tr>")


        ' Notes come straight from the DataSet filled after the billing loop, so this section is
        ' empty when that table has no rows.
        For Each R As DataRow In mDS.Tables("Notes").Rows
          sb.Append("<tr>")
          sb.Append("<td colspan=""" & 1 & """>" & CDate(dNull(R("NoteDate"))).ToShortDateString & "</td>")
          sb.Append("<td colspan=""" & 1 & """>" & WebUtility.HtmlEncode(sNull(R("Category"))) & "</td>")
          sb.Append("<td colspan=""" & 1 & """></td>")
          ' The note text spans the last 5 columns, giving long notes most of the row width.
          sb.Append("<td colspan=""" & 5 & """>" & WebUtility.HtmlEncode(sNull(R("Note"))) & "</td>")
          sb.Append("</tr>")
        Next

        sb.Append("</td></tr></table>")
        sb.Append("</table>")
        sb.Append(vbCrLf)
        sb.Append("</body></html>")
        ' The finished page is stored in mHTML for the caller; nothing is written out here.
        mHTML = sb.ToString
      End If
    Catch ex As Exception
      ' As in RunReport, a failure while building becomes a False result with the exception
      ' message in erMsg.
      erMsg = ex.Message
      Return False
    End Try
    Return True
    Catch timerEx As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(LeaseProfile).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), timerEx)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(LeaseProfile).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function

End Class
