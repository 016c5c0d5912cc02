' Builds one RTF maintenance-company invoice letter for a print job and queues it for output. It
' reads one row of print info from a stored procedure, loads the job's RTF template and totals the
' invoice line items. It then replaces each template field code with row data, a line-item list or
' embedded JPEG picture data. The finished RTF gets a hidden routing header, is written to a
' temporary file and is added to mDocuments as a PrintDocument addressed to the owner contact.
' Failures are logged through PrintErrors and collected in eMsg, joined with "|", and the function
' returns False; it returns True only once the document is queued.
Imports System.Text
Imports iso = AlmeVo
Imports AlmeVo.Enums
Imports Common_Objects.Enums
Imports CaliberData
Imports System.Drawing.Imaging
Imports ErrorReporting
Imports ErrorReporting.Enums
Imports SharedObjects
Imports System.Drawing
Imports CommonClasses
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Runtime.Serialization.Formatters
Imports ControlsLib
Imports CaliberPrinting.GetCaliberFiles
Imports ThirdPartyPrinting
Imports Common_Objects
Imports ArcClasses.Enums
Imports SharedObjects.Globals
Imports Caliber.Classes.BackgroundWorkers
Imports CaliberPrinting.PrintEngine.TaskNames
Imports Reports
Imports System.Drawing.Drawing2D
Imports LoggingService

Partial Public Class PrintEngine

    ''' <summary>
    ''' Returns True only after the letter file is written and its PrintDocument is added to
    ''' mDocuments. Any earlier exit returns False and leaves a reason in eMsg, either appended
    ''' after "|" or replacing what was there.
    ''' </summary>
    Private Function GenerateMaintenanceCompanyDocuments(pj As PrintLetterJobItem, mci As MaintenanceCompanyInvoice, ByRef eMsg As String) As Boolean
        ' GetMethod matches on the exact parameter list, including the ByRef String. If the
        ' signature changes, this list must change with it, or the lookup returns Nothing and the
        ' timing log loses its method.
        Dim TimedMethod As Reflection.MethodBase = GetType(PrintEngine).GetMethod("GenerateMaintenanceCompanyDocuments", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Common_Objects.PrintLetterJobItem), GetType(Common_Objects.MaintenanceCompanyInvoice), GetType(String).MakeByRefType}, Nothing)
        MethodTimeLogger.Enter(TimedMethod, "Shared.Print Engine", False)
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        ' The outer Try exists only for timing: it logs faults and rethrows. The inner Try turns
        ' nearly every exception into a False return, so the outer Catch mostly sees exceptions
        ' raised inside the inner Catch block.
        Try
        Try

            Dim MaintenanceCompanyInvoiceData = New DataSet
            Dim r As DataRow = Nothing
            ' The template is loaded before the query runs, but it is checked only after the data
            ' and vendor checks pass.
            Dim t As Common_Objects.Template = LoadTemplate(pj.TemplateID)
            Dim HasData As Boolean = False
            Dim HasTemplate As Boolean = False
            Dim HasVendor As Boolean = False
            Dim VendorId As Integer = 0
            Dim sSQL As String = ""
            Dim sMsg As String = ""
            Dim DataSource As String = ""

            Try
                ' DataSource is kept so the "no data" message below can quote the exact query
                ' text.
                DataSource = "EXEC [GetMaintenanceCompanyPrintInfo] " & (iso.xNullFunctions.iNull(pj.ID, 1, True))
                If DT.SelectFill(DataSource, "PrintInfo", MaintenanceCompanyInvoiceData, sMsg) Then
                    If MaintenanceCompanyInvoiceData.Tables("PrintInfo") IsNot Nothing Then
                        If MaintenanceCompanyInvoiceData.Tables("PrintInfo").Rows.Count > 0 Then
                            ' Only the first row is used. r stays the single source for every
                            ' field code and for the computed columns added later.
                            r = MaintenanceCompanyInvoiceData.Tables("PrintInfo").Rows(0)
                            VendorId = iso.xNullFunctions.iNull(r("VendorID"), 0, True)
                            ' A missing or zero VendorID is rejected further down, even when the
                            ' row exists.
                            HasVendor = VendorId > 0
                            HasData = True
                        End If
                    End If
                Else
                    Dim PrintErrors = New PrintErrors
                    PrintErrors.LogPrintError(ObjectTypes.MaintenanceCompanyInvoicePrintLetter, pj.TemplateID, PrintingErrors.DatasourceFailure, sMsg, "", gUsr.RefID, DT)
                    ' Messages build up with a pipe separator: an eMsg of "a" plus a new message
                    ' "b" becomes "a|b".
                    If sMsg <> "" Then
                        If eMsg = "" Then
                            eMsg = sMsg
                        Else
                            eMsg = eMsg & "|" & sMsg
                        End If
                    End If
                End If
            Catch ex As Exception
                Dim PrintErrors = New PrintErrors
                PrintErrors.LogPrintError(ObjectTypes.MaintenanceCompanyInvoicePrintLetter, pj.TemplateID, PrintingErrors.DatasourceFailure, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                If eMsg = "" Then eMsg = ex.Message Else eMsg = eMsg & "|" & ex.Message
            End Try

            ' HasData is False both when the query failed and when it returned no rows. Only the
            ' second case needs this generic message, because a failure has already filled eMsg.
            If Not HasData Then
                If eMsg = "" Then eMsg = "The query (" & DataSource & ") failed to produce any data."
                Return False
            End If
            If Not HasVendor Then
                ' This message replaces eMsg rather than appending to it.
                eMsg = "A vendor has not be assigned to this maintenance company invoice."
                Return False
            End If


            sMsg = ""
            If t IsNot Nothing Then
                ' The template counts as usable only if it loads and yields non-empty RTF that is
                ' flagged IsRTF.
                If t.LoadRTFDocument(eMsg) Then
                    If t.RTF <> "" And t.IsRTF Then
                        HasTemplate = True
                    End If
                Else
                    Dim PrintErrors = New PrintErrors
                    PrintErrors.LogPrintError(ObjectTypes.MaintenanceCompanyInvoicePrintLetter, pj.TemplateID, PrintingErrors.DatasourceFailure, eMsg, "", gUsr.RefID, DT)
                End If
            End If
            If Not HasTemplate Then
                If eMsg = "" Then eMsg = "The template (id=" & pj.TemplateID & ") failed to load properly."
                Return False
            End If


            If HasData And HasTemplate Then
                Dim LetterNumber As Integer = 0
                ' Cancellation is checked once, before any field substitution starts.
                If bCancelled Then Return False


                Dim LaborTotal As Decimal = 0
                Dim ExpTotal As Decimal = 0
                Dim TaxTotal As Decimal = 0
                Dim PrevAmount As Decimal = 0
                Dim PrevAmount2 As Decimal = 0
                Dim ItemCount As Integer = mci.LineItems.Count
                Dim itemDates As String = ""
                Dim itemDesc As String = ""
                Dim invoiceamount As Decimal = 0


                Dim totalamount As Decimal = 0
                Dim totalamount2 As Decimal = 0


                ' Time items add to labor and every other type adds to expenses; tax is summed
                ' over all items. Example: a Time item of 100 with tax 8 and a material item of 50
                ' with tax 4 give labor 100, expenses 50, tax 12 and an invoice amount of 162.
                For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                    If mcili.Type = TimeMaterialEntry.TimeMaterialTypes.Time Then
                        LaborTotal = LaborTotal + mcili.TotalAmount
                    Else
                        ExpTotal = ExpTotal + mcili.TotalAmount
                    End If
                    If itemDates = "" Then
                        itemDates = mcili.LineDate.ToShortDateString
                        itemDesc = mcili.Description
                    Else
                        itemDates = itemDates & "|" & mcili.LineDate.ToShortDateString
                        itemDesc = itemDesc & "|" & mcili.Description
                    End If
                    TaxTotal = TaxTotal + mcili.TaxAmount
                Next
                totalamount = totalamount + LaborTotal + ExpTotal + TaxTotal
                totalamount2 = totalamount2 + LaborTotal + ExpTotal + TaxTotal
                invoiceamount = LaborTotal + ExpTotal + TaxTotal


                ' The computed values are added as columns so the generic field-code path below
                ' finds them through Columns.Contains, just like query columns. If the procedure
                ' already returns a column with one of these names, Add throws and the method
                ' returns False.
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("prevamount", GetType(String))
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("prevamount2", GetType(String))
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("labor", GetType(String))
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("expenses", GetType(String))
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("taxrate", GetType(Decimal))
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("salestax", GetType(String))
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("totalamountdue", GetType(String))
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("invoiceamount", GetType(String))
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("invoicenotes", GetType(String))
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("wodetails", GetType(String))
                MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Add("comment", GetType(String))

                ' Values are stored as formatted currency strings, so field codes print them
                ' unchanged.
                r.Item("prevamount") = FormatCurrency(PrevAmount)
                r.Item("prevamount2") = FormatCurrency(PrevAmount2)
                r.Item("labor") = FormatCurrency(LaborTotal)
                r.Item("expenses") = FormatCurrency(ExpTotal)
                r.Item("salestax") = FormatCurrency(TaxTotal)
                r.Item("totalamountdue") = FormatCurrency(totalamount)
                r.Item("invoiceamount") = FormatCurrency(invoiceamount)
                r.Item("Comment") = mci.Description

                ' Collapses "\v0 ]" to "\v0]" so template text matches the tagged field codes
                ' built below, which end in "\v0]".
                Dim cRTF As String = t.RTF.Replace("\v0 ]", "\v0]")


                ' Each call builds exactly one letter, so the header below always carries 1 here.
                LetterNumber = LetterNumber + 1


                ' fc.Code holds the bracketed code; FieldCode is the same text with the brackets
                ' stripped. Matching on it is trimmed and case-insensitive.
                For Each fc As TemplateFieldCode In t.FieldCodes
                    Dim FriendlyFieldCode As String = fc.Code
                    Dim FieldCode As String = FriendlyFieldCode.Replace("[", "").Replace("]", "")
                    Dim NewFieldCode As String = ""
                    ' The five list codes each write one entry per line item: all non-Time items
                    ' first, then all Time items, each followed by a space and a newline. Example:
                    ' items [Time A, Material B] give "B" then "A". Each such case ends with
                    ' Continue For, so the generic handling below never runs for it.
                    Select Case FieldCode.Trim.ToLower
                        Case "itemdate"
                            For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                                If mcili.Type <> TimeMaterialEntry.TimeMaterialTypes.Time Then
                                    NewFieldCode = NewFieldCode & mcili.LineDate.ToShortDateString & " " & vbNewLine
                                End If
                            Next

                            For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                                If mcili.Type = TimeMaterialEntry.TimeMaterialTypes.Time Then
                                    NewFieldCode = NewFieldCode & mcili.LineDate.ToShortDateString & " " & vbNewLine
                                End If
                            Next
                            ' A nonzero fc.ID means the template carries a hidden tag inside the
                            ' brackets. For example, ID 7 turns the search text into "[itemdate\v
                            ' fc:7\v0]".
                            If fc.ID <> 0 Then FriendlyFieldCode = "[" & FieldCode & "\v fc:" & fc.ID & "\v0]"

                            ' String.Replace substitutes every occurrence, so repeated codes all
                            ' receive the same list.
                            cRTF = cRTF.Replace(FriendlyFieldCode, CleanedAndParameterizedFieldCodeData(NewFieldCode, fc))
                            Continue For
                        Case "itemdesc"
                            For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                                If mcili.Type <> TimeMaterialEntry.TimeMaterialTypes.Time Then
                                    NewFieldCode = NewFieldCode & mcili.Description & " " & vbNewLine
                                End If
                            Next
                            For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                                If mcili.Type = TimeMaterialEntry.TimeMaterialTypes.Time Then
                                    NewFieldCode = NewFieldCode & mcili.Description & " " & vbNewLine
                                End If
                            Next
                            If fc.ID <> 0 Then FriendlyFieldCode = "[" & FieldCode & "\v fc:" & fc.ID & "\v0]"

                            cRTF = cRTF.Replace(FriendlyFieldCode, CleanedAndParameterizedFieldCodeData(NewFieldCode, fc))
                            Continue For
                        Case "itemamount"
                            For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                                If mcili.Type <> TimeMaterialEntry.TimeMaterialTypes.Time Then
                                    NewFieldCode = NewFieldCode & FormatCurrency(mcili.TotalAmount) & " " & vbNewLine
                                End If
                            Next
                            For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                                If mcili.Type = TimeMaterialEntry.TimeMaterialTypes.Time Then
                                    NewFieldCode = NewFieldCode & FormatCurrency(mcili.TotalAmount) & " " & vbNewLine
                                End If
                            Next
                            If fc.ID <> 0 Then FriendlyFieldCode = "[" & FieldCode & "\v fc:" & fc.ID & "\v0]"

                            cRTF = cRTF.Replace(FriendlyFieldCode, CleanedAndParameterizedFieldCodeData(NewFieldCode, fc))
                            Continue For
                        Case "itemquantity"
                            For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                                If mcili.Type <> TimeMaterialEntry.TimeMaterialTypes.Time Then
                                    NewFieldCode = NewFieldCode & mcili.Quantity & " " & vbNewLine
                                End If
                            Next
                            For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                                If mcili.Type = TimeMaterialEntry.TimeMaterialTypes.Time Then
                                    NewFieldCode = NewFieldCode & mcili.Quantity & " " & vbNewLine
                                End If
                            Next
                            If fc.ID <> 0 Then FriendlyFieldCode = "[" & FieldCode & "\v fc:" & fc.ID & "\v0]"

                            cRTF = cRTF.Replace(FriendlyFieldCode, CleanedAndParameterizedFieldCodeData(NewFieldCode, fc))
                            Continue For
                        Case "itemcost"
                            For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                                If mcili.Type <> TimeMaterialEntry.TimeMaterialTypes.Time Then
                                    NewFieldCode = NewFieldCode & FormatCurrency(mcili.AmountPer) & " " & vbNewLine
                                End If
                            Next
                            For Each mcili As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                                If mcili.Type = TimeMaterialEntry.TimeMaterialTypes.Time Then
                                    NewFieldCode = NewFieldCode & FormatCurrency(mcili.AmountPer) & " " & vbNewLine
                                End If
                            Next
                            If fc.ID <> 0 Then FriendlyFieldCode = "[" & FieldCode & "\v fc:" & fc.ID & "\v0]"

                            cRTF = cRTF.Replace(FriendlyFieldCode, CleanedAndParameterizedFieldCodeData(NewFieldCode, fc))
                            Continue For
                    End Select


                    ' An image code is replaced only when the row has a column of that name or the
                    ' code is "pictures". Otherwise it stays in the RTF as written.
                    If fc.IsImage Then
                        If MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Contains(FieldCode) Or FieldCode.ToLower = "pictures" Then

                            Dim PictureString As String = ""
                            ' This check runs against the RTF before any pictures are inserted,
                            ' and its result decides whether each captioned picture gets its own
                            ' outer table row.
                            Dim isInsideTable As Boolean = IsFieldCodeInsideATable(cRTF, fc)
                            Dim Pictures As New List(Of Picture)
                            If FieldCode.ToLower = "pictures" Then
                                ' "pictures" pulls its list by the job ID instead of from a column
                                ' of the row.
                                Pictures = GetPictureList(ObjectTypes.MaintenanceCompanyInvoicePrintLetter, fc, pj.ID)
                            Else
                                ' A DBNull column yields no picture, so the code is replaced with
                                ' an empty string.
                                If Not IsDBNull(r(FieldCode)) Then
                                    Dim p As New Picture
                                    Dim imageStream = New MemoryStream
                                    p.Bin = CType(r(FieldCode), Byte())
                                    ' For plat images, the stored bytes are reworked by
                                    ' GetPlatImage using the row's LocX, LocY, RefID and RefType
                                    ' columns, so these columns must exist in the row whenever
                                    ' this code is used.
                                    If FieldCode.ToLower = "platimage" Then p.Bin = GetPlatImage(ObjectTypes.MaintenanceCompanyInvoicePrintLetter, p.Bin, CInt(iso.xNullFunctions.iNull(r("LocX"), 0, True)), CInt(iso.xNullFunctions.iNull(r("LocY"), 0, True)), CInt(iso.xNullFunctions.iNull(r("RefID"), 0, True)), CInt(iso.xNullFunctions.iNull(r("RefType"), 0, True)))
                                    imageStream.Write(p.Bin, 0, p.Bin.Length)
                                    p.Image = Image.FromStream(imageStream)
                                    Pictures.Add(p)
                                End If
                            End If

                            For Each p As Picture In Pictures
                                Dim sb As New System.Text.StringBuilder

                                ' Both limits at zero default to 200 by 200. This writes to fc
                                ' itself, so the default also holds for the later pictures in the
                                ' list.
                                If fc.MaxHeight = 0 And fc.MaxWidth = 0 Then fc.MaxHeight = 200 : fc.MaxWidth = 200

                                Dim nWidth As Integer
                                Dim nHeight As Integer

                                ' Scales the image to fit its longer side while keeping the aspect
                                ' ratio. Example: 800x600 with MaxWidth 200 gives 200 by
                                ' CInt(0.75*200) = 150. Square images take the height branch.
                                If p.Image.Width > p.Image.Height Then
                                    nWidth = fc.MaxWidth
                                    nHeight = CInt((p.Image.Height / p.Image.Width) * nWidth)
                                Else
                                    nHeight = fc.MaxHeight
                                    nWidth = CInt((p.Image.Width / p.Image.Height) * nHeight)
                                End If
                                Dim IsTopImage As Boolean = (Pictures.Count > 1 And Pictures.IndexOf(p) = 0)


                                Dim tblStart As String
                                Dim tblEnd As String
                                ' A captioned picture goes into a nested table: one cell holds the
                                ' picture and the next holds the caption in small centered text.
                                ' When the field is not already in a table, an outer one-cell row
                                ' opens and closes around it. Sizes multiply pixels by 15 to get
                                ' twips, which is the ratio at 96 DPI.
                                If p.Caption <> "" Then
                                    tblStart = "{" & IIf(isInsideTable = False, "\trowd\trql\cellx" & (nWidth * 15) & "\intbl\itap1", "") & "\intbl\itap2{\pict\picscalex100\picscaley100\picw" & (nWidth * 15) & "\pich" & (nHeight * 15) & "\picwgoal" & (nWidth * 15) & "\pichgoal" & (nHeight * 15) & "\jpegblip"
                                    tblEnd = "}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & (nWidth * 15) & "\nestrow}\intbl\itap2\qc{\fs12{" & RtfText(p.Caption) & "}}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & (nWidth * 15) & "\nestrow}" & IIf(isInsideTable = False, "\intbl\itap1\cell\row\pard\itap0", "") & "}"
                                Else
                                    ' An uncaptioned picture is emitted as a bare \pict group with
                                    ' no table.
                                    tblStart = "{\pict\picscalex100\picscaley100\picw" & (nWidth * 15) & "\pich" & (nHeight * 15) & "\picwgoal" & (nWidth * 15) & "\pichgoal" & (nHeight * 15) & "\jpegblip"
                                    tblEnd = "}"
                                End If

                                ' RTF picture data is written as hex, two characters per byte. A
                                ' newline is inserted before every 64th byte, so each line holds
                                ' at most 128 hex characters.
                                For i As Integer = 0 To p.Bin.Length - 1
                                    If i Mod 64 = 0 Then sb.Append(Environment.NewLine)
                                    sb.AppendFormat("{0:x2}", p.Bin(i))
                                Next
                                NewFieldCode = sb.ToString()
                                ' With several pictures, their groups are joined in list order
                                ' into a single replacement string.
                                PictureString = PictureString & tblStart & NewFieldCode.ToString() & tblEnd
                            Next


                            ' The pictures can be disposed at this point because only their hex
                            ' text is needed from here on. Errors during disposal are logged but
                            ' do not stop the letter.
                            Try
                                If Pictures IsNot Nothing Then
                                    For Each p As Picture In Pictures
                                        p.Dispose()
                                    Next
                                    Pictures = Nothing
                                End If
                            Catch ex As Exception
                                Dim PrintErrors = New PrintErrors
                                PrintErrors.LogPrintError(ObjectTypes.MaintenanceCompanyInvoicePrintLetter, pj.TemplateID, PrintingErrors.DatasourceFailure, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                            End Try


                            GCwrap.Collect()
                            ' The search text is built by inserting the tag before the closing
                            ' bracket, so "[pictures]" with ID 7 becomes "[pictures\v fc:7\v0]".
                            ' Unlike the text path, this insertion happens whatever the ID is.
                            cRTF = cRTF.Replace(fc.Code.Insert(fc.Code.Length - 1, "\v fc:" & fc.ID & "\v0"), PictureString)
                        End If
                    Else
                        Dim dm As DateModifiers = DateModifiers.None
                        Dim NewFC As String = FieldCode
                        ' SetDateModifierAndField fills NewFC and dm from FieldCode. The column
                        ' lookup and date formatting use NewFC and dm, while the replacement
                        ' target stays built from FieldCode.
                        SetDateModifierAndField(FieldCode, NewFC, dm)
                        ' When no column matches, NewFieldCode stays empty, but the code is still
                        ' replaced below using that empty value.
                        If MaintenanceCompanyInvoiceData.Tables("PrintInfo").Columns.Contains(NewFC) Then
                            Select Case dm
                                Case DateModifiers.None
                                    ' HandleSpecialFieldCodes receives the unsplit FieldCode
                                    ' together with the column's string value.
                                    NewFieldCode = HandleSpecialFieldCodes(FieldCode, iso.xNullFunctions.sNull(r(NewFC), 0, True))
                                Case DateModifiers.ShortDate
                                    NewFieldCode = CDate(iso.xNullFunctions.dNull(r(NewFC), 0, True)).ToShortDateString
                                Case DateModifiers.LongDate
                                    NewFieldCode = CDate(iso.xNullFunctions.dNull(r(NewFC), 0, True)).ToLongDateString
                                Case DateModifiers.ShortTime
                                    NewFieldCode = CDate(iso.xNullFunctions.dNull(r(NewFC), 0, True)).ToShortTimeString
                            End Select
                        End If
                        If fc.ID <> 0 Then FriendlyFieldCode = "[" & FieldCode & "\v fc:" & fc.ID & "\v0]"

                        cRTF = cRTF.Replace(FriendlyFieldCode, CleanedAndParameterizedFieldCodeData(NewFieldCode, fc))
                    End If
                Next


                ' Swaps the template's first six characters for "{\rtf1" followed by a hidden
                ' group of VendorId|14|DeliveryMethod|LetterNumber|JobID. Example: vendor 42,
                ' delivery method 2 and job 9 give "{\rtf1\v{42|14|2|1|9}". This relies on the
                ' template beginning with a six-character "{\rtf1".
                cRTF = "{\rtf1\v{" & CStr(VendorId) & "|14|" & iso.xNullFunctions.iNull(r("DeliveryMethod"), 0, True) & "|" & LetterNumber & "|" & pj.JobID & "}" & cRTF.Remove(0, 6)

                ' The temporary path is fixed before the file is written, because the
                ' PrintDocument built below records it up front.
                Dim tmpFilePath As New TempFileHandler()
                ' The recipient contact is filled entirely from the row's Owner* columns,
                ' including a single email address.
                Dim csv As New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
                csv.Address1 = iso.xNullFunctions.sNull(r("OwnerAddressLine1"), 0, True)
                csv.Address2 = iso.xNullFunctions.sNull(r("OwnerAddressLine2"), 0, True)
                csv.City = iso.xNullFunctions.sNull(r("OwnerCity"), 0, True)
                csv.Country = iso.xNullFunctions.sNull(r("OwnerCountry"), 0, True)
                Dim OwnerName As String = iso.xNullFunctions.sNull(r("OwnerName"), 0, True)

                csv.DisplayName = OwnerName

                csv.State = iso.xNullFunctions.sNull(r("OwnerState"), 0, True)
                csv.ZipCode = iso.xNullFunctions.sNull(r("OwnerZipCode"), 0, True)
                csv.ContactID = CInt(iso.xNullFunctions.iNull(r("OwnerID"), 0, True))
                csv.EmailAddresses.Add(New CommonClasses.EmailAddress With {.Email = iso.xNullFunctions.sNull(r("OwnerEmail"), 0, True)})
                Dim newPrintDocument = New PrintDocument(ObjectTypes.MaintenanceCompanyInvoice, "", Nothing, CInt(pj.ID), CInt(iso.xNullFunctions.iNull(r("DeliveryMethod"), 0, True)), pj, tmpFilePath.FullPath, csv, False)
                Try
                    ' If writing the file fails, the document is not queued and the function
                    ' returns False.
                    tmpFilePath.TryCreateFile(cRTF)
                    ' The document is added only after the file write returns without throwing.
                    mDocuments.Add(newPrintDocument)
                Catch ex As Exception
                    Dim PrintErrors = New PrintErrors
                    PrintErrors.LogPrintError(ObjectTypes.MaintenanceCompanyInvoicePrintLetter, pj.TemplateID, PrintingErrors.DatasourceFailure, "Path: " & tmpFilePath.FullPath & " " & vbCrLf & ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                    ' Besides logging, the path and error are shown in a message box, which blocks
                    ' until the user dismisses it.
                    MsgBox("Path:  " & tmpFilePath.FullPath & vbCrLf & vbCrLf & "Error:  " & ex.Message)
                    If eMsg = "" Then eMsg = ex.Message Else eMsg = eMsg & "|" & ex.Message
                    Return False
                End Try

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Any unexpected exception replaces eMsg with the full exception text, including the
            ' stack trace.
            Dim PrintErrors = New PrintErrors
            PrintErrors.LogPrintError(ObjectTypes.MaintenanceCompanyInvoicePrintLetter, pj.TemplateID, PrintingErrors.DatasourceFailure, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
            eMsg = ex.ToString
            Return False
        End Try
        Catch timedEx As Exception
            ' Faults are logged and rethrown unchanged.
            MethodTimeLogger.Fault(TimedMethod, timedEx)
            Throw
        Finally
            ' Finally runs on every exit, including each early Return, so every call logs its
            ' elapsed time.
            MethodTimer.Stop()
            MethodTimeLogger.Log(TimedMethod, MethodTimer.ElapsedMilliseconds, "Shared.Print Engine")
        End Try

    End Function

End Class
