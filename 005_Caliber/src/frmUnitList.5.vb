' Imports property and owner records from a Jet database file chosen by the user into units, owner
' accounts, contacts and their links for the current group, all inside one method of frmUnitList.
' A settings dialog opened first stays alive for the whole run, because its options steer ACH
' setups, web logins, previous owners and five flexible-column mappings on every row. The work
' runs as three ordered passes over one DataSet. The Properties pass saves units, refreshes the
' group's cached Units list and fills alUnitAccounts with one current owner account per property
' row. The Owners pass looks those accounts up to attach current owners and renters, and the
' optional previous-owner pass builds its own non-current accounts. Progress goes to fMain's
' status bar, and the UnitsImported event fires only after a complete run.
#Region " Imports "
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Drawing.Text
Imports System.Reflection
Imports DevExpress.XtraSpellChecker.Parser
Imports AlmeVo
Imports Serilog

#End Region

Partial Public Class frmUnitList
    Inherits Common_Objects.ToolboxBase

#Region " Methods "

    ''' <summary>
    ''' Imports TOPS units and contacts.
    ''' </summary>
    ''' <returns>True if successful.</returns>
    Private Function ImportTopsUnitsAndContacts() As Boolean
        ' The import runs as sequential passes: units with their owner accounts, then current
        ' owners and renters, then previous owners if that option is on. It returns False on
        ' cancel or when a unit or contact fails to save. Any exception is logged and rethrown.
        LoggingService.MethodTimeLogger.Enter(DirectCast(MethodInfo.GetCurrentMethod,
                                                         Reflection.MethodInfo),
                                              "Dashboard Toolboxes.Unit List", False)
        ' The stopwatch starts before the Try, so the Finally block can stop it on every exit,
        ' including the early returns and rethrown exceptions. Its elapsed milliseconds are logged
        ' there under the same category text that the Enter call above uses, so the two log
        ' entries of one run can be paired up.
        Dim MethodTime As Stopwatch = Stopwatch.StartNew()
        ' One Try covers both dialogs, the source connection and all three passes. Nothing in this
        ' method undoes rows written before an exception, so an import that stops partway leaves
        ' the units, accounts and contacts saved up to that row in place.
        Try
            ' sSql1 holds queries for the chosen source file, run through cmd1 and da1, while sSQL
            ' holds queries for the application's own tables, run through DT. Keep them apart,
            ' because the source queries use Jet syntax such as bracketed column names containing
            ' spaces and slashes.
            Dim sSql1 As String = ""
            ' alUnitAccounts carries data from one pass to the next. The unit pass adds one
            ' ListItem per property row, keyed on the unit's integer record number with the saved
            ' UnitAccount as its value. The owner pass then finds each owner's account here
            ' through GetUnitAccount rather than through a database query. The previous-owner pass
            ' clears it and refills it with its own accounts.
            Dim alUnitAccounts As New ArrayList
            Dim sSQL As String = ""
            ' Like every Boolean local in VB, this starts as False. Together with
            ' bIsMultiGroupPortfolio it decides whether the unit pass splits a group code off the
            ' front of each lot number.
            Dim bTopsHasGroupsAppended As Boolean

            ' Cancelling the file dialog returns False through the Else at the end. Cancelling the
            ' settings dialog returns before the cursor is changed.
            If ofd.ShowDialog() = DialogResult.OK Then

                ' The settings form has to stay alive for the whole import, because the passes
                ' below keep reading its check boxes and combo boxes after ShowDialog has
                ' returned. The Using block disposes it on every way out, including the early
                ' returns inside the loops and an exception.
                Using frmImportSettings As New frmTopsImportSettings(gCore.CurrentGroup.ClientID)
                    ' Only Cancel stops the import here. Any other dialog result continues with
                    ' the chosen settings.
                    If frmImportSettings.ShowDialog() = DialogResult.Cancel Then
                        Return False
                    End If

                    ' The wait cursor is set only after both dialogs are answered. Each later
                    ' Return False resets it together with the status bar, and the normal end of
                    ' the import does the same just before raising UnitsImported.
                    Cursor = Cursors.WaitCursor
                    Cursor.Show()

                    ' Jet 4.0 is a 32-bit-only OLE DB provider, so this connection only opens in a
                    ' 32-bit process. The file chosen in the dialog becomes the data source.
                    Using cnop1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" &
                                                     ofd.FileName & ";User Id=admin;Password=;"),
                          cmd1 As New OleDbCommand("", cnop1), da1 As New OleDbDataAdapter("", cnop1)
                        ' In multi-group mode ds1 first receives the client's Groups table. It is
                        ' then replaced by a fresh DataSet that holds the source tables.
                        Dim ds1 As New DataSet
                        ' sErr is handed to every lookup, insert, update and save as an error
                        ' buffer, and each call can overwrite it. It is shown to the user only
                        ' when a contact save leaves the contact without an ID.
                        Dim sErr As String = ""
                        ' iImportCount is the one-based position within the current pass, used for
                        ' both the status text and the percentage. It is reset to zero before the
                        ' owner pass and before the previous-owner pass.
                        Dim iImportCount As Integer = 0
                        ' iOwnershipID is the UnitBillingParameters ID under which each unit's
                        ' ownership share is written to UnitBillingParameterDetails in the unit
                        ' pass.
                        Dim iOwnershipID As Integer = 0
                        ' The two counts feed only the multi-group test below. They are taken
                        ' once, before any row is imported, so units and accounts saved during
                        ' this run don't change the mode halfway through.
                        Dim iUnitAccountCount As Integer = 0
                        Dim iUnitCount As Integer = 0
                        ' bIsMultiGroupPortfolio turns on the loading of the client's group list
                        ' and the extra lot-number and unit-number matching in the unit pass.
                        Dim bIsMultiGroupPortfolio As Boolean = False
                        ' alGroupList holds one ListItem per group of the client, with the group
                        ' code as its text and the GroupID as its value. It stays empty outside
                        ' multi-group mode, and it is passed to GetGroupCode and to every
                        ' GetGroupIDFromGroupCode call.
                        Dim alGroupList As New ArrayList
                        ' These four values are the shortest and longest trimmed group code and
                        ' the shortest and longest trimmed source lot number. All four stay 0
                        ' outside multi-group mode.
                        Dim iGroupNameMaxLength As Integer = 0
                        Dim iGroupNameMinLength As Integer = 0
                        Dim iGroupLotNumberMaxLength As Integer = 0
                        Dim iGroupLotNumberMinLength As Integer = 0
                        ' The three MailingMatrixID values are used only when a new holder contact
                        ' is linked, to turn on statements, compliance letters and delinquency
                        ' letters for that contact.
                        Dim iStatementMailStreamID As Integer = 0
                        Dim iCompMailSteamID As Integer = 0
                        Dim iDelqMailStreamID As Integer = 0

                        ' These IDs and counts are read once up front and shared by every imported row.
                        sSQL = "SELECT ParameterID FROM UnitBillingParameters WHERE Parameter = 'Ownership'"
                        ' The ownership parameter ID is looked up once and then reused for the
                        ' insert or update of every unit's share in the unit pass.
                        DT.SelectScalarInteger(sSQL, iOwnershipID, sErr)

                        ' Both counts cover only the current group's rows that are not
                        ' soft-deleted. The 1 form of iNull used here is the form this method uses
                        ' wherever a value is spliced into SQL text, while the 0 form is used for
                        ' values assigned to object properties.
                        sSQL = "SELECT COUNT(*) FROM UnitAccounts WHERE IsDeleted = 0 AND " &
                                        "GroupID = " & xNullFunctions.iNull(gCore.CurrentGroup.ID, 1, True)
                        DT.SelectScalarInteger(sSQL, iUnitAccountCount, sErr)

                        sSQL = "SELECT COUNT(*) FROM Units WHERE IsDeleted = 0 AND " &
                                    "GroupID = " & xNullFunctions.iNull(gCore.CurrentGroup.ID, 1, True)
                        DT.SelectScalarInteger(sSQL, iUnitCount, sErr)

                        sSQL = "SELECT MailingMatrixID FROM MailingMatrixItems " _
                             & "WHERE Correspondence = 'Statements'"
                        ' Each of the three mail streams is found by its Correspondence text
                        ' alone, so these texts must match the MailingMatrixItems rows exactly.
                        DT.SelectScalarInteger(sSQL, iStatementMailStreamID, sErr)

                        sSQL = "SELECT MailingMatrixID FROM MailingMatrixItems " _
                                & "WHERE Correspondence = 'Compliance Letters'"
                        DT.SelectScalarInteger(sSQL, iCompMailSteamID, sErr)

                        sSQL = "SELECT MailingMatrixID FROM MailingMatrixItems " _
                                & "WHERE Correspondence = 'Delinquency Letters'"
                        DT.SelectScalarInteger(sSQL, iDelqMailStreamID, sErr)

                        ' The portfolio counts as multi-group when the current group has units but no live
                        ' unit accounts. For example, 0 accounts and 40 units gives True, and 0 accounts
                        ' and 0 units gives False.
                        bIsMultiGroupPortfolio = iUnitAccountCount = 0 And iUnitCount > 0

                        ' Everything inside this block only prepares group data. Outside
                        ' multi-group mode the group list stays empty and the four length fields
                        ' keep their zero values.
                        If bIsMultiGroupPortfolio Then

                            'load all the groups so we can verify group name length later
                            sSQL = "SELECT GroupID, GroupCode FROM Groups WHERE ClientID = " _
                            & xNullFunctions.iNull(gCore.CurrentGroup.ClientID, 1, True)
                            ' The query filters by ClientID, so the list covers every group of the
                            ' client rather than only the current one.
                            DT.SelectFill(sSQL, "Groups", ds1, sErr)

                            ' Each group row adds one ListItem to alGroupList and then widens the
                            ' running minimum and maximum of the trimmed code length.
                            For Each drwTop As DataRow In ds1.Tables("Groups").Rows
                                alGroupList.Add(New Common_Objects.ListItem(xNullFunctions.sNull(drwTop("GroupCode"), 0, True),
                                                                 xNullFunctions.iNull(drwTop("GroupID"), 0, True)))
                                ' This tracks the shortest and longest trimmed group code. For example,
                                ' codes "A", "BB" and "CCC" give a minimum of 1 and a maximum of 3. A
                                ' value of 0 means nothing has been recorded yet.
                                If iGroupNameMaxLength = 0 Then
                                    iGroupNameMaxLength = xNullFunctions.sNull(drwTop("GroupCode"), 0, True).Trim.Length
                                Else
                                    iGroupNameMaxLength =
                                        Math.Max(iGroupNameMaxLength,
                                                 xNullFunctions.sNull(drwTop("GroupCode"), 0, True).Trim.Length)
                                End If
                                ' Because 0 also means "not set yet", a code that trims to nothing
                                ' resets the tracking. For example, codes of trimmed lengths 0, 2
                                ' and 1, in that order, end with a minimum of 1, not 0, and a
                                ' maximum of 2.
                                If iGroupNameMinLength = 0 Then
                                    iGroupNameMinLength = xNullFunctions.sNull(drwTop("GroupCode"), 0, True).Trim.Length
                                Else
                                    iGroupNameMinLength =
                                        Math.Min(iGroupNameMinLength,
                                                 xNullFunctions.sNull(drwTop("GroupCode"), 0, True).Trim.Length)
                                End If
                            Next

                            ' Source lot-number lengths are measured only when the client has at
                            ' least one group, and only then is the source connection opened here.
                            If alGroupList.Count > 0 Then

                                ' ExecuteScalar needs an open connection, so the connection is opened
                                ' here. DataAdapter.Fill below opens and closes a closed connection on its
                                ' own.
                                cnop1.Open()

                                ' Get Lot/Unit Number lengths so we can identify the group number
                                sSql1 = "SELECT Min(Len(Trim([Lot/Unit Num]))) FROM "
                                sSql1 += "Properties"
                                cmd1.CommandText = sSql1
                                ' With an empty Properties table, Min and Max return Null, which reads as
                                ' 0.
                                iGroupLotNumberMinLength =
                                    xNullFunctions.iNull(cmd1.ExecuteScalar(), 0, True)

                                sSql1 = "SELECT Max(Len(Trim([Lot/Unit Num]))) FROM "
                                sSql1 += "Properties"
                                cmd1.CommandText = sSql1
                                ' For example, lot numbers "7", "12" and "A123" give a minimum of
                                ' 1 and a maximum of 4. The minimum is what GetGroupCode receives
                                ' in the unit pass.
                                iGroupLotNumberMaxLength =
                                    xNullFunctions.iNull(cmd1.ExecuteScalar(), 0, True)

                                'now, figure if the group name is fixed length
                                If iGroupNameMaxLength - iGroupNameMinLength =
                                    iGroupLotNumberMaxLength - iGroupLotNumberMinLength Then

                                    'well, for now, assume if we made it this far, just always get the group identifier from the unit number

                                End If

                            End If
                        End If

                        ' A fresh DataSet drops the Groups table loaded above. The Properties, Owners and
                        ' PrevOwners tables all go into this one dataset.
                        ds1 = New DataSet
                        ' Every source column read later is taken by name from these rows. A
                        ' source file that lacks one of them, such as "Apt Num" or "Owner Ratio",
                        ' makes the DataRow indexer throw an ArgumentException, which the Catch
                        ' logs and rethrows.
                        sSql1 = "SELECT * FROM Properties"
                        da1.SelectCommand.CommandText = sSql1
                        ' The unit loop walks this copy of Properties. The previous-owner query
                        ' later joins the source's Properties table again on its own rather than
                        ' reusing this copy.
                        da1.Fill(ds1, "Properties")

                        ' sGroupCode is declared outside the row loop, so it keeps its value from
                        ' one row to the next and also into the owner pass, where it feeds the
                        ' contact lookup's group clause. A row that doesn't set it reuses the code
                        ' left by an earlier row.
                        Dim sGroupCode As String = ""

                        ' For every property row the loop resolves the group, finds an existing
                        ' unit or prepares a new one, saves it, writes its ownership share and
                        ' refreshes the cached Units list. It then saves an owner account and
                        ' queues it in alUnitAccounts for the owner pass.
                        For Each drw1 As DataRow In ds1.Tables("Properties").Rows

                            ' A fresh Unit object is built for every row, even when a matching
                            ' unit already exists. The UnitID set on it from the lookups below is
                            ' what ties it to a stored unit.
                            Dim unit As New Common_Objects.Unit
                            Dim iUnitIDToUpdate As Integer = 0
                            Dim bIsNewUnit As Boolean = False
                            Dim sFullLotnumber As String

                            ' The trimmed lot number is the value that later gets split, matched
                            ' against LotNumber and saved. Only the last unit-number fallback goes
                            ' back to the raw column.
                            sFullLotnumber = xNullFunctions.sNull(drw1("Lot/Unit Num"), 0, True).Trim
                            ' iGroupID starts at the current group. It changes only when a
                            ' fallback match finds a unit, and then it takes that unit's own
                            ' group.
                            Dim iGroupID As Integer = gCore.CurrentGroup.ID
                            Dim sPropertyUnitNumber = xNullFunctions.sNull(drw1("Apt Num"), 0, True).Trim

                            ' The counter rises before the status update, so the first row reads
                            ' "1 of N" and the last row reaches 100 percent.
                            iImportCount += 1

                            fMain.StatusText = "Importing Units (" &
                                iImportCount & " of " & ds1.Tables("Properties").Rows.Count & ")"
                            ' VB's "/" divides in floating point, so 3 of 8 rows gives 37.5. The loop body
                            ' never runs for an empty table, so the division never sees a zero count.
                            fMain.StatusBarValue = iImportCount * 100 / ds1.Tables("Properties").Rows.Count

                            ' Both flags must hold for a group code to be split off the lot
                            ' number. Otherwise sGroupCode keeps its previous value and the lot
                            ' number is used whole.
                            If bIsMultiGroupPortfolio And bTopsHasGroupsAppended Then

                                If sFullLotnumber.Trim <> "" Then
                                    ' The first character of the lot number is taken as the group code,
                                    ' and the rest is kept as the lot number.
                                    sGroupCode = sFullLotnumber.Trim.Substring(0, 1)
                                    ' For example, "B104" leaves "B" in sGroupCode and "104" as
                                    ' the lot number that is matched and saved.
                                    sFullLotnumber = sFullLotnumber.Trim.Substring(1)
                                Else
                                    ' GetGroupCode gets the lot number, the client's groups, the
                                    ' shortest source lot length and the longest group code
                                    ' length. The length of the code it returns is what gets cut
                                    ' off the front of the lot number.
                                    If alGroupList.Count > 0 Then
                                        sGroupCode = GetGroupCode(sFullLotnumber,
                                                          alGroupList,
                                                          iGroupLotNumberMinLength,
                                                          iGroupNameMaxLength)
                                        ' For example, a returned code "AB" turns "AB12" into
                                        ' "12", and an empty code leaves the lot number as it is.
                                        sFullLotnumber = sFullLotnumber.Trim.Substring(sGroupCode.Length)
                                    End If

                                End If

                            End If

                            ' The primary match is on the source record number, kept in ExternalKey.
                            ' Whatever GetGroupIDFromGroupCode returns is spliced straight after the
                            ' number, so it has to be either empty or start with its own AND clause.
                            sSQL = "SELECT UnitID FROM Units WHERE ExternalKey = " &
                                 xNullFunctions.iNull(drw1("Record Number"), 1, True) &
                                 GetGroupIDFromGroupCode(alGroupList,
                                                         sGroupCode,
                                                         gCore.CurrentGroup.ID) & " AND IsDeleted = 0"
                            ' A non-zero result here skips every fallback below. The unit is then
                            ' updated with iGroupID still set to the current group, because the
                            ' group lookup runs only after a fallback match.
                            DT.SelectScalarInteger(sSQL, iUnitIDToUpdate, sErr)
                            If bIsMultiGroupPortfolio And iUnitIDToUpdate = 0 Then
                                ' Match by lot number within the group only when the portfolio has units
                                ' but no unit accounts. This lets a first import attach to units that were
                                ' entered without a source record number.
                                sSQL = "SELECT UnitID FROM Units WHERE IsDeleted = 0 " &
                                            GetGroupIDFromGroupCode(alGroupList,
                                                                    sGroupCode,
                                                                    gCore.CurrentGroup.ID) &
                                            " AND LotNumber = " & xNullFunctions.sNull(sFullLotnumber, 1, True)
                                ' The lot number compared here is the one with any group code
                                ' already removed.
                                DT.SelectScalarInteger(sSQL, iUnitIDToUpdate, sErr)

                                If iUnitIDToUpdate = 0 Then
                                    ' This last fallback compares UnitNumber with the raw "Lot/Unit Num"
                                    ' column, not with the trimmed sFullLotnumber.
                                    sSQL = "SELECT UnitID FROM Units WHERE IsDeleted = 0 " &
                                                GetGroupIDFromGroupCode(alGroupList,
                                                                         sGroupCode,
                                                                         gCore.CurrentGroup.ID) &
                                                " AND UnitNumber = " & xNullFunctions.sNull(drw1("Lot/Unit Num"), 1, True)
                                    DT.SelectScalarInteger(sSQL, iUnitIDToUpdate, sErr)
                                End If

                                ' This runs only when one of the two fallbacks found a unit.
                                If iUnitIDToUpdate <> 0 Then
                                    sSQL = "SELECT GroupID FROM Units WHERE UnitID = " &
                                                xNullFunctions.iNull(iUnitIDToUpdate, 1, True)
                                    ' A matched unit keeps the group it already belongs to, so the save
                                    ' below doesn't move it into the current group.
                                    DT.SelectScalarInteger(sSQL, iGroupID, sErr)
                                End If

                            End If

                            ' bIsNewUnit is fixed only after all matching is done. It then decides
                            ' three things for this row: insert or update of the ownership share,
                            ' append or replace in the cached Units list, and a generated or
                            ' stored account number.
                            bIsNewUnit = iUnitIDToUpdate = 0
                            ' Later steps read unit.UnitID after Save, both for the ownership row
                            ' and for the owner account. They rely on Save leaving the stored
                            ' unit's ID on this object.
                            unit.UnitID = iUnitIDToUpdate
                            ' The same record number is kept twice, as text in ExternalKey and as an
                            ' integer in ExternalID. Later matching uses both forms.
                            unit.ExternalKey = xNullFunctions.sNull(drw1("Record Number"), 0, True)
                            ' ClientID always comes from the current group, even when GroupID
                            ' below is another group's ID taken from a matched unit.
                            unit.ClientID = gCore.CurrentGroup.ClientID
                            unit.GroupID = iGroupID
                            unit.ExternalID = xNullFunctions.iNull(drw1("Record Number"), 0, True)
                            ' LotNumber keeps the lot number without any group code.
                            unit.LotNumber = xNullFunctions.sNull(sFullLotnumber, 0, True)
                            unit.UnitNumber = xNullFunctions.sNull(sFullLotnumber, 0, True)
                            ' For example, a street number "N" and a street name "S" give "N S".
                            ' The current-owner pass compares the trimmed alternate mail address
                            ' with this combined value to decide whether a contact uses the unit's
                            ' address.
                            unit.Address1 = xNullFunctions.sNull(drw1("Street Address"), 0, True).Trim & " " &
                                            xNullFunctions.sNull(drw1("Street Name"), 0, True).Trim

                            ' This replaces the lot number assigned to UnitNumber a few lines up. After
                            ' this line UnitNumber holds the "Apt Num" value, while LotNumber keeps the
                            ' lot number.
                            unit.UnitNumber = sPropertyUnitNumber
                            ' City and State are also compared with the owners' alternate mail
                            ' fields, and they are copied onto a contact whose mailing address
                            ' counts as the unit's.
                            unit.City = xNullFunctions.sNull(drw1("City"), 0, True).Trim
                            unit.State = xNullFunctions.sNull(drw1("State"), 0, True).Trim
                            ' The zip code gets a dash and the extra four digits only when ProZip4 is
                            ' non-empty. For example, "AAAAA" with "BBBB" gives "AAAAA-BBBB", and with a
                            ' blank ProZip4 it stays "AAAAA".
                            unit.Zip = xNullFunctions.sNull(drw1("ProZip"), 0, True).Trim &
                                        IIf(xNullFunctions.sNull(drw1("ProZip4"), 0, True).Trim <> "",
                                            "-" & xNullFunctions.sNull(drw1("ProZip4"), 0, True).Trim, "")
                            unit.SQFT = xNullFunctions.iNull(drw1("ProsqFt"), 0, True)
                            ' Rows already saved stay saved when a later unit fails. The progress bar and
                            ' the cursor are reset here because this return skips the reset at the end.
                            If Not unit.Save(sErr) Then
                                fMain.StatusText = ""
                                fMain.StatusBarValue = 0
                                Cursor = Cursors.Default
                                Cursor.Show()
                                Return False
                            End If

                            ' The source stores the ownership share as an integer scaled by one billion.
                            ' For example, 250000000 becomes 0.25 and 1000000000 becomes 1. A null or
                            ' empty ratio reads as 0.
                            Dim dec As Decimal = xNullFunctions.decNull(drw1("Owner Ratio"), 0, True) / 1000000000

                            If bIsNewUnit Then

                                ' A new unit gets its ownership row inserted, while an existing unit has
                                ' the row updated in place. The unit ID used is the one on the unit after
                                ' the save above.
                                sSQL = "INSERT INTO UnitBillingParameterDetails " &
                                    "(ParameterID, UnitID, ParameterValue) VALUES (" &
                                    xNullFunctions.iNull(iOwnershipID, 1, True) & ", " &
                                    xNullFunctions.iNull(unit.UnitID, 1, True) & ", " &
                                    xNullFunctions.decNull(dec, 1, True) & ")"
                                DT.Insert(sSQL, sErr)

                            Else

                                sSQL = "UPDATE UnitBillingParameterDetails SET " &
                                    "ParameterValue = " &
                                    xNullFunctions.decNull(dec, 1, True) & " " &
                                    "WHERE ParameterID = " & xNullFunctions.iNull(iOwnershipID, 1, True) & " AND " &
                                    "UnitID = " & xNullFunctions.iNull(unit.UnitID, 1, True)
                                DT.Update(sSQL, sErr)

                            End If

                            ' The group's cached Units list must hold the object that was just saved. The
                            ' previous-owner pass finds units through this list with GetUnit, so an
                            ' existing entry is swapped out and a new unit is appended.
                            If Not bIsNewUnit Then
                                ' The cache is searched linearly for the matched unit's ID.
                                ' iUnitIdx stays -1 when the cache doesn't hold that unit, and
                                ' then the saved unit is simply appended.
                                Dim iUnitIdx As Integer = -1
                                For idx = 0 To gCore.CurrentGroup.Units.Count - 1
                                    If DirectCast((gCore.CurrentGroup.Units.Item(idx)),
                                              Common_Objects.Unit).UnitID = iUnitIDToUpdate Then
                                        iUnitIdx = idx
                                        Exit For
                                    End If
                                Next
                                If iUnitIdx >= 0 Then
                                    ' Removing the entry and then re-adding the unit moves it to
                                    ' the end of the list, so the cache's order changes on a
                                    ' re-import.
                                    gCore.CurrentGroup.Units.RemoveAt(iUnitIdx)
                                End If
                            End If
                            gCore.CurrentGroup.Units.Add(unit)

                            ' An owner account object is built for every property row, whether the
                            ' unit is new or matched. Its ID comes from the lookup below whenever
                            ' the current group already holds a live account with this record
                            ' number.
                            Dim ua As New Common_Objects.UnitAccount
                            With ua
                                ' .Unit points at the same object that was just placed in the
                                ' group's cache. The owner pass reaches the unit through this
                                ' account and the previous-owner pass reaches it through the
                                ' cache, so both change one shared object when they set Country or
                                ' ParcelNumber.
                                .Unit = unit
                                .UnitID = unit.UnitID
                                .ExternalKey = xNullFunctions.sNull(drw1("Record Number"), 0, True)
                                If bIsNewUnit Then
                                    ' Only new units get a generated account number. An existing unit
                                    ' keeps the number already stored on its live account in the current
                                    ' group.
                                    .AccountNumber = fMain.GenerateNewAccountNumber(unit.UnitID)
                                Else
                                    sSQL = "SELECT AccountNumber FROM " &
                                                "UnitAccounts WHERE GroupID = " &
                                                    xNullFunctions.iNull(gCore.CurrentGroup.ID, 1, True) &
                                                    " AND ExternalKey = " &
                                                    xNullFunctions.sNull(drw1("Record Number"), 1, True) &
                                                    " AND IsDeleted = 0"
                                    ' This lookup uses the current group's ID even when the unit
                                    ' was matched in another group through a fallback.
                                    DT.SelectScalarString(sSQL, .AccountNumber, sErr)
                                End If
                                .PriorAccountNumber =
                                    xNullFunctions.sNull(drw1("Account Num"), 0, True).Trim
                                sSQL = "SELECT UnitAccountID FROM " &
                                            "UnitAccounts WHERE GroupID = " &
                                            xNullFunctions.iNull(gCore.CurrentGroup.ID, 1, True) &
                                            " AND ExternalKey = " &
                                            xNullFunctions.sNull(drw1("Record Number"), 1, True) &
                                            " AND IsDeleted = 0"
                                ' This stays 0 when the unit has no live account with this record number
                                ' in the current group.
                                DT.SelectScalarInteger(sSQL, .ID, sErr)
                                ' Current-owner accounts are saved as owner accounts flagged
                                ' current, in the unit's group. Previous-owner accounts later use
                                ' the same account type but are flagged not current.
                                .AccountType = Common_Objects.UnitAccount.AccountTypes.A_Owner
                                .ClientID = unit.ClientID
                                .GroupID = unit.GroupID
                                .IsCurrent = True
                            End With

                            ' This save gives the account the ID that the owner pass later reads
                            ' for ACH setups, custom values and contact links.
                            ua.Save(sErr)

                            ' The list pairs each account with its unit's source record number so that the
                            ' owner passes can find it again.
                            Dim li As New Common_Objects.ListItem(ua.Unit.ExternalID, ua)
                            li.Tag = ""

                            alUnitAccounts.Add(li)

                        Next

                        ' Each pass restarts the counter so that its progress reads from 1.
                        iImportCount = 0

                        ' Rows with Person Type 'P' are previous owners and are handled in their own pass
                        ' after this one.
                        sSql1 = "SELECT * FROM Owners WHERE [Person Type] <> 'P'"
                        da1.SelectCommand.CommandText = sSql1
                        ' Fill adds the Owners table next to Properties in the same DataSet. The
                        ' Person Type filter runs inside Jet, so rows of every Person Type except
                        ' 'P' reach this loop.
                        da1.Fill(ds1, "Owners")

                        ' For every current owner or renter row, the loop builds a contact, finds
                        ' or saves it, and adds an optional second contact and ACH setup. It then
                        ' links new contacts to the account found for the row's record number and
                        ' Seq No.
                        For Each drwOwner As DataRow In ds1.Tables("Owners").Rows

                            ' A new Contact is built for every row with the application's
                            ' connection details and current user. The ContactID that the lookup
                            ' after the With block writes into it decides whether the row counts
                            ' as a new contact.
                            Dim cContact As New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
                            Dim uac As New Common_Objects.UnitAccountContact
                            ' CInt throws on an empty or non-numeric record number, and the Catch then
                            ' ends the import.
                            Dim cUnitAccount = GetUnitAccount(CInt(xNullFunctions.sNull(drwOwner("Record Number"), 0, True)),
                                                              xNullFunctions.sNull(drwOwner("Seq No"), 0, True),
                                                              alUnitAccounts)
                            ' The previous-owner pass tests GetUnitAccount's result for Nothing,
                            ' but this pass reads .Unit straight away. Every current owner row
                            ' therefore needs a matching property row in the source.
                            Dim cUnit As Common_Objects.Unit = cUnitAccount.Unit
                            ' The three second-owner values are read before the With block,
                            ' because the spouse check inside it may blank two of them. The
                            ' second-contact step after the save reads whatever is left.
                            Dim s2ndOwner2ndFirstName = xNullFunctions.sNull(drwOwner("2nd Owner First Name"), 0, True).Trim
                            '- when second name is more than one name, Tops puts the spouse in the second first name field
                            Dim s2ndOwnerSpouse = xNullFunctions.sNull(drwOwner("2nd Owner Spouse Name"), 0, True).Trim
                            Dim s2ndOwnerLastName = xNullFunctions.sNull(drwOwner("2nd Owner Last Name"), 0, True).Trim
                            ' A company gets only an entity name, and it never gets a second
                            ' contact.
                            Dim bIsCompany As Boolean = xNullFunctions.bNull(drwOwner("Is Company"), 0, True)

                            iImportCount += 1
                            fMain.StatusText = "Importing current owners and occupants (" &
                                iImportCount & " of " & ds1.Tables("Owners").Rows.Count & ")"
                            ' The percentage is again a floating-point division by the Owners row
                            ' count, which is at least one whenever this line runs.
                            fMain.StatusBarValue = iImportCount * 100 / ds1.Tables("Owners").Rows.Count
                            With cContact
                                ' Populate or default contact properties
                                If (xNullFunctions.sNull(drwOwner("Alt Mail Addr1"), 0, True).Trim = "" _
                                    Or xNullFunctions.sNull(drwOwner("Alt Mail Addr1"), 0, True).Trim = cUnit.Address1) _
                                    And (xNullFunctions.sNull(drwOwner("Alt Mail City"), 0, True).Trim = "" _
                                    Or xNullFunctions.sNull(drwOwner("Alt Mail City"), 0, True).Trim = cUnit.City) _
                                    And (xNullFunctions.sNull(drwOwner("Alt Mail State"), 0, True).Trim = "" _
                                    Or xNullFunctions.sNull(drwOwner("Alt Mail State"), 0, True).Trim = cUnit.State) Then
                                    ' Each alternate mail field must be blank or equal to the unit's value
                                    ' for the unit address to be used. Address2 and the zip code are not
                                    ' compared.
                                    .SameAsUnit = True
                                Else
                                    .SameAsUnit = False
                                End If

                                ' When SameAsUnit holds, the unit's address is copied, not the alternate
                                ' fields, so a partly filled alternate address is ignored.
                                .Address1 = IIf(.SameAsUnit, cUnit.Address1,
                                                xNullFunctions.sNull(drwOwner("Alt Mail Addr1"), 0, True).Trim)
                                .Address2 = IIf(.SameAsUnit, cUnit.Address2,
                                                xNullFunctions.sNull(drwOwner("Alt Mail Addr2"), 0, True).Trim)
                                .City = IIf(.SameAsUnit, cUnit.City,
                                            xNullFunctions.sNull(drwOwner("Alt Mail City"), 0, True).Trim)
                                .State = IIf(.SameAsUnit, cUnit.State,
                                             xNullFunctions.sNull(drwOwner("Alt Mail State"), 0, True).Trim)

                                ' The alternate zip follows the same rule as the unit zip: a dash
                                ' and the four extra digits are added only when Alt Zip4 is
                                ' non-empty.
                                .ZipCode = IIf(.SameAsUnit, cUnit.Zip,
                                                xNullFunctions.sNull(drwOwner("Alt Zip"), 0, True).Trim &
                                                IIf(xNullFunctions.sNull(drwOwner("Alt Zip4"), 0, True).Trim <> "",
                                                    "-" & xNullFunctions.sNull(drwOwner("Alt Zip4"), 0, True).Trim, ""))

                                ' A company keeps only the entity name, and the person-name fields stay
                                ' unset.
                                If bIsCompany Then
                                    .Entity = xNullFunctions.sNull(drwOwner("Name"), 0, True).Trim
                                    ' DisplayName equals the entity name, and that name is also
                                    ' given to any ACH definition and payment plan made for this
                                    ' contact.
                                    .DisplayName = .Entity
                                Else
                                    ' Person names go to FirstName1 and LastName1, and Entity is
                                    ' left unset.
                                    .FirstName1 = xNullFunctions.sNull(drwOwner("First Name"), 0, True).Trim
                                    .LastName1 = xNullFunctions.sNull(drwOwner("Last Name"), 0, True).Trim
                                    ' With a spouse, both people share the last name, and the display name
                                    ' is built as "F1 and F2 L". Without a spouse the source "Name" field
                                    ' is used as it is.
                                    If xNullFunctions.sNull(drwOwner("Spouse Name"), 0, True).Trim <> "" Then
                                        .FirstName2 = xNullFunctions.sNull(drwOwner("Spouse Name"), 0, True).Trim
                                        .LastName2 = xNullFunctions.sNull(drwOwner("Last Name"), 0, True).Trim
                                        .DisplayName = .FirstName1 & " and " &
                                                       .FirstName2 & " " & .LastName1
                                        ' When the second owner's name only repeats the spouse already
                                        ' stored on this contact, the second-owner fields are cleared so
                                        ' that no second contact is created for the same person.
                                        If .FirstName2 = s2ndOwner2ndFirstName And
                                               .LastName2 = s2ndOwnerLastName And s2ndOwnerSpouse = "" Then
                                            s2ndOwner2ndFirstName = ""
                                            s2ndOwnerLastName = ""
                                        End If
                                    Else
                                        ' Without a spouse only FirstName1 and LastName1 are split
                                        ' out, while the display name keeps the source's full Name
                                        ' text.
                                        .DisplayName = xNullFunctions.sNull(drwOwner("Name"), 0, True).Trim
                                    End If
                                End If

                                ' Each non-empty phone column becomes one phone of a fixed type. "Addl
                                ' Phone" is stored as a Cell number.
                                If xNullFunctions.sNull(drwOwner("Home Phone"), 0, True).Trim <> "" Then
                                    ' ParsePhoneNumber receives the trimmed text together with the
                                    ' phone's AreaCode, Number and Extension to fill.
                                    ' GetPhoneTypeID then sets the phone's type and type name from
                                    ' the fixed label.
                                    Dim newphone As New CommonClasses.Phone
                                    ParsePhoneNumber(xNullFunctions.sNull(drwOwner("Home Phone"), 0, True).Trim,
                                                     newphone.AreaCode,
                                                     newphone.Number, newphone.Extension)
                                    GetPhoneTypeID("Home", newphone.PhoneType, newphone.PhoneTypeName)
                                    newphone.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                                    ' Contact is the same reference type the custom-field code below uses for "
                                    ' (contact)" targets.
                                    newphone.RefType = AlmeVo.Enums.ObjectTypes.Contact
                                    ' The contact ID is read here, before the contact lookup and
                                    ' save that follow the With block. It is therefore the ID the
                                    ' new Contact object holds at this point.
                                    newphone.RefID = .ContactID
                                    newphone.State = AlmeVo.Enums.ObjectStates.[New]
                                    .Phones.Add(newphone)
                                End If
                                If xNullFunctions.sNull(drwOwner("Work Phone"), 0, True).Trim <> "" Then
                                    Dim newphone As New CommonClasses.Phone
                                    ParsePhoneNumber(xNullFunctions.sNull(drwOwner("Work Phone"), 0, True).Trim,
                                                     newphone.AreaCode,
                                                     newphone.Number, newphone.Extension)
                                    GetPhoneTypeID("Work", newphone.PhoneType, newphone.PhoneTypeName)
                                    newphone.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                                    newphone.RefType = AlmeVo.Enums.ObjectTypes.Contact
                                    newphone.RefID = .ContactID
                                    newphone.State = AlmeVo.Enums.ObjectStates.[New]
                                    .Phones.Add(newphone)
                                End If
                                If xNullFunctions.sNull(drwOwner("Addl Phone"), 0, True).Trim <> "" Then
                                    Dim newphone As New CommonClasses.Phone
                                    ParsePhoneNumber(xNullFunctions.sNull(drwOwner("Addl Phone"), 0, True).Trim,
                                                     newphone.AreaCode,
                                                     newphone.Number, newphone.Extension)
                                    GetPhoneTypeID("Cell", newphone.PhoneType, newphone.PhoneTypeName)
                                    newphone.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                                    newphone.RefType = AlmeVo.Enums.ObjectTypes.Contact
                                    newphone.RefID = .ContactID
                                    newphone.State = AlmeVo.Enums.ObjectStates.[New]
                                    .Phones.Add(newphone)
                                End If
                                If xNullFunctions.sNull(drwOwner("PersFaxNo"), 0, True).Trim <> "" Then
                                    Dim newphone As New CommonClasses.Phone
                                    ParsePhoneNumber(xNullFunctions.sNull(drwOwner("PersFaxNo"), 0, True).Trim,
                                                     newphone.AreaCode,
                                                     newphone.Number, newphone.Extension)
                                    GetPhoneTypeID("Fax", newphone.PhoneType, newphone.PhoneTypeName)
                                    newphone.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                                    newphone.RefType = AlmeVo.Enums.ObjectTypes.Contact
                                    newphone.RefID = .ContactID
                                    newphone.State = AlmeVo.Enums.ObjectStates.[New]
                                    .Phones.Add(newphone)
                                End If

                                If xNullFunctions.sNull(drwOwner("PersemailAddr"), 0, True).Trim <> "" Then
                                    Dim newemail As New CommonClasses.EmailAddress
                                    ' The address is trimmed, and at most one email per row is
                                    ' added, marked for use in the mailing matrix.
                                    newemail.Email = xNullFunctions.sNull(drwOwner("PersemailAddr"), 0, True).Trim
                                    newemail.EmailType = 0
                                    newemail.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                                    newemail.RefType = AlmeVo.Enums.ObjectTypes.Contact
                                    newemail.RefID = .ContactID
                                    newemail.State = AlmeVo.Enums.ObjectStates.[New]
                                    newemail.UseInMailMatrix = True
                                    .EmailAddresses.Add(newemail)
                                End If

                                ' Both checks must pass before the settlement date is read: the
                                ' column's text must be non-empty and its integer value must be
                                ' non-zero.
                                If xNullFunctions.sNull(drwOwner("PersSettlDat"), 0, True) <> "" And
                                            xNullFunctions.iNull(drwOwner("PersSettlDat"), 0, True) <> 0 Then
                                    Dim sDate As String =
                                        xNullFunctions.sNull(drwOwner("PersSettlDat"), 0, True).Trim
                                    ' An all-zero settlement date takes today's date rather than going to
                                    ' CDate.
                                    If sDate = "000000" Then
                                        ' Today gives the date with no time of day.
                                        .dtStart = Today
                                    Else
                                        ' The source holds six digits in YYMMDD order, and they are
                                        ' parsed with that fixed pattern whatever the machine's culture.
                                        ' A value that doesn't parse leaves the start date unset.
                                        Dim dtSettl As Date
                                        If Date.TryParseExact(sDate, "yyMMdd", CultureInfo.InvariantCulture,
                                                              DateTimeStyles.None, dtSettl) Then
                                            .dtStart = dtSettl
                                        End If
                                    End If
                                    ' For a holder the start date also goes onto the unit account, which
                                    ' is saved at once. For a renter it marks the contact as a renter from
                                    ' that date.
                                    If xNullFunctions.sNull(drwOwner("Person Type"), 0, True) = "H" Then
                                        ' This account object comes from alUnitAccounts. It is
                                        ' saved straight away, apart from the contact save that
                                        ' comes later.
                                        cUnitAccount.StartDate = .dtStart
                                        cUnitAccount.Save(sErr)
                                    ElseIf xNullFunctions.sNull(drwOwner("Person Type"), 0, True) = "R" Then
                                        ' Renter and RentalStartDate are set only when a
                                        ' settlement date is present. A renter row without one
                                        ' gets no renter flag on the contact, yet it is still
                                        ' linked as a renter further down.
                                        .Renter = True
                                        .RentalStartDate = .dtStart
                                    End If
                                End If

                                If xNullFunctions.sNull(drwOwner("PersLeaseDat"), 0, True) <> "" And
                                                xNullFunctions.iNull(drwOwner("PersLeaseDat"), 0, True) <> 0 Then
                                    Dim sDate As String =
                                        xNullFunctions.sNull(drwOwner("PersLeaseDat"), 0, True).Trim
                                    ' The six digits are rearranged from YYMMDD into MM/DD/YY and
                                    ' handed to CDate, which reads them with the current culture.
                                    ' A string CDate can't read throws InvalidCastException, and
                                    ' fewer than six characters make Substring throw first. Either
                                    ' way the Catch ends the import.
                                    .dtEnd = CDate(sDate.Substring(2, 2) & "/" &
                                                    sDate.Substring(4, 2) & "/" & sDate.Substring(0, 2))
                                    ' Every contact gets the lease date as dtEnd, but only renters also
                                    ' get a rental end date.
                                    If xNullFunctions.sNull(drwOwner("Person Type"), 0, True) = "R" Then
                                        .RentalEndDate = .dtEnd
                                    End If
                                End If

                                ' This key is what the existing-contact lookup below matches on during a
                                ' re-import.
                                .ExternalKey = xNullFunctions.sNull(drwOwner("Unique ID"), 0, True).Trim

                                ' The five PersFlex blocks are identical except for the column and combo
                                ' they read, and they must stay in step with one another and with the
                                ' previous-owner copies below. The Value of the chosen item picks the
                                ' target category, and its Text picks the field.
                                If frmImportSettings.chkPersFlex1.Checked Then

                                    ' Value selects the kind of target and Text selects the field.
                                    ' The values "units" and "unitaccounts" share one Select Case,
                                    ' so a Text other than the four cases listed leaves the flex
                                    ' value unused.
                                    If CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem).Value = "units" Or _
                                        CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem).Value = "unitaccounts" Then

                                        Select Case CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem).Text

                                            Case "Country"
                                                ' cUnit is shared by every owner row of the same
                                                ' record. A later row that maps the same flex column
                                                ' to Country replaces this value and saves again, so
                                                ' the last owner row of a record wins.
                                                cUnit.Country =
                                                    xNullFunctions.sNull(drwOwner("PersFlex1"), 0, True).Trim
                                                ' Each flex value saves its target right away, so several
                                                ' flex columns mapped to the same record cause several
                                                ' saves.
                                                cUnit.Save(sErr)

                                            Case "ParcelNumber"
                                                cUnit.ParcelNumber =
                                                    xNullFunctions.sNull(drwOwner("PersFlex1"), 0, True).Trim
                                                cUnit.Save(sErr)

                                            Case "OfficialDeedNames"
                                                ' OfficialDeedNames and SecurityCode go onto the
                                                ' current owner account found for this row, and that
                                                ' account is saved at once.
                                                cUnitAccount.OfficialDeedNames =
                                                    xNullFunctions.sNull(drwOwner("PersFlex1"), 0, True).Trim
                                                cUnitAccount.Save(sErr)
                                            Case "SecurityCode"
                                                cUnitAccount.SecurityCode =
                                                    xNullFunctions.sNull(drwOwner("PersFlex1"), 0, True).Trim
                                                cUnitAccount.Save(sErr)

                                        End Select

                                    ElseIf CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem).Value = "custom" Then

                                        Dim li As Common_Objects.ListItem = CType(frmImportSettings.cbo1.SelectedItem,
                                                                                  Common_Objects.ListItem)
                                        ' For "custom" items the list item's Tag carries the custom field
                                        ' ID. A missing or non-numeric Tag reads as 0.
                                        Dim iCustFldID As Integer = xNullFunctions.iNull(li.Tag, 0, True)
                                        Dim iRefid As Integer = 0
                                        Dim iReftype As Integer = 0
                                        Dim iCFDataID As Integer = 0
                                        ' The suffix on the list item's text chooses which record the
                                        ' custom value belongs to. " (unit)" gives reference type 3, "
                                        ' (owner acct)" gives 13 and " (contact)" gives 24.
                                        If li.Text.EndsWith(" (unit)") Then
                                            ' The unit and account IDs come from objects saved in
                                            ' the unit pass. The contact target reads the
                                            ' ContactID as it stands before this row's contact
                                            ' lookup and save.
                                            iRefid = cUnit.UnitID
                                            iReftype = 3
                                        ElseIf li.Text.EndsWith(" (owner acct)") Then
                                            iRefid = cUnitAccount.ID
                                            iReftype = 13
                                        ElseIf li.Text.EndsWith(" (contact)") Then
                                            iRefid = cContact.ContactID
                                            iReftype = 24
                                        End If
                                        ' A zero ID means the chosen target record has no ID yet, and in
                                        ' that case the value is not stored. A label with none of the
                                        ' three suffixes also leaves the ID at zero.
                                        If iRefid > 0 Then
                                            ' This is an upsert keyed on RefID, RefType and CFID. There is
                                            ' at most one value per record and field from this import, and
                                            ' a re-import overwrites it.
                                            sSQL = "SELECT ID FROM CFData WHERE RefID = " &
                                                xNullFunctions.iNull(iRefid, 1, True) & " AND RefType = " &
                                                xNullFunctions.iNull(iReftype, 1, True) & " AND CFID = " &
                                                xNullFunctions.iNull(iCustFldID, 1, True)
                                            ' iCFDataID starts at 0 inside this block for every
                                            ' row, so a CFData row that isn't found leads to the
                                            ' insert branch.
                                            DT.SelectScalarInteger(sSQL, iCFDataID, sErr)
                                            If iCFDataID = 0 Then
                                                ' The trimmed flex value is spliced in through the 1
                                                ' form of sNull, as every text value in this
                                                ' method's SQL is.
                                                sSQL = "INSERT INTO CFData (RefID, RefType, " _
                                                    & "CFID, CFValue) VALUES (" &
                                                        xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                        xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                        xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                        xNullFunctions.sNull(xNullFunctions.sNull(drwOwner(
                                                        "PersFlex1"), 0, True).Trim, 1, True) & ")"
                                                DT.Insert(sSQL, sErr)
                                            Else
                                                ' The key columns are rewritten with the same values they
                                                ' were matched on. Only CFValue actually changes.
                                                sSQL = "UPDATE CFData SET RefID = " &
                                                        xNullFunctions.iNull(iRefid, 1, True) & ", " _
                                                        & "RefType = " &
                                                        xNullFunctions.iNull(iReftype, 1, True) & ", " _
                                                        & "CFID = " &
                                                        xNullFunctions.iNull(iCustFldID, 1, True) & ", " _
                                                        & "CFValue = " &
                                                        xNullFunctions.sNull(xNullFunctions.sNull(drwOwner(
                                                        "PersFlex1"), 0, True).Trim, 1, True) & " WHERE " _
                                                    & "ID = " &
                                                            xNullFunctions.iNull(iCFDataID, 1, True)
                                                DT.Update(sSQL, sErr)
                                            End If
                                        End If
                                    ElseIf CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem).Value = "newcustom" Then
                                    End If
                                End If

                                ' The flex blocks run in order 1 to 5 for every row. If two flex
                                ' columns are mapped to the same target, the higher-numbered
                                ' column's value is the one left once the row is done.
                                If frmImportSettings.chkPersFlex2.Checked Then

                                    If CType(frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem).Value = "units" Or
                                        CType(frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem).Value = "unitaccounts" Then

                                        Select Case CType(frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem).Text

                                            Case "Country"
                                                cUnit.Country = xNullFunctions.sNull(
                                                    drwOwner("PersFlex2"), 0, True).Trim
                                                cUnit.Save(sErr)

                                            Case "ParcelNumber"
                                                cUnit.ParcelNumber = xNullFunctions.sNull(
                                                    drwOwner("PersFlex2"), 0, True).Trim
                                                cUnit.Save(sErr)

                                            Case "OfficialDeedNames"
                                                cUnitAccount.OfficialDeedNames = xNullFunctions.sNull(
                                                    drwOwner("PersFlex2"), 0, True).Trim
                                                cUnitAccount.Save(sErr)
                                            Case "SecurityCode"
                                                cUnitAccount.SecurityCode = xNullFunctions.sNull(
                                                    drwOwner("PersFlex2"), 0, True).Trim
                                                cUnitAccount.Save(sErr)

                                        End Select
                                    ElseIf CType(frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem).Value = "custom" Then
                                        Dim li As Common_Objects.ListItem = CType(
                                            frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem)
                                        Dim iCustFldID As Integer = xNullFunctions.iNull(li.Tag, 0, True)
                                        Dim iRefid As Integer = 0
                                        Dim iReftype As Integer = 0
                                        Dim iCFDataID As Integer = 0
                                        If li.Text.EndsWith(" (unit)") Then
                                            iRefid = cUnit.UnitID
                                            iReftype = 3
                                        ElseIf li.Text.EndsWith(" (owner acct)") Then
                                            iRefid = cUnitAccount.ID
                                            iReftype = 13
                                        ElseIf li.Text.EndsWith(" (contact)") Then
                                            iRefid = cContact.ContactID
                                            iReftype = 24
                                        End If
                                        ' With several owner rows for one record, each row upserts
                                        ' the same unit or account value in turn, so the last row
                                        ' processed for that record decides what stays stored.
                                        If iRefid > 0 Then
                                            sSQL = "SELECT ID FROM CFData WHERE RefID = " & xNullFunctions.iNull(iRefid, 1, True) & " AND " &
                                                        "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & " AND CFID = " &
                                                        xNullFunctions.iNull(iCustFldID, 1, True)
                                            DT.SelectScalarInteger(sSQL, iCFDataID, sErr)
                                            If iCFDataID = 0 Then
                                                sSQL = "INSERT INTO CFData (RefID, RefType, CFID, CFValue) " &
                                                    "VALUES (" & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                xNullFunctions.sNull(xNullFunctions.sNull(drwOwner("PersFlex2"), 0, True).Trim, 1, True) & ")"
                                                DT.Insert(sSQL, sErr)
                                            Else
                                                sSQL = "UPDATE CFData SET RefID = " & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                         "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                         "CFID = " & xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                         "CFValue = " & xNullFunctions.sNull(xNullFunctions.sNull(drwOwner("PersFlex2"), 0, True).Trim, 1, True) & " WHERE " &
                                                         "ID = " & xNullFunctions.iNull(iCFDataID, 1, True)
                                                DT.Update(sSQL, sErr)
                                            End If
                                        End If
                                    ElseIf CType(frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem).Value = "newcustom" Then
                                    End If
                                End If

                                If frmImportSettings.chkPersFlex3.Checked Then

                                    If CType(frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem).Value = "units" Or _
                                                                    CType(frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem).Value = "unitaccounts" Then

                                        ' The Text comparison follows the project's Option Compare
                                        ' setting, which is Binary by default, so the case labels
                                        ' must match the combo texts exactly, letter case
                                        ' included.
                                        Select Case CType(frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem).Text

                                            Case "Country"
                                                cUnit.Country = xNullFunctions.sNull(
                                                                    drwOwner("PersFlex3"), 0, True).Trim
                                                cUnit.Save(sErr)

                                            Case "ParcelNumber"
                                                cUnit.ParcelNumber = xNullFunctions.sNull(
                                                                    drwOwner("PersFlex3"), 0, True).Trim
                                                cUnit.Save(sErr)

                                            Case "OfficialDeedNames"
                                                cUnitAccount.OfficialDeedNames = xNullFunctions.sNull(
                                                                    drwOwner("PersFlex3"), 0, True).Trim
                                                cUnitAccount.Save(sErr)
                                            Case "SecurityCode"
                                                cUnitAccount.SecurityCode = xNullFunctions.sNull(
                                                                drwOwner("PersFlex3"), 0, True).Trim
                                                cUnitAccount.Save(sErr)

                                        End Select

                                    ElseIf CType(frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem).Value = "custom" Then

                                        Dim li As Common_Objects.ListItem = CType(
                                            frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem)
                                        Dim iCustFldID As Integer = xNullFunctions.iNull(li.Tag, 0, True)
                                        Dim iRefid As Integer = 0
                                        Dim iReftype As Integer = 0
                                        Dim iCFDataID As Integer = 0
                                        If li.Text.EndsWith(" (unit)") Then
                                            iRefid = cUnit.UnitID
                                            iReftype = 3
                                        ElseIf li.Text.EndsWith(" (owner acct)") Then
                                            iRefid = cUnitAccount.ID
                                            iReftype = 13
                                        ElseIf li.Text.EndsWith(" (contact)") Then
                                            iRefid = cContact.ContactID
                                            iReftype = 24
                                        End If
                                        If iRefid > 0 Then
                                            sSQL = "SELECT ID FROM CFData WHERE RefID = " & xNullFunctions.iNull(iRefid, 1, True) & " AND " &
                                                        "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & " AND CFID = " &
                                                        xNullFunctions.iNull(iCustFldID, 1, True)
                                            DT.SelectScalarInteger(sSQL, iCFDataID, sErr)
                                            If iCFDataID = 0 Then
                                                sSQL = "INSERT INTO CFData (RefID, RefType, CFID, CFValue) " &
                                                    "VALUES (" & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                xNullFunctions.sNull(xNullFunctions.sNull(drwOwner("PersFlex3"), 0, True).Trim, 1, True) & ")"
                                                DT.Insert(sSQL, sErr)
                                            Else
                                                sSQL = "UPDATE CFData SET RefID = " & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                         "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                         "CFID = " & xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                         "CFValue = " & xNullFunctions.sNull(xNullFunctions.sNull(drwOwner("PersFlex3"), 0, True).Trim, 1, True) & " WHERE " &
                                                         "ID = " & xNullFunctions.iNull(iCFDataID, 1, True)
                                                DT.Update(sSQL, sErr)
                                            End If
                                        End If
                                    ElseIf CType(frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem).Value = "newcustom" Then
                                    End If
                                End If

                                If frmImportSettings.chkPersFlex4.Checked Then

                                    If CType(frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem).Value = "units" Or _
                                                                    CType(frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem).Value = "unitaccounts" Then

                                        Select Case CType(frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem).Text

                                            Case "Country"
                                                cUnit.Country = xNullFunctions.sNull(
                                                                    drwOwner("PersFlex4"), 0, True).Trim
                                                cUnit.Save(sErr)

                                            Case "ParcelNumber"
                                                cUnit.ParcelNumber = xNullFunctions.sNull(
                                                                    drwOwner("PersFlex4"), 0, True).Trim
                                                cUnit.Save(sErr)

                                            Case "OfficialDeedNames"
                                                cUnitAccount.OfficialDeedNames = xNullFunctions.sNull(
                                                                    drwOwner("PersFlex4"), 0, True).Trim
                                                cUnitAccount.Save(sErr)
                                            Case "SecurityCode"
                                                cUnitAccount.SecurityCode = xNullFunctions.sNull(
                                                                drwOwner("PersFlex4"), 0, True).Trim
                                                cUnitAccount.Save(sErr)

                                        End Select

                                    ElseIf CType(frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem).Value = "custom" Then

                                        Dim li As Common_Objects.ListItem = CType(
                                            frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem)
                                        Dim iCustFldID As Integer = xNullFunctions.iNull(li.Tag, 0, True)
                                        Dim iRefid As Integer = 0
                                        Dim iReftype As Integer = 0
                                        Dim iCFDataID As Integer = 0
                                        If li.Text.EndsWith(" (unit)") Then
                                            iRefid = cUnit.UnitID
                                            iReftype = 3
                                        ElseIf li.Text.EndsWith(" (owner acct)") Then
                                            iRefid = cUnitAccount.ID
                                            iReftype = 13
                                        ElseIf li.Text.EndsWith(" (contact)") Then
                                            iRefid = cContact.ContactID
                                            iReftype = 24
                                        End If
                                        If iRefid > 0 Then
                                            sSQL = "SELECT ID FROM CFData WHERE RefID = " & xNullFunctions.iNull(iRefid, 1, True) & " AND " &
                                                        "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & " AND CFID = " &
                                                        xNullFunctions.iNull(iCustFldID, 1, True)
                                            DT.SelectScalarInteger(sSQL, iCFDataID, sErr)
                                            If iCFDataID = 0 Then
                                                sSQL = "INSERT INTO CFData (RefID, RefType, CFID, CFValue) " &
                                                    "VALUES (" & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                xNullFunctions.sNull(xNullFunctions.sNull(drwOwner("PersFlex4"), 0, True).Trim, 1, True) & ")"
                                                DT.Insert(sSQL, sErr)
                                            Else
                                                sSQL = "UPDATE CFData SET RefID = " & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                         "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                         "CFID = " & xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                         "CFValue = " & xNullFunctions.sNull(xNullFunctions.sNull(drwOwner("PersFlex4"), 0, True).Trim, 1, True) & " WHERE " &
                                                         "ID = " & xNullFunctions.iNull(iCFDataID, 1, True)
                                                DT.Update(sSQL, sErr)
                                            End If
                                        End If
                                    ElseIf CType(frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem).Value = "newcustom" Then
                                    End If
                                End If

                                If frmImportSettings.chkPersFlex5.Checked Then

                                    If CType(frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem).Value = "units" Or _
                                        CType(frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem).Value = "unitaccounts" Then

                                        Select Case CType(frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem).Text

                                            Case "Country"
                                                cUnit.Country = xNullFunctions.sNull(
                                                                    drwOwner("PersFlex5"), 0, True).Trim
                                                cUnit.Save(sErr)

                                            Case "ParcelNumber"
                                                cUnit.ParcelNumber = xNullFunctions.sNull(
                                                                    drwOwner("PersFlex5"), 0, True).Trim
                                                cUnit.Save(sErr)

                                            Case "OfficialDeedNames"
                                                cUnitAccount.OfficialDeedNames = xNullFunctions.sNull(
                                                                    drwOwner("PersFlex5"), 0, True).Trim
                                                cUnitAccount.Save(sErr)
                                            Case "SecurityCode"
                                                cUnitAccount.SecurityCode = xNullFunctions.sNull(
                                                                    drwOwner("PersFlex5"), 0, True).Trim
                                                cUnitAccount.Save(sErr)

                                        End Select

                                    ElseIf CType(frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem).Value = "custom" Then

                                        Dim li As Common_Objects.ListItem = CType(
                                            frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem)
                                        Dim iCustFldID As Integer = xNullFunctions.iNull(li.Tag, 0, True)
                                        Dim iRefid As Integer = 0
                                        Dim iReftype As Integer = 0
                                        Dim iCFDataID As Integer = 0
                                        If li.Text.EndsWith(" (unit)") Then
                                            iRefid = cUnit.UnitID
                                            iReftype = 3
                                        ElseIf li.Text.EndsWith(" (owner acct)") Then
                                            iRefid = cUnitAccount.ID
                                            iReftype = 13
                                        ElseIf li.Text.EndsWith(" (contact)") Then
                                            iRefid = cContact.ContactID
                                            iReftype = 24
                                        End If
                                        If iRefid > 0 Then
                                            sSQL = "SELECT ID FROM CFData WHERE RefID = " & xNullFunctions.iNull(iRefid, 1, True) & " AND " &
                                                        "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & " AND CFID = " &
                                                        xNullFunctions.iNull(iCustFldID, 1, True)
                                            DT.SelectScalarInteger(sSQL, iCFDataID, sErr)
                                            If iCFDataID = 0 Then
                                                sSQL = "INSERT INTO CFData (RefID, RefType, CFID, CFValue) " &
                                                    "VALUES (" & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                xNullFunctions.sNull(xNullFunctions.sNull(drwOwner("PersFlex5"), 0, True).Trim, 1, True) & ")"
                                                DT.Insert(sSQL, sErr)
                                            Else
                                                sSQL = "UPDATE CFData SET RefID = " & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                         "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                         "CFID = " & xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                         "CFValue = " & xNullFunctions.sNull(xNullFunctions.sNull(drwOwner("PersFlex5"), 0, True).Trim, 1, True) & " WHERE " &
                                                         "ID = " & xNullFunctions.iNull(iCFDataID, 1, True)
                                                DT.Update(sSQL, sErr)
                                            End If
                                        End If
                                    ElseIf CType(frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem).Value = "newcustom" Then
                                    End If
                                End If

                                ' Web login values are copied only when the Web option is on.
                                ' Otherwise Username1 and Password1 keep whatever a new Contact
                                ' object starts with.
                                If frmImportSettings.chkWeb.Checked Then
                                    .Username1 = xNullFunctions.sNull(
                                        drwOwner("UserName"), 0, True).Trim
                                    ' The user name is trimmed but the password is taken exactly as
                                    ' stored.
                                    .Password1 = xNullFunctions.sNull(drwOwner("PassWord"), 0, True)
                                End If
                            End With

                            Dim bIsNewContact As Boolean = False

                            ' An existing contact is matched by its source Unique ID among contacts linked
                            ' to live unit accounts of this client. The group clause from
                            ' GetGroupIDFromGroupCode follows the ClientID directly, so it must begin with
                            ' its own AND or be empty.
                            sSQL = "SELECT c.ContactID FROM Contacts c INNER JOIN " &
                                        "LinkContactToUnitAccount l ON " &
                                        "c.ContactID = l.ContactID INNER JOIN " &
                                        "UnitAccounts ua ON " &
                                        "l.UnitAccountID = ua.UnitAccountID " &
                                        "WHERE ua.ClientID = " &
                                    xNullFunctions.iNull(gCore.CurrentGroup.ClientID, 1, True) & GetGroupIDFromGroupCode(alGroupList,
                                                            sGroupCode,
                                                            gCore.CurrentGroup.ID) & " AND " &
                                        "c.ExternalKey = " &
                                        xNullFunctions.sNull(drwOwner("Unique ID"), 1, True).Trim &
                                         " AND ua.IsDeleted = 0 AND c.IsDeleted = 0"
                            ' The lookup result goes straight into cContact.ContactID, so the
                            ' object already carries the stored ID when it is saved.
                            DT.SelectScalarInteger(sSQL, cContact.ContactID, sErr)
                            ' Whether the contact is new decides everything that follows for this row. ACH
                            ' setup, the unit-account link, the mailing settings and the second owner's
                            ' link are created only for a new contact, so re-importing the same file
                            ' updates existing contacts without adding these a second time.
                            bIsNewContact = cContact.ContactID = 0

                            ' The links, the ACH definition and the mailing settings below read
                            ' cContact.ContactID as it stands after this save.
                            cContact.Save(sErr)
                            ' A ContactID still 0 after the save is taken as a failed contact
                            ' save. The sErr text from that save is shown to the user before the
                            ' import stops.
                            If cContact.ContactID = 0 Then
                                fMain.StatusText = ""
                                fMain.StatusBarValue = 0
                                Cursor = Cursors.Default
                                Cursor.Show()
                                ' MsgBox shows sErr with the brand name as its title and an
                                ' exclamation icon, and it waits until the user closes it. The
                                ' status bar and cursor are reset before it appears.
                                MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Return False
                            End If

                            ' cOcc and cOccUAC stay Nothing unless a second contact is built, and
                            ' the linking step further down tests cOccUAC for that.
                            Dim cOcc As CommonClasses.Contact = Nothing
                            Dim cOccUAC As Common_Objects.UnitAccountContact = Nothing

                            ' A second contact is made only for a person, never for a company. It uses the
                            ' 2nd Owner fields, which may have been cleared above when they duplicate the
                            ' spouse.
                            If (s2ndOwner2ndFirstName <> "") And (Not bIsCompany) Then

                                'which is why we create another contact using
                                'the first and last names from the 2nd owner
                                Dim iCid As Integer = 0
                                ' The second contact gets only names and an external key. No
                                ' address, phone, email or flex value is set on it.
                                cOcc = New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
                                cOccUAC = New Common_Objects.UnitAccountContact
                                ' An existing second contact is searched for only when the primary contact
                                ' already existed, because on a first import neither can be in the
                                ' database yet.
                                If Not bIsNewContact Then
                                    'Contact info, address, and phones are NOT their own
                                    sSQL = "SELECT c.ContactID FROM Contacts c INNER JOIN " &
                                                "LinkContactToUnitAccount l ON " &
                                                "c.ContactID = l.ContactID INNER JOIN " &
                                                "UnitAccounts ua ON " &
                                                "l.UnitAccountID = ua.UnitAccountID " &
                                                "WHERE ua.ClientID = " &
                                            xNullFunctions.iNull(gCore.CurrentGroup.ClientID, 1, True) & " AND "
                                    ' The second contact's key is the primary's Unique ID with "-" in
                                    ' front. For example, key "U" becomes "-U". This keeps it distinct
                                    ' from the primary while still tying it to the source row.
                                    sSQL = sSQL & "c.ExternalKey = " &
                                        xNullFunctions.sNull("-" & xNullFunctions.sNull(drwOwner("Unique ID"), 0, True),
                                                             1, True).Trim & " AND ua.IsDeleted = 0 AND " &
                                                             "c.IsDeleted = 0"
                                    ' This search for "-" plus the Unique ID is limited by client
                                    ' only, not by group or account.
                                    DT.SelectScalarInteger(sSQL, iCid, sErr)
                                End If
                                With cOcc
                                    .ContactID = iCid
                                    ' For example, first name "A", spouse "B" and last name "C"
                                    ' give "A & B C", and without a spouse the result is "A C".
                                    .DisplayName = s2ndOwner2ndFirstName &
                                        IIf(s2ndOwnerSpouse <> "",
                                            " & " & s2ndOwnerSpouse, "") & " " & s2ndOwnerLastName
                                    .FirstName1 = s2ndOwner2ndFirstName
                                    .LastName1 = s2ndOwnerLastName
                                    If s2ndOwnerSpouse <> "" Then
                                        .FirstName2 = s2ndOwnerSpouse
                                        .LastName2 = s2ndOwnerLastName
                                    End If
                                    ' The second contact is saved whether or not the primary
                                    ' contact is new. Only its link to the account depends on
                                    ' that.
                                    .ExternalKey = "-" & cContact.ExternalKey
                                    .Save(sErr)
                                End With

                            End If

                            ' A bank-draft setup is created only when the ACH option is on, both the
                            ' account number and the bank ID are present, and the contact is new.
                            ' Re-importing therefore never adds a second setup for the same contact.
                            If frmImportSettings.chkACH.Checked And
                                    xNullFunctions.sNull(drwOwner("PersAcctChkAcctNo"), 0, True).Trim <> "" And
                                    xNullFunctions.sNull(drwOwner("PersAcctBankId"), 0, True).Trim <> "" And
                                    bIsNewContact Then

                                ' The definition ties the draft to this row's owner account and to
                                ' the contact ID left by the contact save above.
                                Dim acd As New Common_Objects.ACHDefinition
                                With acd
                                    ' The account and routing numbers are trimmed here. The
                                    ' previous-owner pass uses these values untrimmed.
                                    .AccountNumber =
                                        xNullFunctions.sNull(drwOwner("PersAcctChkAcctNo"), 0, True).Trim
                                    ' A blank account type is treated as Checking. Any other value than
                                    ' "C" or blank becomes Savings.
                                    If xNullFunctions.sNull(drwOwner("PersAcctChkTyp"), 0, True).Trim = "C" Or
                                            xNullFunctions.sNull(drwOwner("PersAcctChkTyp"), 0, True).Trim = "" Then
                                        .AccountType = AlmeVo.Enums.ACHAccountTypes.Checking
                                    Else
                                        .AccountType = AlmeVo.Enums.ACHAccountTypes.Savings
                                    End If
                                    .IsActive = True
                                    ' The definition and the payment plan are both named after the
                                    ' contact's display name.
                                    .Name = cContact.DisplayName
                                    .RoutingNumber = xNullFunctions.sNull(drwOwner("PersAcctBankId"), 0, True).Trim
                                    .UnitAccountID = cUnitAccount.ID
                                    .ContactID = cContact.ContactID
                                    .State = 1
                                End With

                                Dim pp As New Common_Objects.ACHPaymentPlan
                                With pp
                                    .Distribution = 1
                                    .IsActive = True
                                    .IsManual = False
                                    .Name = cContact.DisplayName
                                    ' The payment plan starts at midnight today. The previous-owner pass
                                    ' uses Now, which includes the current time.
                                    .StartDate =
                                        New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
                                    .State = 1
                                    .UnitAccountID = cUnitAccount.ID
                                End With
                                ' The plan is attached to the definition and saved with it, so the plan
                                ' takes the definition's save path.
                                acd.PaymentPlans.Add(pp)
                                acd.Save(sErr)
                            End If

                            ' Only rows with Person Type "H" or "R" get a link to the unit account. A row
                            ' with any other type still gets a saved contact but no link.
                            If bIsNewContact Then
                                ' uac was created at the top of the row, but it is filled and
                                ' saved only here, for a new contact whose Person Type is "H" or
                                ' "R".
                                With uac
                                    .Contact = cContact

                                    ' Person Type is compared untrimmed with "H" and "R" here, as
                                    ' it is in the date handling above.
                                    If xNullFunctions.sNull(drwOwner("Person Type"), 0, True) = "H" Then
                                        ' A holder is linked as owner and primary contact of the
                                        ' account.
                                        .UnitAccount = cUnitAccount
                                        .IsOwner = True
                                        ' VB gives And a higher precedence than Or, so this reads as "all
                                        ' three alternate fields blank" Or "all three equal the unit's
                                        ' values". The test is stricter than the SameAsUnit test above,
                                        ' and the values are compared untrimmed. For example, a blank
                                        ' Addr1 with a City equal to the unit's City sets SameAsUnit True
                                        ' but IsOccupant False.
                                        .IsOccupant = xNullFunctions.sNull(drwOwner("Alt Mail Addr1"), 0, True) = "" And
                                                xNullFunctions.sNull(drwOwner("Alt Mail City"), 0, True) = "" And
                                                xNullFunctions.sNull(drwOwner("Alt Mail State"), 0, True) = "" Or
                                                (xNullFunctions.sNull(drwOwner("Alt Mail Addr1"), 0, True) = cUnit.Address1 And
                                                xNullFunctions.sNull(drwOwner("Alt Mail City"), 0, True) = cUnit.City And
                                                xNullFunctions.sNull(drwOwner("Alt Mail State"), 0, True) = cUnit.State)
                                        .IsRenter = False
                                        .IsPrimary = True
                                        ' A new holder gets mail turned on for compliance letters,
                                        ' statements and delinquency letters. The three MailingMatrix IDs
                                        ' were read once before the loops and are shared by every owner.
                                        Dim mmsCompliance As New CommonClasses.MailingMatrixSetting
                                        With mmsCompliance
                                            .Mail = True
                                            .MailingMatrixID = iCompMailSteamID
                                            .RefID = cContact.ContactID
                                            .UserType = 1
                                            .State = 1
                                        End With
                                        ' The three settings are added to the contact's
                                        ' MailingMatrices collection, each with RefID set to the
                                        ' contact's saved ID.
                                        .Contact.MailingMatrices.Add(mmsCompliance)
                                        Dim mmsStatements As New CommonClasses.MailingMatrixSetting
                                        With mmsStatements
                                            .Mail = True
                                            .MailingMatrixID = iStatementMailStreamID
                                            .RefID = cContact.ContactID
                                            .UserType = 1
                                            .State = 1
                                        End With
                                        .Contact.MailingMatrices.Add(mmsStatements)
                                        Dim mmsDelinquency As New CommonClasses.MailingMatrixSetting
                                        With mmsDelinquency
                                            .Mail = True
                                            .MailingMatrixID = iDelqMailStreamID
                                            .RefID = cContact.ContactID
                                            .UserType = 1
                                            .State = 1
                                        End With
                                        .Contact.MailingMatrices.Add(mmsDelinquency)
                                        .Save(sErr)
                                    ElseIf xNullFunctions.sNull(drwOwner("Person Type"), 0, True) = "R" Then
                                        ' A renter is linked as an occupant, but never as the owner or
                                        ' primary contact, and gets no mailing settings.
                                        .UnitAccount = cUnitAccount
                                        .IsOwner = False
                                        .IsOccupant = True
                                        .IsRenter = True
                                        .IsPrimary = False
                                        .Save(sErr)
                                    End If
                                End With

                                ' The second owner is linked to the account as a non-occupant, non-primary
                                ' owner. This link is made only when the primary contact is new, matching
                                ' the other linking rules.
                                If Not cOccUAC Is Nothing Then
                                    With cOccUAC
                                        .Contact = cOcc
                                        .UnitAccount = cUnitAccount
                                        .IsOwner = True
                                        .IsOccupant = False
                                        .IsRenter = False
                                        .IsPrimary = False
                                        ' The second contact's link uses the same account as the
                                        ' primary's link and is saved after it.
                                        .Save(sErr)
                                    End With
                                End If
                            End If
                        Next

                        ' The previous-owner pass counts its own rows from zero.
                        iImportCount = 0

                        ' When this option is off, the import ends after the owner pass and writes
                        ' no previous-owner accounts or contacts.
                        If frmImportSettings.chkPrev.Checked Then
                            ' From here on alUnitAccounts holds only the previous-owner accounts built in
                            ' this pass. GetUnitAccount can therefore reuse an account already made for
                            ' the same record and Seq No, and never returns a current-owner account.
                            alUnitAccounts.Clear()

                            ' Both tables have a [Record Number] column, so the property's record number
                            ' is aliased to RecNum to give it a name that doesn't depend on how the join
                            ' labels the duplicates.
                            sSql1 = "SELECT p.[Record Number] AS RecNum, * FROM " &
                                        "Properties p INNER JOIN Owners o ON " &
                                        "p.[Record Number] = o.[Record Number] where o.[Person Type] = 'P'"
                            da1.SelectCommand.CommandText = sSql1
                            ' Fill adds PrevOwners as a third table in the same DataSet. Each
                            ' joined row is one previous owner, so a property with several
                            ' previous owners appears once per owner.
                            da1.Fill(ds1, "PrevOwners")

                            ' For every previous-owner row with a cached unit, the loop finds or
                            ' builds a non-current account for the record and Seq No. It then
                            ' builds, finds and saves the contact, its optional second contact,
                            ' ACH setup and link.
                            For Each drwPrev As DataRow In ds1.Tables("PrevOwners").Rows

                                Dim cPrev As New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
                                Dim uacPrev As New Common_Objects.UnitAccountContact
                                ' Here the record number goes through iNull before CInt, so the
                                ' conversion works on iNull's integer result rather than on text
                                ' as in the owner pass.
                                Dim uaPrev As Common_Objects.UnitAccount = GetUnitAccount(CInt(xNullFunctions.iNull(drwPrev("RecNum"), 0, True)),
                                                                                          xNullFunctions.sNull(drwPrev("Seq No"), 0, True),
                                                                                          alUnitAccounts)
                                ' The unit comes from the group's cached Units list, which the unit pass
                                ' above refreshed.
                                Dim cUnit = GetUnit(xNullFunctions.sNull(drwPrev("RecNum"), 0, True), gCore.CurrentGroup.Units)
                                Dim iUnitAccountIdx As Integer = 0
                                Dim s2ndPrevFirstName = xNullFunctions.sNull(drwPrev("2nd Owner First Name"), 0, True).Trim
                                Dim s2ndPrevSpouse = xNullFunctions.sNull(drwPrev("2nd Owner Spouse Name"), 0, True).Trim
                                Dim s2ndPrevLastName = xNullFunctions.sNull(drwPrev("2nd Owner Last Name"), 0, True).Trim
                                Dim bIsCompany As Boolean = xNullFunctions.bNull(drwPrev("Is Company"), 0, True)

                                iImportCount += 1

                                fMain.StatusText = "Importing previous owners (" &
                                    iImportCount & " of " & ds1.Tables("PrevOwners").Rows.Count & ")"
                                fMain.StatusBarValue = iImportCount * 100 / ds1.Tables("PrevOwners").Rows.Count

                                ' A previous-owner row whose record has no unit in the cache is skipped
                                ' entirely, but it still counts toward the progress total.
                                If Not cUnit Is Nothing Then

                                    ' A new previous-owner account is built only when none was made yet in
                                    ' this pass for the same record and Seq No.
                                    If uaPrev Is Nothing Then

                                        uaPrev = New Common_Objects.UnitAccount
                                        With uaPrev
                                            ' The account points at the cached unit, so this row's
                                            ' flex mappings change the same unit object the owner
                                            ' pass worked on.
                                            .Unit = cUnit
                                            .UnitID = cUnit.UnitID
                                            ' The previous-owner account shares its ExternalKey
                                            ' with the current account of the same record. The
                                            ' suffixed AccountNumber is what tells them apart in
                                            ' the lookup further down.
                                            .ExternalKey = xNullFunctions.sNull(drwPrev("Record Number"), 0, True)
                                            sSQL = "SELECT AccountNumber FROM " &
                                                        "UnitAccounts WHERE GroupID = " &
                                                        xNullFunctions.iNull(gCore.CurrentGroup.ID, 1, True) &
                                                        " AND ExternalKey = " &
                                                        xNullFunctions.sNull(drwPrev("Record Number"), 1, True) &
                                                        " AND IsDeleted = 0"
                                            ' The base number is read from a live account of the
                                            ' current group that carries this record number, and
                                            ' the suffix is then appended to it.
                                            DT.SelectScalarString(sSQL, .AccountNumber, sErr)
                                            ' A previous owner's account number is the current account
                                            ' number with "P" and the Seq No appended. For example, "A100"
                                            ' with Seq No 2 gives "A100P2". PriorAccountNumber gets the
                                            ' same suffix on the source account number.
                                            .AccountNumber &=
                                            ("P" & xNullFunctions.iNull(drwPrev("Seq No"), 0, True))
                                            .PriorAccountNumber =
                                            xNullFunctions.sNull(drwPrev("Account Num"), 0, True).Trim & "P" & xNullFunctions.iNull(drwPrev("Seq No"), 0, True)
                                            .AccountType = Common_Objects.UnitAccount.AccountTypes.A_Owner
                                            .ClientID = gCore.CurrentGroup.ClientID
                                            .GroupID = gCore.CurrentGroup.ID
                                            ' Previous-owner accounts are saved as not current and always
                                            ' in the current group.
                                            .IsCurrent = False
                                            ' The settlement and lease dates become the account's
                                            ' StartDate and EndDate here. They are read again
                                            ' further down onto the contact's dtStart and dtEnd.
                                            If xNullFunctions.sNull(drwPrev("PersSettlDat"), 0, True) <> "" And
                                                xNullFunctions.iNull(drwPrev("PersSettlDat"), 0, True) <> 0 Then
                                                Dim sDate As String =
                                                    xNullFunctions.sNull(drwPrev("PersSettlDat"), 0, True)
                                                ' Unlike the current-owner path, previous-owner dates pass
                                                ' through IsDate first. A value that doesn't parse is
                                                ' skipped and the date is left unset. The string is not
                                                ' trimmed here.
                                                If IsDate((sDate.Substring(2, 2) & "/" &
                                                             sDate.Substring(4, 2) & "/" & sDate.Substring(0, 2))) Then
                                                    ' IsDate and CDate both read the MM/DD/YY text with
                                                    ' the current culture, so the two calls agree on
                                                    ' whether and how it parses.
                                                    .StartDate = CDate(sDate.Substring(2, 2) & "/" &
                                                             sDate.Substring(4, 2) & "/" & sDate.Substring(0, 2))
                                                End If
                                            End If
                                            If xNullFunctions.sNull(drwPrev("PersLeaseDat"), 0, True) <> "" And
                                                xNullFunctions.iNull(drwPrev("PersLeaseDat"), 0, True) <> 0 Then
                                                Dim sDate As String =
                                                    xNullFunctions.sNull(drwPrev("PersLeaseDat"), 0, True)
                                                If IsDate((sDate.Substring(2, 2) & "/" &
                                                             sDate.Substring(4, 2) & "/" & sDate.Substring(0, 2))) Then
                                                    .EndDate = CDate(sDate.Substring(2, 2) & "/" &
                                                                     sDate.Substring(4, 2) & "/" & sDate.Substring(0, 2))
                                                End If
                                            End If
                                        End With
                                        ' The lookup matches on both the record number and the suffixed
                                        ' account number. A re-import then finds the same previous-owner
                                        ' account, and several previous owners of one unit stay separate.
                                        sSQL = "SELECT TOP 1 UnitAccountID FROM " &
                                                    "UnitAccounts WHERE GroupID = " &
                                                    xNullFunctions.iNull(gCore.CurrentGroup.ID, 1, True) &
                                                    " AND ExternalKey = " &
                                                    xNullFunctions.sNull(drwPrev("Record Number"), 1, True) &
                                                    " AND AccountNumber = " &
                                                    xNullFunctions.sNull(uaPrev.AccountNumber, 1, True) &
                                                    " AND IsDeleted = 0"
                                        DT.SelectScalarInteger(sSQL, uaPrev.ID, sErr)
                                        ' The ID the account carries after this save is the one
                                        ' that the contact lookup, custom values, ACH setup and
                                        ' links further down use.
                                        uaPrev.Save(sErr)

                                        ' As with current-owner entries, the key is the unit's
                                        ' integer ExternalID.
                                        Dim li As New Common_Objects.ListItem(uaPrev.Unit.ExternalID, uaPrev)
                                        ' Previous-owner accounts carry their Seq No in Tag, while
                                        ' current-owner accounts leave Tag empty.
                                        li.Tag = xNullFunctions.sNull(drwPrev("Seq No"), 0, True)

                                        alUnitAccounts.Add(li)

                                    End If

                                    ' This holds the unit account's database ID, not a list index. The
                                    ' contact lookup below uses it to confine the match to this one
                                    ' account.
                                    iUnitAccountIdx = uaPrev.ID

                                    With cPrev
                                        'populate or default contact properties
                                        If (xNullFunctions.sNull(drwPrev("Alt Mail Addr1"), 0, True) = "" Or
                                                xNullFunctions.sNull(drwPrev("Alt Mail Addr1"), 0, True) = cUnit.Address1) And
                                                (xNullFunctions.sNull(drwPrev("Alt Mail City"), 0, True) = "" Or
                                                xNullFunctions.sNull(drwPrev("Alt Mail City"), 0, True) = cUnit.City) And
                                                (xNullFunctions.sNull(drwPrev("Alt Mail State"), 0, True) = "" Or
                                                xNullFunctions.sNull(drwPrev("Alt Mail State"), 0, True) = cUnit.State) Then
                                            ' This is the same rule as for current owners, except that the
                                            ' values are compared untrimmed, so a trailing space makes the
                                            ' address count as different.
                                            .SameAsUnit = True
                                        Else
                                            .SameAsUnit = False
                                        End If

                                        .Address1 = IIf(.SameAsUnit, cUnit.Address1,
                                                    xNullFunctions.sNull(drwPrev("Alt Mail Addr1"), 0, True).Trim)
                                        .Address2 = IIf(.SameAsUnit, cUnit.Address2,
                                                    xNullFunctions.sNull(drwPrev("Alt Mail Addr2"), 0, True).Trim)
                                        ' City and State are copied untrimmed here, while Address1
                                        ' and Address2 are trimmed.
                                        .City = IIf(.SameAsUnit, cUnit.City,
                                                    xNullFunctions.sNull(drwPrev("Alt Mail City"), 0, True))
                                        .State = IIf(.SameAsUnit, cUnit.State,
                                                     xNullFunctions.sNull(drwPrev("Alt Mail State"), 0, True))

                                        ' The alternate zip parts are used untrimmed in this pass
                                        ' as well.
                                        .ZipCode = IIf(.SameAsUnit, cUnit.Zip,
                                                        xNullFunctions.sNull(drwPrev("Alt Zip"), 0, True) &
                                                         IIf(xNullFunctions.sNull(drwPrev("Alt Zip4"), 0, True) <> "",
                                                             "-" & xNullFunctions.sNull(drwPrev("Alt Zip4"), 0, True), ""))

                                        ' The company and name rules, including the spouse check
                                        ' that can blank the second-owner values, are the same as
                                        ' in the current-owner pass.
                                        If bIsCompany Then
                                            .Entity = xNullFunctions.sNull(drwPrev("Name"), 0, True).Trim
                                            .DisplayName = .Entity
                                        Else
                                            .FirstName1 = xNullFunctions.sNull(drwPrev("First Name"), 0, True).Trim
                                            .LastName1 = xNullFunctions.sNull(drwPrev("Last Name"), 0, True).Trim
                                            If xNullFunctions.sNull(drwPrev("Spouse Name"), 0, True).Trim <> "" Then
                                                .FirstName2 = xNullFunctions.sNull(drwPrev("Spouse Name"), 0, True).Trim
                                                .LastName2 = xNullFunctions.sNull(drwPrev("Last Name"), 0, True).Trim
                                                .DisplayName = .FirstName1 & " and " &
                                                               .FirstName2 & " " & .LastName1
                                                If .FirstName2 = s2ndPrevFirstName And
                                                       .LastName2 = s2ndPrevLastName And s2ndPrevSpouse = "" Then
                                                    s2ndPrevFirstName = ""
                                                    s2ndPrevLastName = ""
                                                End If
                                            Else
                                                .DisplayName = xNullFunctions.sNull(drwPrev("Name"), 0, True).Trim
                                            End If
                                        End If

                                        ' Phones and the email follow the current-owner rules, and
                                        ' their RefID is again read before this contact's lookup
                                        ' and save.
                                        If xNullFunctions.sNull(drwPrev("Home Phone"), 0, True).Trim <> "" Then
                                            Dim newphone As New CommonClasses.Phone
                                            ParsePhoneNumber(xNullFunctions.sNull(drwPrev("Home Phone"), 0, True).Trim, newphone.AreaCode, newphone.Number, newphone.Extension)

                                            GetPhoneTypeID("Home", newphone.PhoneType, newphone.PhoneTypeName)
                                            newphone.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                                            newphone.RefType = AlmeVo.Enums.ObjectTypes.Contact
                                            newphone.RefID = .ContactID
                                            newphone.State = AlmeVo.Enums.ObjectStates.[New]
                                            .Phones.Add(newphone)
                                        End If
                                        If xNullFunctions.sNull(drwPrev("Work Phone"), 0, True).Trim <> "" Then
                                            Dim newphone As New CommonClasses.Phone
                                            ParsePhoneNumber(xNullFunctions.sNull(drwPrev("Work Phone"), 0, True).Trim, newphone.AreaCode, newphone.Number, newphone.Extension)

                                            GetPhoneTypeID("Work", newphone.PhoneType, newphone.PhoneTypeName)
                                            newphone.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                                            newphone.RefType = AlmeVo.Enums.ObjectTypes.Contact
                                            newphone.RefID = .ContactID
                                            newphone.State = AlmeVo.Enums.ObjectStates.[New]
                                            .Phones.Add(newphone)
                                        End If
                                        If xNullFunctions.sNull(drwPrev("Addl Phone"), 0, True).Trim <> "" Then
                                            Dim newphone As New CommonClasses.Phone
                                            ParsePhoneNumber(xNullFunctions.sNull(drwPrev("Addl Phone"), 0, True).Trim, newphone.AreaCode, newphone.Number, newphone.Extension)

                                            GetPhoneTypeID("Cell", newphone.PhoneType, newphone.PhoneTypeName)
                                            newphone.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                                            newphone.RefType = AlmeVo.Enums.ObjectTypes.Contact
                                            newphone.RefID = .ContactID
                                            newphone.State = AlmeVo.Enums.ObjectStates.[New]
                                            .Phones.Add(newphone)
                                        End If
                                        If xNullFunctions.sNull(drwPrev("PersFaxNo"), 0, True).Trim <> "" Then
                                            Dim newphone As New CommonClasses.Phone
                                            ParsePhoneNumber(xNullFunctions.sNull(drwPrev("PersFaxNo"), 0, True).Trim, newphone.AreaCode, newphone.Number, newphone.Extension)

                                            GetPhoneTypeID("Fax", newphone.PhoneType, newphone.PhoneTypeName)
                                            newphone.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                                            newphone.RefType = AlmeVo.Enums.ObjectTypes.Contact
                                            newphone.RefID = .ContactID
                                            newphone.State = AlmeVo.Enums.ObjectStates.[New]
                                            .Phones.Add(newphone)
                                        End If
                                        If xNullFunctions.sNull(drwPrev("PersemailAddr"), 0, True).Trim <> "" Then
                                            Dim newemail As New CommonClasses.EmailAddress
                                            newemail.Email = xNullFunctions.sNull(drwPrev("PersemailAddr"), 0, True).Trim
                                            newemail.EmailType = 0
                                            newemail.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                                            newemail.RefType = AlmeVo.Enums.ObjectTypes.Contact
                                            newemail.RefID = .ContactID
                                            newemail.State = AlmeVo.Enums.ObjectStates.[New]
                                            newemail.UseInMailMatrix = True
                                            .EmailAddresses.Add(newemail)
                                        End If

                                        ' Unlike the current-owner pass, a previous owner's
                                        ' settlement date is not split by Person Type. It becomes
                                        ' dtStart on the contact, and nothing sets renter fields.
                                        If xNullFunctions.sNull(drwPrev("PersSettlDat"), 0, True) <> "" And
                                                xNullFunctions.iNull(drwPrev("PersSettlDat"), 0, True) <> 0 Then
                                            Dim sDate As String =
                                                xNullFunctions.sNull(drwPrev("PersSettlDat"), 0, True)
                                            If IsDate((sDate.Substring(2, 2) & "/" &
                                                         sDate.Substring(4, 2) & "/" & sDate.Substring(0, 2))) Then
                                                .dtStart = CDate(sDate.Substring(2, 2) & "/" &
                                                     sDate.Substring(4, 2) & "/" & sDate.Substring(0, 2))
                                            End If
                                        End If

                                        If xNullFunctions.sNull(drwPrev("PersLeaseDat"), 0, True) <> "" And
                                                        xNullFunctions.iNull(drwPrev("PersLeaseDat"), 0, True) <> 0 Then
                                            Dim sDate As String =
                                                xNullFunctions.sNull(drwPrev("PersLeaseDat"), 0, True)
                                            If IsDate((sDate.Substring(2, 2) & "/" &
                                                         sDate.Substring(4, 2) & "/" & sDate.Substring(0, 2))) Then
                                                .dtEnd = CDate(sDate.Substring(2, 2) & "/" &
                                                                 sDate.Substring(4, 2) & "/" & sDate.Substring(0, 2))
                                            End If
                                        End If

                                        .ExternalKey = xNullFunctions.sNull(drwPrev("Unique ID"), 0, True).Trim

                                        ' Flex values here target the previous-owner account and
                                        ' the cached unit. This pass runs after the owner pass, so
                                        ' when both kinds of row exist for a record, a unit field
                                        ' mapped from a flex column ends up with the previous
                                        ' owner's value.
                                        If frmImportSettings.chkPersFlex1.Checked Then

                                            If CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem).Value = "units" Or _
                                                CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem).Value = "unitaccounts" Then

                                                Select Case CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem).Text

                                                    Case "Country"
                                                        cUnit.Country =
                                                            xNullFunctions.sNull(drwPrev("PersFlex1"), 0, True).Trim
                                                        cUnit.Save(sErr)

                                                    Case "ParcelNumber"
                                                        cUnit.ParcelNumber =
                                                            xNullFunctions.sNull(drwPrev("PersFlex1"), 0, True).Trim
                                                        cUnit.Save(sErr)

                                                    Case "OfficialDeedNames"
                                                        uaPrev.OfficialDeedNames =
                                                            xNullFunctions.sNull(drwPrev("PersFlex1"), 0, True).Trim
                                                        uaPrev.Save(sErr)
                                                    Case "SecurityCode"
                                                        uaPrev.SecurityCode =
                                                            xNullFunctions.sNull(drwPrev("PersFlex1"), 0, True).Trim
                                                        uaPrev.Save(sErr)

                                                End Select

                                            ElseIf CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem).Value = "custom" Then

                                                Dim li As Common_Objects.ListItem = CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem)
                                                Dim iCustFldID As Integer = xNullFunctions.iNull(li.Tag, 0, True)
                                                Dim iRefid As Integer = 0
                                                Dim iReftype As Integer = 0
                                                Dim iCFDataID As Integer = 0
                                                If li.Text.EndsWith(" (unit)") Then
                                                    iRefid = cUnit.UnitID
                                                    iReftype = 3
                                                ElseIf li.Text.EndsWith(" (owner acct)") Then
                                                    ' The owner-account target in this pass is the
                                                    ' previous-owner account, not the current one.
                                                    iRefid = uaPrev.ID
                                                    iReftype = 13
                                                ElseIf li.Text.EndsWith(" (contact)") Then
                                                    iRefid = cPrev.ContactID
                                                    iReftype = 24
                                                End If
                                                If iRefid > 0 Then
                                                    sSQL = "SELECT ID FROM CFData WHERE RefID = " & xNullFunctions.iNull(iRefid, 1, True) & " AND " &
                                                                "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & " AND CFID = " &
                                                                xNullFunctions.iNull(iCustFldID, 1, True)
                                                    DT.SelectScalarInteger(sSQL, iCFDataID, sErr)
                                                    If iCFDataID = 0 Then
                                                        sSQL = "INSERT INTO CFData (RefID, RefType, CFID, CFValue) " &
                                                            "VALUES (" & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                        xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                        xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                        xNullFunctions.sNull(xNullFunctions.sNull(drwPrev("PersFlex1"), 0, True).Trim, 1, True) & ")"
                                                        DT.Insert(sSQL, sErr)
                                                    Else
                                                        sSQL = "UPDATE CFData SET RefID = " & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                 "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                 "CFID = " & xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                 "CFValue = " & xNullFunctions.sNull(xNullFunctions.sNull(drwPrev("PersFlex1"), 0, True).Trim, 1, True) & " WHERE " &
                                                                 "ID = " & xNullFunctions.iNull(iCFDataID, 1, True)
                                                        DT.Update(sSQL, sErr)
                                                    End If
                                                End If
                                            ElseIf CType(frmImportSettings.cbo1.SelectedItem, Common_Objects.ListItem).Value = "newcustom" Then
                                            End If
                                        End If

                                        If frmImportSettings.chkPersFlex2.Checked Then

                                            If CType(frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem).Value = "units" Or _
                                                CType(frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem).Value = "unitaccounts" Then

                                                Select Case CType(frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem).Text

                                                    Case "Country"
                                                        cUnit.Country = xNullFunctions.sNull(drwPrev("PersFlex2"), 0, True).Trim
                                                        cUnit.Save(sErr)

                                                    Case "ParcelNumber"
                                                        cUnit.ParcelNumber = xNullFunctions.sNull(drwPrev("PersFlex2"), 0, True).Trim
                                                        cUnit.Save(sErr)

                                                    Case "OfficialDeedNames"
                                                        uaPrev.OfficialDeedNames = xNullFunctions.sNull(drwPrev("PersFlex2"), 0, True).Trim
                                                        uaPrev.Save(sErr)
                                                    Case "SecurityCode"
                                                        uaPrev.SecurityCode = xNullFunctions.sNull(drwPrev("PersFlex2"), 0, True).Trim
                                                        uaPrev.Save(sErr)

                                                End Select
                                            ElseIf CType(frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem).Value = "custom" Then
                                                Dim li As Common_Objects.ListItem = CType(
                                                    frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem)
                                                Dim iCustFldID As Integer = xNullFunctions.iNull(li.Tag, 0, True)
                                                Dim iRefid As Integer = 0
                                                Dim iReftype As Integer = 0
                                                Dim iCFDataID As Integer = 0
                                                If li.Text.EndsWith(" (unit)") Then
                                                    iRefid = cUnit.UnitID
                                                    iReftype = 3
                                                ElseIf li.Text.EndsWith(" (owner acct)") Then
                                                    iRefid = uaPrev.ID
                                                    iReftype = 13
                                                ElseIf li.Text.EndsWith(" (contact)") Then
                                                    iRefid = cPrev.ContactID
                                                    iReftype = 24
                                                End If
                                                If iRefid > 0 Then
                                                    sSQL = "SELECT ID FROM CFData WHERE RefID = " & xNullFunctions.iNull(iRefid, 1, True) & " AND " &
                                                                "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & " AND CFID = " &
                                                                xNullFunctions.iNull(iCustFldID, 1, True)
                                                    DT.SelectScalarInteger(sSQL, iCFDataID, sErr)
                                                    If iCFDataID = 0 Then
                                                        sSQL = "INSERT INTO CFData (RefID, RefType, CFID, CFValue) " &
                                                            "VALUES (" & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                        xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                        xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                        xNullFunctions.sNull(xNullFunctions.sNull(drwPrev("PersFlex2"), 0, True).Trim, 1, True) & ")"
                                                        DT.Insert(sSQL, sErr)
                                                    Else
                                                        sSQL = "UPDATE CFData SET RefID = " & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                 "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                 "CFID = " & xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                 "CFValue = " & xNullFunctions.sNull(xNullFunctions.sNull(drwPrev("PersFlex2"), 0, True).Trim, 1, True) & " WHERE " &
                                                                 "ID = " & xNullFunctions.iNull(iCFDataID, 1, True)
                                                        DT.Update(sSQL, sErr)
                                                    End If
                                                End If
                                            ElseIf CType(frmImportSettings.cbo2.SelectedItem, Common_Objects.ListItem).Value = "newcustom" Then
                                            End If
                                        End If

                                        If frmImportSettings.chkPersFlex3.Checked Then

                                            If CType(frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem).Value = "units" Or _
                                                CType(frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem).Value = "unitaccounts" Then

                                                Select Case CType(frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem).Text

                                                    Case "Country"
                                                        cUnit.Country = xNullFunctions.sNull(drwPrev("PersFlex3"), 0, True).Trim
                                                        cUnit.Save(sErr)

                                                    Case "ParcelNumber"
                                                        cUnit.ParcelNumber = xNullFunctions.sNull(drwPrev("PersFlex3"), 0, True).Trim
                                                        cUnit.Save(sErr)

                                                    Case "OfficialDeedNames"
                                                        uaPrev.OfficialDeedNames = xNullFunctions.sNull(drwPrev("PersFlex3"), 0, True).Trim
                                                        uaPrev.Save(sErr)
                                                    Case "SecurityCode"
                                                        uaPrev.SecurityCode = xNullFunctions.sNull(drwPrev("PersFlex3"), 0, True).Trim
                                                        uaPrev.Save(sErr)

                                                End Select
                                            ElseIf CType(frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem).Value = "custom" Then
                                                Dim li As Common_Objects.ListItem = CType(
                                                    frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem)
                                                Dim iCustFldID As Integer = xNullFunctions.iNull(li.Tag, 0, True)
                                                Dim iRefid As Integer = 0
                                                Dim iReftype As Integer = 0
                                                Dim iCFDataID As Integer = 0
                                                If li.Text.EndsWith(" (unit)") Then
                                                    iRefid = cUnit.UnitID
                                                    iReftype = 3
                                                ElseIf li.Text.EndsWith(" (owner acct)") Then
                                                    iRefid = uaPrev.ID
                                                    iReftype = 13
                                                ElseIf li.Text.EndsWith(" (contact)") Then
                                                    iRefid = cPrev.ContactID
                                                    iReftype = 24
                                                End If
                                                If iRefid > 0 Then
                                                    sSQL = "SELECT ID FROM CFData WHERE RefID = " & xNullFunctions.iNull(iRefid, 1, True) & " AND " &
                                                                "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & " AND CFID = " &
                                                                xNullFunctions.iNull(iCustFldID, 1, True)
                                                    DT.SelectScalarInteger(sSQL, iCFDataID, sErr)
                                                    If iCFDataID = 0 Then
                                                        sSQL = "INSERT INTO CFData (RefID, RefType, CFID, CFValue) " &
                                                            "VALUES (" & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                        xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                        xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                        xNullFunctions.sNull(xNullFunctions.sNull(drwPrev("PersFlex3"), 0, True).Trim, 1, True) & ")"
                                                        DT.Insert(sSQL, sErr)
                                                    Else
                                                        sSQL = "UPDATE CFData SET RefID = " & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                 "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                 "CFID = " & xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                 "CFValue = " & xNullFunctions.sNull(xNullFunctions.sNull(drwPrev("PersFlex3"), 0, True).Trim, 1, True) & " WHERE " &
                                                                 "ID = " & xNullFunctions.iNull(iCFDataID, 1, True)
                                                        DT.Update(sSQL, sErr)
                                                    End If
                                                End If
                                            ElseIf CType(frmImportSettings.cbo3.SelectedItem, Common_Objects.ListItem).Value = "newcustom" Then
                                            End If
                                        End If

                                        If frmImportSettings.chkPersFlex4.Checked Then

                                            If CType(frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem).Value = "units" Or _
                                                CType(frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem).Value = "unitaccounts" Then

                                                Select Case CType(frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem).Text

                                                    Case "Country"
                                                        cUnit.Country = xNullFunctions.sNull(drwPrev("PersFlex4"), 0, True).Trim
                                                        cUnit.Save(sErr)

                                                    Case "ParcelNumber"
                                                        cUnit.ParcelNumber = xNullFunctions.sNull(drwPrev("PersFlex4"), 0, True).Trim
                                                        cUnit.Save(sErr)

                                                    Case "OfficialDeedNames"
                                                        uaPrev.OfficialDeedNames = xNullFunctions.sNull(drwPrev("PersFlex4"), 0, True).Trim
                                                        uaPrev.Save(sErr)
                                                    Case "SecurityCode"
                                                        uaPrev.SecurityCode = xNullFunctions.sNull(drwPrev("PersFlex4"), 0, True).Trim
                                                        uaPrev.Save(sErr)

                                                End Select

                                            ElseIf CType(frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem).Value = "custom" Then

                                                Dim li As Common_Objects.ListItem = CType(
                                                    frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem)
                                                Dim iCustFldID As Integer = xNullFunctions.iNull(li.Tag, 0, True)
                                                Dim iRefid As Integer = 0
                                                Dim iReftype As Integer = 0
                                                Dim iCFDataID As Integer = 0
                                                If li.Text.EndsWith(" (unit)") Then
                                                    iRefid = cUnit.UnitID
                                                    iReftype = 3
                                                ElseIf li.Text.EndsWith(" (owner acct)") Then
                                                    iRefid = uaPrev.ID
                                                    iReftype = 13
                                                ElseIf li.Text.EndsWith(" (contact)") Then
                                                    iRefid = cPrev.ContactID
                                                    iReftype = 24
                                                End If
                                                If iRefid > 0 Then
                                                    sSQL = "SELECT ID FROM CFData WHERE RefID = " & xNullFunctions.iNull(iRefid, 1, True) & " AND " &
                                                                "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & " AND CFID = " &
                                                                xNullFunctions.iNull(iCustFldID, 1, True)
                                                    DT.SelectScalarInteger(sSQL, iCFDataID, sErr)
                                                    If iCFDataID = 0 Then
                                                        sSQL = "INSERT INTO CFData (RefID, RefType, CFID, CFValue) " &
                                                            "VALUES (" & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                        xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                        xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                        xNullFunctions.sNull(xNullFunctions.sNull(drwPrev("PersFlex4"), 0, True).Trim, 1, True) & ")"
                                                        DT.Insert(sSQL, sErr)
                                                    Else
                                                        sSQL = "UPDATE CFData SET RefID = " & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                 "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                 "CFID = " & xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                 "CFValue = " & xNullFunctions.sNull(xNullFunctions.sNull(drwPrev("PersFlex4"), 0, True).Trim, 1, True) & " WHERE " &
                                                                 "ID = " & xNullFunctions.iNull(iCFDataID, 1, True)
                                                        DT.Update(sSQL, sErr)
                                                    End If
                                                End If
                                            ElseIf CType(frmImportSettings.cbo4.SelectedItem, Common_Objects.ListItem).Value = "newcustom" Then
                                            End If
                                        End If

                                        If frmImportSettings.chkPersFlex5.Checked Then

                                            If CType(frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem).Value = "units" Or _
                                                CType(frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem).Value = "unitaccounts" Then

                                                Select Case CType(frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem).Text

                                                    Case "Country"
                                                        cUnit.Country = xNullFunctions.sNull(drwPrev("PersFlex5"), 0, True).Trim
                                                        cUnit.Save(sErr)

                                                    Case "ParcelNumber"
                                                        cUnit.ParcelNumber = xNullFunctions.sNull(drwPrev("PersFlex5"), 0, True).Trim
                                                        cUnit.Save(sErr)

                                                    Case "OfficialDeedNames"
                                                        uaPrev.OfficialDeedNames = xNullFunctions.sNull(drwPrev("PersFlex5"), 0, True).Trim
                                                        uaPrev.Save(sErr)
                                                    Case "SecurityCode"
                                                        uaPrev.SecurityCode = xNullFunctions.sNull(drwPrev("PersFlex5"), 0, True).Trim
                                                        uaPrev.Save(sErr)

                                                End Select

                                            ElseIf CType(frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem).Value = "custom" Then

                                                Dim li As Common_Objects.ListItem = CType(
                                                    frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem)
                                                Dim iCustFldID As Integer = xNullFunctions.iNull(li.Tag, 0, True)
                                                Dim iRefid As Integer = 0
                                                Dim iReftype As Integer = 0
                                                Dim iCFDataID As Integer = 0
                                                If li.Text.EndsWith(" (unit)") Then
                                                    iRefid = cUnit.UnitID
                                                    iReftype = 3
                                                ElseIf li.Text.EndsWith(" (owner acct)") Then
                                                    iRefid = uaPrev.ID
                                                    iReftype = 13
                                                ElseIf li.Text.EndsWith(" (contact)") Then
                                                    iRefid = cPrev.ContactID
                                                    iReftype = 24
                                                End If
                                                If iRefid > 0 Then
                                                    sSQL = "SELECT ID FROM CFData WHERE RefID = " & xNullFunctions.iNull(iRefid, 1, True) & " AND " &
                                                                "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & " AND CFID = " &
                                                                xNullFunctions.iNull(iCustFldID, 1, True)
                                                    DT.SelectScalarInteger(sSQL, iCFDataID, sErr)
                                                    If iCFDataID = 0 Then
                                                        sSQL = "INSERT INTO CFData (RefID, RefType, CFID, CFValue) " &
                                                            "VALUES (" & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                        xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                        xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                        xNullFunctions.sNull(xNullFunctions.sNull(drwPrev("PersFlex5"), 0, True).Trim, 1, True) & ")"
                                                        DT.Insert(sSQL, sErr)
                                                    Else
                                                        sSQL = "UPDATE CFData SET RefID = " & xNullFunctions.iNull(iRefid, 1, True) & ", " &
                                                                 "RefType = " & xNullFunctions.iNull(iReftype, 1, True) & ", " &
                                                                 "CFID = " & xNullFunctions.iNull(iCustFldID, 1, True) & ", " &
                                                                 "CFValue = " & xNullFunctions.sNull(xNullFunctions.sNull(drwPrev("PersFlex5"), 0, True).Trim, 1, True) & " WHERE " &
                                                                 "ID = " & xNullFunctions.iNull(iCFDataID, 1, True)
                                                        DT.Update(sSQL, sErr)
                                                    End If
                                                End If
                                            ElseIf CType(frmImportSettings.cbo5.SelectedItem, Common_Objects.ListItem).Value = "newcustom" Then
                                            End If
                                        End If

                                        If frmImportSettings.chkWeb.Checked Then
                                            ' In this pass the user name is not trimmed either.
                                            .Username1 = xNullFunctions.sNull(drwPrev("UserName"), 0, True)
                                            .Password1 = xNullFunctions.sNull(drwPrev("PassWord"), 0, True)
                                        End If
                                    End With

                                    Dim bIsNewContact As Boolean = False

                                    ' The match is scoped to this previous-owner account and to the
                                    ' current group. The same person imported as an owner elsewhere gets a
                                    ' separate contact here.
                                    sSQL = "SELECT c.ContactID FROM Contacts c INNER JOIN " &
                                                "LinkContactToUnitAccount l ON " &
                                                "c.ContactID = l.ContactID INNER JOIN " &
                                                "UnitAccounts ua ON " &
                                                "l.UnitAccountID = ua.UnitAccountID " &
                                                "WHERE ua.GroupID = " &
                                            xNullFunctions.iNull(gCore.CurrentGroup.ID, 1, True) & " AND " &
                                                "c.ExternalKey = " &
                                                xNullFunctions.sNull(drwPrev("Unique ID"), 1, True).Trim &
                                                " AND ua.ExternalKey = " &
                                                xNullFunctions.sNull(drwPrev("Record Number"), 1, True) &
                                                " AND ua.UnitAccountID = " &
                                                xNullFunctions.iNull(iUnitAccountIdx, 1, True) &
                                                " AND ua.IsDeleted = 0 AND c.IsDeleted = 0"
                                    ' The ContactID is written straight into cPrev before the
                                    ' save.
                                    DT.SelectScalarInteger(sSQL, cPrev.ContactID, sErr)
                                    bIsNewContact = cPrev.ContactID = 0

                                    ' The import goes on with whatever ID this save leaves. The
                                    ' stop on a zero ContactID exists only in the current-owner
                                    ' pass.
                                    cPrev.Save(sErr)

                                    ' The second previous owner follows the same key and naming rules as
                                    ' the current owner's second contact.
                                    If s2ndPrevFirstName <> "" And Not bIsCompany Then
                                        Dim iCidPrev As Integer = 0
                                        Dim cPrev2nd As New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
                                        Dim cPrev2ndUac As New Common_Objects.UnitAccountContact

                                        ' As in the owner pass, the second contact is searched for
                                        ' only when the primary previous owner already existed,
                                        ' and the search is limited by client only.
                                        If Not bIsNewContact Then
                                            'Contact info, address, and phones are NOT their own
                                            sSQL = "SELECT c.ContactID FROM Contacts c INNER JOIN " &
                                                        "LinkContactToUnitAccount l ON " &
                                                        "c.ContactID = l.ContactID INNER JOIN " &
                                                        "UnitAccounts ua ON " &
                                                        "l.UnitAccountID = ua.UnitAccountID " &
                                                        "WHERE ua.ClientID = " &
                                                    xNullFunctions.iNull(gCore.CurrentGroup.ClientID, 1, True) & " AND "
                                            sSQL = sSQL & "c.ExternalKey = " &
                                                xNullFunctions.sNull("-" & xNullFunctions.sNull(drwPrev("Unique ID"), 0, True),
                                                                     1, True).Trim & " AND ua.IsDeleted = 0 AND c.IsDeleted = 0"
                                            DT.SelectScalarInteger(sSQL, iCidPrev, sErr)
                                        End If
                                        With cPrev2nd
                                            .ContactID = iCidPrev
                                            .DisplayName = s2ndPrevFirstName &
                                                IIf(s2ndPrevSpouse <> "", " & " & s2ndPrevSpouse, "") & " " & s2ndPrevLastName
                                            .FirstName1 = s2ndPrevFirstName
                                            .LastName1 = s2ndPrevLastName
                                            If s2ndPrevSpouse <> "" Then
                                                .FirstName2 = s2ndPrevSpouse
                                                .LastName2 = s2ndPrevLastName
                                            End If
                                            .ExternalKey = "-" & cPrev.ExternalKey
                                            .Save(sErr)
                                        End With
                                        ' The second contact is saved on every run, but it is
                                        ' linked to the account only when the primary previous
                                        ' owner is new.
                                        If bIsNewContact Then
                                            With cPrev2ndUac
                                                .Contact = cPrev2nd
                                                .UnitAccount = uaPrev
                                                .IsOwner = True
                                                .IsOccupant = False
                                                .IsRenter = False
                                                .IsPrimary = False
                                                .Save(sErr)
                                            End With
                                        End If
                                    End If

                                    ' Only "C" maps to Checking here, so a blank account type becomes
                                    ' Savings. In the current-owner pass a blank type maps to Checking.
                                    ' The values are compared untrimmed.
                                    If frmImportSettings.chkACH.Checked And
                                            xNullFunctions.sNull(drwPrev("PersAcctChkAcctNo"), 0, True) <> "" And
                                            xNullFunctions.sNull(drwPrev("PersAcctBankId"), 0, True) <> "" And
                                            bIsNewContact Then

                                        Dim acd As New Common_Objects.ACHDefinition
                                        With acd
                                            .AccountNumber =
                                                xNullFunctions.sNull(drwPrev("PersAcctChkAcctNo"), 0, True)
                                            If xNullFunctions.sNull(drwPrev("PersAcctChkTyp"), 0, True) = "C" Then
                                                .AccountType = AlmeVo.Enums.ACHAccountTypes.Checking
                                            Else
                                                .AccountType = AlmeVo.Enums.ACHAccountTypes.Savings
                                            End If
                                            .IsActive = True
                                            .Name = cPrev.DisplayName
                                            .RoutingNumber =
                                                xNullFunctions.sNull(drwPrev("PersAcctBankId"), 0, True)
                                            .UnitAccountID = uaPrev.ID
                                            .ContactID = cPrev.ContactID
                                            .State = 1
                                        End With

                                        Dim pp As New Common_Objects.ACHPaymentPlan
                                        With pp
                                            .Distribution = 1
                                            .IsActive = True
                                            .IsManual = False
                                            .Name = cPrev.DisplayName
                                            ' Unlike the current-owner pass, this start date keeps the
                                            ' time of day.
                                            .StartDate = Now
                                            .State = 1
                                            .UnitAccountID = uaPrev.ID
                                        End With
                                        acd.PaymentPlans.Add(pp)
                                        acd.Save(sErr)

                                    End If

                                    ' A previous owner is always linked as the primary owner. The occupant
                                    ' flag follows the same precedence rule as for current owners.
                                    If bIsNewContact Then
                                        ' The link marks the previous owner as owner and primary
                                        ' contact of its own non-current account, and never as a
                                        ' renter.
                                        uacPrev.Contact = cPrev
                                        uacPrev.UnitAccount = uaPrev
                                        uacPrev.IsOwner = True
                                        uacPrev.IsOccupant = xNullFunctions.sNull(drwPrev("Alt Mail Addr1"), 0, True) = "" And
                                                xNullFunctions.sNull(drwPrev("Alt Mail City"), 0, True) = "" And
                                                xNullFunctions.sNull(drwPrev("Alt Mail State"), 0, True) = "" Or
                                                (xNullFunctions.sNull(drwPrev("Alt Mail Addr1"), 0, True) = cUnit.Address1 And
                                                xNullFunctions.sNull(drwPrev("Alt Mail City"), 0, True) = cUnit.City And
                                                xNullFunctions.sNull(drwPrev("Alt Mail State"), 0, True) = cUnit.State)
                                        uacPrev.IsRenter = False
                                        uacPrev.IsPrimary = True
                                        uacPrev.Save(sErr)
                                    End If
                                End If
                            Next
                        End If
                    End Using
                End Using

            Else
                ' This return skips the cursor reset because the wait cursor was never set on this
                ' path. The Finally block still logs the elapsed time.
                Return False
            End If

            ' Status text, progress and cursor are reset here only on the normal path. The early
            ' returns inside the loops do their own reset.
            fMain.StatusText = ""
            fMain.StatusBarValue = 0
            Cursor = Cursors.Default
            Cursor.Show()

            ' Listeners are notified only when the whole import completes, not on a cancel or a
            ' failed unit or contact save.
            RaiseEvent UnitsImported()

            ' True is returned only after every enabled pass has walked all of its rows.
            Return True
        Catch ex As Exception
            ' The fault is logged against this method before the exception leaves it, so callers
            ' still receive the original exception.
            LoggingService.MethodTimeLogger.Fault(DirectCast(MethodInfo.GetCurrentMethod,
                                                 Reflection.MethodInfo),
                                                 ex)
            ' A bare Throw rethrows with the original stack trace kept intact.
            Throw
        Finally
            ' Finally also runs on the early returns, so the elapsed time is logged for every
            ' exit.
            MethodTime.Stop()
            ' The category text matches the Enter call at the top, so the start, fault and timing
            ' entries all file under the same toolbox.
            LoggingService.MethodTimeLogger.Log(DirectCast(MethodInfo.GetCurrentMethod,
                                                Reflection.MethodInfo),
                                                MethodTime.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Function

#End Region

End Class
