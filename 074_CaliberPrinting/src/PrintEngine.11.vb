' Prepares a miscellaneous print job. For each recipient it loads that recipient's template once
' and turns the template's field codes into up to three SQL SELECT statements, for contacts,
' client contacts and vendors, as the three Boolean flags allow. A first pass groups recipients
' under their templates and builds the SELECT, FROM and JOIN text, kept per template in a
' dictionary. A second pass adds a WHERE clause listing each type's recipient IDs and fills tables
' named Contacts, ClientContacts and Vendors in each template's PrintData. The templates and
' masterRecipients collections are cleared and refilled, and mDocuments is only cleared; any
' failure is logged through PrintErrors and returns False.
Imports ErrorReporting
Imports AlmeVo
Imports Common_Objects
Imports SharedObjects
Imports System.Drawing.Printing
Imports DevExpress.Pdf
Imports DevExpress.XtraPrinting
Imports System.Text.RegularExpressions
Imports CaliberData
Imports LoggingService


Partial Public Class PrintEngine

#Region "INVOICE PROCS"


    Public Function PreparePrintJob_Miscellaneous(recipients As List(Of PrintRecipient), bContacts As Boolean, bClientContacts As Boolean, bVendors As Boolean) As Boolean
        ' Reflection finds this method by its exact parameter types, so a signature change must be
        ' matched in this type array and in the Fault and Log calls below, or GetMethod returns
        ' Nothing.
        MethodTimeLogger.Enter(GetType(PrintEngine).GetMethod("PreparePrintJob_Miscellaneous", New System.Type() {GetType(List(Of PrintRecipient)), GetType(Boolean), GetType(Boolean), GetType(Boolean)}), "Shared.Print Engine", True)
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' Empties the engine's class-level collections and resets the cancellation flag so
                ' nothing from an earlier job carries into this one.
                templates.Clear()
                masterRecipients.Clear()
                mDocuments.Clear()

                bCancelled = False

                Dim templateIDs As New List(Of Integer)
                Dim ds As New DataSet
                Dim strError As String = ""
                Dim tFieldCodes As New DataTable
                Dim fieldcodes As New List(Of FieldCode)
                Dim bIsRTF As Boolean = False
                Dim cont_from, cc_from, vnd_from As String
                ' INNER JOINs require a live link, unit account, unit, group, client and client
                ' details. A contact missing any of these yields no row, and a contact linked to
                ' two unit accounts yields two rows; due amounts and both logins are optional.
                cont_from = " FROM Contacts cn INNER JOIN LinkContactToUnitAccount l ON cn.ContactID = l.ContactID AND l.IsDeleted = 0" & _
                        " INNER JOIN UnitAccounts ua ON l.UnitAccountID = ua.UnitAccountID AND ua.IsDeleted = 0" & _
                        " INNER JOIN Units u ON ua.UnitID = u.UnitID AND u.IsDeleted = 0" & _
                        " INNER JOIN Groups g ON u.GroupID = g.GroupID AND g.IsDeleted = 0" & _
                        " INNER JOIN Clients c ON u.ClientID = c.ClientID AND c.IsDeleted = 0" & _
                        " INNER JOIN ClientDetails cd ON cd.ClientID = c.ClientID AND cd.IsDeleted = 0" & _
                        " LEFT JOIN NextDuesAmount n ON ua.UnitAccountID = n.UnitAccountID" & _
                        " LEFT JOIN Logins lg1 ON cn.LoginID1 = lg1.LoginID" & _
                        " LEFT JOIN Logins lg2 ON cn.LoginID2 = lg2.LoginID"
                ' NameOption picks which of cn1 or cn2 is joined through RefID: 0 gives cn1 and 1
                ' gives cn2. Their unit accounts, ua1 and ua2, feed the login account number built
                ' further down.
                cc_from = " FROM ClientContacts cc" & _
                             " INNER JOIN Clients c ON cc.ClientID = c.ClientID AND c.IsDeleted = 0" & _
                             " INNER JOIN ClientDetails cd ON cd.ClientID = c.ClientID AND cd.IsDeleted = 0" & _
                             " LEFT JOIN Logins lg ON cc.LoginID = lg.LoginID" & _
                             " LEFT JOIN Contacts cn1 ON cc.NameOption = 0 AND cc.RefID = cn1.ContactID" & _
                             " LEFT JOIN Contacts cn2 ON cc.NameOption = 1 AND cc.RefID = cn2.ContactID" & _
                             " LEFT JOIN LinkContactToUnitAccount link1 ON cn1.ContactID = link1.ContactID" & _
                             " LEFT JOIN LinkContactToUnitAccount link2 ON cn2.ContactID = link2.ContactID" & _
                             " LEFT JOIN UnitAccounts ua1 ON ua1.UnitAccountID = link1.UnitAccountID" & _
                             " LEFT JOIN UnitAccounts ua2 ON ua2.UnitAccountID = link2.UnitAccountID"
                ' The assignment and client are joined inside parentheses and then LEFT JOINed, so
                ' a vendor with no client assignment still returns a row, with null c and cd
                ' columns.
                vnd_from = " FROM Vendors vn LEFT JOIN (VendorAssignments va INNER JOIN Clients c ON va.RefType = 1 AND va.RefID = c.ClientID AND c.IsDeleted = 0" & _
                            " INNER JOIN ClientDetails cd ON c.ClientID = cd.ClientID AND cd.IsDeleted = 0) ON vn.VendorID = va.VendorID"

                ' Aliases that each query's FROM text and later joins can supply. A field source
                ' whose alias is not in the matching list gets no column in that query.
                Dim listTables As String() = {"c", "cd", "g", "u", "ua", "l", "cn", "e0", "e1", "e2", "e3", "e4", "e5", "e6", "mgt", "lg1", "lg2", "n"}
                Dim listTables_cc As String() = {"c", "cd", "cc", "e0", "e1", "e2", "e3", "e4", "e5", "e6", "mgt", "lg"}
                Dim listTables_Vendor As String() = {"c", "cd", "e0", "e1", "e2", "e3", "e4", "e5", "e6", "mgt", "vn", "vnc"}
                ' These alias lists, CFTypes and fieldcodes are declared outside the template loop
                ' and keep growing across templates. A later template's query therefore also
                ' receives the employee, settings and custom-field joins that an earlier template
                ' needed.
                Dim list_of_tables As New ArrayList
                Dim list_of_tables_cc As New ArrayList
                Dim list_of_tables_Vendor As New ArrayList
                Dim cont_query As String = ""
                Dim cc_query As String = ""
                Dim vnd_query As String = ""
                Dim query As String = ""
                ' Holds each template's three query texts (contacts, client contacts, vendors)
                ' between the build pass and the WHERE pass.
                Dim templateQueries As New Dictionary(Of Template, String())

                'Get all Field Codes
                query = "EXEC LoadAllFieldCodes"
                ' Every field code known to the database. Template field codes are matched against
                ' this list by ID, and custom ones are appended to it below.
                If Not DT.SelectFillTable(query, tFieldCodes, strError, "") Then
                    Dim e As New PrintErrors
                    e.LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.PrepareErrorGeneral, strError, query, gUsr.RefID, DT)
                    Return False
                End If
                For Each dr As DataRow In tFieldCodes.Rows
                    fieldcodes.Add(New FieldCode(dr))
                Next

                ' Custom field types, searched by CFTemplateCode when a template uses a [CF_...]
                ' code.
                query = "EXEC LoadCFTypes"
                Dim tCFTypes As New DataTable("CFTypes")
                If Not DT.SelectFillTable(query, tCFTypes, strError, "") Then
                    Dim e As New PrintErrors
                    e.LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.PrepareErrorGeneral, strError, query, gUsr.RefID, DT)
                    Return False
                End If
                Dim CFTypes As New List(Of TemplateCFType)

                ' Every recipient is recorded in masterRecipients. A template is loaded and its
                ' queries built only the first time its ID appears; later recipients with that ID
                ' are attached to the cached template.
                For Each recipient As PrintRecipient In recipients
                    Dim recipientList As New List(Of PrintRecipient)
                    Dim currentTemplate As Template = Nothing
                    recipientList.Add(recipient)
                    masterRecipients.Add(recipient)
                    If (templateIDs.Contains(recipient.TemplateID)) Then
                        currentTemplate = GetTemplate(recipient.TemplateID)
                    Else
                        templateIDs.Add(recipient.TemplateID)
                        query = "EXEC LoadTemplate " & iNull(recipient.TemplateID, 1, True)
                        ' SelectFill appends to a table that is already there, so each template is
                        ' read into a new set; otherwise a later template would get the first one's row.
                        ds = New DataSet
                        ' If the fill fails or returns no row, currentTemplate stays Nothing.
                        ' Adding the recipient further down then throws, and the inner Catch logs
                        ' that and returns False.
                        If DT.SelectFill(query, "T", ds, strError) Then
                            For Each tr As DataRow In ds.Tables("T").Rows
                                Dim t As New Template(tr, gUsr)
                                Dim AddedFields As New ArrayList
                                If t IsNot Nothing Then
                                    If t.LoadRTFDocument(strError) Then
                                        If t.RTF <> "" And t.IsRTF Then bIsRTF = True
                                    Else
                                        bIsRTF = False
                                        Dim e As New PrintErrors
                                        e.LogPrintError(AlmeVo.Enums.ObjectTypes.Template, -1, ErrorReporting.Enums.PrintingErrors.PrepareErrorGeneral, strError, "", gUsr.RefID, DT)

                                    End If
                                End If
                                ' Ends the whole job with False as soon as this template fails to
                                ' load or no template so far has loaded as non-empty RTF. The
                                ' template is then never added to
                                ' templates.
                                If Not bIsRTF Then
                                    If strError = "" Then
                                        strError = "The template (id=" & t.TemplateID & ") failed to load properly."
                                    End If
                                    Return False
                                End If
                                ' Each custom field code gets a fresh negative ID built from the
                                ' current list size. With 250 field codes, the first gets (1000 +
                                ' 250 + 1) * -1 = -1251 and is appended, so the next gets -1252;
                                ' no two custom codes in the job share an ID.
                                If t.HasCustomFieldCodes Then
                                    For Each fc As TemplateFieldCode In t.FieldCodes
                                        If fc.IsCustomField Then
                                            Dim f As New FieldCode
                                            f.Code = fc.Code
                                            fc.FieldCodeID = ((1000 + fieldcodes.Count + 1) * -1)
                                            f.ID = fc.FieldCodeID
                                            fieldcodes.Add(f)
                                        End If
                                    Next
                                End If
                                ' Clears the per-template results and the three query builders so
                                ' nothing from the previous template carries over.
                                t.PrintSQL = ""
                                t.PrintData = New DataSet
                                t.PrintRecipients.Clear()
                                cont_query = ""
                                cc_query = ""
                                vnd_query = ""
                                currentTemplate = t
                                Dim listBudgetParams As New ArrayList
                                ' A template with no field codes still needs a contact SELECT.
                                ' Because cont_query is then non-empty, the fallback after the
                                ' loop that adds ua.UnitAccountID is skipped.
                                If t.FieldCodes.Count = 0 Then
                                    cont_query = "SELECT " & AlmeVo.Enums.ObjectTypes.Contact & " AS RefType, cn.ContactID AS RefID"
                                End If
                                For Each fieldCodeItem As TemplateFieldCode In t.FieldCodes
                                    ' A non-custom field code ID already handled for this template
                                    ' is skipped, so a code used twice gets one column. Custom
                                    ' codes always pass, since each has its own ID.
                                    If Not (AddedFields.Contains(fieldCodeItem.FieldCodeID) And Not fieldCodeItem.IsCustomField) Or (fieldCodeItem.IsCustomField) Then
                                        AddedFields.Add(fieldCodeItem.FieldCodeID)
                                        ' Linear search for the database field code with the same
                                        ' ID. The Exit For after the three query branches stops at
                                        ' the first match, and a template code with no match adds
                                        ' no column.
                                        For Each afc As FieldCode In fieldcodes
                                            If fieldCodeItem.FieldCodeID = afc.ID Then
                                                Dim sourcetable As String = ""
                                                Dim sourcetable_conversion As String = ""
                                                Dim acfID As String
                                                Dim cftmpcode As String
                                                ' For a budget parameter code, [BP_Rent] has length
                                                ' 9, so Substring(4, 4) gives Rent and the alias
                                                ' becomes [Rent]. A closing bracket in the name is
                                                ' doubled, so [BP_A]B] gives [A]]B]. Each distinct
                                                ' alias later gets one join.
                                                If fieldCodeItem.Code.StartsWith("[BP_") Then
                                                    acfID = "[" & fieldCodeItem.Code.Substring(4, fieldCodeItem.Code.Length - 5).Replace("]", "]]") & "]"
                                                    If Not listBudgetParams.Contains(acfID) Then listBudgetParams.Add(acfID)
                                                End If
                                                If fieldCodeItem.Code.StartsWith("[CF_") Then
                                                    ' For [CF_Color] the regex captures Color, and every
                                                    ' CFTypes row with that CFTemplateCode is examined.
                                                    ' The last matching row sets the field's CFDataType.
                                                    cftmpcode = Regex.Match(fieldCodeItem.Code, "\[CF_(?<DisplayName>.+)]").Groups("DisplayName").Value
                                                    Dim foundCF() As DataRow = tCFTypes.Select("CFTemplateCode = " & sNull(cftmpcode, 1, True))
                                                    Dim cfq As TemplateCFType
                                                    For Each r As DataRow In foundCF
                                                        cfq = New TemplateCFType(r)
                                                        Dim found As Boolean = True
                                                        fieldCodeItem.CFDataType = cfq.DataType
                                                        ' found stays True only when this type ID is not yet
                                                        ' in CFTypes. In that case the type is recorded for
                                                        ' a CFData join, and the shared field code's Source
                                                        ' points at that join's alias, such as cfd7.CFValue.
                                                        ' An ID already recorded leaves Source as set
                                                        ' earlier.
                                                        For Each a As TemplateCFType In CFTypes
                                                            If a.ID = cfq.ID Then
                                                                found = False
                                                                Exit For
                                                            End If
                                                        Next
                                                        If found Then
                                                            CFTypes.Add(cfq)
                                                            afc.Source = "cfd" & cfq.ID & ".CFValue "
                                                        End If

                                                    Next
                                                End If
                                                'prepare contacts query here
                                                If bContacts And (afc.Source <> "" Or (bClientContacts And afc.SourceCC <> "") Or (bVendors And afc.SourceVendor <> "")) Then
                                                    sourcetable = ""
                                                    sourcetable_conversion = ""
                                                    If afc.Source = "" Then
                                                        sourcetable = "''"
                                                    Else
                                                        sourcetable = afc.Source
                                                    End If
                                                    ' The alias is the text before the first dot, with
                                                    ' wrappers stripped: UPPER(cn.FirstName) gives
                                                    ' UPPER(cn, then cn. With no dot, or a dot at
                                                    ' position 0, the alias stays empty, as it does for
                                                    ' literals.
                                                    If sourcetable <> "''" And sourcetable <> "" And sourcetable.IndexOf(".") > 0 Then
                                                        sourcetable_conversion = sourcetable.Substring(0, sourcetable.IndexOf(".")).Replace("UPPER(", "").Replace("LOWER(", "").Replace("CASE WHEN ISNULL(", "")
                                                    End If
                                                    If sourcetable_conversion <> "" And Not list_of_tables.Contains(sourcetable_conversion) Then
                                                        list_of_tables.Add(sourcetable_conversion)
                                                    End If
                                                    fieldCodeItem.FieldCode = afc
                                                    ' The column is kept when its alias is known to the
                                                    ' contact query, it has no alias, its prefix is dbo,
                                                    ' or it is a budget or custom-field code. Otherwise
                                                    ' the code gets its FieldCode but no column here.
                                                    If sourcetable <> "" And (listTables.Contains(sourcetable_conversion) Or sourcetable_conversion = "" Or sourcetable_conversion = "dbo" Or (fieldCodeItem.Code.StartsWith("[BP_") And bContacts) Or (fieldCodeItem.Code.StartsWith("[CF_") And bContacts)) Then
                                                        ' Employee sources prefer the group-level assignment
                                                        ' (eg alias) over the client-level one (e alias).
                                                        ' e2.Email becomes ISNULL(eg2.Email,e2.Email). A
                                                        ' full name, e2.FirstName + ' ' + e2.LastName, uses
                                                        ' the group employee's name unless that LastName is
                                                        ' null or empty.
                                                        If sourcetable.StartsWith("e") Then
                                                            Dim srcTabTmp As String = Regex.Match(sourcetable, "(?<tblname>e\d\.)").Groups("tblname").Value
                                                            If srcTabTmp.Length = 3 Then
                                                                Dim groupsrc As String = ""
                                                                If sourcetable = srcTabTmp & "FirstName + ' ' + " & srcTabTmp & "LastName" Then
                                                                    groupsrc = sourcetable.Replace(srcTabTmp, srcTabTmp.Replace("e", "eg"))
                                                                    sourcetable = "(CASE ISNULL(" & srcTabTmp.Replace("e", "eg") & "LastName, '') WHEN '' THEN " & sourcetable & _
                                                                                  " ELSE " & groupsrc & " END)"

                                                                Else
                                                                    groupsrc = sourcetable.Replace(srcTabTmp, srcTabTmp.Replace("e", "eg"))
                                                                    sourcetable = "ISNULL(" & groupsrc & "," & sourcetable & ")"
                                                                End If
                                                            End If
                                                        End If
                                                        ' The first column opens the SELECT with RefType,
                                                        ' RefID, UnitAccountID and CouponAccountNum. When
                                                        ' AccountNumbersRun is 0, the default transaction
                                                        ' account ID is padded to two digits after a dash,
                                                        ' so account 1045 with ID 3 gives 1045-03; otherwise
                                                        ' it is appended directly, giving 10453.
                                                        If cont_query = "" Then
                                                            cont_query = "SELECT " & AlmeVo.Enums.ObjectTypes.Contact & " AS RefType, cn.ContactID AS RefID, ua.UnitAccountID, CASE c.AccountNumbersRun WHEN 0 THEN (ua.AccountNumber + '-' + (CASE LEN((SELECT TAcctID FROM LinkClientToTransactionAccount WHERE IsDefault = 1 AND ClientID = c.ClientID AND IsDeleted = 0)) WHEN 1 THEN '0' + CONVERT(nvarchar(1),(SELECT TAcctID FROM LinkClientToTransactionAccount WHERE IsDefault = 1 AND ClientID = c.ClientID AND IsDeleted = 0)) ELSE CONVERT(nvarchar(2),(SELECT TAcctID FROM LinkClientToTransactionAccount WHERE IsDefault = 1 AND ClientID = c.ClientID AND IsDeleted = 0)) END)) ELSE (ua.AccountNumber + CONVERT(nvarchar(2),(SELECT TAcctID FROM LinkClientToTransactionAccount WHERE IsDefault = 1 AND ClientID = c.ClientID AND IsDeleted = 0))) END AS CouponAccountNum, " & sourcetable & " AS " & afc.Code
                                                        Else
                                                            cont_query += ", " & sourcetable & " AS " & afc.Code

                                                        End If
                                                    End If
                                                End If
                                                'prepare Client Contacts query here
                                                If bClientContacts And (afc.SourceCC <> "" Or (bContacts And afc.Source <> "") Or (bVendors And afc.SourceVendor <> "")) Then
                                                    sourcetable = ""
                                                    sourcetable_conversion = ""
                                                    If afc.SourceCC = "" Then
                                                        sourcetable = "''"
                                                    Else
                                                        sourcetable = afc.SourceCC
                                                    End If
                                                    If sourcetable <> "''" And sourcetable <> "" And sourcetable.IndexOf(".") > 0 Then
                                                        ' Same alias extraction as for contacts, except that
                                                        ' CASE WHEN and ISNULL( are stripped separately, so
                                                        ' ISNULL(cc.Title,'') yields cc.
                                                        sourcetable_conversion = sourcetable.Substring(0, sourcetable.IndexOf(".")).Replace("UPPER(", "").Replace("LOWER(", "").Replace("CASE WHEN ", "").Replace("ISNULL(", "")
                                                    End If
                                                    If sourcetable_conversion <> "" And Not list_of_tables_cc.Contains(sourcetable_conversion) Then
                                                        list_of_tables_cc.Add(sourcetable_conversion)
                                                    End If
                                                    fieldCodeItem.FieldCode = afc
                                                    ' Client-contact columns need a known alias or none.
                                                    ' The employee group fallback and the budget and
                                                    ' custom-field exceptions of the contact query do
                                                    ' not apply here.
                                                    If sourcetable <> "" And (listTables_cc.Contains(sourcetable_conversion) Or sourcetable_conversion = "") Then
                                                        ' With CredentialsType 0, the login account number
                                                        ' comes from the unit account of the contact chosen
                                                        ' by NameOption, or '' if there is none. Other types
                                                        ' use the stored LoginAccountNumber.
                                                        If sourcetable = "cc.LoginAccountNumber" Then
                                                            sourcetable = "CASE cc.[CredentialsType] WHEN 0 THEN ISNULL(ua1.[AccountNumber],(ISNULL(ua2.[AccountNumber],''))) ELSE cc.[LoginAccountNumber] END"
                                                        End If
                                                        If cc_query = "" Then
                                                            ' DISTINCT collapses the repeated, identical rows a
                                                            ' client contact gets when its joined contact is
                                                            ' linked to several unit accounts.
                                                            cc_query = "SELECT DISTINCT " & AlmeVo.Enums.ObjectTypes.ClientContact & " AS RefType, cc.ClientContactID AS RefID, " & sourcetable & " AS " & afc.Code
                                                        Else
                                                            cc_query += ", " & sourcetable & " AS " & afc.Code

                                                        End If
                                                    End If
                                                End If
                                                'prepare Vendors query here
                                                If bVendors And (afc.SourceVendor <> "" Or (bContacts And afc.Source <> "") Or (bClientContacts And afc.SourceCC <> "")) Then
                                                    sourcetable = ""
                                                    sourcetable_conversion = ""
                                                    If afc.SourceVendor = "" Then
                                                        sourcetable = "''"
                                                    Else
                                                        sourcetable = afc.SourceVendor
                                                    End If
                                                    If sourcetable <> "''" And sourcetable <> "" And sourcetable.IndexOf(".") > 0 Then
                                                        ' Vendor aliases strip only UPPER( and LOWER(. A
                                                        ' source wrapped in ISNULL( or CASE therefore yields
                                                        ' an alias that is not in listTables_Vendor, and it
                                                        ' gets no vendor column.
                                                        sourcetable_conversion = sourcetable.Substring(0, sourcetable.IndexOf(".")).Replace("UPPER(", "").Replace("LOWER(", "")
                                                    End If
                                                    If sourcetable_conversion <> "" And Not list_of_tables_Vendor.Contains(sourcetable_conversion) Then
                                                        list_of_tables_Vendor.Add(sourcetable_conversion)
                                                    End If
                                                    fieldCodeItem.FieldCode = afc
                                                    If sourcetable <> "" And (listTables_Vendor.Contains(sourcetable_conversion) Or sourcetable_conversion = "") Then
                                                        If vnd_query = "" Then
                                                            vnd_query = "SELECT " & AlmeVo.Enums.ObjectTypes.Vendor & " AS RefType, vn.VendorID AS RefID, " & sourcetable & " AS " & afc.Code
                                                        Else
                                                            vnd_query += ", " & sourcetable & " AS " & afc.Code

                                                        End If
                                                    End If
                                                End If
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Next

                                ' When no column was added, the SELECT holds just the key columns.
                                ' The FROM text is appended only for enabled types; the guards in
                                ' the second pass keep a disabled type's text from ever running.
                                If bContacts Then
                                    If cont_query = "" Then cont_query = "SELECT " & AlmeVo.Enums.ObjectTypes.Contact & " AS RefType, cn.ContactID AS RefID, ua.UnitAccountID"
                                    cont_query += cont_from
                                End If
                                If bClientContacts Then
                                    If cc_query = "" Then cc_query = "SELECT DISTINCT " & AlmeVo.Enums.ObjectTypes.ClientContact & " AS RefType, cc.ClientContactID AS RefID"
                                    cc_query += cc_from
                                End If
                                If bVendors Then
                                    If vnd_query = "" Then vnd_query = "SELECT " & AlmeVo.Enums.ObjectTypes.Vendor & " AS RefType, vn.VendorID AS RefID"
                                    vnd_query += vnd_from
                                End If

                                ' Pairs every row with each row of MgmtCoSettings. This join is
                                ' added only when some field source used the mgt alias.
                                If list_of_tables.Contains("mgt") Then
                                    cont_query += " INNER JOIN MgmtCoSettings mgt ON 1 = 1"
                                End If
                                If list_of_tables_cc.Contains("mgt") Then
                                    cc_query += " INNER JOIN MgmtCoSettings mgt ON 1 = 1"
                                End If
                                If list_of_tables_Vendor.Contains("mgt") Then
                                    vnd_query += " INNER JOIN MgmtCoSettings mgt ON 1 = 1"
                                End If

                                ' Assignment types 0 to 6 map to aliases e0 to e6. Contacts get a
                                ' client-level join (RefType 1 on c.ClientID) and a group-level eg
                                ' join (RefType 2 on g.GroupID), which the ISNULL fallback above
                                ' uses. Client contacts and vendors get only the client-level
                                ' join.
                                For aenum As Integer = 0 To 6
                                    If list_of_tables.Contains("e" & aenum) Then
                                        cont_query += " LEFT JOIN (Employees e" & aenum & " INNER JOIN EmployeeAssignments ea" & aenum & " ON e" & aenum & ".EmployeeID = ea" & aenum & ".EmployeeID AND ea" & aenum & ".RefType = 1 AND ea" & aenum & ".AssignmentType = " & aenum & ") ON ea" & aenum & ".RefID = c.ClientID"
                                        cont_query += " LEFT JOIN (Employees eg" & aenum & " INNER JOIN EmployeeAssignments eag" & aenum & " ON eg" & aenum & ".EmployeeID = eag" & aenum & ".EmployeeID AND eag" & aenum & ".RefType = 2 AND eag" & aenum & ".AssignmentType = " & aenum & ") ON eag" & aenum & ".RefID = g.GroupID"
                                    End If
                                    If list_of_tables_cc.Contains("e" & aenum) Then
                                        cc_query += " LEFT JOIN (Employees e" & aenum & " INNER JOIN EmployeeAssignments ea" & aenum & " ON e" & aenum & ".EmployeeID = ea" & aenum & ".EmployeeID AND ea" & aenum & ".RefType = 1 AND ea" & aenum & ".AssignmentType = " & aenum & ") ON ea" & aenum & ".RefID = c.ClientID"
                                    End If
                                    If list_of_tables_Vendor.Contains("e" & aenum) Then
                                        vnd_query += " LEFT JOIN (Employees e" & aenum & " INNER JOIN EmployeeAssignments ea" & aenum & " ON e" & aenum & ".EmployeeID = ea" & aenum & ".EmployeeID AND ea" & aenum & ".RefType = 1 AND ea" & aenum & ".AssignmentType = " & aenum & ") ON ea" & aenum & ".RefID = c.ClientID"
                                    End If
                                Next


                                ' Adds one LEFT JOIN per distinct budget parameter, aliased by its
                                ' bracketed name. The bracket doubling is undone to look the
                                ' parameter up by name, so [A]]B] looks up A]B. These joins go
                                ' only into the contact query.
                                If listBudgetParams.Count > 0 And bContacts Then

                                    For Each param As String In listBudgetParams
                                        cont_query += " LEFT JOIN UnitBillingParameterDetails " & param & " ON " & param & ".UnitID = u.UnitID AND " & param & ".ParameterID = (SELECT ParameterID FROM UnitBillingParameters WHERE Parameter = " & sNull(param.Substring(1, param.Length - 2).Replace("]]", "]"), 1, True) & " AND IsDeleted = 0)"

                                    Next

                                End If

                                ' Each custom field type gathered so far gets a CFData join in the
                                ' contact query. The join is keyed on the client, unit, unit
                                ' account or contact ID according to TargetRefType, and its alias
                                ' is cfd plus the type ID, matching the Source set above.
                                If CFTypes.Count > 0 Then
                                    For Each cf As TemplateCFType In CFTypes
                                        Dim cfrefsrc As String = ""
                                        Select Case cf.TargetRefType
                                            Case AlmeVo.Enums.ObjectTypes.Client
                                                cfrefsrc = "c.ClientID"
                                            Case AlmeVo.Enums.ObjectTypes.unit
                                                cfrefsrc = "u.UnitID"
                                            Case AlmeVo.Enums.ObjectTypes.UnitAccount
                                                cfrefsrc = "ua.UnitAccountID"
                                            Case AlmeVo.Enums.ObjectTypes.Contact
                                                cfrefsrc = "cn.ContactID"
                                        End Select
                                        cont_query &= " LEFT JOIN CFData cfd" & cf.ID & " ON " & cfrefsrc & " = cfd" & cf.ID & ".RefID AND cfd" & cf.ID & ".RefType = " & iNull(cf.TargetRefType, 1, True) & " AND cfd" & cf.ID & ".CFID = " & iNull(cf.ID, 1, True)
                                    Next
                                End If
                                ' The primary vendor contact is always joined, so vnc sources
                                ' resolve.
                                vnd_query += " LEFT JOIN VendorContacts vnc ON vn.VendorID = vnc.VendorID AND vnc.IsPrimary = 1 AND vnc.IsDeleted = 0"
                                ' Keyed by the Template instance; the WHERE pass reads the three
                                ' texts back through the same instance.
                                templateQueries(t) = New String() {cont_query, cc_query, vnd_query}
                                ' A template reaches templates only after its queries are built,
                                ' and the Exit For stops after the first row of T.
                                templates.Add(t)
                                Exit For
                            Next
                        End If
                    End If
                    ' recipientList always holds just the current recipient, which is attached to
                    ' the new or cached template.
                    For Each r As PrintRecipient In recipientList
                        currentTemplate.PrintRecipients.Add(r)
                    Next
                Next
                ' In the second pass, each template's recipients become one ID list per type.
                ' Contacts 12 and 40 give WHERE (cn.ContactID = 12 OR cn.ContactID = 40); the
                ' closing parenthesis is added when the query runs. Recipients of any other type
                ' are ignored.
                For Each t As Template In templates
                    Dim whereclc As String = ""
                    Dim whereclcc As String = ""
                    Dim whereclv As String = ""
                    Dim cont_querywhere As String
                    Dim cc_querywhere As String
                    Dim vnd_querywhere As String
                    For Each r As PrintRecipient In t.PrintRecipients
                        Select Case r.RecipientType
                            Case AlmeVo.Enums.ObjectTypes.Contact
                                If whereclc = "" Then
                                    whereclc = " WHERE (cn.ContactID = " & r.RecipientID
                                Else
                                    whereclc = whereclc & " OR cn.ContactID = " & r.RecipientID
                                End If
                            Case AlmeVo.Enums.ObjectTypes.ClientContact
                                If whereclcc = "" Then
                                    whereclcc = " WHERE (cc.ClientContactID = " & r.RecipientID
                                Else
                                    whereclcc = whereclcc & " OR cc.ClientContactID = " & r.RecipientID
                                End If
                            Case AlmeVo.Enums.ObjectTypes.Vendor
                                If whereclv = "" Then
                                    ' A vendor is kept when it has no client assignment or is
                                    ' assigned to a client. The first vendor recipient of this
                                    ' template limits that client to its ClientID when the ID is
                                    ' above 0; later vendor recipients only extend the VendorID
                                    ' list.
                                    whereclv = " WHERE (ISNULL(va.VendorID, 0) = 0 OR (va.RefType = 1 AND va.RefID = c.ClientID" & IIf(r.ClientID > 0, " AND c.ClientID = " & r.ClientID, "") & ")) AND (vn.VendorID = " & r.RecipientID
                                Else
                                    whereclv = whereclv & " OR vn.VendorID = " & r.RecipientID
                                End If
                        End Select
                    Next
                    t.PrintSQL = ""
                    cont_query = templateQueries(t)(0)
                    cc_query = templateQueries(t)(1)
                    vnd_query = templateQueries(t)(2)
                    ' Each query runs only when its type is enabled, its text exists and this
                    ' template has at least one recipient of that type. Any failure logs the full
                    ' SQL and ends the job with False.
                    If bContacts And cont_query <> "" And whereclc <> "" Then
                        cont_querywhere = cont_query & whereclc & ")"
                        If Not DT.SelectFillDataset(cont_querywhere, "Contacts", t.PrintData, strError) Then
                            Dim e As New PrintErrors
                            e.LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.PrepareErrorGeneral, strError, cont_querywhere, gUsr.RefID, DT)
                            Return False
                        End If
                    End If
                    If bClientContacts And cc_query <> "" And whereclcc <> "" Then
                        cc_querywhere = cc_query & whereclcc & ")"
                        If Not DT.SelectFillDataset(cc_querywhere, "ClientContacts", t.PrintData, strError) Then
                            Dim e As New PrintErrors
                            e.LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.PrepareErrorGeneral, strError, cc_querywhere, gUsr.RefID, DT)
                            Return False
                        End If
                    End If
                    If bVendors And vnd_query <> "" And whereclv <> "" Then
                        vnd_querywhere = vnd_query & whereclv & ")"
                        If Not DT.SelectFillDataset(vnd_querywhere, "Vendors", t.PrintData, strError) Then
                            Dim e As New PrintErrors
                            e.LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.PrepareErrorGeneral, strError, vnd_querywhere, gUsr.RefID, DT)
                            Return False
                        End If
                    End If
                Next
            Catch ex As Exception
                Dim e As New PrintErrors
                e.LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.PrepareErrorGeneral, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                Return False
            End Try
            ' Reached only after every template's queries have filled its PrintData.
            Return True
        Catch faultEx As Exception
            ' Reached only when the inner handler itself throws; the exception is recorded and
            ' rethrown.
            MethodTimeLogger.Fault(GetType(PrintEngine).GetMethod("PreparePrintJob_Miscellaneous", New System.Type() {GetType(List(Of PrintRecipient)), GetType(Boolean), GetType(Boolean), GetType(Boolean)}), faultEx)
            Throw
        Finally
            ' Runs on every exit, early returns included, and logs the elapsed milliseconds.
            methodStopwatch.Stop()
            MethodTimeLogger.Log(GetType(PrintEngine).GetMethod("PreparePrintJob_Miscellaneous", New System.Type() {GetType(List(Of PrintRecipient)), GetType(Boolean), GetType(Boolean), GetType(Boolean)}), methodStopwatch.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

#End Region

End Class
