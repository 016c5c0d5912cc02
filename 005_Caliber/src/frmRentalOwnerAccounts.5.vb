' Builds an HTML Owner Contact Report for one unit account and opens it in the report viewer.
' RunOwnerContactReport formats the unit address with GetUnitAddress, then calls LoadContacts,
' which runs a stored procedure and sorts each returned contact into a primary owner, other
' owners, a primary occupant, other occupants and third parties through ByRef arguments. The
' report emits one five-cell table row per contact. GetContactMailingAddress fills the second cell
' with the name and address, and GetContactPhones supplies the last three cells. Every method logs
' entry, elapsed time and any fault through MethodTimeLogger and rethrows exceptions.
#Region " Imports "

Imports System.Text
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo

#End Region

Partial Public Class frmRentalOwnerAccounts
    Inherits Common_Objects.ToolboxBase


    ''' <summary>
    ''' Lays out a five-column table. The header rows span all five columns. Each contact row has a
    ''' label cell, an address cell, and three cells from GetContactPhones. Sections appear in a
    ''' fixed order: unit address, primary owner, other owners, primary occupant, other occupants,
    ''' third parties.
    ''' </summary>
    Private Sub RunOwnerContactReport(ua As UnitAccount)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {ua}, False)
        ' The stopwatch is stopped in Finally, so the elapsed time is logged on both success and
        ' failure.
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' These locals are filled by LoadContacts. The lists must be created here because
            ' LoadContacts calls Clear on them rather than creating them.
            Dim Con As CommonClasses.Contact = Nothing
            Dim arOtherOwners As New System.Collections.ArrayList
            Dim Occ As CommonClasses.Contact = Nothing
            Dim arOtherOccs As New System.Collections.ArrayList
            Dim ar3rds As New System.Collections.ArrayList

            ' GetUnitAddress returns an empty string when the unit is Nothing, so the Unit Address
            ' row is still printed, with an empty value cell.
            Dim sUnitAddress As String = GetUnitAddress(ua.Unit)

            LoadContacts(ua, Con, arOtherOwners, Occ, arOtherOccs, ar3rds)

            Dim sb As New StringBuilder
            ' AppendLine plus vbCrLf puts two line breaks after each fragment. HTML ignores the
            ' extra whitespace, so the rendered report is unaffected.
            sb.AppendLine("<html>" & vbCrLf)
            sb.AppendLine("<body style=""font-family:Arial; "">" & vbCrLf)
            sb.AppendLine("  <table border=""0"" width=""100%"" style=""font-size:9pt;"" cellspacing=""0"">" + vbCrLf)
            sb.AppendLine("    <tr>" + vbCrLf)
            sb.AppendLine("      <td colspan=""5"" align=""center"" style=""font-size:14pt;"">" & vbCrLf)
            sb.AppendLine("        Owner Contact Report</td>" & vbCrLf)
            sb.AppendLine("    </tr>" & vbCrLf)
            sb.AppendLine("    <tr>" & vbCrLf)
            sb.AppendLine("      <td colspan=""5"" align=""center"">" + vbCrLf)
            ' CStr on a Date formats it with the current culture, so the report date follows the
            ' machine's regional settings.
            sb.AppendLine("        " & CStr(DateAndTime.Today) & "</td>" + vbCrLf)
            sb.AppendLine("    </tr>" & vbCrLf)
            sb.AppendLine("    <tr>" + vbCrLf)
            sb.AppendLine("      <td colspan=""5"" align=""center"">" & vbCrLf)
            sb.AppendLine("        Account #: " & ua.AccountNumber & "</td>" & vbCrLf)
            sb.AppendLine("    </tr>" & vbCrLf)
            sb.AppendLine("    <tr>" + vbCrLf)
            sb.AppendLine("      <td colspan=""5"" align=""center"">" + vbCrLf)
            sb.AppendLine("        " & gCore.CurrentClient.Name & "</td>" + vbCrLf)
            sb.AppendLine("    </tr>" & vbCrLf)
            ' Three blank full-width rows separate the heading block from the contact sections.
            sb.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)
            sb.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)
            sb.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)

            sb.AppendLine("    <tr>" & vbCrLf)
            ' Every cell in a section row has a solid top border, which draws a rule across the
            ' table above each section.
            sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
            sb.AppendLine("        Unit Address:&nbsp;&nbsp;</td>" & vbCrLf)
            sb.AppendLine("      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
            sb.AppendLine("        " & sUnitAddress & "</td>" & vbCrLf)
            sb.AppendLine("    </tr>" & vbCrLf)

            ' The primary owner row is left out entirely when no returned row was flagged as a
            ' primary owner.
            If Con IsNot Nothing Then
                sb.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)

                sb.AppendLine("    <tr>" & vbCrLf)
                sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                sb.AppendLine("        Primary Owner:&nbsp;&nbsp;</td>" & vbCrLf)
                sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                sb.AppendLine("        " & GetContactMailingAddress(Con) & "</td>" & vbCrLf)
                ' The returned three cells bring this row to the five columns the header spans.
                sb.AppendLine(GetContactPhones(Con))
                sb.AppendLine("    </tr>" & vbCrLf)
            End If

            ' Non-primary owners are listed in the order the stored procedure returned them, each
            ' preceded by a spacer row.
            For Each OtherCon As CommonClasses.Contact In arOtherOwners
                sb.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)

                sb.AppendLine("    <tr>" & vbCrLf)
                sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                sb.AppendLine("        Owner:&nbsp;&nbsp;</td>" & vbCrLf)
                sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                sb.AppendLine("        " & GetContactMailingAddress(OtherCon) & "</td>" & vbCrLf)
                sb.AppendLine(GetContactPhones(OtherCon))
                sb.AppendLine("    </tr>" & vbCrLf)
            Next
            ' The same pattern as the owner sections is used here: an optional primary occupant,
            ' then every other occupant.
            If Occ IsNot Nothing Then
                sb.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)

                sb.AppendLine("    <tr>" & vbCrLf)
                sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                sb.AppendLine("        Primary Occupant:&nbsp;&nbsp;</td>" & vbCrLf)
                sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                sb.AppendLine("        " & GetContactMailingAddress(Occ) & "</td>" & vbCrLf)
                sb.AppendLine(GetContactPhones(Occ))
                sb.AppendLine("    </tr>" & vbCrLf)
            End If
            For Each OtherCon As CommonClasses.Contact In arOtherOccs
                sb.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)

                sb.AppendLine("    <tr>" & vbCrLf)
                sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                sb.AppendLine("        Occupant:&nbsp;&nbsp;</td>" & vbCrLf)
                sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                sb.AppendLine("        " & GetContactMailingAddress(OtherCon) & "</td>" & vbCrLf)
                sb.AppendLine(GetContactPhones(OtherCon))
                sb.AppendLine("    </tr>" & vbCrLf)
            Next
            ' Third parties get their own section. A contact flagged in several roles is printed
            ' once under each matching heading.
            For Each OtherCon As CommonClasses.Contact In ar3rds
                sb.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)

                sb.AppendLine("    <tr>" & vbCrLf)
                sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                sb.AppendLine("        3rd Party:&nbsp;&nbsp;</td>" & vbCrLf)
                sb.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                sb.AppendLine("        " & GetContactMailingAddress(OtherCon) & "</td>" & vbCrLf)
                sb.AppendLine(GetContactPhones(OtherCon))
                sb.AppendLine("    </tr>" & vbCrLf)
            Next
            sb.AppendLine("  </table>" & vbCrLf)
            sb.AppendLine("</body>" & vbCrLf)
            sb.AppendLine("</html>" & vbCrLf)
            ' The finished HTML is wrapped in a BasicHTMLReport. It is built with connection
            ' parameters taken from DT and the global user, then handed to the report viewer.
            ReportGenUtility.Functions.ShowReportViewer(New Reports.BasicHTMLReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), "Owner Contact Report", sb.ToString()), False)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' A bare Throw rethrows the exception with its original stack trace after the fault
            ' has been logged.
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Builds two parallel columns joined by &lt;br /&gt;: one of labels and one of values, phones
    ''' first, then e-mails. Because each entry adds exactly one line to each column, the labels and
    ''' values stay aligned. For example, one Home phone and one Work e-mail give the labels "Home
    ''' Phone:" then "Work Email:" beside the number and then the address. The caller must pass a
    ''' non-null contact, and this method supplies no &lt;tr&gt; tags.
    ''' </summary>
    Private Function GetContactPhones(c As CommonClasses.Contact) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {c}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sbPhoneTypes As New StringBuilder
            Dim sbPhones As New StringBuilder

            For Each p As Phone In c.Phones
                sbPhoneTypes.Append(p.PhoneTypeName & " Phone:&nbsp;&nbsp;<br />")
                sbPhones.Append(p.ToString() & "<br />")
            Next

            For Each email As EmailAddress In c.EmailAddresses
                sbPhoneTypes.Append(email.EmailTypeName & " Email:&nbsp;&nbsp;<br />")
                sbPhones.Append(email.Email & "<br />")
            Next

            ' A contact with no phones or e-mails gets &nbsp; so the cells are not empty.
            If String.IsNullOrWhiteSpace(sbPhoneTypes.ToString()) Then sbPhoneTypes.Append("&nbsp;")
            If String.IsNullOrWhiteSpace(sbPhones.ToString()) Then sbPhones.Append("&nbsp;")

            Dim sbReturn As New StringBuilder
            ' This 100%-width empty cell takes up the spare table width, which pushes the label
            ' and value columns to the right edge.
            sbReturn.AppendLine("      <td width=""100%"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">&nbsp;</td>" & vbCrLf)
            sbReturn.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
            sbReturn.AppendLine("        " & sbPhoneTypes.ToString() & "</td>" & vbCrLf)
            sbReturn.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
            sbReturn.AppendLine("        " & sbPhones.ToString() & "</td>" & vbCrLf)
            Return sbReturn.ToString()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Function

    ''' <summary>
    ''' Builds the name line, the street line with any unit number after a comma, and an optional
    ''' second street line. It then writes a city/state/zip line whose separators depend on which
    ''' parts exist. For example, Austin, TX, 78701 gives "Austin, TX  78701". State and zip alone
    ''' give "TX  78701", and a zip alone gives just "78701".
    ''' </summary>
    Private Function GetContactMailingAddress(c As CommonClasses.Contact) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {c}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sb As New StringBuilder
            sb.AppendLine(c.DisplayName & "<br />")
            ' VB string comparison treats Nothing as equal to "", so a missing unit number is
            ' treated the same as an empty one and adds no comma.
            sb.AppendLine(c.Address1 & IIf(c.UnitNumber <> "", ", " & c.UnitNumber, "") & "<br />")
            If c.Address2 <> "" Then sb.AppendLine(c.Address2 & "<br />")
            If c.City <> "" Then sb.Append(c.City)
            If c.State <> "" Then
                If c.City <> "" Then
                    sb.Append(", " & c.State)
                Else
                    sb.Append(c.State)
                End If
            End If
            If c.ZipCode <> "" Then
                ' The zip gets a two-space separator only when a city or state was already written
                ' before it.
                If c.City <> "" Or c.State <> "" Then
                    sb.Append("  " & c.ZipCode)
                Else
                    sb.Append(c.ZipCode)
                End If
            End If
            ' The country is added on its own line unless it is empty or matches, ignoring case,
            ' "usa", "united states" or "united states of america".
            If c.Country <> "" And c.Country.ToLower <> "usa" And c.Country.ToLower <> "united states" And c.Country.ToLower <> "united states of america" Then sb.AppendLine("<br />" & c.Country)

            Return sb.ToString
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Function

    ''' <summary>
    ''' Uses the same layout rules as GetContactMailingAddress, but with no name line and with the
    ''' unit's Zip field. It returns "" when the unit is Nothing.
    ''' </summary>
    Private Function GetUnitAddress(u As Common_Objects.Unit) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {u}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sAddress As String
            If u Is Nothing Then
                sAddress = ""
            Else

                Dim sb As New StringBuilder
                sb.AppendLine(u.Address1 & IIf(u.UnitNumber <> "", ", " & u.UnitNumber, "") & "<br />")
                If u.Address2 <> "" Then sb.Append(u.Address2 & "<br />")
                If u.City <> "" Then sb.Append(u.City)
                If u.State <> "" Then
                    If u.City <> "" Then
                        sb.Append(", " & u.State)
                    Else
                        sb.Append(u.State)
                    End If
                End If
                If u.Zip <> "" Then
                    If u.City <> "" Or u.State <> "" Then
                        sb.Append("  " & u.Zip)
                    Else
                        sb.Append(u.Zip)
                    End If
                End If
                If u.Country <> "" And u.Country.ToLower <> "usa" And u.Country.ToLower <> "united states" And u.Country.ToLower <> "united states of america" Then sb.AppendLine("<br />" & u.Country)

                sAddress = sb.ToString
            End If

            Return sAddress
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Function

    ''' <summary>
    ''' Runs LoadUnitAccountContacts for the account, which fills table "Con". It then builds a
    ''' Contact from each row and routes it by the row's flag columns. A row can set several flags,
    ''' and the same Contact object is then placed in more than one list.
    ''' </summary>
    Private Sub LoadContacts(ua As UnitAccount, ByRef priOwner As CommonClasses.Contact, ByRef arOtherOwners As System.Collections.ArrayList, ByRef priOccupant As CommonClasses.Contact, ByRef arOtherOccupants As System.Collections.ArrayList, ByRef ar3rdParties As System.Collections.ArrayList)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {ua, priOwner, arOtherOwners, priOccupant, arOtherOccupants, ar3rdParties}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim nAccountId As Integer = 0
            Dim sErr As String = ""
            Dim tDS As New DataSet
            Dim sSQL As String = ""

            nAccountId = ua.ID

            ' The account ID passes through xNullFunctions.iNull and is concatenated straight into
            ' the EXEC text.
            sSQL = "EXEC LoadUnitAccountContacts " & xNullFunctions.iNull(nAccountId, 1, True)
            DT.SelectFill(sSQL, "Con", tDS, sErr)
            ' SelectFill reports failure through sErr instead of throwing. A non-empty message
            ' becomes an exception, which the Catch logs and rethrows.
            If sErr <> "" Then Throw New Exception(sErr)

            ' All outputs are reset before filling, so anything the caller passed in is discarded.
            ' If no rows come back, the caller gets Nothing and empty lists.
            priOwner = Nothing
            arOtherOwners.Clear()
            priOccupant = Nothing
            arOtherOccupants.Clear()
            ar3rdParties.Clear()

            For Each dr As DataRow In tDS.Tables("Con").Rows
                Dim tCon As CommonClasses.Contact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), dr, False)
                Dim tUAC As New UnitAccountContact

                ' Each flag is read with bNull using a default of 0, so a null column counts as
                ' not set.
                If xNullFunctions.bNull(dr("IsOwner"), 0, True) Then
                    ' When several rows are flagged as primary owners, each later row overwrites
                    ' priOwner and only the last one is kept. The earlier ones are not added to
                    ' arOtherOwners.
                    If xNullFunctions.bNull(dr("IsPrimary"), 0, True) Then
                        priOwner = tCon
                    Else
                        arOtherOwners.Add(tCon)
                    End If
                End If
                If xNullFunctions.bNull(dr("IsOccupant"), 0, True) Then
                    If xNullFunctions.bNull(dr("IsRenter"), 0, True) Then
                        ' The suffix changes the shared Contact object. A renter who is also an
                        ' owner or third party shows "(renter)" in those sections too.
                        tCon.DisplayName &= " (renter)"
                    End If
                    ' Primary occupants follow the same last-row-wins rule as primary owners.
                    If xNullFunctions.bNull(dr("IsPrimaryOccupant"), 0, True) Then
                        priOccupant = tCon
                    Else
                        arOtherOccupants.Add(tCon)
                    End If
                End If
                ' The third-party flag is checked independently of the owner and occupant flags,
                ' so one contact can appear in all three groups.
                If xNullFunctions.bNull(dr("Is3rdParty"), 0, True) Then
                    ar3rdParties.Add(tCon)
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

End Class
