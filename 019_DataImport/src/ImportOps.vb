' Imports one spreadsheet row of unit, owner and occupant data into the database by matching it
' against existing records and then creating or updating them. The caller passes a DataSet of
' existing records (units, unit accounts, contacts, contact-to-account links and custom field
' data), and matching is done against those tables in memory rather than by querying. Work runs in
' a fixed order: resolve the group, find the unit and its newest account, save the unit, build and
' save the owner and occupant contacts, save the account and its note, link the contacts, then
' write custom fields and billing parameters. The first failure returns False with a message in
' erMsg, and this method does not undo saves it has already made.
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports CommonClasses

Partial Public Class Import

    ''' <summary>
    ''' Returns True once the row's unit, account, contacts and extras are written, or False with
    ''' erMsg filled. dr must contain every column read unconditionally below, including Group Code,
    ''' GroupID, Address1, LotNumber, Block, the Owner* and Occ* columns, PriorAccountNumber,
    ''' Official Deed Names, Security Code and dtStart; a missing one throws and is reported through
    ''' the outer Catch. Block, FilingNumber, AccountNumber and Notes are optional. dsUnits must
    ''' already hold the Existing* tables named below.
    ''' </summary>
    Private Function MSIUSEONLY__WriteUnitContactRowWithGroup(ByRef dr As DataRow, ByVal AccountNumberSetting As AlmeVo.Enums.AccountNumberSettings, ByVal arBasis As Integer, ByVal iClientID As Integer, ByRef dsUnits As DataSet, ByRef erMsg As String) As Boolean

        Try

            ' bTemp stays False unless the occupant checks further down decide a separate occupant
            ' must be imported, and most of the occupant and link logic keys off it.
            Dim bTemp, bAccountIsNew, bCanSave As Boolean
            Dim sql As String
            Dim iGroupID, iTemp, iUnitID, iUnitAccountID As Integer
            Dim myUnit As Common_Objects.Unit
            Dim myUnitAccount As Common_Objects.UnitAccount

            ' Every save below is guarded by bCanSave, and it is set True here and never changed
            ' in this method.
            bCanSave = True

            sql = ""
            iGroupID = 0
            ' The row's own GroupID is the default, and a Group Code in the row takes precedence
            ' over it below.
            iGroupID = CInt(xNullFunctions.iNull(dr("GroupID"), 0, True))

            'if group code is present, look up its group.  if it is not found, use the orphan units group.
            If xNullFunctions.sNull(dr("Group Code"), 0, True) = "" Then
            Else
                ' The second argument 1 to sNull/iNull is used wherever a value is spliced into
                ' SQL or a DataTable filter, so it must yield a ready literal; the 0 form returns
                ' the plain value.
                sql = "SELECT GroupID FROM Groups WHERE GroupCode = " & xNullFunctions.sNull(dr("Group Code"), 1, True)
                iTemp = 0
                If Not Globals.DT.SelectScalarInteger(sql, iTemp, erMsg) Then
                    Return False
                End If
                ' A code with no matching group falls back to the group with an empty code named
                ' Orphan Units; if that is also absent, iTemp stays at or below 0 and the row's
                ' GroupID is kept.
                If iTemp <= 0 Then
                    sql = "SELECT GroupID FROM Groups WHERE GroupCode = '' AND GroupName = 'Orphan Units'"
                    If Not Globals.DT.SelectScalarInteger(sql, iTemp, erMsg) Then
                        Return False
                    End If
                End If
                If iTemp > 0 Then
                    iGroupID = iTemp
                End If
            End If

            iUnitID = 0
            myUnit = Nothing
            myUnitAccount = Nothing

            'now search for existing unit, highest weightings first.
            Dim dra() As DataRow = dsUnits.Tables("ExistingUnits").Select("LotNumber = " & xNullFunctions.sNull(dr("LotNumber"), 1, True) & " AND Block = " & xNullFunctions.sNull(dr("Block"), 1, True) & " AND Address1 = " & xNullFunctions.sNull(dr("Address1"), 1, True) & " AND GroupID = " & xNullFunctions.iNull(iGroupID, 1, True))
            Dim iRow, iPos As Integer

            ' Every matching row is assigned in turn, so when several match, the last one wins; a
            ' LotNumber of "" or "0" disables this match entirely, so such rows fall through to
            ' the address-only search.
            For iRow = 0 To dra.Length - 1
                If xNullFunctions.sNull(dr("LotNumber"), 0, True) <> "0" And xNullFunctions.sNull(dr("LotNumber"), 0, True) <> "" Then
                    iUnitID = CInt(xNullFunctions.iNull(dra(iRow)("UnitID"), 0, True))
                    myUnit = New Common_Objects.Unit(dra(iRow), False)
                End If
            Next


            'still unit not found?  Try checks by address and group, without lot or block number.
            If myUnit Is Nothing Then
                ' Fallback match on address and group only, used when the stricter search found
                ' nothing.
                Dim dra3() As DataRow = dsUnits.Tables("ExistingUnits").Select("Address1 = " & xNullFunctions.sNull(dr("Address1"), 1, True) & " AND GroupID = " & xNullFunctions.iNull(iGroupID, 1, True))
                For iPos = 0 To dra3.Length - 1
                    Dim drx As DataRow = dra3(iPos)

                    If (xNullFunctions.sNull(drx("UnitNumber"), 0, True) = xNullFunctions.sNull(dr("UnitNumber"), 0, True)) And (xNullFunctions.sNull(drx("LotNumber"), 0, True) = xNullFunctions.sNull(drx("LotNumber"), 0, True)) Then
                        'full address, group and lot and unit numbers match
                        If dsUnits.Tables("ExistingUnits").Select("Address1 = " & xNullFunctions.sNull(dr("Address1"), 1, True) & " AND GroupID = " & xNullFunctions.iNull(iGroupID, 1, True) & " AND LotNumber = " & xNullFunctions.sNull(dr("LotNumber"), 1, True) & " AND UnitNumber = " & xNullFunctions.sNull(dr("UnitNumber"), 1, True)).Length = 1 Then
                            iUnitID = CInt(xNullFunctions.iNull(drx("UnitID"), 0, True))
                            myUnit = New Common_Objects.Unit(drx, False)
                            Exit For
                        End If
                    End If
                Next
            End If

            iUnitAccountID = 0

            'search the existing unit accounts for the unit, matching the account number first.
            If (Not myUnit Is Nothing) And Not dr.Table.Columns.Contains("AccountNumber") = False And Not dsUnits.Tables("ExistingUnitAccounts").Columns.Contains("AccountNumber") = False Then
                Dim iCount As Integer
                ' Rows are sorted newest first by DateCreated and the loop exits after one row, so
                ' the most recently created matching account is chosen.
                Dim draUnitAccounts() As DataRow = dsUnits.Tables("ExistingUnitAccounts").Select("UnitID = " & xNullFunctions.iNull(iUnitID, 1, True) & " AND AccountNumber = " & xNullFunctions.sNull(dr("AccountNumber"), 1, True), "DateCreated DESC")
                iCount = 0
                Do While iCount < draUnitAccounts.Length
                    Dim drUnitAccounts As DataRow = draUnitAccounts(iCount)
                    myUnitAccount = New Common_Objects.UnitAccount(drUnitAccounts, False)
                    iUnitAccountID += 1
                    Exit Do
                Loop
            End If

            'no matching account#, just get any live unit account
            If (Not myUnit Is Nothing) And (myUnitAccount Is Nothing) Then
                Dim iCount As Integer
                ' Same newest-first pick, but any account on the unit qualifies, so a changed
                ' account number still reuses the unit's latest account.
                Dim draUnitAccounts() As DataRow = dsUnits.Tables("ExistingUnitAccounts").Select("UnitID = " & xNullFunctions.iNull(iUnitID, 1, True), "DateCreated DESC")
                iCount = 0
                Do While iCount < draUnitAccounts.Length
                    Dim drUnitAccounts As DataRow = draUnitAccounts(iCount)
                    myUnitAccount = New Common_Objects.UnitAccount(drUnitAccounts, False)
                    iUnitAccountID += 1
                    Exit Do
                Loop
            End If

            'if unit is not found, create one.  if found, reset all values other than flags.
            If myUnit Is Nothing Then
                ' A matched unit keeps its loaded values, and the assignments below overwrite its
                ' address, size and parcel fields with the row's values.
                myUnit = New Common_Objects.Unit
            End If
            myUnit.UnitNumber = xNullFunctions.sNull(dr("UnitNumber"), 0, True)
            myUnit.LotNumber = xNullFunctions.sNull(dr("LotNumber"), 0, True)
            myUnit.Address1 = xNullFunctions.sNull(dr("Address1"), 0, True)
            myUnit.Address2 = xNullFunctions.sNull(dr("Address2"), 0, True)
            myUnit.City = xNullFunctions.sNull(dr("City"), 0, True)
            myUnit.State = xNullFunctions.sNull(dr("State"), 0, True)
            myUnit.Zip = xNullFunctions.sNull(dr("ZipCode"), 0, True)
            myUnit.Country = xNullFunctions.sNull(dr("Country"), 0, True)
            ' Billable square footage comes from the BillableSQFT column, with 0 when it is null.
            myUnit.SQFT = CInt(xNullFunctions.iNull(dr("BillableSQFT"), 0, True))
            myUnit.ParcelNumber = xNullFunctions.sNull(dr("ParcelNumber"), 0, True)

            'these values are not updateable.  new unit is easy.  but if updating, must prevent these
            'values from overwriting existing values.
            myUnit.ClientID = iClientID
            myUnit.GroupID = iGroupID
            ' Block and FilingNumber are assigned only when the file has those columns, so files
            ' without them leave a matched unit's values alone.
            If dr.Table.Columns.Contains("Block") Then myUnit.Block = xNullFunctions.sNull(dr("Block"), 0, True)
            If dr.Table.Columns.Contains("FilingNumber") Then myUnit.FilingNumber = xNullFunctions.sNull(dr("FilingNumber"), 0, True)
            'trap for Builder 
            If xNullFunctions.sNull(dr("OccFirstName1"), 0, True).ToString.Trim.ToUpper = "BLDR" Then
                myUnit.Vacant = True
                dr("OccFirstName1") = ""
            End If

            If bCanSave Then
                ' The unit is saved here, before myUnit.UnitID is read for the account, custom
                ' fields and billing parameters further down.
                If Not myUnit.Save(erMsg) Then
                    Return False
                End If
            End If

            '---------------------------------------------------------------------
            'get owner info from datarow.
            Dim ownerContact, occContact As CommonClasses.Contact       'contact info in database
            ' These hold the existing link ids (UnitAccountContactID) of the matched owner and
            ' occupant; 0 means no existing link, and they are passed to the new
            ' UnitAccountContact objects.
            Dim iOwnerContactID, iOccContactID As Integer
            ownerContact = Nothing
            occContact = Nothing
            iOwnerContactID = 0
            iOccContactID = 0

            Dim myDataContact As CommonClasses.Contact  'contact information in datarow

            'has the unit account already been created?  if so, search for the primary owner.
            If Not myUnitAccount Is Nothing Then
                Dim drContact() As DataRow
                'search by primary owner.
                drContact = dsUnits.Tables("ExistingContacts").Select("UnitAccountID = " & xNullFunctions.iNull(myUnitAccount.ID, 1, True) & " AND IsOwner = 1")
                For iPos = 0 To drContact.Length - 1
                    Dim dre As DataRow = drContact(iPos)
                    ownerContact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dre, False)
                    iOwnerContactID = CInt(xNullFunctions.iNull(dre("UnitAccountContactID"), 0, True))
                Next
            End If
            'if neither found, create new owner
            If ownerContact Is Nothing Then
                ' A new contact gets connection parameters built from the shared data tool and the
                ' current user, the same pattern used for every contact, email and note below.
                myDataContact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
            Else
                myDataContact = ownerContact
            End If

            'see if the owner is the same as unit address.  if so, set accordingly.
            If xNullFunctions.sNull(dr("OwnerAddress1"), 0, True) = "" And xNullFunctions.sNull(dr("OwnerAddress2"), 0, True) = "" And xNullFunctions.sNull(dr("OwnerCity"), 0, True) = "" And xNullFunctions.sNull(dr("OwnerState"), 0, True) = "" And xNullFunctions.sNull(dr("OwnerZip"), 0, True) = "" Then
                myDataContact.SameAsUnit = True
            End If

            ' With SameAsUnit, the mailing address is copied from the unit columns, but InCareOf
            ' still comes from the owner column.
            If myDataContact.SameAsUnit Then
                myDataContact.Address1 = xNullFunctions.sNull(dr("Address1"), 0, True)
                myDataContact.Address2 = xNullFunctions.sNull(dr("Address2"), 0, True)
                myDataContact.InCareOf = xNullFunctions.sNull(dr("OwnerInCareOf"), 0, True)
                myDataContact.UnitNumber = myUnit.UnitNumber
                myDataContact.City = xNullFunctions.sNull(dr("City"), 0, True)
                myDataContact.State = xNullFunctions.sNull(dr("State"), 0, True)
                myDataContact.ZipCode = xNullFunctions.sNull(dr("ZipCode"), 0, True)
                myDataContact.Country = xNullFunctions.sNull(dr("Country"), 0, True)
            Else
                myDataContact.Address1 = xNullFunctions.sNull(dr("OwnerAddress1"), 0, True)
                myDataContact.Address2 = xNullFunctions.sNull(dr("OwnerAddress2"), 0, True)
                myDataContact.InCareOf = xNullFunctions.sNull(dr("OwnerInCareOf"), 0, True)
                myDataContact.UnitNumber = xNullFunctions.sNull(dr("OwnerUnitNumber"), 0, True)
                myDataContact.City = xNullFunctions.sNull(dr("OwnerCity"), 0, True)
                myDataContact.State = xNullFunctions.sNull(dr("OwnerState"), 0, True)
                myDataContact.ZipCode = xNullFunctions.sNull(dr("OwnerZip"), 0, True)
                myDataContact.Country = xNullFunctions.sNull(dr("OwnerCountry"), 0, True)

                'do we need to check and see if the unit address and owner address are now the same?
                If myDataContact.Address1 = myUnit.Address1 And myDataContact.Address2 = myUnit.Address2 And myDataContact.City = myUnit.City And myDataContact.State = myUnit.State And myDataContact.ZipCode = myUnit.Zip Then
                    myDataContact.SameAsUnit = True
                End If
            End If

            'get owner phone numbers and assign to primary contact.
            '   owner telephones.
            Dim ph As CommonClasses.Phone
            ' Phone columns are found by name prefix, so any number of OwnerPT_ and OwnerPT2_
            ' columns is accepted; the two prefixes cannot both match one column, because the
            ' eighth character differs.
            For Each col As DataColumn In dr.Table.Columns
                If col.ColumnName.StartsWith("OwnerPT_") Then
                    ' Blank phone cells are skipped, so they neither add a phone nor remove an
                    ' existing one.
                    If xNullFunctions.sNull(dr(col.ColumnName), 0, True).Trim <> "" Then
                        ph = New CommonClasses.Phone
                        Try
                            Dim tempTelephone = xNullFunctions.sNull(dr(col.ColumnName), 0, True).Trim
                            ' Parse errors are swallowed, leaving whatever AreaCode, Number and
                            ' Extension the new Phone already had.
                            Globals.ParsePhoneNumber(tempTelephone, ph.AreaCode, ph.Number, ph.Extension)
                        Catch ex As Exception
                        End Try
                        'if owner is an entity, use the "entity contact" naming option.
                        If xNullFunctions.sNull(dr("OwnerEntity"), 0, True) <> "" Then
                            ph.NameOption = AlmeVo.Enums.NameOptions.Entity
                        Else
                            ph.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                        End If
                        ph.RefType = AlmeVo.Enums.ObjectTypes.Contact
                        ' For a new contact ContactID is still 0 here, since the contact is saved
                        ' only further down.
                        ph.RefID = myDataContact.ContactID
                        ph.State = AlmeVo.Enums.ObjectStates.[New]
                        ' Phone type is the text from index 9 onward, so the 8-character prefix
                        ' and one further character are dropped before CInt. A non-numeric
                        ' remainder throws and fails the whole row through the outer Catch.
                        ph.PhoneType = CInt(col.ColumnName.Substring(9))
                        ph.IsPrimary = True
                        'check that the phone doesn't already exist.
                        If myDataContact.ContactID > 0 Then
                            sql = "SELECT p.PhoneID FROM Phones p INNER JOIN LinkPhone l on l.PhoneID = p.PhoneID WHERE l.RefID = " & xNullFunctions.iNull(myDataContact.ContactID, 1, True) & " AND l.RefType = " & CInt(Enums.ObjectTypes.Contact) & " AND p.Number = " & xNullFunctions.sNull(ph.Number, 1, True)
                            Globals.DT.SelectScalarInteger(sql, ph.PhoneID, erMsg)
                        End If
                        myDataContact.Phones.Add(ph)
                    End If
                End If

                ' Second-owner phones use the 9-character OwnerPT2_ prefix, so the type starts at
                ' index 10, one character past the prefix, mirroring the first-owner case.
                If col.ColumnName.StartsWith("OwnerPT2_") Then
                    If xNullFunctions.sNull(dr(col.ColumnName), 0, True).Trim <> "" Then
                        ph = New CommonClasses.Phone
                        Try
                            Dim tempTelephone = xNullFunctions.sNull(dr(col.ColumnName), 0, True).Trim
                            Globals.ParsePhoneNumber(tempTelephone, ph.AreaCode, ph.Number, ph.Extension)
                        Catch ex As Exception
                        End Try
                        ph.NameOption = AlmeVo.Enums.NameOptions.SecondOwner
                        ph.RefType = AlmeVo.Enums.ObjectTypes.Contact
                        ph.RefID = myDataContact.ContactID
                        ph.State = AlmeVo.Enums.ObjectStates.[New]
                        ph.PhoneType = CInt(col.ColumnName.Substring(10))
                        ph.IsPrimary = True
                        'check that the phone doesn't already exist.
                        If myDataContact.ContactID > 0 Then
                            sql = "SELECT p.PhoneID FROM Phones p INNER JOIN LinkPhone l on l.PhoneID = p.PhoneID WHERE l.RefID = " & xNullFunctions.iNull(myDataContact.ContactID, 1, True) & " AND l.RefType = " & CInt(Enums.ObjectTypes.Contact) & " AND p.Number = " & xNullFunctions.sNull(ph.Number, 1, True)
                            Globals.DT.SelectScalarInteger(sql, ph.PhoneID, erMsg)
                        End If
                        myDataContact.Phones.Add(ph)
                    End If
                End If
            Next

            ' The names are applied after the phones, and they overwrite any names a matched
            ' contact had with the row's values, including blanks.
            myDataContact.Entity = xNullFunctions.sNull(dr("OwnerEntity"), 0, True)
            myDataContact.FirstName1 = xNullFunctions.sNull(dr("OwnerFirstName1"), 0, True)
            myDataContact.FirstName2 = xNullFunctions.sNull(dr("OwnerFirstName2"), 0, True)
            myDataContact.LastName1 = xNullFunctions.sNull(dr("OwnerLastName1"), 0, True)
            myDataContact.LastName2 = xNullFunctions.sNull(dr("OwnerLastName2"), 0, True)
            myDataContact.MiddleInitial1 = xNullFunctions.sNull(dr("OwnerMiddleInitial1"), 0, True)
            myDataContact.MiddleInitial2 = xNullFunctions.sNull(dr("OwnerMiddleInitial2"), 0, True)
            myDataContact.Suffix1 = xNullFunctions.sNull(dr("OwnerSuffix1"), 0, True)
            myDataContact.Suffix2 = xNullFunctions.sNull(dr("OwnerSuffix2"), 0, True)
            myDataContact.Title1 = xNullFunctions.sNull(dr("OwnerTitle1"), 0, True)
            myDataContact.Title2 = xNullFunctions.sNull(dr("OwnerTitle2"), 0, True)
            'deal with missing name 1s.  many times the user will make these swaps.
            If myDataContact.LastName1 = "" And myDataContact.LastName2 <> "" Then
                myDataContact.LastName1 = myDataContact.LastName2
            End If
            If myDataContact.FirstName1 = "" And myDataContact.FirstName2 <> "" Then
                myDataContact.FirstName1 = myDataContact.FirstName2
            End If

            '---------------------------------------------------------------------------------------------------------
            '   owner email address.
            If xNullFunctions.sNull(dr("OwnerEmail"), 0, True).Trim <> "" Then
                Dim ea As New CommonClasses.EmailAddress
                ea.Email = xNullFunctions.sNull(dr("OwnerEmail"), 0, True).Trim
                ea.EmailType = AlmeVo.Enums.EmailTypes.Work
                'if owner is an entity, use the "entity contact" naming option.
                If myDataContact.Entity <> "" Then
                    ea.NameOption = AlmeVo.Enums.NameOptions.Entity
                Else
                    ea.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                End If
                ea.RefType = AlmeVo.Enums.ObjectTypes.Contact
                ea.RefID = myDataContact.ContactID
                ea.State = AlmeVo.Enums.ObjectStates.[New]
                ea.UseInMailMatrix = True
                ea.IsPrimary = True
                ' The address is added to the contact's list before the duplicate check, which
                ' only fills in EmailID when an existing contact already has that exact address.
                myDataContact.EmailAddresses.Add(ea)
                'check that the email doesn't already exist.
                If myDataContact.ContactID > 0 Then
                    sql = "SELECT ea.EmailID FROM EmailAddresses ea INNER JOIN LinkEmailAddress l on l.EmailID = ea.EmailID WHERE l.RefID = " & xNullFunctions.iNull(myDataContact.ContactID, 1, True) & " AND l.RefType = " & CInt(Enums.ObjectTypes.Contact) & " AND ea.Email = " & xNullFunctions.sNull(ea.Email, 1, True)
                    Globals.DT.SelectScalarInteger(sql, ea.EmailID, erMsg)
                End If
            End If
            ' Every address in the list is saved, including ones loaded with a matched contact.
            ' This runs before myDataContact.Save, so each address is saved with whatever
            ' ContactID the contact has at this point.
            If bCanSave Then
                'since the contact has been modified in some way, add the newly imported email address.
                For Each ea As CommonClasses.EmailAddress In myDataContact.EmailAddresses
                    ea.RefID = myDataContact.ContactID
                    ea.RefType = AlmeVo.Enums.ObjectTypes.Contact
                    If Not ea.Save(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), erMsg) Then
                        Return False
                    End If
                Next
            End If

            bAccountIsNew = False

            'we may have matched the unit but not the unit account.  if the account has been created, try to find the occupant.
            If Not myUnitAccount Is Nothing Then
                Dim drContact() As DataRow
                'search by primary occupant.
                drContact = dsUnits.Tables("ExistingContacts").Select("UnitAccountID = " & xNullFunctions.iNull(myUnitAccount.ID, 1, True) & " AND IsOwner = 0 AND IsOccupant = 1")
                For iPos = 0 To drContact.Length - 1
                    Dim dre As DataRow = drContact(iPos)
                    occContact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dre, False)
                    iOccContactID = CInt(xNullFunctions.iNull(dre("UnitAccountContactID"), 0, True))
                Next
            End If
            'if the occ was not found or bAccountIsNew = true create a new occ.

            Dim myOccDataContact As CommonClasses.Contact  'occupant information in datarow

            ' bAccountIsNew was set False above and not changed, so the inner branch is never
            ' entered.
            If occContact Is Nothing Then
                myOccDataContact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
                If bAccountIsNew Then
                    'leave ConactID and UniaccountContactID values as existing on the Accounts Table. 
                End If
            Else
                myOccDataContact = occContact
            End If

            'see if the occupant is the same as unit address.  if so, set accordingly.
            If xNullFunctions.sNull(dr("OccAddress1"), 0, True) = "" And xNullFunctions.sNull(dr("OccAddress2"), 0, True) = "" And xNullFunctions.sNull(dr("OccCity"), 0, True) = "" And xNullFunctions.sNull(dr("OccState"), 0, True) = "" And xNullFunctions.sNull(dr("OccZip"), 0, True) = "" Then
                myOccDataContact.SameAsUnit = True
            End If

            ' In the SameAsUnit case the unit number comes from the row's UnitNumber column rather
            ' than from myUnit, which holds the same value after the assignments above.
            If myOccDataContact.SameAsUnit Then
                myOccDataContact.Address1 = xNullFunctions.sNull(dr("Address1"), 0, True)
                myOccDataContact.Address2 = xNullFunctions.sNull(dr("Address2"), 0, True)
                myOccDataContact.InCareOf = xNullFunctions.sNull(dr("OccInCareOf"), 0, True)
                myOccDataContact.UnitNumber = xNullFunctions.sNull(dr("UnitNumber"), 0, True)
                myOccDataContact.City = xNullFunctions.sNull(dr("City"), 0, True)
                myOccDataContact.State = xNullFunctions.sNull(dr("State"), 0, True)
                myOccDataContact.ZipCode = xNullFunctions.sNull(dr("ZipCode"), 0, True)
                myOccDataContact.Country = xNullFunctions.sNull(dr("Country"), 0, True)
            Else
                myOccDataContact.Address1 = xNullFunctions.sNull(dr("OccAddress1"), 0, True)
                myOccDataContact.Address2 = xNullFunctions.sNull(dr("OccAddress2"), 0, True)
                myOccDataContact.InCareOf = xNullFunctions.sNull(dr("OccInCareOf"), 0, True)
                myOccDataContact.UnitNumber = xNullFunctions.sNull(dr("OccUnitNumber"), 0, True)
                myOccDataContact.City = xNullFunctions.sNull(dr("OccCity"), 0, True)
                myOccDataContact.State = xNullFunctions.sNull(dr("OccState"), 0, True)
                myOccDataContact.ZipCode = xNullFunctions.sNull(dr("OccZip"), 0, True)
                myOccDataContact.Country = xNullFunctions.sNull(dr("OccCountry"), 0, True)

                'do we need to check and see if the unit address and occ address are now the same?
                If myOccDataContact.Address1 = myUnit.Address1 And myOccDataContact.Address2 = myUnit.Address2 And myOccDataContact.City = myUnit.City And myOccDataContact.State = myUnit.State And myOccDataContact.ZipCode = myUnit.Zip Then
                    myOccDataContact.SameAsUnit = True
                End If
            End If

            'get occ phone numbers and assign to primary contact.
            For Each col As DataColumn In dr.Table.Columns
                If col.ColumnName.StartsWith("OccPT_") Then
                    If xNullFunctions.sNull(dr(col.ColumnName), 0, True).Trim <> "" Then
                        ph = New CommonClasses.Phone
                        Try
                            Dim tempTelephone = xNullFunctions.sNull(dr(col.ColumnName), 0, True).Trim
                            Globals.ParsePhoneNumber(tempTelephone, ph.AreaCode, ph.Number, ph.Extension)
                        Catch ex As Exception
                        End Try
                        'if occ is an entity, use the "entity contact" naming option.
                        If xNullFunctions.sNull(dr("OccEntity"), 0, True) <> "" Then
                            ph.NameOption = AlmeVo.Enums.NameOptions.Entity
                        Else
                            ph.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                        End If
                        ' This assignment runs after the entity test above, so every OccPT_ phone
                        ' ends up with the FirstOwner option.
                        ph.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                        ph.RefType = AlmeVo.Enums.ObjectTypes.Contact
                        ph.RefID = myOccDataContact.ContactID
                        ph.State = AlmeVo.Enums.ObjectStates.[New]
                        ph.PhoneType = CInt(col.ColumnName.Substring(7))
                        ph.IsPrimary = True
                        If myOccDataContact.ContactID > 0 Then
                            sql = "SELECT p.PhoneID FROM Phones p INNER JOIN LinkPhone l on l.PhoneID = p.PhoneID WHERE l.RefID = " & xNullFunctions.iNull(myOccDataContact.ContactID, 1, True) & " AND l.RefType = " & CInt(Enums.ObjectTypes.Contact) & " AND p.Number = " & xNullFunctions.sNull(ph.Number, 1, True)
                            Globals.DT.SelectScalarInteger(sql, ph.PhoneID, erMsg)
                        End If
                        myOccDataContact.Phones.Add(ph)
                    End If
                End If

                If col.ColumnName.StartsWith("OccPT2_") Then
                    If xNullFunctions.sNull(dr(col.ColumnName), 0, True).Trim <> "" Then
                        ph = New CommonClasses.Phone
                        Try
                            Dim tempTelephone = xNullFunctions.sNull(dr(col.ColumnName), 0, True).Trim
                            Globals.ParsePhoneNumber(tempTelephone, ph.AreaCode, ph.Number, ph.Extension)
                        Catch ex As Exception
                        End Try
                        ph.NameOption = AlmeVo.Enums.NameOptions.SecondOwner
                        ph.RefType = AlmeVo.Enums.ObjectTypes.Contact
                        ph.RefID = myOccDataContact.ContactID
                        ph.State = AlmeVo.Enums.ObjectStates.[New]
                        ph.PhoneType = CInt(col.ColumnName.Substring(8))
                        ph.IsPrimary = True
                        If myOccDataContact.ContactID > 0 Then
                            sql = "SELECT p.PhoneID FROM Phones p INNER JOIN LinkPhone l on l.PhoneID = p.PhoneID WHERE l.RefID = " & xNullFunctions.iNull(myOccDataContact.ContactID, 1, True) & " AND l.RefType = " & CInt(Enums.ObjectTypes.Contact) & " AND p.Number = " & xNullFunctions.sNull(ph.Number, 1, True)
                            Globals.DT.SelectScalarInteger(sql, ph.PhoneID, erMsg)
                        End If
                        myOccDataContact.Phones.Add(ph)
                    End If
                End If
            Next

            ' Display name is filled from the row only when the contact has none, so a matched
            ' occupant keeps its existing display name.
            If myOccDataContact.DisplayName = "" Then
                myOccDataContact.DisplayName = xNullFunctions.sNull(dr("OccDisplayName"), 0, True)
            End If

            myOccDataContact.Entity = xNullFunctions.sNull(dr("OccEntity"), 0, True)
            myOccDataContact.FirstName1 = xNullFunctions.sNull(dr("OccFirstName1"), 0, True)
            myOccDataContact.FirstName2 = xNullFunctions.sNull(dr("OccFirstName2"), 0, True)
            myOccDataContact.LastName1 = xNullFunctions.sNull(dr("OccLastName1"), 0, True)
            myOccDataContact.LastName2 = xNullFunctions.sNull(dr("OccLastName2"), 0, True)
            myOccDataContact.MiddleInitial1 = xNullFunctions.sNull(dr("OccMiddleInitial1"), 0, True)
            myOccDataContact.MiddleInitial2 = xNullFunctions.sNull(dr("OccMiddleInitial2"), 0, True)
            myOccDataContact.Suffix1 = xNullFunctions.sNull(dr("OccSuffix1"), 0, True)
            myOccDataContact.Suffix2 = xNullFunctions.sNull(dr("OccSuffix2"), 0, True)
            myOccDataContact.Title1 = xNullFunctions.sNull(dr("OccTitle1"), 0, True)
            myOccDataContact.Title2 = xNullFunctions.sNull(dr("OccTitle2"), 0, True)

            'occupant email address.
            If xNullFunctions.sNull(dr("OccEmail"), 0, True).Trim <> "" Then
                Dim ea As New CommonClasses.EmailAddress
                ea.Email = xNullFunctions.sNull(dr("OccEmail"), 0, True).Trim
                ea.EmailType = AlmeVo.Enums.EmailTypes.Work
                'if occ is an entity, use the "entity contact" naming option.
                If myOccDataContact.Entity <> "" Then
                    ea.NameOption = AlmeVo.Enums.NameOptions.Entity
                Else
                    ea.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
                End If
                ea.RefType = AlmeVo.Enums.ObjectTypes.Contact
                ea.RefID = myOccDataContact.ContactID
                ea.State = AlmeVo.Enums.ObjectStates.[New]
                ea.UseInMailMatrix = True
                ea.IsPrimary = True
                myOccDataContact.EmailAddresses.Add(ea)
                'check that the email doesn't already exist.
                If myOccDataContact.ContactID > 0 Then
                    sql = "SELECT ea.EmailID FROM EmailAddresses ea INNER JOIN LinkEmailAddress l on l.EmailID = ea.EmailID WHERE l.RefID = " & xNullFunctions.iNull(myOccDataContact.ContactID, 1, True) & " AND l.RefType = " & CInt(Enums.ObjectTypes.Contact) & " AND ea.Email = " & xNullFunctions.sNull(ea.Email, 1, True)
                    Globals.DT.SelectScalarInteger(sql, ea.EmailID, erMsg)
                End If
            End If
            'since the contact has been modified in some way, add the newly imported email address.

            If bCanSave Then
                ' Occupant emails are saved before the code decides whether the occupant is
                ' imported at all.
                For Each ea As CommonClasses.EmailAddress In myOccDataContact.EmailAddresses
                    If Not ea.Save(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), erMsg) Then
                        Return False
                    End If
                Next
            End If

            'deal with missing name 1s.  many times the user will make these swaps.
            If myOccDataContact.LastName1 = "" And myOccDataContact.LastName2 <> "" Then
                myOccDataContact.LastName1 = myOccDataContact.LastName2
            End If
            If myOccDataContact.FirstName1 = "" And myOccDataContact.FirstName2 <> "" Then
                myOccDataContact.FirstName1 = myOccDataContact.FirstName2
            End If


            'if there are important field names, save!
            If myOccDataContact.LastName1 <> "" Or myOccDataContact.Entity <> "" Then
                'occ must be imported.
                bTemp = True
            End If
            If xNullFunctions.sNull(dr("OccFirstName1"), 0, True) <> "" Then
                'occ must be imported.
                bTemp = True
            End If

            'if all fields are equivilant to owner, don't import occ.
            If myOccDataContact.Address1 = myDataContact.Address1 And myOccDataContact.Address2 = myDataContact.Address2 And myOccDataContact.City = myDataContact.City And myOccDataContact.State = myDataContact.State And myOccDataContact.ZipCode = myDataContact.ZipCode And myOccDataContact.FirstName1 = myDataContact.FirstName1 And myOccDataContact.LastName1 = myDataContact.LastName1 And myOccDataContact.LastName2 = myDataContact.LastName2 Then
                bTemp = False
                myOccDataContact = Nothing 'no occ contact to records.
            End If

            If bTemp Then
                ' The occupant is saved only when at least one field is filled, for example just
                ' an email or just a phone.
                If myOccDataContact.Address1 <> "" Or myOccDataContact.Address2 <> "" Or myOccDataContact.City <> "" Or myOccDataContact.State <> "" Or myOccDataContact.ZipCode <> "" Or myOccDataContact.Country <> "" Or myOccDataContact.Phones.Count > 0 Or myOccDataContact.DisplayName <> "" Or myOccDataContact.EmailAddresses.Count > 0 Or myOccDataContact.Entity <> "" Or myOccDataContact.FirstName1 <> "" Or myOccDataContact.FirstName2 <> "" Or myOccDataContact.LastName1 <> "" Or myOccDataContact.LastName2 <> "" Then
                    bTemp = True
                    If bCanSave Then
                        If Not myOccDataContact.Save(erMsg) Then
                            Return False
                        End If
                    End If
                End If
            End If

            If bCanSave Then
                ' The owner is saved after the occupant and before the account, which then takes
                ' the owner as its PrimaryContact.
                If Not myDataContact.Save(erMsg) Then
                    Return False
                End If
            End If

            '---------------------------------------------------------------------------------------

            If myUnitAccount Is Nothing Then
                ' A new account is created only when no account was matched; otherwise the matched
                ' one is updated in place as the current owner account.
                myUnitAccount = New Common_Objects.UnitAccount
            End If
            myUnitAccount.PriorAccountNumber = xNullFunctions.sNull(dr("PriorAccountNumber"), 0, True)
            myUnitAccount.AccountType = Common_Objects.UnitAccount.AccountTypes.Owner
            myUnitAccount.ARBasis = arBasis
            myUnitAccount.ClientID = iClientID
            myUnitAccount.GroupID = iGroupID
            myUnitAccount.IsCurrent = True
            myUnitAccount.PrimaryContact = myDataContact
            myUnitAccount.OfficialDeedNames = xNullFunctions.sNull(dr("Official Deed Names"), 0, True)
            myUnitAccount.SecurityCode = xNullFunctions.sNull(dr("Security Code"), 0, True)
            ' A StartDate of Nothing or 1/1/2000 is treated as unset. When the row's dtStart also
            ' comes back as 1/1/2000, today's date is used, so an existing real start date is
            ' never overwritten.
            If myUnitAccount.StartDate = Nothing Or myUnitAccount.StartDate = #1/1/2000# Then
                If xNullFunctions.dNull(dr("dtStart"), 0, True) <> #1/1/2000# Then
                    myUnitAccount.StartDate = xNullFunctions.dNull(dr("dtStart"), 0, True)
                Else
                    myUnitAccount.StartDate = Today
                End If
            End If
            myUnitAccount.UnitID = myUnit.UnitID
            If bCanSave Then

                ' The account is saved before the note and the links, because both read
                ' myUnitAccount.ID.
                If Not myUnitAccount.Save(erMsg) Then
                    Return False
                End If

                If dr.Table.Columns.Contains("Notes") Then
                    If xNullFunctions.sNull(dr("Notes"), 0, True) <> "" Then
                        ' A non-empty Notes cell becomes an internal note on the account, authored
                        ' by the current user and dated today, with a fixed category id.
                        Dim note As New CommonClasses.Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
                        note.AuthorID = SharedObjects.Globals.gUsr.RefID
                        note.BoardMembersOK = True
                        note.CategoryID = 2
                        note.CreateDate = Today
                        note.InternalViewOnly = True
                        note.NoteText = xNullFunctions.sNull(dr("Notes"), 0, True)
                        note.NoteDate = Today
                        note.RefID = myUnitAccount.ID
                        note.RefType = Enums.ObjectTypes.UnitAccount
                        note.Type = Enums.NoteTypes.UnitAccount
                        If Not note.Save(erMsg, CInt(xNullFunctions.iNull(iClientID, 0, True))) Then
                            Return False
                        End If
                    End If
                End If


            End If


            Dim newUnitAccountContact As New Common_Objects.UnitAccountContact
            newUnitAccountContact.Contact = myDataContact
            ' The owner is flagged as occupant only when no separate occupant is being imported:
            ' bTemp True gives False, and False gives True.
            newUnitAccountContact.IsOccupant = IIf(bTemp, False, True)
            newUnitAccountContact.IsOwner = True
            newUnitAccountContact.IsPrimary = True
            newUnitAccountContact.UnitAccount = myUnitAccount
            ' An existing owner link id makes the save update that link; 0 means a new link.
            newUnitAccountContact.UnitAccountContactID = iOwnerContactID
            Dim bOwnerLinkCreation As Boolean
            bOwnerLinkCreation = True
            ' The existing link table decides whether the owner is already linked to this account;
            ' any match suppresses creating a new link.
            Dim dra1() As DataRow = dsUnits.Tables("ExistingLinkContactToUnitAccount").Select("UnitAccountID = " & xNullFunctions.iNull(myUnitAccount.ID, 1, True) & " AND ContactID = " & xNullFunctions.iNull(myDataContact.ContactID, 1, True))
            For iPos = 0 To dra1.Length - 1
                Dim dre As DataRow = dra1(iPos)
                'dont create occ if occ can not occupy.
                'if the unit account is found do not recreate the contact record.
                bOwnerLinkCreation = False
                ' When the owner is already linked and a separate occupant is imported, the link
                ' is saved again with its occupant flags cleared; the result of this save is not
                ' checked.
                If bTemp Then
                    newUnitAccountContact.IsOccupant = False
                    newUnitAccountContact.IsPrimaryOccupant = False
                    newUnitAccountContact.Save(erMsg)
                End If
            Next

            If bOwnerLinkCreation Then
                If bCanSave Then
                    If Not newUnitAccountContact.Save(erMsg) Then
                        Return False
                    End If
                    If bOwnerLinkCreation And bCanSave Then
                        ' Initial mailing matrices are set up only when a new owner link was just
                        ' saved, not for contacts that were already linked.
                        sql = "EXEC [SetInitialMailingMatricesForUnitContact] " & xNullFunctions.iNull(newUnitAccountContact.Contact.ContactID, 1, True)
                        Globals.DT.ExecuteSQL(sql, erMsg, Nothing)
                    End If
                End If
            End If

            If bTemp Then
                If bCanSave Then

                    Dim bOccupantLinkCreation As Boolean
                    bOccupantLinkCreation = True

                    ' The occupant link is created only when the existing link table has no row
                    ' for this account and occupant.
                    Dim dra2() As DataRow = dsUnits.Tables("ExistingLinkContactToUnitAccount").Select("UnitAccountID = " & xNullFunctions.iNull(myUnitAccount.ID, 1, True) & " AND ContactID = " & xNullFunctions.iNull(myOccDataContact.ContactID, 1, True))

                    For iPos = 0 To dra2.Length - 1
                        Dim dre As DataRow = dra2(iPos)
                        bOccupantLinkCreation = False
                    Next

                    Dim newUnitAccountContact1 As New Common_Objects.UnitAccountContact
                    newUnitAccountContact1.Contact = myOccDataContact
                    newUnitAccountContact1.IsOccupant = True
                    newUnitAccountContact1.IsPrimaryOccupant = True
                    newUnitAccountContact1.IsOwner = False
                    newUnitAccountContact1.IsPrimary = False
                    newUnitAccountContact1.UnitAccount = myUnitAccount
                    ' An existing occupant link id is reused, but the save below runs only when no
                    ' link row was found.
                    newUnitAccountContact1.UnitAccountContactID = iOccContactID

                    If bCanSave Then
                        If bOccupantLinkCreation Then
                            If Not newUnitAccountContact1.Save(erMsg) Then
                                Return False
                            End If
                        End If
                    End If

                End If

            End If

            ' A third pass over the columns writes custom field and billing parameter values after
            ' the unit, account and owner all have ids.
            For Each col As DataColumn In dr.Table.Columns

                'deal with custom fields.
                If col.ColumnName.StartsWith("CF__") Then
                    If xNullFunctions.sNull(dr(col.ColumnName), 0, True) <> "" Then
                        Dim lRefID As Integer = 0
                        Dim lRefType As AlmeVo.Enums.ObjectTypes = Enums.ObjectTypes.Contact
                        ' The target object is read from the column's AutoIncrementStep, cast to
                        ' ObjectTypes. Unit, UnitAccount and Contact map to their saved ids; any
                        ' other value leaves lRefID at 0, and the value is skipped.
                        Select Case CType(col.AutoIncrementStep, AlmeVo.Enums.ObjectTypes)
                            Case Enums.ObjectTypes.Unit
                                lRefID = myUnit.UnitID
                                lRefType = Enums.ObjectTypes.Unit
                            Case Enums.ObjectTypes.UnitAccount
                                lRefID = myUnitAccount.ID
                                lRefType = Enums.ObjectTypes.UnitAccount
                            Case Enums.ObjectTypes.Contact
                                lRefID = myDataContact.ContactID
                                lRefType = Enums.ObjectTypes.Contact
                        End Select
                        If bCanSave Then
                            If lRefID > 0 Then

                                Dim alParams As New ArrayList
                                Dim lID As Integer = 0
                                ' CFID is the column name after the 4-character CF__ prefix, so
                                ' CF__17 gives 17. If an existing value row matches, its ID (the
                                ' last match) is passed so the procedure can update it; otherwise
                                ' @ID is 0.
                                Dim draCFData() As DataRow = dsUnits.Tables("ExistingCFData").Select("RefID = " & xNullFunctions.iNull(lRefID, 1, True) & " AND RefType = " & xNullFunctions.iNull(lRefType, 1, True) & " AND CFID = " & xNullFunctions.iNull(col.ColumnName.Substring(4, col.ColumnName.Length - 4), 1, True))
                                For iPos = 0 To draCFData.Length - 1
                                    lID = CInt(xNullFunctions.iNull(draCFData(iPos)("ID"), 0, True))
                                Next
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, lID, "@ID", ParameterDirection.Input, 0))
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, lRefID, "@RefID", ParameterDirection.Input, 0))
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, lRefType, "@RefType", ParameterDirection.Input, 0))
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, col.ColumnName.Substring(4, col.ColumnName.Length - 4), "@CFID", ParameterDirection.Input, 0))
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(dr(col.ColumnName), 0, True), "@CFValue", ParameterDirection.Input, 0))
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, False, "@IsDeleted", ParameterDirection.Input, 0))
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
                                ' A failure from the custom field procedure aborts the row with
                                ' erMsg set; the @NewID output is not read back.
                                If Not Globals.DT.ExecuteSP("[WriteCustomFieldData]", CType(alParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), erMsg) Then Return False
                            End If
                        End If
                    End If
                ElseIf col.ColumnName.StartsWith("UBP__") Then
                    'deal with user billing parameters.
                    If xNullFunctions.sNull(dr(col.ColumnName), 0, True) <> "" Then
                        Dim parameterID As Integer
                        ' The parameter id is the text after the 5-character UBP__ prefix, so
                        ' UBP__5 gives 5; a non-numeric suffix throws and is caught below.
                        parameterID = CInt(col.ColumnName.Substring(5))
                        Dim decNewValue As Decimal = xNullFunctions.decNull(dr(col.ColumnName), 0, True, Nothing)
                        If bCanSave Then
                            Dim alParams As New ArrayList
                            ' Values are written only for a positive parameter id and a saved
                            ' unit; blank cells were already skipped, so they leave the stored
                            ' value untouched.
                            If parameterID > 0 And myUnit.UnitID <> 0 Then
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, parameterID, "@ParameterID", ParameterDirection.Input, 0))
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, myUnit.UnitID, "@UnitID", ParameterDirection.Input, 0))
                                alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, decNewValue, "@ParameterValue", ParameterDirection.Input, 0))
                                If Not Globals.DT.ExecuteSP("[SaveUnitBillingParameterValue]", CType(alParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), erMsg) Then Return False
                            End If
                        End If
                    End If
                End If
            Next
            Return True

        Catch ex As Exception
            ' Any exception, including missing columns and failed CInt conversions, is turned into
            ' a False result with the exception message in erMsg.
            erMsg = ex.Message
            Return False
        End Try

    End Function

End Class
