' Builds one RTF delinquency letter per recipient of a print job and queues each letter as a
' PrintDocument in mDocuments. Stored procedures supply the account's mailing and coupon row
' (PrintInfo), its posting-code balances (PCSummary) and its recipients. The recipients can
' optionally be widened with every known address. For each recipient with a non-zero delivery
' method, the template's field codes are replaced with row values, dates, summaries or hex-encoded
' JPEG images, and a hidden header group is prepended before the text is written to a temp file. A
' test print swaps in fixed sample rows and reads the template from a file on disk. Failures are
' logged through ErrorReporting.PrintErrors and reported by returning False with text in eMsg,
' while the VPC lookup table is cached in mds for the life of the engine.
Imports System.Drawing
Imports System.IO
Imports CommonClasses
Imports Common_Objects
Imports CaliberData
Imports AlmeVo
Imports SharedObjects.Globals

Partial Public Class PrintEngine

    ''' <summary>
    ''' eMsg collects every message seen during the run, joined with "|". adjLeftRight and adjUpDown
    ''' shift only the coupon shape on the page. The result is True once the recipient loop
    ''' finishes, even if writing a single letter's file failed along the way.
    ''' </summary>
    Private Function GenerateDelinquencyLetters(ByVal pj As PrintLetterJobItem, ByRef eMsg As String, Optional ByVal adjLeftRight As Decimal = 0, Optional ByVal adjUpDown As Decimal = 0) As Boolean
        ' The Finally below logs the elapsed time on every exit, including each early Return
        ' inside the inner Try.
        Dim thisMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(thisMethod, "Shared.Print Engine", False)
        Dim methodWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Try

                ' ds holds PrintInfo and PCSummary, and rds holds RecipientInfo. Both must live
                ' until the recipient loop ends, because dr points into ds and PCSummary is read
                ' again while field codes are substituted.
                Dim rds As New DataSet
                Dim ds As New DataSet
                Dim dtRecipients As DataTable = Nothing
                Dim dr As DataRow = Nothing
                ' The template is loaded before any data and may be Nothing; that case is only
                ' handled at the template check further down.
                Dim t As Template = LoadTemplate(pj.TemplateID)
                ' Three flags record which inputs were obtained, so that a failed query can be
                ' reported without leaving the method from inside its Try block.
                Dim bHaveData As Boolean = False
                Dim bHaveReceipients As Boolean = False
                Dim bHaveTemplate As Boolean = False

                Dim UnitID As Integer = 0
                Dim s As String = ""
                ' A test print keeps running past query failures, because sample rows replace
                ' whatever the queries returned.
                Dim bIsTestPrint As Boolean = pj.IsTestPrint
                Dim q As String = ""

                'Get the mailing information from the client assets table based on
                'and id passed in the Unit Account ID column.
                Try
                    ''since we're testing today for past due... let's get the letter print date at 23:59:59 today
                    pj.AsOfDate = New Date(pj.AsOfDate.Year, pj.AsOfDate.Month, pj.AsOfDate.Day, 23, 59, 59)
                    ' pj.AsOfDate was just moved to 23:59:59 of its own day, so a time of 09:30
                    ' becomes 23:59:59 on the same date. Both this query and the PCSummary query
                    ' below then count everything due on that day.
                    q = "EXEC GetDelinquencyPrintInfo " & xNullFunctions.iNull(pj.ID, 1, True) & ", " & xNullFunctions.iNull(pj.ActionID, 1, True) & ", " & xNullFunctions.dNull(pj.AsOfDate, 1, True) & ", " & xNullFunctions.iNull(pj.TAcctID, 1, True)
                    ' Only the first PrintInfo row is used, and dr keeps it for coupon, image,
                    ' date and reference-number lookups for every recipient.
                    If Globals.DT.SelectFill(q, "PrintInfo", ds, s) Then
                        If Not ds.Tables("PrintInfo") Is Nothing Then
                            If ds.Tables("PrintInfo").Rows.Count > 0 Then
                                dr = ds.Tables("PrintInfo").Rows(0)
                                ' A null UnitAccountID leaves UnitID at 0. GetTotalAmountDue later
                                ' treats 0 as "no unit" and falls back to the PrintInfo amount.
                                UnitID = xNullFunctions.iNull(dr("UnitAccountID"), 0, True)
                                bHaveData = True
                            End If
                        End If

                        ''Now fill in the unit account amount due.
                        q = "Exec [GetDelinquencyPCSummary] " & xNullFunctions.iNull(UnitID, 1, True) & ", " & _
                            xNullFunctions.iNull(pj.TAcctID, 1, True) & ", " & xNullFunctions.dNull(pj.AsOfDate, 1, True)
                        ' PCSummary goes into the same DataSet as PrintInfo and runs whether or
                        ' not a PrintInfo row came back. A failure here is logged and ends the
                        ' whole job at once.
                        If Not Globals.DT.SelectFill(q, "PCSummary", ds, eMsg) Then
                            Dim pte As New ErrorReporting.PrintErrors
                            pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, eMsg, "", gUsr.RefID, Globals.DT)
                            Return False
                        End If
                    Else
                        ' A failed fill with an empty message is not logged here. It reaches the
                        ' bHaveData check, which then reports the generic "failed to produce any
                        ' data" text.
                        If s <> "" Then
                            Dim pte As New ErrorReporting.PrintErrors
                            pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, s, "", gUsr.RefID, Globals.DT)
                            If eMsg <> "" Then
                                eMsg = eMsg & "|" & s
                            Else
                                eMsg = s
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' An exception is logged and added to eMsg but does not return. This lets a
                    ' test print still go ahead with its sample data.
                    Dim pte As New ErrorReporting.PrintErrors
                    pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)
                    If eMsg <> "" Then
                        eMsg = eMsg & "|" & ex.Message
                    Else
                        eMsg = ex.Message
                    End If
                End Try

                ' A test print clears every real table, PCSummary included, and builds a one-row
                ' PrintInfo holding only the columns listed. Field codes naming any other column
                ' find no column and resolve to empty data.
                If bIsTestPrint Then
                    bHaveData = True
                    ds.Tables.Clear()
                    Dim dtpi As New DataTable("PrintInfo")
                    dtpi.Columns.Add("ClientID", GetType(Integer))
                    dtpi.Columns.Add("ClientLegalName", GetType(String))
                    dtpi.Columns.Add("ClientCode", GetType(String))
                    dtpi.Columns.Add("AccountNumber", GetType(String))
                    dtpi.Columns.Add("CouponAccountNum", GetType(String))
                    dtpi.Columns.Add("TotalAmountDue", GetType(Decimal))
                    dtpi.Columns.Add("OwnerName", GetType(String))
                    dtpi.Columns.Add("FirstName1", GetType(String))
                    dtpi.Columns.Add("LastName1", GetType(String))
                    dtpi.Columns.Add("InCareOf", GetType(String))
                    dtpi.Columns.Add("MailingAddress1", GetType(String))
                    dtpi.Columns.Add("MailingUnitNumber", GetType(String))
                    dtpi.Columns.Add("MailingAddress2", GetType(String))
                    dtpi.Columns.Add("MailingCity", GetType(String))
                    dtpi.Columns.Add("MailingState", GetType(String))
                    dtpi.Columns.Add("MailingZip", GetType(String))
                    dtpi.Columns.Add("UnitAddress1", GetType(String))
                    dtpi.Columns.Add("UnitNumber", GetType(String))
                    dtpi.Columns.Add("UnitAddress2", GetType(String))
                    dtpi.Columns.Add("UnitCity", GetType(String))
                    dtpi.Columns.Add("UnitState", GetType(String))
                    dtpi.Columns.Add("UnitZip", GetType(String))
                    dtpi.Columns.Add("DelinquencyID", GetType(Integer))
                    ds.Tables.Add(dtpi)
                    Dim drTest As DataRow = dtpi.NewRow
                    drTest("ClientID") = 0
                    drTest("ClientLegalName") = "Sudden Valley"
                    drTest("ClientCode") = "SV"
                    drTest("AccountNumber") = "100200300"
                    drTest("CouponAccountNum") = "1002003001"
                    drTest("TotalAmountDue") = 123.45
                    drTest("OwnerName") = "Michael Bluthe"
                    drTest("FirstName1") = "Michael"
                    drTest("LastName1") = "Bluthe"
                    drTest("InCareOf") = ""
                    drTest("MailingAddress1") = "1234 Main St."
                    drTest("MailingUnitNumber") = ""
                    drTest("MailingAddress2") = ""
                    drTest("MailingCity") = "Anytown"
                    drTest("MailingState") = "CA"
                    drTest("MailingZip") = "998877"
                    drTest("UnitAddress1") = "1234 Main St."
                    drTest("UnitNumber") = ""
                    drTest("UnitAddress2") = ""
                    drTest("UnitCity") = "Anytown"
                    drTest("UnitState") = "CA"
                    drTest("UnitZip") = "998877"
                    dtpi.Rows.Add(drTest)
                    ' dr is repointed to the sample row, so the coupon and field-code code read
                    ' test values exactly as they would read real ones.
                    dr = drTest
                End If

                ' eMsg already holds text when a query failed with a message, so the generic text,
                ' which quotes the last query, is used only when nothing else was recorded.
                If Not bHaveData Then
                    If eMsg = "" Then
                        eMsg = "The query (" & q & ") failed to produce any data."
                        Return False
                    Else
                        Return False
                    End If
                End If

                ' s is cleared so a message left over from the PrintInfo query is not mistaken for
                ' a recipient-query failure.
                s = ""

                'Get the recipient info from the client assets table based on
                'and id passed in the Unit Account ID column.
                Try
                    q = "EXEC GetDelinquencyLetterRecipients " & xNullFunctions.iNull(UnitID, 1, True)
                    ' Any returned table counts as having recipients, even one with zero rows. In
                    ' that case the letter loop simply produces nothing and the method returns
                    ' True.
                    If Globals.DT.SelectFill(q, "RecipientInfo", rds, s) Then
                        If Not rds.Tables("RecipientInfo") Is Nothing Then
                            dtRecipients = rds.Tables("RecipientInfo")
                            bHaveReceipients = True
                        End If
                    ElseIf s <> "" Then
                        Dim pte As New ErrorReporting.PrintErrors
                        pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, s, "", gUsr.RefID, Globals.DT)
                        If eMsg <> "" Then
                            eMsg = eMsg & "|" & s
                        Else
                            eMsg = s
                        End If
                    End If
                    ' With SendToAllAddressess, each row of AR is compared against every
                    ' RecipientInfo row. A row counts as a duplicate when the ContactID matches
                    ' and Address1, Address2, unit number, city and state are all equal; zip and
                    ' country are not compared.
                    If pj.SendToAllAddressess Then
                        Dim dsAR As New DataSet
                        q = "EXEC [GetAllDelinquencyLetterRecipients] " & xNullFunctions.iNull(dr("UnitAccountID"), 1, True)
                        ' A failed fill is logged but does not stop processing here.
                        If Not Globals.DT.SelectFill(q, "AR", dsAR, eMsg) Then
                            Dim pte As New ErrorReporting.PrintErrors
                            pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, eMsg, "", gUsr.RefID, Globals.DT)
                        End If
                        For Each dRow As DataRow In dsAR.Tables("AR").Rows
                            Dim letterToAdd As Boolean = True
                            ' The inner loop also walks rows appended by earlier passes of the
                            ' outer loop. Two AR rows with the same contact and address therefore
                            ' add only one letter.
                            For Each drrs As DataRow In rds.Tables("RecipientInfo").Rows
                                If xNullFunctions.iNull(dRow("ContactID"), 0, True) = xNullFunctions.iNull(drrs("ContactID"), 0, True) Then
                                    If xNullFunctions.sNull(dRow("MailingAddress1"), 0, True) = xNullFunctions.sNull(drrs("MailingAddress1"), 0, True) And
                                       xNullFunctions.sNull(dRow("MailingAddress2"), 0, True) = xNullFunctions.sNull(drrs("MailingAddress2"), 0, True) And
                                       xNullFunctions.sNull(dRow("MailingUnitNumber"), 0, True) = xNullFunctions.sNull(drrs("MailingUnitNumber"), 0, True) And
                                       xNullFunctions.sNull(dRow("MailingCity"), 0, True) = xNullFunctions.sNull(drrs("MailingCity"), 0, True) And
                                       xNullFunctions.sNull(dRow("MailingState"), 0, True) = xNullFunctions.sNull(drrs("MailingState"), 0, True) Then
                                        ''THIS IS A DUP 
                                        letterToAdd = False
                                        dRow("DeliveryMethod") = 1
                                    End If
                                End If
                            Next
                            If letterToAdd Then
                                ' ItemArray copies values by position, so AR must return its
                                ' columns in the same order and count as RecipientInfo.
                                rds.Tables("RecipientInfo").Rows.Add(dRow.ItemArray)
                            End If
                        Next
                    End If
                Catch ex As Exception
                    ' An exception here is logged and added to eMsg. The flags decide afterwards
                    ' whether enough data exists to continue.
                    Dim pte As New ErrorReporting.PrintErrors
                    pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)
                    If eMsg <> "" Then
                        eMsg = eMsg & "|" & ex.Message
                    Else
                        eMsg = ex.Message
                    End If
                End Try

                ' The test recipient table replaces any real one. The existing RecipientInfo is
                ' removed first because adding a second table with the same name to a
                ' DataTableCollection throws.
                If bIsTestPrint Then
                    bHaveReceipients = True
                    Dim dtr As New DataTable("RecipientInfo")
                    dtr.Columns.Add("ContactID", GetType(Integer))
                    dtr.Columns.Add("DeliveryMethod", GetType(Boolean))
                    dtr.Columns.Add("Recipient", GetType(String))
                    dtr.Columns.Add("MailingUnitNumber", GetType(String))
                    dtr.Columns.Add("MailingAddress1", GetType(String))
                    dtr.Columns.Add("MailingAddress2", GetType(String))
                    dtr.Columns.Add("MailingCity", GetType(String))
                    dtr.Columns.Add("MailingState", GetType(String))
                    dtr.Columns.Add("MailingZip", GetType(String))
                    dtr.Columns.Add("MailingCountry", GetType(String))
                    dtr.Columns.Add("InCareOf", GetType(String))
                    dtr.Columns.Add("RecipientEmail", GetType(String))
                    If rds.Tables.Contains("RecipientInfo") Then
                        rds.Tables.Remove("RecipientInfo")
                    End If
                    rds.Tables.Add(dtr)
                    Dim drT As DataRow = dtr.NewRow
                    drT("ContactID") = 0
                    drT("DeliveryMethod") = 1
                    drT("InCareOf") = ""
                    drT("Recipient") = "Michael Bluthe"
                    drT("MailingAddress1") = "1234 Main St."
                    drT("MailingUnitNumber") = ""
                    drT("MailingAddress2") = ""
                    drT("MailingCity") = "Anytown"
                    drT("MailingState") = "CA"
                    drT("MailingZip") = "998877"
                    drT("MailingCountry") = ""
                    dtr.Rows.Add(drT)
                    dtRecipients = rds.Tables("RecipientInfo")
                End If

                ' eMsg is filled here only if no earlier step left a message; the method returns
                ' False either way.
                If Not bHaveReceipients Then
                    If eMsg = "" Then
                        eMsg = "The query (" & q & ") failed to produce any recipients."
                        Return False
                    Else
                        Return False
                    End If
                End If

                'load the template
                If Not t Is Nothing Then
                    ' The template counts as usable only when loading succeeds and yields
                    ' non-empty text flagged as RTF. A load failure is logged with whatever
                    ' message LoadRTFDocument put into eMsg.
                    If t.LoadRTFDocument(eMsg) Then
                        If t.RTF <> "" And t.IsRTF Then
                            bHaveTemplate = True
                        End If
                    Else
                        Dim pte As New ErrorReporting.PrintErrors
                        pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, eMsg, "", gUsr.RefID, Globals.DT)
                    End If
                End If

                ' A test print discards the loaded template and reads TemplateNameForTest from
                ' disk. The bytes are decoded with the system default code page.
                If bIsTestPrint Then
                    t = New Template(gUsr)
                    t.FileName = pj.TemplateNameForTest
                    Try
                        ' A missing file is not an error here, and bHaveTemplate is still set to
                        ' True after this block.
                        If File.Exists(t.FileName) Then
                            Try
                                Dim content As Byte() = File.ReadAllBytes(t.FileName)
                                If content IsNot Nothing Then
                                    t.RTF = System.Text.Encoding.Default.GetString(content)
                                End If
                            Catch exR As Exception
                                eMsg = exR.Message
                                Return False
                            End Try
                        End If

                        Dim fCode As New TemplateFieldCode()
                        fCode.Code = "[Coupon]"
                        ' A [Coupon] field code is added by hand so the test template exercises
                        ' the coupon-generation branch below.
                        t.FieldCodes.Add(fCode)

                    Catch ex As Exception
                        Dim pte As New ErrorReporting.PrintErrors
                        pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)
                        eMsg = ex.Message
                        Return False
                    End Try
                    bHaveTemplate = True
                End If

                ' The loaded template stays unusable when t was Nothing, LoadRTFDocument failed,
                ' or the RTF was empty or not flagged as RTF.
                If Not bHaveTemplate Then
                    If eMsg = "" Then
                        eMsg = "The template (id=" & pj.TemplateID & ") failed to load properly."
                    End If
                    Return False
                End If

                'Create and output the files
                If bHaveData And bHaveReceipients And bHaveTemplate Then
                    Dim bytes() As Byte = Nothing
                    ' LetterCount rises only for recipients that actually get a letter, so it
                    ' numbers letters 1, 2, 3 in the hidden header, skipping recipients that get
                    ' none.
                    Dim LetterCount As Integer = 0

                    For Each rs As DataRow In dtRecipients.Rows
                        ' OverrideMailMatrix writes US_MAIL into each recipient row before the
                        ' delivery-method check, so the value stored in the row is the one used in
                        ' that check and in the header.
                        If pj.OverrideMailMatrix Then
                            rs("DeliveryMethod") = AlmeVo.Enums.DeliveryMethods.US_MAIL
                        End If
                        ' bCancelled is checked once per recipient. Documents already added to
                        ' mDocuments stay there when the job stops.
                        If bCancelled Then
                            Return False
                        End If
                        ' A DeliveryMethod of 0 or null means no letter for this recipient.
                        If xNullFunctions.iNull(rs("DeliveryMethod"), 0, True) <> 0 Then
                            Dim dFileName As String
                            ' Each recipient starts from a fresh copy of the template text. "\v0
                            ' ]" is collapsed to "\v0]" so the hidden-ID tags match the "[Code\v
                            ' fc:ID\v0]" strings built below.
                            dFileName = t.RTF.Replace("\v0 ]", "\v0]")
                            LetterCount += 1

                            ' sCode is the code without brackets, so "[MailingCity]" becomes
                            ' "MailingCity", which is then used as a column name.
                            For Each c As TemplateFieldCode In t.FieldCodes
                                Dim myCode As String
                                myCode = c.Code
                                Dim sCode As String = myCode.Replace("[", "").Replace("]", "")
                                Dim data As String
                                data = ""

                                ' Codes listed in RecipientFieldCodes read the recipient row rs;
                                ' all other codes read the account row dr. When the code has an
                                ' ID, the tagged form is replaced instead: ID 12 on [Recipient]
                                ' gives "[Recipient\v fc:12\v0]".
                                If RecipientFieldCodes.Contains(c.Code) Then
                                    If rs.Table.Columns.Contains(sCode) Then
                                        data = HandleSpecialFieldCodes(sCode, xNullFunctions.sNull(rs(sCode), 0, True))
                                    End If
                                    If c.ID <> 0 Then
                                        myCode = "[" & sCode & "\v fc:" & c.ID & "\v0]"
                                    End If
                                    dFileName = dFileName.Replace(myCode, CleanedAndParameterizedFieldCodeData(data, c))
                                Else
                                    ''Need a special case for the coupon
                                    If c.Code = "[Coupon]" Then
                                        Try
                                            'Here we're calculating the coupon for the letter.
                                            'Grab all the data from the data reader that we might need.
                                            Dim couponClientID As Integer = 0
                                            Dim couponClientLegalName As String = ""
                                            Dim couponClientCode As String = ""
                                            Dim couponAccountNum As String = ""
                                            Dim couponTotalAmountDue As String = ""
                                            Dim couponOwnerName As String = ""
                                            Dim couponFirstName As String = ""
                                            Dim couponLastName As String = ""
                                            Dim couponMailingAddress As String = ""
                                            Dim couponUnitAddress As String = ""
                                            Dim couponBarCodeLockboxCode As String = ""
                                            couponClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
                                            couponClientLegalName = xNullFunctions.sNull(dr("ClientLegalName"), 0, True)
                                            couponClientCode = xNullFunctions.sNull(dr("ClientCode"), 0, True)
                                            couponAccountNum = xNullFunctions.sNull(dr("CouponAccountNum"), 0, True)
                                            couponTotalAmountDue = FormatCurrency(xNullFunctions.decNull(dr("TotalAmountDue"), 0, True), 2)
                                            couponOwnerName = xNullFunctions.sNull(dr("OwnerName"), 0, True)
                                            couponFirstName = xNullFunctions.sNull(dr("FirstName1"), 0, True)
                                            couponLastName = xNullFunctions.sNull(dr("LastName1"), 0, True)
                                            ' With no LastName1 the owner's full name is passed as
                                            ' the last name.
                                            If couponLastName = "" Then
                                                couponLastName = couponOwnerName
                                            End If
                                            ' Empty parts are dropped along with their separators.
                                            ' For example, InCareOf "", Address1 "12 Oak", unit
                                            ' "4", Address2 "", city "Springfield", state "IL" and
                                            ' zip "62701" give "12 Oak # 4", a line break, then
                                            ' "Springfield, IL 62701". An empty city drops the
                                            ' comma, leaving "IL 62701".
                                            couponMailingAddress = (IIf(xNullFunctions.sNull(dr("InCareOf"), 0, True) = "", "", xNullFunctions.sNull(dr("InCareOf"), 0, True) & vbCrLf)) & xNullFunctions.sNull(dr("MailingAddress1"), 0, True) & (IIf(xNullFunctions.sNull(dr("MailingUnitNumber"), 0, True) = "", "", " # " & xNullFunctions.sNull(dr("MailingUnitNumber"), 0, True))) & vbCrLf & (IIf(xNullFunctions.sNull(dr("MailingAddress2"), 0, True) = "", "", xNullFunctions.sNull(dr("MailingAddress2"), 0, True) & vbCrLf)) & xNullFunctions.sNull(dr("MailingCity"), 0, True) & (IIf(xNullFunctions.sNull(dr("MailingCity"), 0, True) = "", "", ", ")) & xNullFunctions.sNull(dr("MailingState"), 0, True) & " " & xNullFunctions.sNull(dr("MailingZip"), 0, True)
                                            ' The unit address follows the same pattern but has no
                                            ' InCareOf line.
                                            couponUnitAddress = (xNullFunctions.sNull(dr("UnitAddress1"), 0, True) & (IIf(xNullFunctions.sNull(dr("UnitNumber"), 0, True) = "", "", " # " & xNullFunctions.sNull(dr("UnitNumber"), 0, True))) & vbCrLf) & (IIf(xNullFunctions.sNull(dr("UnitAddress2"), 0, True) = "", "", xNullFunctions.sNull(dr("UnitAddress2"), 0, True) & vbCrLf)) & (xNullFunctions.sNull(dr("UnitCity"), 0, True)) & (IIf(xNullFunctions.sNull(dr("UnitCity"), 0, True) = "", "", ", ")) & (xNullFunctions.sNull(dr("UnitState"), 0, True)) & " " & (xNullFunctions.sNull(dr("UnitZip"), 0, True))

                                            ''Let's get the lockbox code based on the group and Tacct
                                            If Me.mds Is Nothing Then
                                                mds = New DataSet
                                            End If

                                            ' A failed VPC fetch ends the whole job, and nothing
                                            ' is cached in that case.
                                            If Not mds.Tables.Contains("VPC") Then
                                                q = "EXEC GetValidationPostingCodesWithGroupAndTAcct"
                                                If Not Globals.DT.SelectFill(q, "VPC", mds, s) Then
                                                    Dim pte As New ErrorReporting.PrintErrors
                                                    pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, s, "", gUsr.RefID, Globals.DT)
                                                    Return False
                                                End If
                                            End If
                                            ' Test prints use a fixed lockbox code because the
                                            ' sample row has no GroupID or TAcctID columns.
                                            If bIsTestPrint Then
                                                couponBarCodeLockboxCode = "ABC123"
                                            Else
                                                ' The loop keeps the LockboxCode of the last
                                                ' matching row. With no match the code stays empty.
                                                Dim rowsVPC() As DataRow = mds.Tables("VPC").Select("GroupID = " & xNullFunctions.iNull(dr("GroupID"), 0, True) & " AND TacctID = " & xNullFunctions.iNull(dr("TAcctID"), 1, True))
                                                For LP As Integer = 0 To rowsVPC.Length - 1
                                                    couponBarCodeLockboxCode = xNullFunctions.sNull(rowsVPC(LP)("LockboxCode"), 0, True)
                                                Next
                                            End If

                                            'Generate the coupon with the letter and overlay it back onto the data reader.
                                            Dim couponSize As AlmeVo.Enums.CouponSizes
                                            ' bytes is reset so a failed call cannot reuse the
                                            ' previous recipient's coupon image. couponSize is
                                            ' passed to GenerateLetterCoupon and read afterwards
                                            ' to place the shape.
                                            bytes = Nothing
                                            If GenerateLetterCoupon(s, bytes, couponClientID, couponClientLegalName, _
                                                                    couponClientCode, couponLastName, couponFirstName, _
                                                                    couponAccountNum, CDec(couponTotalAmountDue), couponUnitAddress, _
                                                                    couponOwnerName, couponMailingAddress, _
                                                                    xNullFunctions.sNull(dr("UnitAddress1"), 0, True), adjLeftRight, adjUpDown, couponBarCodeLockboxCode, couponSize) Then

                                                Dim builder As New System.Text.StringBuilder
                                                Dim strm As New MemoryStream()
                                                Dim paddingStartPict As String
                                                Dim paddingEndPict As String
                                                Dim realTemplate As String = ""
                                                IsFieldCodeInsideATable(dFileName, c)
                                                strm.Write(bytes, 0, bytes.Length)
                                                ' The image is decoded only to read its pixel size;
                                                ' the stream and image are disposed once the size is
                                                ' known.
                                                Dim loImage As Image = Image.FromStream(strm)
                                                Dim maxWidth As Integer

                                                ' When both limits are zero they are set to 200.
                                                ' This changes the field code object inside
                                                ' t.FieldCodes, so the default stays for later
                                                ' recipients.
                                                If c.MaxHeight = 0 And c.MaxWidth = 0 Then
                                                    'Default Setting required to assure backward compatibility
                                                    c.MaxHeight = 200
                                                    c.MaxWidth = 200
                                                End If

                                                Dim maxHeight As Integer

                                                ' The longer side is set to its limit and the
                                                ' shorter side is scaled by the aspect ratio. For an
                                                ' 800x400 image with MaxWidth 200, the width is 200
                                                ' and the height 100. Assigning the Double to an
                                                ' Integer rounds the value.
                                                If loImage.Width > loImage.Height Then
                                                    maxWidth = c.MaxWidth
                                                    maxHeight = (CDbl(loImage.Height) / CDbl(loImage.Width)) * maxWidth
                                                Else
                                                    maxHeight = c.MaxHeight
                                                    maxWidth = (CDbl(loImage.Width) / CDbl(loImage.Height)) * maxHeight
                                                End If
                                                loImage.Dispose()
                                                strm.Dispose()

                                                paddingStartPict = "{\pict\picscalex100\picscaley100\picw" & (maxWidth * 15) & _
                                                    "\pich" & (maxHeight * 15) & "\picwgoal" & (maxWidth * 15) & "\pichgoal" & _
                                                    (maxHeight * 15) & "\jpegblip"

                                                paddingEndPict = "}"

                                                ' These four values become shpleft, shptop, shpright
                                                ' and shpbottom in the shape below, in that order,
                                                ' which is not the order the names suggest.
                                                Dim top As Integer = -1440
                                                Dim right As Integer = 12240
                                                Dim bottom As Integer = 10555
                                                Dim height As Integer = 15840

                                                ' SMALL and BIG both move the shape's top edge to
                                                ' 11880; any other size keeps 10555.
                                                Select Case couponSize
                                                    Case AlmeVo.Enums.CouponSizes.SMALL
                                                        bottom = 11880
                                                        Exit Select
                                                    Case AlmeVo.Enums.CouponSizes.BIG
                                                        bottom = 11880
                                                        Exit Select
                                                End Select

                                                ' adjUpDown moves the top and bottom edges together,
                                                ' keeping the shape's height. adjLeftRight moves the
                                                ' left and right edges together, so 100 gives
                                                ' shpleft -1340 and shpright 12340.
                                                If adjUpDown <> 0 Then
                                                    bottom = bottom + adjUpDown
                                                    height = height + adjUpDown
                                                End If

                                                If adjLeftRight <> 0 Then
                                                    top = top + adjLeftRight
                                                    right = right + adjLeftRight
                                                End If

                                                ' The picture sits inside a floating shape's pib
                                                ' property, so the coupon lands at a fixed page
                                                ' position instead of at the field code. Picture
                                                ' sizes are the pixel bounds times 15, so 200x100
                                                ' gives picw 3000 and pich 1500.
                                                paddingStartPict = _
                                                    "{\shp" & _
                                                    "{\*\shpinst" & _
                                                    "\shpleft" & top.ToString & _
                                                    "\shptop" & bottom & _
                                                    "\shpright" & right & _
                                                    "\shpbottom" & height & _
                                                    "\shpfhdr0\shpbxcolumn\shpbxignore\shpbypage\shpbyignore\shpwr2\shpwrk0\shpfblwtxt0" & _
                                                    "\shpz0" & _
                                                    "\shplid1026" & _
                                                    "{\sp{\sn shapeType}{\sv 75}}" & _
                                                    "{\sp{\sn fFlipH}{\sv 0}}" & _
                                                    "{\sp{\sn fFlipV}{\sv 0}}" & _
                                                    "{\sp{\sn fLockRotation}{\sv 0}}" & _
                                                    "{\sp{\sn fLockAspectRatio}{\sv 1}}" & _
                                                    "{\sp{\sn fLockPosition}{\sv 0}}" & _
                                                    "{\sp{\sn fLockAgainstSelect}{\sv 0}}" & _
                                                    "{\sp{\sn fLockCropping}{\sv 0}}" & _
                                                    "{\sp{\sn fLockVerticies}{\sv 0}}" & _
                                                    "{\sp{\sn fLockAgainstGrouping}{\sv 0}}" & _
                                                    "{\sp{\sn pib}{\sv " & _
                                                    "{\pict\picscalex100\picscaley100\picw" & _
                                                    (maxWidth * 15) & "\pich" & (maxHeight * 15) & "\picwgoal" & (maxWidth * 15) & _
                                                    "\pichgoal" & (maxHeight * 15) & "\jpegblip"

                                                ' This closes the pict, value, property,
                                                ' shape-instance and shape groups opened above, then
                                                ' adds the remaining paragraph groups.
                                                paddingEndPict = "}}}{\shprslt}}}" & "{\rtlch\fcs1 \af31507 \ltrch\fcs0 " & _
                                                    "\insrsid7607151 \par }}" & "{\rtlch\fcs1 \af0 \ltrch\fcs0 \insrsid7616976\par" & System.Environment.NewLine

                                                ' Each byte becomes two lowercase hex digits, with a
                                                ' line break before every run of 64 bytes, including
                                                ' the first. A 130-byte image gives lines of 128,
                                                ' 128 and 4 characters.
                                                For storeByte As Integer = 0 To bytes.Length - 1
                                                    Dim num As Integer = storeByte Mod 64
                                                    If num = 0 Then
                                                        builder.Append(System.Environment.NewLine)
                                                    End If
                                                    builder.AppendFormat("{0:x2}", bytes(storeByte))
                                                Next

                                                data = builder.ToString()

                                                realTemplate = paddingStartPict & data.ToString & paddingEndPict

                                                ' Insert places the hidden ID before the closing
                                                ' bracket, turning "[Coupon]" (length 8, insert at
                                                ' 7) into "[Coupon\v fc:5\v0]" for ID 5. The plain
                                                ' "[Coupon]" is replaced only when no tagged form
                                                ' exists.
                                                If dFileName.Contains(c.Code.Insert(c.Code.Length - 1, "\v fc:" & c.ID & "\v0")) Then
                                                    dFileName = dFileName.Replace(c.Code.Insert(c.Code.Length - 1, "\v fc:" & c.ID & "\v0"), realTemplate)
                                                Else
                                                    dFileName = dFileName.Replace(c.Code, realTemplate)
                                                End If

                                            Else
                                                ' A failed coupon ends the whole job. The message
                                                ' from GenerateLetterCoupon is logged and added to
                                                ' eMsg.
                                                Dim pte As New ErrorReporting.PrintErrors
                                                pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, s, "", gUsr.RefID, Globals.DT)
                                                eMsg = If(eMsg <> "", eMsg & "|" & s, s)
                                                Return False
                                            End If
                                        Catch ex As Exception
                                            ' Any exception while building the coupon is logged
                                            ' and also ends the job rather than skipping this
                                            ' recipient.
                                            Dim pte As New ErrorReporting.PrintErrors
                                            pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)
                                            eMsg = If(eMsg <> "", eMsg & "|" & ex.Message, ex.Message)
                                            Return False
                                        End Try
                                    ElseIf c.IsImage Then
                                        ' Image codes read a byte-array column of the account row
                                        ' named like the code. With no such column, or a null
                                        ' value, the tag is left in the letter untouched.
                                        If dr.Table.Columns.Contains(sCode) AndAlso Not IsDBNull(dr(sCode)) Then
                                            Dim ImageFileBytes() As Byte = DirectCast(dr(sCode), Byte())

                                            Dim builder As New System.Text.StringBuilder
                                            Dim strm As New MemoryStream()
                                            Dim postImageString As String = ""
                                            Dim paddingStartPict As String
                                            Dim paddingEndPict As String
                                            Dim realTemplate As String = ""
                                            Dim inTable As Boolean = IsFieldCodeInsideATable(dFileName, c)
                                            strm.Write(ImageFileBytes, 0, ImageFileBytes.Length)
                                            ' As with the coupon, the image is decoded only to
                                            ' compute the scaled size, using the same 200 default
                                            ' and aspect-ratio rule.
                                            Dim loImage As Image = Image.FromStream(strm)
                                            Dim maxWidth As Integer

                                            If c.MaxHeight = 0 And c.MaxWidth = 0 Then
                                                'Default Setting required to assure backward compatibility
                                                c.MaxHeight = 200
                                                c.MaxWidth = 200
                                            End If

                                            Dim maxHeight As Integer

                                            If loImage.Width > loImage.Height Then
                                                maxWidth = c.MaxWidth
                                                maxHeight = (CDbl(loImage.Height) / CDbl(loImage.Width)) * maxWidth
                                            Else
                                                maxHeight = c.MaxHeight
                                                maxWidth = (CDbl(loImage.Width) / CDbl(loImage.Height)) * maxHeight
                                            End If
                                            loImage.Dispose()
                                            strm.Dispose()

                                            If postImageString <> "" Then
                                                paddingStartPict = _
                                                    "{" & IIf(Not inTable, "\trowd\trql\cellx" & (maxWidth * 15) & "\intbl\itap1", "") & "\intbl\itap2" & _
                                                    "{\pict\picscalex100\picscaley100\picw" & _
                                                    (maxWidth * 15) & "\pich" & (maxHeight * 15) & "\picwgoal" & (maxWidth * 15) & _
                                                    "\pichgoal" & (maxHeight * 15) & "\jpegblip"

                                                paddingEndPict = _
                                                    "}" & _
                                                    "{\nestcell{\nonesttables\par}\pard}" & _
                                                    "{\*\nesttableprops \trowd\trqc\cellx" & (maxWidth * 15) & "\nestrow}" & _
                                                    "\intbl\itap2\qc{\fs" & "12" & "{" & postImageString & "}}" & _
                                                    "{\nestcell{\nonesttables\par}\pard}" & _
                                                    "{\*\nesttableprops \trowd\trqc\cellx" & (maxWidth * 15) & "\nestrow}" & _
                                                    IIf(Not inTable, "\intbl\itap1\cell\row\pard\itap0", "") & _
                                                    "}"
                                            Else
                                                paddingStartPict = _
                                                    "{\pict\picscalex100\picscaley100\picw" & _
                                                    (maxWidth * 15) & "\pich" & (maxHeight * 15) & "\picwgoal" & (maxWidth * 15) & _
                                                    "\pichgoal" & (maxHeight * 15) & "\jpegblip"

                                                paddingEndPict = _
                                                    "}"
                                            End If

                                            ' Same hex encoding as the coupon: two digits per byte
                                            ' and a line break every 64 bytes.
                                            For storeByte As Integer = 0 To ImageFileBytes.Length - 1
                                                Dim num As Integer = storeByte Mod 64
                                                If num = 0 Then
                                                    builder.Append(System.Environment.NewLine)
                                                End If
                                                builder.AppendFormat("{0:x2}", ImageFileBytes(storeByte))
                                            Next

                                            data = builder.ToString()

                                            realTemplate = paddingStartPict & data.ToString & paddingEndPict
                                            ' Only the tagged "[Code\v fc:ID\v0]" form is replaced
                                            ' for images; a code without the hidden ID stays as
                                            ' text.
                                            dFileName = dFileName.Replace(c.Code.Insert(c.Code.Length - 1, "\v fc:" & c.ID & "\v0"), realTemplate)

                                        End If

                                    Else
                                        Dim dMod As AlmeVo.Enums.DateModifiers
                                        Dim s1 As String
                                        dMod = AlmeVo.Enums.DateModifiers.NOMined_Date
                                        s1 = sCode
                                        ' SetDateModifierAndField may rewrite s1 to the real
                                        ' column name and set dMod. Otherwise s1 stays equal to
                                        ' sCode and dMod stays NOMined_Date.
                                        SetDateModifierAndField(sCode, s1, dMod)
                                        If dr.Table.Columns.Contains(s1) Then
                                            Dim d As Date
                                            ' The comparison uses sCode, so only the exact
                                            ' TotalAmountDue code takes this path. Real prints
                                            ' with a unit recompute the amount through
                                            ' GetTotalAmountDue, while test prints, or UnitID 0,
                                            ' format the PrintInfo value to two decimals.
                                            If sCode.Trim.ToLower.Equals("totalamountdue") Then
                                                If UnitID > 0 AndAlso Not bIsTestPrint Then
                                                    data = GetTotalAmountDue(UnitID)
                                                Else
                                                    data = FormatCurrency(xNullFunctions.decNull(dr("TotalAmountDue"), 0, True), 2)
                                                End If
                                            Else
                                                ' NOMined_Date passes the raw text through
                                                ' HandleSpecialFieldCodes. The other cases convert
                                                ' the column with dNull and format it as a short
                                                ' date, long date or short time.
                                                Select Case dMod
                                                    Case AlmeVo.Enums.DateModifiers.NOMined_Date
                                                        data = HandleSpecialFieldCodes(sCode, xNullFunctions.sNull(dr(s1), 0, True))
                                                        Exit Select
                                                    Case AlmeVo.Enums.DateModifiers.SHORT_DATE
                                                        d = xNullFunctions.dNull(dr(s1), 0, True)
                                                        data = d.ToShortDateString
                                                        Exit Select
                                                    Case AlmeVo.Enums.DateModifiers.LONG_DATE
                                                        d = xNullFunctions.dNull(dr(s1), 0, True)
                                                        data = d.ToLongDateString
                                                        Exit Select
                                                    Case AlmeVo.Enums.DateModifiers.TIME_ONLY
                                                        d = xNullFunctions.dNull(dr(s1), 0, True)
                                                        data = d.ToShortTimeString
                                                        Exit Select
                                                End Select
                                            End If
                                        ElseIf s1.Trim.ToLower.Equals("delinquencystartdate") Then
                                            ''This comes from the EXEC [GetDelinquencyPCSummary]
                                            ''So build this here
                                            Dim startDate As Date = Today()
                                            Dim startD As Date
                                            For Each drPC As DataRow In ds.Tables("PCSummary").Rows
                                                '' deal with start date
                                                startD = xNullFunctions.dNull(drPC("StartDate"), 0, True)
                                                If startD < startDate Then
                                                    startDate = startD
                                                End If
                                            Next
                                            If dMod = AlmeVo.Enums.DateModifiers.LONG_DATE Then
                                                data = startDate.ToLongDateString()
                                            Else
                                                data = startDate.ToShortDateString()
                                            End If
                                        ElseIf myCode.Trim.ToLower.Contains("postingcodesummary") Then
                                            ' The start-date form is used only when the code asks
                                            ' for it and PCSummary actually has a StartDate
                                            ' column.
                                            Dim iWithStartDate As Boolean = myCode.Trim.ToLower.Contains("postingcodesummarywithstartdate") AndAlso ds.Tables("PCSummary").Columns.Contains("StartDate")
                                            Dim tmp As String = ""
                                            For Each dRowSum As DataRow In ds.Tables("PCSummary").Rows
                                                If tmp <> "" Then tmp &= " \par "
                                                Dim tmpStart As String = String.Empty
                                                If iWithStartDate Then
                                                    Dim tmpD As Date = xNullFunctions.dNull(dRowSum("StartDate"), 0, True)
                                                    tmpStart = " from " & If(dMod = AlmeVo.Enums.DateModifiers.LONG_DATE, tmpD.ToLongDateString(), tmpD.ToShortDateString())
                                                End If

                                                tmp &= xNullFunctions.sNull(dRowSum("PostingCode"), 0, True) & tmpStart & " - " & FormatCurrency(xNullFunctions.decNull(dRowSum("Balance"), 0, True), 2)
                                            Next
                                            ' The summary replaces the tagged form directly,
                                            ' because it already contains RTF markup that must not
                                            ' pass through CleanedAndParameterizedFieldCodeData.
                                            myCode = "[" & sCode & "\v fc:" & c.ID & "\v0]"
                                            dFileName = dFileName.Replace(myCode, tmp)
                                        End If

                                        ' All other codes are replaced through
                                        ' CleanedAndParameterizedFieldCodeData, in the tagged form
                                        ' when the code has an ID and in the plain bracketed form
                                        ' otherwise.
                                        If c.ID <> 0 Then
                                            myCode = "[" & sCode & "\v fc:" & c.ID & "\v0]"
                                        End If
                                        dFileName = dFileName.Replace(myCode, CleanedAndParameterizedFieldCodeData(data, c))
                                    End If
                                End If
                            Next

                            'Update the {}-symbols and add at the end of each RTF to enclose it
                            'This is necessary if/when we have more than one in a single RTF
                            dFileName = "{\rtf1\v{" & xNullFunctions.iNull(rs("ContactID"), 0, True) & "|24|" & xNullFunctions.iNull(rs("DeliveryMethod"), 0, True) & "|" & LetterCount & "|" & pj.JobID & "}" & dFileName.Remove(0, 6)

                            'Instantiate and fill the letter address using the recipients address
                            Dim letterAddress As New Address
                            letterAddress.Name = xNullFunctions.sNull(rs("Recipient"), 0, True)
                            letterAddress.InCareOf = xNullFunctions.sNull(rs("InCareOf"), 0, True)
                            letterAddress.UnitNumber = xNullFunctions.sNull(rs("MailingUnitNumber"), 0, True)
                            letterAddress.Address1 = xNullFunctions.sNull(rs("MailingAddress1"), 0, True)
                            letterAddress.Address2 = xNullFunctions.sNull(rs("MailingAddress2"), 0, True)
                            letterAddress.City = xNullFunctions.sNull(rs("MailingCity"), 0, True)
                            letterAddress.State = xNullFunctions.sNull(rs("MailingState"), 0, True)
                            letterAddress.Zip = xNullFunctions.sNull(rs("MailingZip"), 0, True)
                            letterAddress.Country = xNullFunctions.sNull(rs("MailingCountry"), 0, True)

                            Dim letterContact As New Contact(New ConnectionParameters(Globals.DT.ConnectionString,
                                                                                      Globals.DT.URL,
                                                                                      Globals.DT.ConnectionType,
                                                                                      gUsr))

                            letterContact.Address1 = xNullFunctions.sNull(rs("MailingAddress1"), 0, True)
                            letterContact.Address2 = xNullFunctions.sNull(rs("MailingAddress2"), 0, True)
                            letterContact.City = xNullFunctions.sNull(rs("MailingCity"), 0, True)
                            letterContact.Country = xNullFunctions.sNull(rs("MailingCountry"), 0, True)
                            letterContact.DisplayName = xNullFunctions.sNull(rs("Recipient"), 0, True)
                            letterContact.State = xNullFunctions.sNull(rs("MailingState"), 0, True)
                            letterContact.ZipCode = xNullFunctions.sNull(rs("MailingZip"), 0, True)
                            letterContact.ContactID = xNullFunctions.iNull(rs("ContactID"), 0, True)

                            ' An email entry is added even when RecipientEmail is empty.
                            Dim letterEmail As New EmailAddress
                            letterEmail.Email = xNullFunctions.sNull(rs("RecipientEmail"), 0, True)
                            letterContact.EmailAddresses.Add(letterEmail)

                            ' The temp file path is given to PrintDocument before the RTF is
                            ' written to it, so the document and the file share that path.
                            Dim f As New TempFileHandler
                            Try
                                Dim doc As New PrintDocument(AlmeVo.Enums.ObjectTypes.Contact, xNullFunctions.sNull(rs("Recipient"), 0, True), letterAddress, xNullFunctions.iNull(rs("ContactID"), 0, True), xNullFunctions.iNull(rs("DeliveryMethod"), 0, True), pj, f.FullPath, letterContact, False)
                                ' The reference number is the DelinquencyID in square brackets,
                                ' taken from the account row and so the same for every recipient.
                                doc.ReferenceNumber = "[" & xNullFunctions.sNull(dr("DelinquencyID"), 0, True) & "]"
                                f.TryCreateFile(dFileName)
                                doc.MailingType = pj.MailingType
                                mDocuments.Add(doc)
                            Catch ex As Exception
                                ' A failure for one recipient is logged with the temp path, shown
                                ' in a message box, and skipped. The loop goes on, and if the
                                ' error came before mDocuments.Add the letter is not queued.
                                Dim pte As New ErrorReporting.PrintErrors
                                pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, "Path: " & f.FullPath & " Error: " & vbCrLf & ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)
                                MsgBox("Path:  " & f.FullPath & vbCrLf & vbCrLf & "Error:  " & ex.Message)
                            End Try
                        End If

                    Next

                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                ' Unlike the step-level handlers, this one puts the full exception text into eMsg,
                ' replacing anything gathered so far.
                Dim pte As New ErrorReporting.PrintErrors
                pte.LogPrintError(AlmeVo.Enums.ObjectTypes.Print_Template, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.Query_Issue, ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)
                eMsg = ex.ToString
                Return False
            End Try
        Catch ex As Exception
            ' This is reached only if one of the handlers above throws. The exception is recorded
            ' with MethodTimeLogger and then rethrown unchanged.
            LoggingService.MethodTimeLogger.Fault(thisMethod, ex)
            Throw
        Finally
            ' The elapsed time is logged for every outcome, whether the method returns True,
            ' returns False or throws.
            methodWatch.Stop()
            LoggingService.MethodTimeLogger.Log(thisMethod, methodWatch.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

End Class
