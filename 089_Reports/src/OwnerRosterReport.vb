' Loads owner and tenant roster rows plus vehicle rows for one client into a DataSet, then renders
' them as a printable HTML page. RunReport fills table "OR" from the roster procedure and table
' "VEH" from the vehicle procedure, then calls RunHTMLReport, which reads both tables from mDS.
' RunHTMLReport therefore depends on RunReport having run first. The page groups roster rows by
' UnitID and builds five nested-table cell strings per unit, which become one table row. Each
' failure is reported by returning False with a message in erMsg.
Imports CommonClasses
Imports CaliberData
Imports System

Public Class OwnerRosterReport
    Inherits ReportBase

    ''' <summary>
    ''' Wraps one phone row with PhoneTypeName, AreaCode, Number and Extension columns, turning them
    ''' into a type description and one display string. Reading a column the row lacks throws from
    ''' the DataRow indexer.
    ''' </summary>
    Private Class PhoneObject

        Private mDesc As String = ""
        Private mNumber As String = ""

        ''' <summary>
        ''' Builds the number piece by piece, adding a space only after a non-empty area code and
        ''' before a non-empty extension; for example AreaCode "555", Number "0100", Extension "12"
        ''' gives "555 0100 12", and an empty AreaCode gives "0100 12".
        ''' </summary>
        Public Sub New(ByVal dr As DataRow)
            mDesc = AlmeVo.xNullFunctions.sNull(dr("PhoneTypeName"))
            mNumber = AlmeVo.xNullFunctions.sNull(dr("AreaCode"))
            If mNumber <> "" Then
                mNumber &= " "
            End If
            mNumber &= AlmeVo.xNullFunctions.sNull(dr("Number"))
            If AlmeVo.xNullFunctions.sNull(dr("Extension")) <> "" Then
                mNumber &= " " & AlmeVo.xNullFunctions.sNull(dr("Extension"))
            End If
        End Sub

        Public ReadOnly Property Description() As String
            Get
                Return mDesc
            End Get
        End Property

        Public ReadOnly Property Number() As String
            Get
                Return mNumber
            End Get
        End Property

    End Class 'PhoneObject

    ''' <summary>
    ''' Holds the Email column of one row after it passes through sNull.
    ''' </summary>
    Private Class EmailObject

        Private mEmail As String = ""

        Public Sub New(ByVal dr As DataRow)
            mEmail = AlmeVo.xNullFunctions.sNull(dr("Email"))
        End Sub

        Public ReadOnly Property Email() As String
            Get
                Return mEmail
            End Get
        End Property

    End Class 'EmailObject

    ''' <summary>
    ''' Replaced by RunReport on every run; RunHTMLReport looks up its tables by the names "OR" and
    ''' "VEH", so those names must match in both methods.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Nothing when constructed; RunHTMLReport builds the page only while this is Nothing, and
    ''' otherwise returns True without touching mHTML.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Sent as the second argument of the roster procedure and printed as the third header line
    ''' through ToShortDateString.
    ''' </summary>
    Private mReportEndDate As Date

    ''' <summary>
    ''' Property holder for a description, a start and end date and three Decimal amounts; the
    ''' Decimal fields start at zero because New Decimal is 0.
    ''' </summary>
    Private Class ReportBillingRecordObject

        Private mDesc As String = ""
        Private mStartDate As Date
        Private mEndDate As Date
        Private mPeriodicAmount As Decimal = New Decimal
        Private mAnnualAmount As Decimal = New Decimal
        Private mAmountPerSQFT As Decimal = New Decimal

        Public Sub New()
        End Sub

        Public Property Description() As String
            Get
                Return mDesc
            End Get
            Set(ByVal Value As String)
                mDesc = Value
            End Set
        End Property

        Public Property StartDate() As Date
            Get
                Return mStartDate
            End Get
            Set(ByVal Value As Date)
                mStartDate = Value
            End Set
        End Property

        Public Property EndDate() As Date
            Get
                Return mEndDate
            End Get
            Set(ByVal Value As Date)
                mEndDate = Value
            End Set
        End Property

        Public Property PeriodicAmount() As Decimal
            Get
                Return mPeriodicAmount
            End Get
            Set(ByVal Value As Decimal)
                mPeriodicAmount = Value
            End Set
        End Property

        Public Property AnnualAmount() As Decimal
            Get
                Return mAnnualAmount
            End Get
            Set(ByVal Value As Decimal)
                mAnnualAmount = Value
            End Set
        End Property

        Public Property AmountPerSQFT() As Decimal
            Get
                Return mAmountPerSQFT
            End Get
            Set(ByVal Value As Decimal)
                mAmountPerSQFT = Value
            End Set
        End Property

    End Class

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "OwnerRosterReport"
        End Get
    End Property

    ''' <summary>
    ''' Stores the client and end date and sets the title shown in the page header. The base
    ''' receives the OwnerRoster report type. No data is loaded until RunReport is called.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal reportEndDate As Date, ByVal sClientName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.OwnerRoster)
        ClientID = iClientID
        ClientName = sClientName
        mReportEndDate = reportEndDate
        ReportTitle = "Owner/Tenant Roster"
    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: roster query, vehicle query, HTML build. Each stops at the first
    ''' failure and returns False with erMsg set by the failing call. Any exception is caught and
    ''' its message is copied into erMsg.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim sp As New LoggingService.SimpleProfiler(GetType(OwnerRosterReport), "RunReport", "Shared.Report Execution")

        Try
            Dim sSQL As String = ""
            ' The procedure takes the client ID and the end date as two positional arguments, and
            ' its rows land in table "OR".
            sSQL = "EXEC [RPT_GetOwnerRosterReportData] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.dNull(mReportEndDate)

            ' A fresh DataSet on each run means a second run replaces the earlier tables rather
            ' than appending rows to them.
            mDS = New DataSet
            If Not Globals.DT.SelectFill(sSQL, "OR", mDS, erMsg) Then
                Return False
            End If

            ' Only the client ID is passed, so the vehicle rows cover the whole client;
            ' RunHTMLReport picks each unit's vehicles out of "VEH" with Select.
            sSQL = "EXEC GetVehicleReportData " & AlmeVo.xNullFunctions.iNull(ClientID)
            If Not Globals.DT.SelectFill(sSQL, "VEH", mDS, erMsg) Then
                Return False
            End If
            ' The HTML is built only after both tables are loaded, and a False from it is passed
            ' straight back to the caller.
            If Not RunHTMLReport(erMsg) Then
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds the whole page in one StringBuilder and stores it in mHTML only at the end, so an
    ''' exception partway leaves mHTML as it was and returns False with the message.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim sp As New LoggingService.SimpleProfiler(GetType(OwnerRosterReport), "RunHTMLReport", "Shared.Report Execution")

        Try

            If mURD Is Nothing Then
                Dim b As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                b.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                b.Append("<head><title>")
                b.Append(MyBase.ReportTitle)
                b.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose through document.all, calls
                ' window.print, then makes them visible again.
                b.Append("<script language=""javascript"" type=""text/javascript""> ")
                b.Append("function fPrint()")
                b.Append("{")
                b.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                b.Append(" document.all.lClose.style.visibility = ""hidden"";")
                b.Append(" window.print();")
                b.Append(" document.all.lPrint.style.visibility = ""visible"";")
                b.Append(" document.all.lClose.style.visibility = ""visible"";")
                b.Append("}")
                b.Append("</script> </head><body>")

                ' Defines the classes the rows below rely on: headerStyle for title lines,
                ' colheader for bold cells with a 2px bottom border, and tblalign for top-aligned
                ' data cells. mso-number-format:\@ makes Excel treat the cell content as text.
                b.Append("<style type=""text/css"">")
                b.Append(vbCrLf)
                b.Append("table.headerStyle {")
                b.Append(vbCrLf)
                b.Append("background-color: white;")
                b.Append(vbCrLf)
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.headerStyle th {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.headerStyle td {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle {")
                b.Append(vbCrLf)
                b.Append("background-color: white;")
                b.Append(vbCrLf)
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle th {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle td.headerStyle {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle td {")
                b.Append(vbCrLf)
                b.Append("font-family: Arial;font-size:8pt;")
                b.Append("mso-number-format:\@;")
                b.Append(vbCrLf)
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle td.total {")
                b.Append(vbCrLf)
                b.Append("font-family: Arial;font-size:8pt;")
                b.Append("mso-number-format:\@;")
                b.Append(vbCrLf)
                b.Append("border-style:groove;")
                b.Append(vbCrLf)
                b.Append("border-bottom-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-top-width:2px;")
                b.Append(vbCrLf)
                b.Append("border-right-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-left-width:0px;")
                b.Append(vbCrLf)
                b.Append("text-decoration: none;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle td.colheader {")
                b.Append(vbCrLf)
                b.Append("font-family: Arial;font-size:8pt;font-weight:bold;")
                b.Append("mso-number-format:\@;")
                b.Append(vbCrLf)
                b.Append("border-style:solid;")
                b.Append(vbCrLf)
                b.Append("border-bottom-width:2px;")
                b.Append(vbCrLf)
                b.Append("border-top-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-right-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-left-width:0px;")
                b.Append(vbCrLf)
                b.Append("text-decoration: none;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle td.tblalign {")
                b.Append(vbCrLf)
                b.Append("font-family: Arial;font-size:8pt;")
                b.Append("mso-number-format:\@;")
                b.Append(vbCrLf)
                b.Append("vertical-align:top;")
                b.Append(vbCrLf)
                b.Append("border-style:groove;")
                b.Append(vbCrLf)
                b.Append("border-bottom-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-top-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-right-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-left-width:0px;")
                b.Append(vbCrLf)
                b.Append("text-decoration: none;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle td.header {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle td.reportheader {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:center;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle tf {")
                b.Append(vbCrLf)
                b.Append("font-family: Arial;font-size:8pt; font-color:red;")
                b.Append("}")
                b.Append(vbCrLf)
                ' Displaying thead as a table-header-group makes browsers repeat the title and
                ' column header rows at the top of each printed page.
                b.Append("@media print {")
                b.Append("thead {display: table-header-group;}")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                b.Append("</style>")
                b.Append(vbCrLf)
                b.Append("<table width = ""100%"" border = ""0"">")
                b.Append(vbCrLf)
                b.Append("<tr><td><table width=""100%"" cellpadding=""0"" cellspacing=""0"" class=""bodyStyle"" border=""0"" bordercolor=""black"">")
                ' The colspan of 8 is used only by the title rows and the divider row; each data
                ' row and the column header row have five cells.
                Dim iColumns As Integer = 8
                ' A blank full-width row using colheader's bottom border, written after every unit
                ' except the last as a divider.
                Dim sColumnHeader As String = "<tr><td class=""colheader"" colspan=""" & iColumns.ToString & """>&nbsp;</td></tr>"
                b.Append("<thead>")
                ' The report title is written without encoding, while the client name goes through
                ' HtmlEncode.
                b.Append("<tr><td colspan=""" & iColumns & """ class=""headerStyle"">" & MyBase.ReportTitle & "</td></tr>")
                b.Append("<tr><td colspan=""" & iColumns & """ class=""headerStyle"">" & System.Net.WebUtility.HtmlEncode(MyBase.ClientName) & "</td></tr>")
                b.Append("<tr><td colspan=""" & iColumns & """ class=""headerStyle"">" & mReportEndDate.ToShortDateString & "</td></tr>")
                b.Append("<tr><td colspan=""" & iColumns & """>&nbsp;</td></tr>")
                ' The five headers map to the per-unit accumulators in order: sAllOwners,
                ' sAllEmails (which holds owner phones), sAllRenters, sAllPhones (which holds
                ' renter phones) and sAllParkingSach.
                b.Append("<tr>")
                b.Append("<td class=""colheader"">Owner/Address</td>")
                b.Append("<td class=""colheader"">Owner Phone Numbers</td>")
                b.Append("<td class=""colheader"">Tenant/Address</td>")
                b.Append("<td class=""colheader"">Tenant Phone Numbers</td>")
                b.Append("<td class=""colheader"">Parking Space/Vehicle Info</td>")
                b.Append("</tr>")
                b.Append("</thead>")

                'dynamicly make up the header and units; renter/owner info
                Dim arrProperties As New ArrayList
                ' Collects each distinct UnitID once, in the order of its first roster row.
                ' ArrayList.Contains compares boxed integers by value, so repeated rows for a unit
                ' are caught.
                For Each dr As DataRow In mDS.Tables("OR").Rows
                    If Not arrProperties.Contains(AlmeVo.xNullFunctions.iNull(dr("UnitID"))) Then
                        arrProperties.Add(AlmeVo.xNullFunctions.iNull(dr("UnitID")))
                    End If
                Next
                ' Each accumulator holds a complete nested table for the unit being built. The
                ' accumulators are flushed to the page when the next unit starts, or after the
                ' loop for the last unit.
                Dim sAllOwners As String = ""
                Dim sAllParkingSach As String = ""
                Dim sAllRenters As String = ""
                Dim sAllEmails As String = ""
                Dim sAllPhones As String = ""
                For Each iUnitID As Integer In arrProperties
                    ' At the top of each unit, non-empty accumulators mean the previous unit is
                    ' complete. They are written as one row plus the divider and then cleared. On
                    ' the first unit all five are empty, so nothing is written.
                    If sAllOwners <> "" Or sAllParkingSach <> "" Or sAllRenters <> "" Or sAllEmails <> "" Or sAllPhones <> "" Then
                        b.Append("<tr>")
                        b.Append("<td class=""tblalign"">" & sAllOwners & "</td>")
                        b.Append("<td class=""tblalign"">" & sAllEmails & "</td>")
                        b.Append("<td class=""tblalign"">" & sAllRenters & "</td>")
                        b.Append("<td class=""tblalign"">" & sAllPhones & "</td>")
                        b.Append("<td class=""tblalign"">" & sAllParkingSach & "</td>")
                        b.Append("</tr>")
                        b.Append(sColumnHeader)
                        sAllOwners = ""
                        sAllEmails = ""
                        sAllRenters = ""
                        sAllPhones = ""
                        sAllParkingSach = ""
                    End If
                    ' These opening tags must stay identical to the literal tested when renter
                    ' output is checked further down. That test detects an empty renter cell by
                    ' comparing against this exact text.
                    sAllOwners &= "<table width=""100%"" class=""bodyStyle"" border=""0"">"
                    sAllEmails &= "<table width=""100%"" class=""bodyStyle"" border=""0"">"
                    sAllRenters &= "<table width=""100%"" class=""bodyStyle"" border=""0"">"
                    sAllPhones &= "<table width=""100%"" class=""bodyStyle"" border=""0"">"
                    sAllParkingSach &= "<table width=""100%"" class=""bodyStyle"" border=""0"">"
                    ' sOwner and sRenter act as write-once markers for the owner and renter
                    ' blocks, and the lists collect distinct email and phone strings for this unit
                    ' only.
                    Dim sOwner As String = ""
                    Dim sRenter As String = ""
                    Dim arrEmails As New ArrayList
                    Dim arrPhones As New ArrayList
                    Dim arrRentersNotOwned As New ArrayList
                    Dim arrOwnerPhones As New ArrayList
                    ' Once any row of the unit has IsRenter true, the flag stays true for the rest
                    ' of the unit. For example, rows A (IsRenter false, renter X) then B (IsRenter
                    ' true, renter Y) show renter Y, because the flag is set before B is checked.
                    Dim bOwnerIsRenter As Boolean = False
                    'get just the records for the unit
                    For Each ru As DataRow In mDS.Tables("OR").Select("UnitID = " & AlmeVo.xNullFunctions.iNull(iUnitID))
                        If CBool(AlmeVo.xNullFunctions.bNull(ru("IsRenter"))) Then
                            bOwnerIsRenter = True
                        End If
                        'only do the owner info once
                        If sOwner = "" Then
                            sAllOwners &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(ru("OwnerDisplayName"))) & "</td></tr>"
                            sAllOwners &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(ru("OwnerAddress1"))) & IIf(AlmeVo.xNullFunctions.sNull(ru("UnitUnitNumber")) <> "", ", Unit " & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(ru("UnitUnitNumber"))), "") & "</td></tr>"
                            If AlmeVo.xNullFunctions.sNull(ru("OwnerAddress2")) <> "" Then
                                sAllOwners &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(ru("OwnerAddress2"))) & "</td></tr>"
                            End If
                            ' Builds city, state and zip with separators only between present
                            ' parts. "Springfield", "IL", "62701" gives "Springfield, IL 62701";
                            ' an empty city gives "IL 62701"; all empty still writes an empty row.
                            Dim sOwnerLine3 As String = ""
                            sOwnerLine3 &= AlmeVo.xNullFunctions.sNull(ru("OwnerCity"))
                            sOwnerLine3 &= IIf(sOwnerLine3 = "", "", IIf(AlmeVo.xNullFunctions.sNull(ru("OwnerState")) <> "", ", ", "")) & AlmeVo.xNullFunctions.sNull(ru("OwnerState"))
                            sOwnerLine3 &= IIf(sOwnerLine3 = "", "", " ") & AlmeVo.xNullFunctions.sNull(ru("OwnerZipCode"))
                            sAllOwners &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(sOwnerLine3) & "</td></tr>"
                            sOwner = AlmeVo.xNullFunctions.sNull(ru("OwnerDisplayName"))
                        End If
                        ' An empty OwnerEmail is kept once, which later writes an empty row under
                        ' the owner.
                        If Not arrEmails.Contains(AlmeVo.xNullFunctions.sNull(ru("OwnerEmail"))) Then
                            arrEmails.Add(AlmeVo.xNullFunctions.sNull(ru("OwnerEmail")))
                        End If
                        'add these up by the, well, whatever they are
                        Dim sOwnerPhone As String = AlmeVo.xNullFunctions.sNull(ru("OwnerPhoneType")) & ": "
                        sOwnerPhone &= AlmeVo.xNullFunctions.sNull(ru("OwnerAreaCode")) & IIf(AlmeVo.xNullFunctions.sNull(ru("OwnerAreaCode")) = "", "", " ") & AlmeVo.xNullFunctions.sNull(ru("OwnerPhone")) & IIf(AlmeVo.xNullFunctions.sNull(ru("OwnerExt")) = "", "", " ext. " & AlmeVo.xNullFunctions.sNull(ru("OwnerExt")))
                        If Not arrPhones.Contains(sOwnerPhone) AndAlso Not sOwnerPhone.Trim = ":" Then
                            arrPhones.Add(sOwnerPhone)
                        End If

                        'add these up by the type of renter
                        Dim sRenterPhone As String = AlmeVo.xNullFunctions.sNull(ru("RenterPhoneType")) & ": "
                        sRenterPhone &= AlmeVo.xNullFunctions.sNull(ru("RenterAreaCode")) & IIf(AlmeVo.xNullFunctions.sNull(ru("RenterAreaCode")) = "", "", " ") & AlmeVo.xNullFunctions.sNull(ru("RenterPhone")) & IIf(AlmeVo.xNullFunctions.sNull(ru("RenterExt")) = "", "", " ext. " & AlmeVo.xNullFunctions.sNull(ru("RenterExt")))
                        If Not arrOwnerPhones.Contains(sRenterPhone) AndAlso Not sRenterPhone.Trim = ":" Then
                            arrOwnerPhones.Add(sRenterPhone)
                        End If

                        'only do the renter info if renter <> owner
                        If bOwnerIsRenter AndAlso (sRenter = "" And AlmeVo.xNullFunctions.sNull(ru("RenterDisplayName")) <> "") Then
                            sAllRenters &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(ru("RenterDisplayName"))) & "</td></tr>"
                            sAllRenters &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(ru("RenterAddress1"))) & "</td></tr>"
                            If AlmeVo.xNullFunctions.sNull(ru("RenterAddress2")) <> "" Then
                                sAllRenters &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(ru("RenterAddress2"))) & "</td></tr>"
                            End If
                            Dim sRenterLine3 As String = ""
                            sRenterLine3 &= AlmeVo.xNullFunctions.sNull(ru("RenterCity"))
                            sRenterLine3 &= IIf(sRenterLine3 = "", "", IIf(AlmeVo.xNullFunctions.sNull(ru("RenterState")) <> "", ", ", "")) & AlmeVo.xNullFunctions.sNull(ru("RenterState"))
                            sRenterLine3 &= IIf(sRenterLine3 = "", "", " ") & AlmeVo.xNullFunctions.sNull(ru("RenterZipCode"))
                            sAllRenters &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(sRenterLine3) & "</td></tr>"
                            sRenter = AlmeVo.xNullFunctions.sNull(ru("RenterDisplayName"))
                        End If

                    Next

                    'add the emails to the owner
                    For Each sEmail As String In arrEmails
                        sAllOwners &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(sEmail) & "</td></tr>"
                    Next
                    sAllOwners &= "</table>"

                    'add these up by the, well, whatever they are
                    For Each sOwnerPhone As String In arrPhones
                        sAllEmails &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(sOwnerPhone) & "</td></tr>"
                    Next
                    sAllEmails &= "</table>"

                    ' If no renter block was appended, sAllRenters still equals its opening tag,
                    ' and the cell shows OWNER OCCUPIED instead.
                    If sAllRenters = "<table width=""100%"" class=""bodyStyle"" border=""0"">" Then
                        sAllRenters &= "<tr><td>OWNER OCCUPIED</td></tr>"
                    Else
                        For Each sRenterNotOwned As String In arrRentersNotOwned
                            sAllRenters &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(sRenterNotOwned) & "</td></tr>"
                        Next
                    End If
                    sAllRenters &= "</table>"

                    'add these up by the type of renter
                    For Each sRenterPhone As String In arrOwnerPhones
                        sAllPhones &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(sRenterPhone) & "</td></tr>"
                    Next
                    sAllPhones &= "</table>"

                    'vehicle info
                    For Each dr As DataRow In mDS.Tables("VEH").Select("UnitID = " & AlmeVo.xNullFunctions.iNull(iUnitID))
                        ' A parking space of "" or "0" is not shown.
                        If AlmeVo.xNullFunctions.sNull(dr("ParkingSpace")) <> "" And AlmeVo.xNullFunctions.sNull(dr("ParkingSpace")) <> "0" Then
                            sAllParkingSach &= "<tr><td>Space: " & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("ParkingSpace"))) & "</td></tr>"
                        End If
                        ' Builds the description from year, color, make and model. Year 2015,
                        ' color Red, empty make and model M1 give "2015 Red " before the trim,
                        ' then "2015 Red M1". A year that is not positive is left out.
                        Dim sDesc As String = ""
                        sDesc = IIf(AlmeVo.xNullFunctions.iNull(dr("Year")) > 0, AlmeVo.xNullFunctions.iNull(dr("Year")).ToString, "")
                        sDesc &= IIf(sDesc = "", "", " ") & AlmeVo.xNullFunctions.sNull(dr("Color")) & IIf(AlmeVo.xNullFunctions.sNull(dr("Color")) = "", "", " ") & AlmeVo.xNullFunctions.sNull(dr("Make"))
                        sDesc = sDesc.Trim
                        sDesc &= IIf(AlmeVo.xNullFunctions.sNull(dr("Model")) = "", "", IIf(sDesc = "", "", " ")) & AlmeVo.xNullFunctions.sNull(dr("Model"))
                        ' A vehicle with no year, color, make or model adds no description row,
                        ' though its space and plate can still appear.
                        If sDesc.Trim <> "" Then
                            sAllParkingSach &= "<tr><td>" & System.Net.WebUtility.HtmlEncode(sDesc.Trim) & "</td></tr>"
                        End If
                        If AlmeVo.xNullFunctions.sNull(dr("License")) <> "" Then
                            sAllParkingSach &= "<tr><td>Plate #: " & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("License"))) & "</td></tr>"
                        End If
                    Next
                    sAllParkingSach &= "</table>"
                Next
                ' Writes the last unit, which the flush at the top of the loop never reaches. With
                ' no roster rows all accumulators stay empty and no data row is written.
                If sAllOwners <> "" Or sAllParkingSach <> "" Or sAllRenters <> "" Or sAllEmails <> "" Or sAllPhones <> "" Then
                    b.Append("<tr>")
                    b.Append("<td class=""tblalign"">" & sAllOwners & "</td>")
                    b.Append("<td class=""tblalign"">" & sAllEmails & "</td>")
                    b.Append("<td class=""tblalign"">" & sAllRenters & "</td>")
                    b.Append("<td class=""tblalign"">" & sAllPhones & "</td>")
                    b.Append("<td class=""tblalign"">" & sAllParkingSach & "</td>")
                    b.Append("</tr>")
                End If

                b.Append("</td></tr></table>")

                b.Append("</table>")
                b.Append(vbCrLf)
                b.Append("</body></html>")
                ' The page is stored only here, after the whole build has finished.
                mHTML = b.ToString
            End If
        Catch ex As Exception
            ' Any exception during the build ends up here, and its message is returned in erMsg.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function


End Class
